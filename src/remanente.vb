' Asks for a contract code, turns it into a number and shows a report of the amounts recorded for
' it, unless the contract already appears in remanentes_cobrados. The load handler runs the checks
' and queries in sequence on one connection, opening and closing it around each step. The
' form-level contrato and valor are filled during load and then used by the buttons. Button1
' prints two copies of the report, and Button2 passes the two values to remanente_datos.
Imports Npgsql
Public Class remanente

    Dim R As New rpt_remanente
    ''' <summary>
    ''' Stays 0 unless a row with cuenta "633R" is found. If several rows match, the last one wins.
    ''' </summary>
    Dim valor As Double = 0
    ''' <summary>
    ''' After load, this holds the decimal text of the parsed number, for example "31", not the hex
    ''' the user typed.
    ''' </summary>
    Dim contrato As String
    Private Sub remanente_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Dashes are dropped, the first five characters are skipped and the rest is read as hex.
        ' For example, "ABCDE-1F" becomes "1F", which is 31. A cancelled box, input of five characters
        ' or fewer, or non-hex text closes the form.
        Try
            contrato = InputBox("INGRESA CONTRATO", "").Replace("-", "")
            contrato = contrato.Substring(5, contrato.Length - 5)
            contrato = Convert.ToInt64(contrato, 16)
        Catch ex As Exception
            Me.Close()
            Exit Sub
        End Try

        Dim cmd As NpgsqlCommand
        Dim cn As New NpgsqlConnection(driver)
        Dim da As NpgsqlDataAdapter
        Dim dt As DataTable
        Dim nombre As String
        Dim ci As Integer = 0


        Using cmdci As New NpgsqlCommand("select contrato from remanentes_cobrados where contrato = @cont", cn)
            cmdci.Parameters.AddWithValue("@cont", contrato)
            cn.Open()
            ' With no matching row, ExecuteScalar returns Nothing, which becomes 0 here. The
            ' comparison below then fails for any nonzero contract.
            ci = cmdci.ExecuteScalar
            cn.Close()
        End Using

        If ci = contrato Then
            MsgBox("EL REMANENTE YA FUE COBRADO")
            Me.Close()
            Me.Dispose()
            Exit Sub
        End If


        da = New NpgsqlDataAdapter("select * from vw_remanentes where contrato = @contrato", cn)
        da.SelectCommand.Parameters.AddWithValue("@contrato", contrato)
        dt = New DataTable
        cn.Open()
        da.Fill(dt)
        cn.Close()
        For Each row As DataRow In dt.Rows
            If row("cuenta") = "633R" Then
                ' Rounds to two decimals through the formatted string, so 12.3456 is stored as
                ' 12.35.
                valor = Val(row("importe")).ToString("0.00")
            End If
        Next
        ' An empty result gets a placeholder row with amount 0, so the report shows a message
        ' instead of nothing.
        If dt.Rows.Count <= 0 Then
            Dim ro As DataRow = dt.NewRow
            ro("descripcion") = "No Existe Remanente"
            ro("Importe") = 0
            dt.Rows.Add(ro)
        End If


        cmd = New NpgsqlCommand("select curp from contratos where contrato = @cont", cn)
        cmd.Parameters.AddWithValue("@cont", contrato)
        nombre = ""
        cn.Open()
        ' Appending "" turns a Nothing result into an empty string, so the check below catches a
        ' missing contract.
        nombre = cmd.ExecuteScalar & ""
        cn.Close()
        If nombre = "" Then
            nombre = "NO ENCONTRADO"
        Else


            cmd = New NpgsqlCommand("select nombre from clientes where curp = @nombre", cn)
            cmd.Parameters.AddWithValue("@nombre", nombre)
            cn.Open()
            nombre = cmd.ExecuteScalar & ""
            cn.Close()
        End If


        R.SetDataSource(dt)
        R.SetParameterValue("@cliente", nombre)
        ' Converts the decimal back to uppercase hex, for example 31 becomes "1F". The five
        ' skipped leading characters are not restored.
        R.SetParameterValue("@cont", Hex(contrato).ToUpper)
        CrystalReportViewer1.ReportSource = R

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim printer As String = GetSetting("prendario", "keys", "ticket", "")
        R.PrintOptions.PrinterName = printer
        Try
            ' Called twice, so two copies are printed. The printer name comes from the saved
            ' "ticket" setting.
            R.PrintToPrinter(1, True, 1, 1)
            R.PrintToPrinter(1, True, 1, 1)
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim frm As New remanente_datos
        frm.CONTRATO = contrato
        frm.VALOR = valor
        frm.ShowDialog()
        ' Runs after the dialog closes, whatever the user did in it.
        Me.Close()
        Me.Dispose()

    End Sub
End Class
