Public Class PageSplitControl
    Sub New(ByVal sFileNumber As String, ByVal sFileName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        txtFileName.Text = System.IO.Path.GetDirectoryName(sFileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(sFileName) & " " & sFileNumber & ""
        ' Keeps the file number passed to the constructor.
        mFileType = sFileNumber
    End Sub

    Private mFirstItemHandler As ItemActionHandler
    Private mSecondItemHandler As ItemActionHandler
    Private mFileType As String

    Public Class NumericItemComparer
        Implements IComparer
        Private col As Integer
        ''' <summary>
        ''' Without an argument the first column is compared, which is the item's own text.
        ''' </summary>
        Public Sub New()
            col = 0
        End Sub
        Public Sub New(ByVal column As Integer)
            col = column
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim result As Integer = -1
            ' Parses the number after "Page " so pages sort numerically, e.g. "Page 9" before
            ' "Page 10". Text not in that form throws a FormatException.
            Dim xPage As Integer = Integer.Parse(CType(x, ListViewItem).SubItems(col).Text.Replace("Page ", String.Empty))
            Dim yPage As Integer = Integer.Parse(CType(y, ListViewItem).SubItems(col).Text.Replace("Page ", String.Empty))
            result = xPage.CompareTo(yPage)
            Return result
        End Function
    End Class
End Class
