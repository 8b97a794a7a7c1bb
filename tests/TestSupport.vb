Imports System.Reflection
Imports System.Web.Script.Serialization

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: rows in the program's PostgreSQL database, its settings, answers to its
''' modal dialogs, the mail stand-in that stubs/start.sh starts, and the text of a PDF.
''' </summary>
Public MustInherit Class JobTest
    Implements IDisposable

    Protected Const MailPassword As String = "prendario"
    Protected Shared ReadOnly User As String = Environment.UserName.ToUpper
    Private ReadOnly savedSettings As New Dictionary(Of String, String)

    ''' <summary>Sets one of the program's settings for this test; Dispose puts the old value back.</summary>
    Protected Sub Setting(ByVal name As String, ByVal value As String)
        If Not savedSettings.ContainsKey(name) Then savedSettings(name) = GetSetting("prendario", "keys", name, "")
        SaveSetting("prendario", "keys", name, value)
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        For Each pair In savedSettings
            SaveSetting("prendario", "keys", pair.Key, pair.Value)
        Next
    End Sub

    ''' <summary>Runs SQL on dorronor with the values as @p0, @p1...; a query gives its rows.</summary>
    Protected Shared Function Sql(ByVal query As String, ByVal ParamArray values() As Object) As DataTable
        Dim rows As New DataTable
        Using da As New NpgsqlDataAdapter(query, driver())
            For i = 0 To values.Length - 1
                da.SelectCommand.Parameters.AddWithValue("@p" & i, values(i))
            Next
            da.Fill(rows)
        End Using
        Return rows
    End Function

    ''' <summary>
    ''' Runs action while a timer answers the modal dialogs that it opens: each MsgBox is closed and
    ''' its text returned, and an InputBox gets answer.
    ''' </summary>
    Protected Shared Function Answering(ByVal action As Action, Optional ByVal answer As String = "") As List(Of String)
        Dim texts As New List(Of String)
        Dim messageBoxForm = GetType(MessageBox).GetNestedType("MessageBoxForm", BindingFlags.NonPublic)
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick,
                Sub()
                    For Each f In Application.OpenForms.Cast(Of Form)().ToArray()
                        If messageBoxForm.IsInstanceOfType(f) Then
                            texts.Add(messageBoxForm.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                            f.Close()
                        ElseIf f.GetType() Is GetType(Form) AndAlso f.AcceptButton IsNot Nothing Then
                            f.Controls.OfType(Of TextBox)().Single().Text = answer
                            f.AcceptButton.PerformClick()
                        End If
                    Next
                End Sub
            t.Start()
            action()
        End Using
        Return texts
    End Function

    ''' <summary>The mails that the stand-in holds, newest first, each in full.</summary>
    Protected Shared Function Mails() As List(Of Object)
        Dim api As New JavaScriptSerializer
        Using web As New Net.WebClient
            Dim list = api.DeserializeObject(web.DownloadString("http://127.0.0.1:5080/api/messages"))
            Return CType(list("results"), Object()).Select(Function(m) api.DeserializeObject(web.DownloadString("http://127.0.0.1:5080/api/messages/" & m("id")))).ToList()
        End Using
    End Function

    Protected Shared Sub DeleteMails()
        Using web As New Net.WebClient
            web.UploadString("http://127.0.0.1:5080/api/messages/*", "DELETE", "")
        End Using
    End Sub

    ''' <summary>The attachments of a mail from Mails(), by file name, as bytes.</summary>
    Protected Shared Function Attachments(ByVal mail As Object) As Dictionary(Of String, Byte())
        Dim found As New Dictionary(Of String, Byte())
        Using web As New Net.WebClient
            For Each part In CType(mail("parts")(0)("childParts"), Object()).Where(Function(p) p("isAttachment"))
                Dim name = CStr(part("name")).Split(" "c)(0)
                found(name) = web.DownloadData("http://127.0.0.1:5080/api/messages/" & mail("id") & "/part/" & part("id") & "/content")
            Next
        End Using
        Return found
    End Function

    Protected Shared Function PdfText(ByVal pdf As Byte()) As String
        Dim file = Path.GetTempFileName()
        IO.File.WriteAllBytes(file, pdf)
        Using p = Process.Start(New ProcessStartInfo("pdftotext", "-layout " & file & " -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim text = p.StandardOutput.ReadToEnd()
            IO.File.Delete(file)
            Return text
        End Using
    End Function
End Class
