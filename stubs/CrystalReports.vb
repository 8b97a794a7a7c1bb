' Stand-in for Crystal Reports (CrystalDecisions.*), a report designer and renderer that is not
' served here. It holds only the members that the program uses. The .rpt layouts are not read: a
' report's content is its text, made from its input: the report's name, each parameter with its
' value, then one line for each row of its data source with the values of its columns. It is
' exported as a PDF file (through PDFsharp), printed through System.Drawing.Printing and shown by
' CrystalReportViewer.
Imports System.Drawing.Printing
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace CrystalDecisions.Shared
    Public Enum ExportFormatType
        NoFormat = 0
        PortableDocFormat = 5
    End Enum

    Public Class ExportOptions
    End Class

    Public Interface IParameterField
    End Interface

    Public Class RequestContext
    End Class
End Namespace

Namespace CrystalDecisions.ReportSource
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(ByVal request As [Shared].RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromMinutes(5)
    End Class
End Namespace

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class Section
    End Class

    Public Class ReportDefinition
        ''' <summary>
        ''' Sections stays empty in this stub, whereas a loaded Crystal report lists the sections of
        ''' its layout.
        ''' </summary>
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New List(Of [Shared].IParameterField)
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String = ""
    End Class

    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private Const LinesPerPage As Integer = 60
        Private data As DataTable
        Private ReadOnly parameters As New List(Of KeyValuePair(Of String, Object))

        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property DataDefinition As New DataDefinition

        Public Sub SetDataSource(ByVal dataTable As DataTable)
            data = dataTable
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal value As Object)
            ' Any name is accepted here and replaces an earlier value of the same name, whereas
            ' Crystal Reports throws when the loaded report defines no parameter with that name.
            parameters.RemoveAll(Function(p) p.Key = name)
            parameters.Add(New KeyValuePair(Of String, Object)(name, value))
        End Sub

        ''' <summary>The report's name, its parameters, then one line a data row.</summary>
        Friend Function ContentLines() As List(Of String)
            Dim lines As New List(Of String) From {Me.GetType().Name}
            For Each p In parameters
                lines.Add(p.Key & ": " & Convert.ToString(p.Value))
            Next
            If data IsNot Nothing Then
                For Each row As DataRow In data.Rows
                    lines.Add(String.Join(" | ", Array.ConvertAll(row.ItemArray, Function(v) Convert.ToString(v))))
                Next
            End If
            Return lines
        End Function

        Public Sub ExportToDisk(ByVal formatType As [Shared].ExportFormatType, ByVal fileName As String)
            ' Only PDF is written here and any other format throws NotSupportedException, while
            ' Crystal Reports also exports formats such as Word, Excel and rich text.
            If formatType <> [Shared].ExportFormatType.PortableDocFormat Then Throw New NotSupportedException(formatType.ToString())
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New DejaVuFontResolver
            Dim lines = ContentLines()
            Using doc As New PdfDocument()
                Dim font As New XFont("DejaVu Sans", 10)
                For first = 0 To lines.Count - 1 Step LinesPerPage
                    Using g = XGraphics.FromPdfPage(doc.AddPage())
                        For i = first To Math.Min(first + LinesPerPage, lines.Count) - 1
                            g.DrawString(lines(i), font, XBrushes.Black, 40, 50 + (i - first) * 12)
                        Next
                    End Using
                Next
                doc.Save(fileName)
            End Using
        End Sub

        ''' <summary>Prints pages startPageN to endPageN (0 and 0: all) on PrintOptions.PrinterName.</summary>
        Public Sub PrintToPrinter(ByVal nCopies As Integer, ByVal collated As Boolean, ByVal startPageN As Integer, ByVal endPageN As Integer)
            Dim lines = ContentLines()
            Dim lastPage = (lines.Count - 1) \ LinesPerPage + 1
            If endPageN > 0 Then lastPage = Math.Min(lastPage, endPageN)
            Dim page = Math.Max(startPageN, 1)
            Using doc As New PrintDocument()
                If PrintOptions.PrinterName <> "" Then doc.PrinterSettings.PrinterName = PrintOptions.PrinterName
                doc.PrinterSettings.Copies = CShort(nCopies)
                doc.PrinterSettings.Collate = collated
                AddHandler doc.PrintPage,
                    Sub(sender, e)
                        Using font As New Font(FontFamily.GenericSansSerif, 9)
                            Dim first = (page - 1) * LinesPerPage
                            For i = first To Math.Min(first + LinesPerPage, lines.Count) - 1
                                e.Graphics.DrawString(lines(i), font, Brushes.Black, e.MarginBounds.Left, e.MarginBounds.Top + (i - first) * font.GetHeight(e.Graphics))
                            Next
                        End Using
                        page += 1
                        e.HasMorePages = page <= lastPage
                    End Sub
                doc.Print()
            End Using
        End Sub
    End Class

    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String
    End Class

    ''' <summary>PDFsharp takes its fonts from a resolver: every face is DejaVu Sans from Debian's fonts-dejavu-core.</summary>
    Friend Class DejaVuFontResolver
        Implements IFontResolver

        Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo("DejaVuSans")
        End Function

        Public Function GetFont(ByVal faceName As String) As Byte() Implements IFontResolver.GetFont
            Return System.IO.File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf")
        End Function
    End Class
End Namespace

Namespace CrystalDecisions.Windows.Forms
    ''' <summary>Shows the text of the report that ReportSource holds.</summary>
    Public Class CrystalReportViewer
        Inherits TextBox

        Private source As Object

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            ScrollBars = System.Windows.Forms.ScrollBars.Both
            WordWrap = False
        End Sub

        Public Property ActiveViewIndex As Integer
        Public Property DisplayGroupTree As Boolean
        Public Property DisplayStatusBar As Boolean
        Public Property DisplayToolbar As Boolean
        ''' <summary>
        ''' SelectionFormula is only stored and never filters the shown rows, unlike Crystal
        ''' Reports, which applies it to the report's records.
        ''' </summary>
        Public Property SelectionFormula As String
        Public Property ViewTimeSelectionFormula As String

        Public Property ReportSource As Object
            Get
                Return source
            End Get
            Set(ByVal value As Object)
                source = value
                Dim report = TryCast(value, CrystalReports.Engine.ReportDocument)
                Text = If(report Is Nothing, "", String.Join(Environment.NewLine, report.ContentLines()))
            End Set
        End Property
    End Class
End Namespace
