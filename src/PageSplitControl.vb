Public Class PageSplitControl
    Sub New(ByVal sFileNumber As String, ByVal sFileName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        txtFileName.Text = System.IO.Path.GetDirectoryName(sFileName) & "\" & System.IO.Path.GetFileNameWithoutExtension(sFileName) & " " & sFileNumber & ""
        ' Keeps the file number passed to the constructor.
        mFileNumber = sFileNumber
    End Sub

    Private mFirstItemHandler As ItemActionHandler
    Private mSecondItemHandler As ItemActionHandler
    Private mFileNumber As String

    Public Delegate Sub ItemActionHandler(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Raised when pages dragged from the page list are dropped on lvPages.
    ''' </summary>
    Public Event dropOnto As ItemActionHandler
    ''' <summary>
    ''' Raised by btnRemove, so that the form removes this tab.
    ''' </summary>
    Public Event removeTab As ItemActionHandler

    ''' <summary>
    ''' The file this tab is saved to: txtFileName as a .pdf file.
    ''' </summary>
    Public ReadOnly Property OutputFileName() As String
        Get
            If txtFileName.Text.ToLower.EndsWith(".pdf") Then
                Return txtFileName.Text
            End If
            Return txtFileName.Text & ".pdf"
        End Get
    End Property

    Public Sub showLargeIcons(ByVal large As Boolean)
        If large Then
            lvPages.View = View.LargeIcon
        Else
            lvPages.View = View.SmallIcon
        End If
    End Sub

    ''' <summary>
    ''' Returns False when a page with the same text is already in the list.
    ''' </summary>
    Public Function addFileToList(ByVal item As ListViewItem) As Boolean
        For Each lvItem As ListViewItem In lvPages.Items
            If lvItem.Text = item.Text Then
                Return False
            End If
        Next
        lvPages.Items.Add(item)
        Return True
    End Function

    Public Sub updateItemsSize()
        lvPages.ArrangeIcons()
    End Sub

    Public Function getItems() As ListView.ListViewItemCollection
        Return lvPages.Items
    End Function

    ''' <summary>
    ''' A copy in list order, so the caller may remove the items while walking it.
    ''' </summary>
    Public Function getSelectedItems() As List(Of ListViewItem)
        Return lvPages.Items.Cast(Of ListViewItem).Where(Function(lvItem) lvItem.Selected).ToList()
    End Function

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Dim output As New SaveFileDialog
        output.Filter = "PDF Files (*.pdf)|*.pdf"
        If output.ShowDialog() = DialogResult.OK Then
            txtFileName.Text = output.FileName
        End If
    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click
        RaiseEvent removeTab(Me, e)
    End Sub

    Private Sub lvPages_DragOver(sender As Object, e As DragEventArgs) Handles lvPages.DragOver
        If e.Data.GetDataPresent("System.Windows.Forms.ListView+SelectedListViewItemCollection") Then
            e.Effect = DragDropEffects.Move
        End If
    End Sub

    Private Sub lvPages_DragDrop(sender As Object, e As DragEventArgs) Handles lvPages.DragDrop
        If e.Data.GetDataPresent("System.Windows.Forms.ListView+SelectedListViewItemCollection") Then
            RaiseEvent dropOnto(Me, e)
        End If
    End Sub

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
            ' Parses the number after "Page " so pages sort numerically, e.g. "Page 9" before
            ' "Page 10". Text not in that form throws a FormatException.
            Dim xPage As Integer = Integer.Parse(CType(x, ListViewItem).SubItems(col).Text.Replace("Page ", String.Empty))
            Dim yPage As Integer = Integer.Parse(CType(y, ListViewItem).SubItems(col).Text.Replace("Page ", String.Empty))
            Return xPage.CompareTo(yPage)
        End Function
    End Class
End Class
