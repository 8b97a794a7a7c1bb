-- The till's SQLite database, <home>/<USER>/caja.s3db (remanente_datos.lite_caja), with the
-- columns that remanente_datos.INICIA_CAJA fills.
CREATE TABLE IF NOT EXISTS tmp_dinero (operacion TEXT, concepto TEXT, capital REAL, interes REAL, almacenaje REAL, int_mor REAL, alm_mor REAL, penalizacion REAL, comision REAL, iva REAL, usuario TEXT, fecha TEXT, hora TEXT, contrato TEXT, prenda TEXT, referencia TEXT, tipo TEXT, red INTEGER);
