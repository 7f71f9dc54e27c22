' Stand-in for FlexCel.Render, FlexCel.Winforms and FlexCel.Pdf of the FlexCel spreadsheet library.
' The renderer is not rebuilt: these plain stand-ins let the preview screen run. The preview and
' the printed pages are blank, a PDF holds one blank page a visible sheet and is not signed.
Imports System.IO
Imports System.Security.Cryptography.Pkcs
Imports FlexCel.Core

Namespace FlexCel.Render

    Public Class FlexCelImgExport
        Public Property Workbook As ExcelFile
        Public Property AllVisibleSheets As Boolean
        Public Property PageSize As Object
        Public Property ResetPageNumberOnEachSheet As Boolean
        Public Property Resolution As Double
    End Class

    Public Class FlexCelPrintDocument
        Inherits System.Drawing.Printing.PrintDocument
        Public Property Workbook As ExcelFile
        Public Property AllVisibleSheets As Boolean
        Public Property ResetPageNumberOnEachSheet As Boolean
    End Class

    Public Class TPdfProperties
        Public Property Author As String
        Public Property Creator As String
        Public Property Title As String
    End Class

    Public Class FlexCelPdfExport
        Implements IDisposable
        Private _stream As Stream
        Public Property Workbook As ExcelFile
        Public Property AllowOverwritingFiles As Boolean
        Public Property Compress As Boolean
        Public Property FontEmbed As Pdf.TFontEmbed
        Public ReadOnly Property Properties As New TPdfProperties

        Public Sub New()
        End Sub

        Public Sub New(ByVal workbook As ExcelFile, ByVal allowOverwritingFiles As Boolean)
            Me.Workbook = workbook
            Me.AllowOverwritingFiles = allowOverwritingFiles
        End Sub

        Public Sub Sign(ByVal signature As Pdf.TPdfSignature)
        End Sub

        Public Sub BeginExport(ByVal outStream As Stream)
            _stream = outStream
        End Sub

        ''' <summary>Writes a PDF of one blank page a visible sheet, with the document properties.</summary>
        Public Sub ExportAllVisibleSheets(ByVal resetPageNumberOnEachSheet As Boolean, ByVal pdfFileName As String)
            ' Both arguments, Compress and FontEmbed are ignored here, and every page gets the
            ' same fixed 595 by 842 point MediaBox, whereas FlexCel sizes and draws each page from
            ' the sheet's page setup and cells.
            Dim pages As Integer = Workbook.VisibleSheetCount()
            Dim objects As New List(Of String) From {
                "<< /Type /Catalog /Pages 2 0 R >>",
                "<< /Type /Pages /Count " & pages & " /Kids [" & String.Join(" ", Enumerable.Range(4, pages).Select(Function(n) n & " 0 R")) & "] >>",
                "<< /Title (" & PdfText(Properties.Title) & ") /Author (" & PdfText(Properties.Author) & ") /Creator (" & PdfText(Properties.Creator) & ") >>"}
            For p As Integer = 1 To pages
                objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] >>")
            Next
            Dim pdf As New System.Text.StringBuilder("%PDF-1.4" & vbLf)
            Dim offsets As New List(Of Integer)
            For n As Integer = 1 To objects.Count
                offsets.Add(pdf.Length)
                pdf.Append(n & " 0 obj" & vbLf & objects(n - 1) & vbLf & "endobj" & vbLf)
            Next
            Dim xref As Integer = pdf.Length
            pdf.Append("xref" & vbLf & "0 " & (objects.Count + 1) & vbLf & "0000000000 65535 f " & vbLf)
            For Each o As Integer In offsets
                pdf.Append(o.ToString("0000000000") & " 00000 n " & vbLf)
            Next
            pdf.Append("trailer" & vbLf & "<< /Size " & (objects.Count + 1) & " /Root 1 0 R /Info 3 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
            Dim bytes As Byte() = System.Text.Encoding.ASCII.GetBytes(pdf.ToString())
            _stream.Write(bytes, 0, bytes.Length)
        End Sub

        Private Shared Function PdfText(ByVal s As String) As String
            Return New String((If(s, String.Empty)).Select(Function(c) If(c < ChrW(32) OrElse c > ChrW(126), "?"c, c)).ToArray()).Replace("\", "\\").Replace("(", "\(").Replace(")", "\)")
        End Function

        Public Sub EndExport()
            _stream.Flush()
            _stream = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace

Namespace FlexCel.Winforms

    ''' <summary>A blank preview pane that counts a page a visible sheet.</summary>
    Public Class FlexCelPreview
        Inherits Panel
        Private _startPage As Integer = 1
        Public Property CacheSize As Integer
        Public Property Document As Render.FlexCelImgExport
        Public Property InterpolationMode As Drawing2D.InterpolationMode
        Public Property SmoothingMode As Drawing2D.SmoothingMode
        Public Property PageXSeparation As Integer
        Public Property PageYSeparation As Integer
        Public Property ThumbnailLarge As FlexCelPreview
        Public Property ThumbnailSmall As FlexCelPreview
        Public Property Zoom As Double = 1

        Public Property StartPage As Integer
            Get
                Return _startPage
            End Get
            Set(ByVal value As Integer)
                _startPage = Math.Max(1, Math.Min(value, TotalPages))
            End Set
        End Property

        Public ReadOnly Property TotalPages As Integer
            Get
                Dim xls As ExcelFile = Document?.Workbook
                If xls Is Nothing Then Return 1
                Return Math.Max(1, xls.VisibleSheetCount())
            End Get
        End Property

        Public Sub InvalidatePreview()
            StartPage = _startPage
            Invalidate()
        End Sub
    End Class

End Namespace

Namespace FlexCel.Pdf

    ''' <summary>
    ''' FlexCel's TFontEmbed has further members besides Embed; this stub defines only that one.
    ''' </summary>
    Public Enum TFontEmbed
        Embed
    End Enum

    Public Class TBuiltInSignerFactory
        Public Sub New(ByVal signer As CmsSigner)
        End Sub
    End Class

    Public Class TPdfSignature
        Public Sub New(ByVal signerFactory As TBuiltInSignerFactory, ByVal name As String, ByVal reason As String, ByVal location As String, ByVal contactInfo As String)
        End Sub
    End Class

End Namespace
