Partial Public Class PreviewForm
    Private fileToPreview As String

#Region "PreviewForm"
    ''' <summary>
    ''' Initialise the form
    ''' </summary>
    Public Sub New(ByVal fileToPreview As String)
        ' Set before LoadPreviewForm so the path is already available while loading.
        Me.fileToPreview = fileToPreview
        Me.LoadPreviewForm()

    End Sub
#End Region ' PreviewForm
End Class
