''' <summary>Leftover lookup and receipt: remanente asks a contract, shows rpt_remanente and prints it.</summary>
Public Class RemanenteTests
    Inherits JobTest

    ''' <summary>
    ''' Each run starts from the same rows for contracts 31 to 33 in the four tables the form reads.
    ''' </summary>
    Public Sub New()
        Setting("server", "localhost")
        Sql("delete from vw_remanentes where contrato in ('31', '32', '33'); delete from remanentes_cobrados where contrato in ('31', '32', '33');" &
            "delete from contratos where contrato in ('31', '32', '33'); delete from clientes where curp = 'CURP31'")
        ' Contract 31 has two leftover rows and a client through contratos and clientes, 33 has
        ' one row but no contratos entry, and 32 has nothing, which gives the found, no-client and
        ' missing cases.
        Sql("insert into vw_remanentes values ('31', '633R', 'REMANENTE A FAVOR', 1234.56), ('31', '100A', 'VENTA', 3000), ('33', '633R', 'SIN CLIENTE', 10);" &
            "insert into contratos values ('31', 'CURP31'); insert into clientes values ('CURP31', 'JUAN PEREZ LOPEZ')")
    End Sub

    ''' <summary>
    ''' Shows remanente and types the contract into its InputBox; gives the MsgBox texts. Where Load
    ''' closes and disposes the form, Mono's Show throws ObjectDisposedException.
    ''' </summary>
    Private Shared Function Open(ByVal form As remanente, ByVal typed As String) As List(Of String)
        ' The typed text goes to the InputBox that Load opens, and the returned list holds the
        ' MsgBox texts shown meanwhile.
        Return Answering(Sub()
                             Try
                                 form.Show()
                             Catch ex As ObjectDisposedException
                             End Try
                         End Sub, typed)
    End Function

    <Fact>
    Public Sub ShowsTheLeftoverOfAContractTypedWithItsPrefix()
        Using form As New remanente
            ' "ABCDE-1F" makes the report carry @cont 1F and contract 31's rows, with no message
            ' shown.
            Assert.Empty(Open(form, "ABCDE-1F"))
            Dim report = form.CrystalReportViewer1.Text
            Assert.Contains("@cont: 1F", report)
            Assert.Contains("@cliente: JUAN PEREZ LOPEZ", report)
            Assert.Contains("31 | 633R | REMANENTE A FAVOR | 1234.56", report)
            Assert.Contains("31 | 100A | VENTA | 3000.00", report)
            ' The private field valor is read by reflection and must hold the 633R row's 1234.56,
            ' not the 3000 of the VENTA row.
            Assert.Equal(1234.56, GetType(remanente).GetField("valor", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(form))
        End Using
    End Sub

    <Fact>
    Public Sub ContractsNotGivenAlreadyPaidMissingOrWithoutClient()
        Using notGiven As New remanente
            ' An empty answer makes the form end with DialogResult.Cancel and show no message.
            Assert.Empty(Answering(Sub() Assert.Equal(DialogResult.Cancel, notGiven.ShowDialog()), ""))
        End Using
        ' A paid row for contract 31 makes the same lookup report EL REMANENTE YA FUE COBRADO and
        ' dispose the form.
        Sql("insert into remanentes_cobrados (importe, contrato) values (10, '31')")
        Using paid As New remanente
            Assert.Equal({"EL REMANENTE YA FUE COBRADO"}, Open(paid, "ABCDE-1F"))
            Assert.True(paid.IsDisposed)
        End Using
        Using missing As New remanente
            Open(missing, "ABCDE-20")
            ' With no leftover rows, the report holds a single row whose concept is No Existe
            ' Remanente and whose amount is 0.
            Assert.Contains(" | No Existe Remanente | 0", missing.CrystalReportViewer1.Text)
        End Using
        Using noClient As New remanente
            Open(noClient, "ABCDE-21")
            ' Without a contratos row the client shows as NO ENCONTRADO, yet contract 33's
            ' leftover row is still listed.
            Assert.Contains("@cliente: NO ENCONTRADO", noClient.CrystalReportViewer1.Text)
            Assert.Contains("33 | 633R | SIN CLIENTE | 10.00", noClient.CrystalReportViewer1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PrintsTwoReceiptsOnTheTicketPrinter()
        ' The receipt printer comes from the ticket setting, and the printed files are looked for
        ' among the new files in the user's PDF folder.
        Setting("ticket", "TICKET")
        Dim printed = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Directory.CreateDirectory(printed)
        Dim before = Directory.GetFiles(printed)
        Using form As New remanente
            Open(form, "ABCDE-1F")
            Assert.Empty(Answering(Sub() form.Button1.PerformClick()))
        End Using
        Dim receipts As String() = {}
        ' Printing finishes after the click returns, so this polls every 500 ms, up to 60 times
        ' (30 seconds), until two new files appear.
        For wait = 1 To 60
            receipts = Directory.GetFiles(printed).Except(before).ToArray()
            If receipts.Length >= 2 Then Exit For
            Threading.Thread.Sleep(500)
        Next
        ' A last pause lets a late extra file appear, so the count check fails if more than two
        ' receipts are printed.
        Threading.Thread.Sleep(500)
        Assert.Equal(2, Directory.GetFiles(printed).Except(before).Count())
        ' Each receipt must carry the client's name from the clientes row.
        Assert.All(receipts, Sub(receipt) Assert.Contains("JUAN PEREZ LOPEZ", PdfText(File.ReadAllBytes(receipt))))
    End Sub

    <Fact>
    Public Sub AnUnknownPrinterIsReportedAndTheFormStays()
        ' An unknown printer must produce exactly one non-empty message while the form stays open.
        Setting("ticket", "NO_EXISTE")
        Using form As New remanente
            Open(form, "ABCDE-1F")
            Assert.NotEmpty(Answering(Sub() form.Button1.PerformClick()).Single())
            Assert.False(form.IsDisposed)
        End Using
    End Sub
End Class
