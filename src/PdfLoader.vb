''' <summary>
''' Opens the input file with PDFsharp for copying its pages into new documents.
''' </summary>
Public Class PdfLoader
    ''' <summary>
    ''' Throws when PDFsharp can't open the file, e.g. for a wrong password or an encryption it
    ''' does not support.
    ''' </summary>
    Public Shared Function getPdfDocument(ByVal fileName As String, ByVal password As String) As PdfSharp.Pdf.PdfDocument
        Return PdfSharp.Pdf.IO.PdfReader.Open(fileName, password, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
    End Function
End Class
