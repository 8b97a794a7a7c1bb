Imports System.Data.SQLite
Imports System.Reflection

''' <summary>
''' Payment: remanente_datos's ACEPTAR saves the photo and writes the till and central rows. The
''' webcam DLLs are not on this machine, so the form is made as remanente.Button2_Click makes it,
''' but not shown, and its picture box gets a photo that the test made.
''' </summary>
Public Class PagoTests
    Inherits JobTest

    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly photos As String = Path.Combine(folder, "fotos", "REMS")
    Private ReadOnly till As String

    Public Sub New()
        Setting("server", "localhost")
        Setting("home", folder)
        Setting("saveImage", Path.Combine(folder, "fotos"))
        Setting("user", "CAJERO1")
        Directory.CreateDirectory(Path.Combine(folder, User))
        till = "Data Source=" & Path.Combine(folder, User, "caja.s3db")
        TillRows(File.ReadAllText(Path.Combine("sql", "caja.sql")))
        Sql("delete from remanentes_cobrados where contrato = '31'")
    End Sub

    Public Overrides Sub Dispose()
        Directory.Delete(folder, True)
        MyBase.Dispose()
    End Sub

    Private Function TillRows(ByVal query As String) As DataTable
        Dim rows As New DataTable
        Using cn As New SQLiteConnection(till), cmd As New SQLiteCommand(query, cn)
            cn.Open()
            rows.Load(cmd.ExecuteReader())
        End Using
        Return rows
    End Function

    ''' <summary>
    ''' Presses ACEPTAR with this photo, as remanente passes contract 31 and its 633R importe; the form
    ''' is enabled again after it.
    ''' </summary>
    Private Shared Function Accept(ByVal photo As Image) As List(Of String)
        Using form As New remanente_datos
            form.CONTRATO = "31"
            form.VALOR = 1234.56
            form.picCapture.Image = photo
            Dim onClick = GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim texts = Answering(Sub() onClick.Invoke(form.KryptonButton2, {EventArgs.Empty}))
            Assert.True(form.Enabled)
            Return texts
        End Using
    End Function

    <Fact>
    Public Sub SavesThePhotoAndRecordsThePayment()
        Assert.Empty(Accept(New Bitmap(64, 48)))

        Dim name = Path.GetFileName(Directory.GetFiles(photos).Single())
        Assert.Matches("^" & User.Substring(1, 3) & "\d{14}\.jpg$", name)
        Dim cash = TillRows("select * from tmp_dinero").Rows.Cast(Of DataRow).Single()
        Assert.Equal({1234.56, "REMANENTE", "COBRO DE REMANENTE", "ABONO", "CAJERO1", "CAJERO1", "31"},
                     {cash("capital"), cash("operacion"), cash("concepto"), cash("tipo"), cash("usuario"), cash("referencia"), cash("contrato")})
        Dim paid = Sql("select importe, foto_cliente, usuario, fecha_cobro = current_date as today from remanentes_cobrados where contrato = '31'").Rows.Cast(Of DataRow).Single()
        Assert.Equal({1234.56D, name, User, True}, {paid("importe"), paid("foto_cliente"), paid("usuario"), paid("today")})
    End Sub

    <Fact>
    Public Sub NoPhotoATakenNameOrNoServerWritesNothing()
        Assert.Equal({"no se pudo procesar la imagen, intenta denuevo"}, Accept(Nothing))
        ' A photo of the same user in the same second is not overwritten.
        Directory.CreateDirectory(photos)
        For ahead = 0 To 3
            File.WriteAllText(Path.Combine(photos, User.Substring(1, 3) & Now.AddSeconds(ahead).ToString("yyyyMMddHHmmss") & ".jpg"), "")
        Next
        Assert.Equal({"ERROR AL PROCESAR IMAGEN, INTENTA DENUEVO"}, Accept(New Bitmap(64, 48)))
        ' The central database can't be reached: the error is shown and the till gets no entry.
        Directory.Delete(photos, True)
        Setting("server", "")
        Assert.Single(Accept(New Bitmap(64, 48)))
        Setting("server", "localhost")
        Assert.Equal(0, TillRows("select * from tmp_dinero").Rows.Count)
        Assert.Equal(0, Sql("select * from remanentes_cobrados where contrato = '31'").Rows.Count)
    End Sub
End Class
