' Queries the current Windows user's movements with a positive amount, loads them into the rp_caja
' report, and exports it as a PDF beside the executable. It then mails the PDF to the address in
' TextBox1, using sender values read with GetSetting.
Imports Microsoft.VisualBasic
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Npgsql
Imports System.Data
Public Class smtp_passwd
    Dim contador As String = ""
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub KryptonButton1_Click(sender As System.Object, e As System.EventArgs) Handles KryptonButton1.Click
        ' Disabling the form blocks repeat clicks while the query, export and mail run, and it is
        ' enabled again after either success or a caught error.
        Me.Enabled = False
        Try
            Dim dt As New Data.DataTable
            Using conn As New NpgsqlConnection(driver)
                Using da = New NpgsqlDataAdapter("select numero,importe, tipo,operacion from vw_movs where usuario = @user AND IMPORTE >0", conn)
                    da.SelectCommand.Parameters.AddWithValue("@user", Environment.UserName.ToUpper)
                    conn.Open()
                    da.Fill(dt)
                    conn.Close()
                End Using
            End Using

            Dim rp As New rp_caja
            rp.SetDataSource(dt)

            Dim filename As String = Application.StartupPath
            ' On user ANA's second click the file is reporte_ANA_yyyy_MM_dd_1.pdf, while the first
            ' click adds no suffix.
            filename = My.Computer.FileSystem.CombinePath(filename, "reporte_" & System.Environment.UserName.ToUpper & "_" & Now.ToString("yyyy_MM_dd") & (If(Val(contador) > 0, "_" & contador, "")) & ".pdf")

            rp.ExportToDisk(ExportFormatType.PortableDocFormat, filename)
            ' The counter rises only after a successful export, so a failed attempt reuses the
            ' same file name.
            contador = Val(contador) + 1
            rp.Dispose()
            rp = Nothing
            send_Mail(GetSetting("prendario", "keys", "mailUser", ""), TextBox1.Text, "CORTE DE CAJA " & System.Environment.UserName.ToUpper, filename, "Corte de Caja " & System.Environment.UserName.ToUpper, GetSetting("prendario", "keys", "emailFranq", ""))
        Catch ex As Exception
            ' A failed query or export is shown and the form is enabled again for a retry.
            MsgBox(ex.Message)
        End Try
        Me.Enabled = True
    End Sub
End Class
