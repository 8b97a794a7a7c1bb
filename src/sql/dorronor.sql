-- PostgreSQL database dorronor (Module1.driver): the relations that the program reads and writes,
-- in their plainest form. The vw_ relations are plain tables here. contrato is text, as the program
-- sends it.
CREATE TABLE IF NOT EXISTS remanentes_cobrados (importe numeric(12,2), contrato text, fecha_cobro date, foto_cliente text, usuario text);
CREATE TABLE IF NOT EXISTS vw_remanentes (contrato text, cuenta text, descripcion text, importe numeric(12,2));
CREATE TABLE IF NOT EXISTS contratos (contrato text PRIMARY KEY, curp text);
CREATE TABLE IF NOT EXISTS clientes (curp text PRIMARY KEY, nombre text);
CREATE TABLE IF NOT EXISTS vw_movs (numero integer, importe numeric(12,2), tipo text, operacion text, usuario text);
