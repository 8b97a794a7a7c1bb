''' <summary>Till cut-off by mail: smtp_passwd's ACEPTAR exports rp_caja from vw_movs and mails it.</summary>
Public Class CorteDeCajaTests
    Inherits JobTest

    ''' <summary>
    ''' Points the program at the local database and mail accounts, then leaves vw_movs with four
    ''' rows for the checks below.
    ''' </summary>
    Public Sub New()
        Setting("server", "localhost")
        Setting("mailUser", "reportes@prendario.test")
        Setting("emailFranq", "franquicia@prendario.test")
        Setting("EmailInfo", "info@prendario.test")
        Setting("sucursal", "CENTRO")
        ' Clears earlier rows of this user and of OTRO so that the rows inserted next are the only
        ' ones the report can show.
        Sql("delete from vw_movs where usuario in (@p0, 'OTRO')", User)
        ' Rows 1 and 4 belong to the current user with an amount, row 2 has a zero amount and row
        ' 3 belongs to OTRO, so only rows 1 and 4 are expected in the report.
        Sql("insert into vw_movs values (1, 150.5, 'ABONO', 'EMPENO', @p0), (2, 0, 'ABONO', 'SIN IMPORTE', @p0), " &
            "(3, 99, 'CARGO', 'DE OTRO', 'OTRO'), (4, 20, 'CARGO', 'REFRENDO', @p0)", User)
        ' Empties the mail store so that Mails() counts only what this test sends.
        DeleteMails()
    End Sub

    ''' <summary>The reports go beside the test host; each test removes them.</summary>
    Public Overrides Sub Dispose()
        ' ACEPTAR writes its PDF beside the program, and a second press adds a _1 suffix, so
        ' leftovers would change the names a later run sees.
        For Each report In Directory.GetFiles(Application.StartupPath, "reporte_*.pdf")
            File.Delete(report)
        Next
        MyBase.Dispose()
    End Sub

    Private Shared Function Accept(ByVal form As smtp_passwd, ByVal password As String) As List(Of String)
        form.TextBox1.Text = password
        ' Answering collects every MsgBox text shown while the click runs, so a successful send
        ' returns just "Mensaje Enviado".
        Return Answering(Sub() form.KryptonButton1.PerformClick())
    End Function

    <Fact>
    Public Sub MailsTheReportOfTheUsersMovementsWithAnAmount()
        Using form As New smtp_passwd
            form.Show()
            Assert.Equal({"Mensaje Enviado"}, Accept(form, MailPassword))
            Assert.Equal({"Mensaje Enviado"}, Accept(form, MailPassword))
        End Using

        Dim sent = Mails()
        Assert.Equal(2, sent.Count)
        ' Mails() lists newest first, so index 1 is the first ACEPTAR's mail and index 0 the
        ' second's.
        Dim first = sent(1)
        Assert.Equal("CORTE DE CAJA " & User & " CENTRO", first("subject"))
        Assert.Equal("franquicia@prendario.test", String.Join(",", CType(first("to"), Object())))
        Assert.Equal("info@prendario.test", String.Join(",", CType(first("bcc"), Object())))
        ' The attachment name is reporte_, the user, then today's date as yyyy_MM_dd, so the test
        ' expects the mail on the day it runs.
        Dim report = PdfText(Attachments(first)("reporte_" & User & "_" & Now.ToString("yyyy_MM_dd") & ".pdf"))
        Assert.Contains("1 | 150.50 | ABONO | EMPENO", report)
        Assert.Contains("4 | 20.00 | CARGO | REFRENDO", report)
        Assert.DoesNotContain("SIN IMPORTE", report)
        Assert.DoesNotContain("DE OTRO", report)
        ' The second ACEPTAR of the same dialog writes a new file.
        Assert.Equal({"reporte_" & User & "_" & Now.ToString("yyyy_MM_dd") & "_1.pdf"}, Attachments(sent(0)).Keys)
    End Sub

    <Fact>
    Public Sub AWrongPasswordOrNoServerSendsNothing()
        Using form As New smtp_passwd
            form.Show()
            ' Only the last text is checked, since the wrong password may show other messages
            ' before "NO SE PUDO ENVIAR".
            Assert.Equal("NO SE PUDO ENVIAR", Accept(form, "wrong").Last())
            ' The database can't be reached: the error is shown and the dialog can be used again.
            Setting("server", "")
            Assert.Single(Accept(form, MailPassword))
            Assert.True(form.Enabled)
        End Using
        ' Neither the wrong password nor the missing server may deliver a mail.
        Assert.Empty(Mails())
    End Sub
End Class
