' Picks which dialog to show from the program's first command-line argument: "send" in any case,
' or no argument, opens the mail password dialog, "rem" opens the remanente dialog, and in both
' cases this form closes once that dialog returns.
Imports System.Windows.Forms
Partial Public Class Form1
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim f As New remanente
        f.ShowDialog()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a first argument, reading index 1 raises an error; this line makes the load skip
        ' it and carry on.
        On Error Resume Next

        Dim PARAMETRO As String = Environment.GetCommandLineArgs(1)


        ' A missing (PARAMETRO stays Nothing) or empty first argument falls back to the mail dialog.
        If String.IsNullOrEmpty(PARAMETRO) Then PARAMETRO = "send"

        ' Any other argument matches no case, so this form stays open.
        Select Case PARAMETRO.ToUpper

            Case "send".ToUpper
                Dim f As New smtp_passwd
                f.ShowDialog()
                Me.Close()
                Me.Dispose()
            Case "rem".ToUpper
                Dim f As New remanente
                f.ShowDialog()
                Me.Close()
                Me.Dispose()

        End Select

    End Sub
End Class
