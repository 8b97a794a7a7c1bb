' Shared helpers whose settings come from the VB registry area under "prendario"/"keys". send_Mail
' builds one high-priority message with a single file attachment, adds the stored sucursal value
' to the subject, and blind-copies the stored EmailInfo address when one is set. It then sends
' through Gmail's SMTP server on port 587 with SSL and reports the result in message boxes. driver
' builds a PostgreSQL connection string whose host and password come from those settings.
Imports System.Windows.Forms
Imports Npgsql
Imports System.Net
Module Module1

    Public Sub send_Mail(ByVal user As String, ByVal password As String, ByVal asunto As String, ByVal adjunto As String, ByVal cuerpo As String, ByVal destino As String)

        ' Se establecen los parámetros del email

        Dim s As String = GetSetting("prendario", "keys", "sucursal", "")
        ' With no sucursal stored, the subject still gains a trailing space, e.g. "Informe"
        ' becomes "Informe ".
        asunto = asunto + " " + s


        Dim myMailMessage As New System.Net.Mail.MailMessage()
        Dim mySmtpClient As New System.Net.Mail.SmtpClient()

        '' -------- Variables -------------------------------------

        Dim EmailUser As String
        Dim EmailPass As String
        Dim EmailHost As String
        Dim EmailPort As String
        Dim EmailSSL As Integer


        EmailUser = user 'Nombre de usuario del correo.
        EmailPass = password 'Clave.
        EmailHost = "smtp.gmail.com" 'Host de GMail.
        EmailPort = "587" 'Puerto de GMail
        EmailSSL = 1 'Enable SSL, en caso que necesitemos seguridad SSL.

        '' --------------------------------------------------------

        myMailMessage.From = New System.Net.Mail.MailAddress(EmailUser, Environment.UserName.ToUpper)
        ' A malformed destino throws here, before the Try, so the caller gets the error and no
        ' message box appears.
        myMailMessage.To.Add(destino)

        Dim copiaOculta As String = GetSetting("prendario", "keys", "EmailInfo", "")
        ' The hidden copy is added only when an EmailInfo address is stored.
        If copiaOculta <> "" Then myMailMessage.Bcc.Add(copiaOculta)

        myMailMessage.Body = cuerpo
        myMailMessage.Subject = asunto

        ' The file at adjunto is opened here; a missing path throws before any send attempt,
        ' outside the Try.
        myMailMessage.Attachments.Add(New Net.Mail.Attachment(adjunto))

        myMailMessage.Priority = System.Net.Mail.MailPriority.High

        mySmtpClient.Port = EmailPort
        'Servidor de salida
        mySmtpClient.Host = EmailHost

        'Enable SSL?
        If EmailSSL = 1 Then
            mySmtpClient.EnableSsl = True
        Else
            mySmtpClient.EnableSsl = False
        End If

        ' The login uses the same address that was set as sender.
        mySmtpClient.Credentials = New System.Net.NetworkCredential(user, EmailPass)

        'Enviamos el mensaje
        Try
            mySmtpClient.Send(myMailMessage)
            ' The attachment's file is released whether or not the mail was sent.
            myMailMessage.Attachments.Dispose()
            myMailMessage = Nothing

            MsgBox("Mensaje Enviado")

        Catch ex As Exception
            MsgBox(ex.Message)
            MsgBox("NO SE PUDO ENVIAR")
            myMailMessage.Attachments.Dispose()
        Finally
            ' Runs after success or failure, so the client is always disposed.
            mySmtpClient.Dispose()
        End Try


    End Sub

    ''' <summary>
    ''' Each call builds a new string; a missing host or password setting becomes empty.
    ''' </summary>
    Public Function driver() As String

        Dim bui = New NpgsqlConnectionStringBuilder()
        bui.Database = "dorronor"
        bui.Host = GetSetting("Prendario", "Keys", "server", "")
        bui.Password = GetSetting("Prendario", "Keys", "dbPassword", "")
        bui.UserName = "postgres"
        bui.Timeout = 1000
        driver = bui.ConnectionString
    End Function
End Module
