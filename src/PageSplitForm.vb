' Loads a PDF with PDFLibNet, shows a thumbnail for each page, lets the user assign pages to
' output tabs, and writes the result with PdfSharp as one PDF per tab or one PDF per page.
' btnLoad_Click opens the document, asking for a password when the load error mentions one, resets
' the tabs to a single File1 tab and starts a thread that posts fillPageList back to the UI
' thread. fillPageList lists the pages and starts LoadPagesWorker, which exports JPEG thumbnails
' to the temp folder; its completion handler then hands the image list to the page list and every
' tab. Processing runs on SplitWorker: bwSplitFiles_DoWork copies pages from a PdfSharp document
' obtained through PdfLoader, or calls processPages to rasterize pages into new PDFs when that
' document cannot be opened. These methods share inputDocument, password, OutputFileName,
' PagesImageList, the temp-path naming of thumbnails and the "PgN" item text that encodes each
' page number.
Imports System.ComponentModel
Imports System.Threading
Imports System.IO

Imports PDFLibNet

Partial Public Class PageSplitForm

    ''' <summary>
    ''' Cleared on every load and filled only from the password dialog; bwSplitFiles_DoWork passes
    ''' it to PdfLoader, so processing reopens the file with the same password that loading used.
    ''' </summary>
    Private password As String
    ''' <summary>
    ''' A new thread is created on each successful load. It only queues fillPageList on the UI
    ''' thread and then ends.
    ''' </summary>
    Private loader As Thread

    ''' <summary>
    ''' Both delegates are built once with the form and reused by every load, so loader and
    ''' fillPageList always target the same methods.
    ''' </summary>
    Private start As New ThreadStart(AddressOf loadPages)
    Private updater As New MethodInvoker(AddressOf fillPageList)

    ''' <summary>
    ''' Declared WithEvents, so each New PDFWrapper assigned in btnLoad_Click is re-hooked to
    ''' showExportProgress through its Handles clause.
    ''' </summary>
    Private WithEvents inputDocument As New PDFWrapper

    ''' <summary>
    ''' Set only when "each page" mode is chosen in btnProcess_Click. Both split paths use it as the
    ''' base for numbered names such as book-3.pdf.
    ''' </summary>
    Dim OutputFileName As String

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub PageSplitForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' The DoWork handlers below read text boxes and tabs from worker threads; with this check
        ' on, those reads throw InvalidOperationException when running under the debugger. Their
        ' writes to labels, progress bars and message boxes go through Invoke to the UI thread.
        Control.CheckForIllegalCrossThreadCalls = False

    End Sub

    ''' <summary>
    ''' Loads the named file into a fresh PDFWrapper. Every failure path re-enables Load and Refresh
    ''' and exits before the tabs are touched. On success it resets the output tabs and starts the
    ''' thumbnail pipeline, which runs loader, then fillPageList, then LoadPagesWorker.
    ''' </summary>
    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles LoadButton.Click

        Dim tmpTabPage As TabPage
        Dim previewer As PageSplitControl

        Try

            ' Asks the running thumbnail worker to cancel, at most once, and then waits on IsBusy
            ' before the document it renders is replaced.
            While (Me.LoadPagesWorker.IsBusy)
                If Not (Me.LoadPagesWorker.CancellationPending) Then
                    Me.LoadPagesWorker.CancelAsync()
                End If
            End While

            ' A blank or whitespace-only name is raised as an ordinary exception. Its message has
            ' no "password" in it, so the catch below shows "Error: Insert a filename".
            If Me.FileNameBox.Text.Trim.Length = 0 Then
                Throw New Exception("Insert a filename")
            End If

            Me.password = String.Empty

            ' Both buttons stay off until a failure path below or loadPages_RunWorkerCompleted
            ' turns them back on.
            Me.LoadButton.Enabled = False
            Me.RefreshButton.Enabled = False

            Me.inputDocument = New PDFWrapper
            Me.inputDocument.LoadPDF(Me.FileNameBox.Text)

        Catch ex As System.Exception
            ' The only test for an encrypted file is the exception text, compared in lower case,
            ' so any load error whose message contains "password" leads to the password prompt.
            If ex.Message.ToLower.IndexOf("password") >= 0 Then

                Try
                    ' Retries on a new wrapper instead of the one whose load just failed.
                    Me.inputDocument = New PDFWrapper

                    Dim passwordForm As New PDF_Splitter.frmPassword()
                    If passwordForm.ShowDialog = DialogResult.OK Then
                        Me.password = passwordForm.Password
                        ' The dialog's entry is given to the wrapper as OwnerPassword and kept in
                        ' the password field for the later PdfLoader call.
                        Me.inputDocument.OwnerPassword = Me.password
                    Else
                        Me.LoadButton.Enabled = True
                        Me.RefreshButton.Enabled = True
                        Exit Sub
                    End If

                    Me.inputDocument.LoadPDF(Me.FileNameBox.Text)

                Catch ex2 As System.Exception
                    ' Any failure of the retry, whatever its cause, is reported as a wrong
                    ' password.
                    MsgBox("Wrong password", MsgBoxStyle.Information)
                    Me.LoadButton.Enabled = True
                    Me.RefreshButton.Enabled = True
                    Exit Sub
                End Try
            Else
                MsgBox("Error: " & ex.Message, MsgBoxStyle.Information)
                Me.LoadButton.Enabled = True
                Me.RefreshButton.Enabled = True
                Exit Sub
            End If
        End Try

        ' Every load resets the output to one "File1" tab. That tab gets no removeTab handler,
        ' unlike tabs from newFileAdd, so its remove button does nothing.
        Me.OutputTabs.TabPages.Clear()

        tmpTabPage = New TabPage
        tmpTabPage.Name = "File1"
        tmpTabPage.Text = "File1"

        ' The first tab's control takes the tab name and the source file name, like the tabs that
        ' newFileAdd creates.
        previewer = New PageSplitControl(tmpTabPage.Name, Me.FileNameBox.Text)
        previewer.Dock = DockStyle.Fill
        previewer.showLargeIcons(Me.PreviewCheckBox.Checked)

        ' Raising dropOnto on this control runs btnAdd_Click, which adds the page list's current
        ' selection to whichever tab is selected.
        AddHandler previewer.dropOnto, AddressOf Me.btnAdd_Click

        tmpTabPage.Controls.Add(previewer)
        tmpTabPage.AllowDrop = True
        Me.OutputTabs.TabPages.Add(tmpTabPage)

        ' Puts the add-file panel just right of the last tab header. With one tab, 15 + 42.8 =
        ' 57.8, which converts to 58. The panel is hidden once 10 tabs exist.
        Me.NewFilePanel.Left = 15 + (Me.OutputTabs.TabPages.Count * 42.8)
        Me.NewFilePanel.Visible = (Me.OutputTabs.TabPages.Count < 10)

        If Not (Me.inputDocument Is Nothing) Then
            Me.LeftSplitContainer.Panel1.Enabled = True
            ' The thread only posts fillPageList back to the UI thread; the rendering itself runs in
            ' LoadPagesWorker.
            loader = New System.Threading.Thread(start)
            loader.IsBackground = True
            loader.Name = "Document loader"
            loader.Start()
        End If

    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles BrowseButton.Click

        Dim input As New OpenFileDialog

        input.Filter = "PDF Files (*.pdf)|*.pdf"
        If input.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.FileNameBox.Text = input.FileName
        End If

    End Sub

    ''' <summary>
    ''' Runs on the loader thread. BeginInvoke returns at once, so the thread finishes as soon as
    ''' fillPageList is queued.
    ''' </summary>
    Private Sub loadPages()

        'Fill the page list on the UI thread
        Me.BeginInvoke(updater)

    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It builds one list item per page and starts LoadPagesWorker, which
    ''' renders the images those items will show.
    ''' </summary>
    Private Sub fillPageList()

        Me.PagesLabel.Text = "Loading..."

        ' Lets "Loading..." paint before the list is cleared and rebuilt.
        System.Windows.Forms.Application.DoEvents()

        'Fill the listview items only with the images from the renderer object
        Me.PagesListView.Items.Clear()
        Me.PagesListView.View = View.SmallIcon

        Dim lvItem As ListViewItem

        Me.PagesListView.SuspendLayout()

        For i As Integer = 1 To Me.inputDocument.PageCount
            ' For C:\docs\report.pdf, page 3 maps to <temp>\pdfsplit\reportpage-3.jpg; the same
            ' expression is rebuilt in loadPages_DoWork, loadPages_RunWorkerCompleted and
            ' RefreshButton_Click, and all four must stay identical.
            Dim tmpFile As String = System.IO.Path.GetTempPath() & "\pdfsplit\" & System.IO.Path.GetFileNameWithoutExtension(Me.FileNameBox.Text) & String.Format("page-{0}.jpg", i)
            lvItem = New ListViewItem
            ' lvPages_DoubleClick opens this path in PreviewForm when the thumbnail exists.
            lvItem.Tag = tmpFile
            ' "Pg" plus the 1-based page number is how every later step finds the page: the
            ' image-index loops, processPages and bwSplitFiles_DoWork strip "Pg" and parse the
            ' rest.
            lvItem.Text = "Pg" & i
            lvItem.ImageKey = (i - 1)
            Me.PagesListView.Items.Add(lvItem)
        Next

        Me.PagesListView.ResumeLayout()

        ' RunWorkerAsync throws InvalidOperationException if the worker is still busy;
        ' btnLoad_Click waits on IsBusy before it gets here.
        Me.LoadPagesWorker.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It exports every page to a JPEG under the temp pdfsplit folder in
    ''' a single call, then reads each file back into a new PagesImageList. The list views are not
    ''' given that list until RunWorkerCompleted.
    ''' </summary>
    Private Sub loadPages_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles LoadPagesWorker.DoWork

        Me.Invoke(New MethodInvoker(Sub() Me.PagesLabel.Text = Me.inputDocument.PageCount & " Pages (rendering)"))

        ' Creating this per-file folder also creates its parent pdfsplit folder, which is where
        ' the exported JPEGs are written.
        System.IO.Directory.CreateDirectory(System.IO.Path.GetTempPath() & "\pdfsplit\" & System.IO.Path.GetFileNameWithoutExtension(Me.FileNameBox.Text))

        ' The export is given reportpage.jpg and writes reportpage-1.jpg, reportpage-2.jpg and so
        ' on, which are the names read back below and in fillPageList.
        Dim output As String = System.IO.Path.GetTempPath() & "\pdfsplit\" & System.IO.Path.GetFileNameWithoutExtension(Me.FileNameBox.Text) & "page.jpg"

        ' Replaces the form's image list on this thread. The old list stays attached to the list
        ' views until RunWorkerCompleted assigns the new one.
        Me.PagesImageList = New ImageList

        ' Progress from this call arrives through ExportJpgProgress in showExportProgress, which
        ' posts it to PagesLabel.
        Me.inputDocument.ExportJpg(output, 1, Me.inputDocument.PageCount, 60.0, 80, -1)

        'Fill the imagelist with the pages extracted on the temp folder
        For i As Integer = 1 To Me.inputDocument.PageCount
            Dim tmpFile As String = System.IO.Path.GetTempPath() & "\pdfsplit\" & System.IO.Path.GetFileNameWithoutExtension(Me.FileNameBox.Text) & String.Format("page-{0}.jpg", i)
            ' Read into memory, since Image.FromFile keeps each JPEG open for as long as the image
            ' lives and a later export of the same file could not overwrite it.
            Me.PagesImageList.Images.Add(Image.FromStream(New MemoryStream(File.ReadAllBytes(tmpFile))))
            System.Windows.Forms.Application.DoEvents()
        Next

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after rendering, including when DoWork stopped early. It rebuilds the
    ''' image list if it is incomplete, re-enables the buttons, and points the main list and every
    ''' tab's list at the images by index.
    ''' </summary>
    Private Sub loadPages_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles LoadPagesWorker.RunWorkerCompleted

        Dim i As Integer

        Try

            ' Covers a DoWork that ended before every page was read. For example, with 12 pages
            ' but 9 images, all 12 JPEGs are read again from disk. A missing file throws, and the
            ' catch shows its message.
            If Me.PagesImageList.Images.Count <> Me.inputDocument.PageCount Then
                Me.PagesImageList = New ImageList

                For i = 1 To Me.inputDocument.PageCount
                    Me.PagesImageList.Images.Add(Image.FromStream(New MemoryStream(File.ReadAllBytes(System.IO.Path.GetTempPath() & "\pdfsplit\" & System.IO.Path.GetFileNameWithoutExtension(Me.FileNameBox.Text) & String.Format("page-{0}.jpg", i)))))
                    System.Windows.Forms.Application.DoEvents()
                Next
            End If

            Me.LoadButton.Enabled = True
            Me.RefreshButton.Enabled = True

            Me.PagesLabel.Text = Me.inputDocument.PageCount & " Pages loaded"

            ' Thumbnails are shown at 110 by 110 pixels whatever size the export produced.
            Me.PagesImageList.ImageSize = New Size(110, 110)
            Me.PagesListView.LargeImageList = Me.PagesImageList

            If Me.PreviewCheckBox.Checked Then
                Me.PagesListView.View = View.LargeIcon
            End If

            'Force the IL index for listview items on the first tab
            Dim lvItem As ListViewItem
            ' Thumbnails were added to the image list without keys, so the ImageKey set in
            ' fillPageList matches nothing; ImageIndex i - 1 ties page i to the i-th image instead.
            For i = 1 To Me.inputDocument.PageCount
                lvItem = Me.PagesListView.Items.Item(i - 1)
                lvItem.ImageIndex = (i - 1)
            Next

            ' Each tab is expected to hold its PageSplitControl as Controls(0), as btnLoad_Click
            ' and newFileAdd add it.
            For Each tmpTab As TabPage In Me.OutputTabs.TabPages

                Dim tmpSplitControl As PageSplitControl = tmpTab.Controls(0)

                'Set the IL for all the tabs/listviews
                tmpSplitControl.lvPages.LargeImageList = Me.PagesImageList

                'Force the IL index for listview items on the others tabs
                Dim lvItem2 As ListViewItem
                For Each lvItem2 In tmpSplitControl.lvPages.Items
                    ' Tab items can be any subset of pages, so the index comes from their text:
                    ' "Pg12" becomes 12, which gives image index 11.
                    lvItem2.ImageIndex = Integer.Parse(lvItem2.Text.Replace("Pg", String.Empty)) - 1
                Next
            Next

        Catch ex As System.Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Switches the main list between small and large icons and passes the same choice to every
    ''' tab. A tab whose first control is not a PageSplitControl is skipped by the empty catch.
    ''' </summary>
    Private Sub chkPreview_CheckedChanged(sender As Object, e As EventArgs) Handles PreviewCheckBox.CheckedChanged
        If Me.PreviewCheckBox.Checked Then
            Me.PagesListView.View = View.LargeIcon
        Else
            Me.PagesListView.View = View.SmallIcon
        End If
        For Each tmpTab As TabPage In Me.OutputTabs.TabPages
            Try
                Dim tmpSplitControl As PageSplitControl = tmpTab.Controls(0)
                tmpSplitControl.showLargeIcons(Me.PreviewCheckBox.Checked)
            Catch ex As Exception

            End Try
        Next
    End Sub

    ''' <summary>
    ''' Keeps the progress panel centred. For example, a width of 800 and a panel width of 300 give
    ''' Left = 400 - 150 = 250.
    ''' </summary>
    Private Sub PageSplitForm_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        Me.SplitPanel.Left = (Me.Width / 2) - (Me.SplitPanel.Width / 2)
        Me.SplitPanel.Top = (Me.Height / 2) - (Me.SplitPanel.Height / 2)
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Previews open only in large-icon mode and only for the first selected item.
    ''' </summary>
    Private Sub lvPages_DoubleClick(sender As Object, e As EventArgs) Handles PagesListView.DoubleClick
        If Me.PagesListView.SelectedItems.Count = 0 Or Not (Me.PreviewCheckBox.Checked) Then
            Exit Sub
        End If
        ' Compares the exact runtime type name, so subclasses of ListViewItem are not previewed.
        If Me.PagesListView.SelectedItems(0).GetType.ToString = "System.Windows.Forms.ListViewItem" Then
            Dim imgFile As String = CStr(Me.PagesListView.SelectedItems(0).Tag)
            If File.Exists(imgFile) Then
                Dim imgViewer As New PreviewForm(imgFile)
                imgViewer.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds a new output tab named one past the number in the last tab's text. "page3" gives
    ''' "page4". "File1" has no "page" to strip, and Val("File1") is 0, so the first new tab is
    ''' "page1".
    ''' </summary>
    Private Sub newFileAdd(ByVal sender As Object, ByVal e As EventArgs) Handles NewFilePanel.Click

        If Me.PagesListView.Items.Count = 0 Then
            MsgBox("Please load a file first", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' "Each page" mode writes one file per page and ignores the tabs, so no tab is added.
        If (Me.EachPageCheckBox.Checked) Then
            Exit Sub
        End If

        Try

            Dim FileNewTab As New TabPage
            ' & binds more loosely than +, so the number is computed first and then appended to
            ' "page".
            FileNewTab.Name = "page" & Val(Me.OutputTabs.TabPages.Item(Me.OutputTabs.TabPages.Count - 1).Text.Replace("page", "")) + 1
            FileNewTab.Text = FileNewTab.Name

            Dim newPreview As New PageSplitControl(FileNewTab.Name, Me.FileNameBox.Text)
            newPreview.Dock = DockStyle.Fill

            newPreview.lvPages.LargeImageList = Me.PagesImageList
            newPreview.showLargeIcons(Me.PreviewCheckBox.Checked)

            ' Only tabs created here can be removed, through their control's removeTab event.
            AddHandler newPreview.removeTab, AddressOf Me.removeFileTab
            AddHandler newPreview.dropOnto, AddressOf Me.btnAdd_Click

            FileNewTab.Controls.Add(newPreview)
            FileNewTab.AllowDrop = True
            Me.OutputTabs.TabPages.Add(FileNewTab)
            Me.NewFilePanel.Left = 15 + (Me.OutputTabs.TabPages.Count * 42.8)
            Me.NewFilePanel.Visible = (Me.OutputTabs.TabPages.Count < 10)

            ' Selecting the new tab makes a following btnAdd_Click, such as the one from
            ' NewFilePanel_DragDrop, fill this tab.
            Me.OutputTabs.SelectedTab = FileNewTab
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The sender is the tab's PageSplitControl, and its Parent is the TabPage that gets removed.
    ''' </summary>
    Private Sub removeFileTab(sender As Object, e As EventArgs)

        Me.OutputTabs.TabPages.Remove(DirectCast(sender, PageSplitControl).Parent)
        ' One remaining tab puts the panel at a fixed 60. Otherwise it uses the same formula as
        ' elsewhere; for example, 3 tabs give 15 + 128.4, which converts to 143.
        Me.NewFilePanel.Left = IIf(Me.OutputTabs.TabPages.Count = 1, 60, 15 + (Me.OutputTabs.TabPages.Count * 42.8))
        Me.NewFilePanel.Visible = (Me.OutputTabs.TabPages.Count < 10)
    End Sub

    ''' <summary>
    ''' In "each page" mode the tabs and the add-file panel are disabled, since processing ignores
    ''' them.
    ''' </summary>
    Private Sub chkEachPage_CheckedChanged(sender As Object, e As EventArgs) Handles EachPageCheckBox.CheckedChanged
        Me.OutputTabs.Enabled = Not (Me.EachPageCheckBox.Checked)
        Me.NewFilePanel.Enabled = Not (Me.EachPageCheckBox.Checked)
    End Sub

    ''' <summary>
    ''' Clones each selected page item into the selected tab and counts those that addFileToList
    ''' accepts. It also runs for dropOnto and for drops on NewFilePanel.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles AddButton.Click

        Dim addCount As Integer = 0
        Dim currentSP As PageSplitControl = Me.OutputTabs.SelectedTab.Controls(0)

        For Each lvItem As ListViewItem In Me.PagesListView.SelectedItems

            If (currentSP.addFileToList(lvItem.Clone)) Then
                addCount += 1
            End If
        Next

        If (addCount > 0) Then
            currentSP.updateItemsSize()
        End If

        ' And binds tighter than Or, so the message appears when one item was selected and not
        ' added, or when nothing was added. Examples: 3 selected and 2 added shows nothing; 1
        ' selected and rejected shows it; 0 selected also shows it, because addCount is 0.
        If Not (addCount = Me.PagesListView.SelectedItems.Count) And (Me.PagesListView.SelectedItems.Count = 1) Or (addCount = 0) Then MsgBox("Some files could not be added because they are already in the current list", MsgBoxStyle.Information)

    End Sub

    ''' <summary>
    ''' Offers every page to the selected tab. Items that addFileToList rejects are skipped without
    ''' a message.
    ''' </summary>
    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles AddAllButton.Click

        Dim addCount As Integer = 0
        Dim currentSP As PageSplitControl = Me.OutputTabs.SelectedTab.Controls(0)

        For Each lvItem As ListViewItem In Me.PagesListView.Items
            If (currentSP.addFileToList(lvItem.Clone)) Then
                addCount += 1
            End If
        Next

        If (addCount > 0) Then
            currentSP.updateItemsSize()
        End If

    End Sub

    Private Sub btnAddOdd_Click(sender As Object, e As EventArgs) Handles AddOddButton.Click

        Dim addCount As Integer = 0
        Dim currentSP As PageSplitControl = Me.OutputTabs.SelectedTab.Controls(0)
        Dim position As Integer = 1

        For Each lvItem As ListViewItem In Me.PagesListView.Items
            ' position is 1-based in the page list, which fillPageList fills in page
            ' order, so odd positions are pages 1, 3, 5 and so on. AndAlso keeps the other pages
            ' from reaching addFileToList.
            If (position Mod 2 = 1 AndAlso currentSP.addFileToList(lvItem.Clone)) Then
                addCount += 1
            End If
            position += 1
        Next

        If (addCount > 0) Then
            currentSP.updateItemsSize()
        End If

    End Sub

    ''' <summary>
    ''' Same as btnAddOdd_Click for even positions, which are pages 2, 4, 6 and so on.
    ''' </summary>
    Private Sub btnAddEven_Click(sender As Object, e As EventArgs) Handles AddEvenButton.Click

        Dim addCount As Integer = 0
        Dim currentSP As PageSplitControl = Me.OutputTabs.SelectedTab.Controls(0)
        Dim position As Integer = 1

        For Each lvItem As ListViewItem In Me.PagesListView.Items
            If (position Mod 2 = 0 AndAlso currentSP.addFileToList(lvItem.Clone)) Then
                addCount += 1
            End If
            position += 1
        Next

        If (addCount > 0) Then
            currentSP.updateItemsSize()
        End If

    End Sub

    ''' <summary>
    ''' Removes the selected items from the selected tab's list only; the main page list is
    ''' unchanged.
    ''' </summary>
    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles RemoveButton.Click

        Dim currentSP As PageSplitControl = Me.OutputTabs.SelectedTab.Controls(0)

        For Each lvItem As ListViewItem In currentSP.getSelectedItems
            lvItem.Remove()
        Next

    End Sub

    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles ClearButton.Click

        Dim currentSP As PageSplitControl = Me.OutputTabs.SelectedTab.Controls(0)

        currentSP.lvPages.Items.Clear()

    End Sub

    ''' <summary>
    ''' Drags the SelectedListViewItemCollection itself. Its type name,
    ''' "System.Windows.Forms.ListView+SelectedListViewItemCollection", is the data format that the
    ''' DragOver and DragDrop handlers look for.
    ''' </summary>
    Private Sub lvPages_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles PagesListView.ItemDrag
        Me.PagesListView.DoDragDrop(Me.PagesListView.SelectedItems, DragDropEffects.Move)
    End Sub

    ''' <summary>
    ''' In "each page" mode it first asks for a base output name. Otherwise each tab supplies its
    ''' own OutputFileName. It then disables the form, shows the centred progress panel and starts
    ''' SplitWorker; bwSplitFiles_RunWorkerCompleted restores the form.
    ''' </summary>
    Private Sub btnProcess_Click(sender As Object, e As EventArgs) Handles ProcessButton.Click

        If Me.PagesListView.Items.Count = 0 Then
            MsgBox("Please load a file first", MsgBoxStyle.Information)
            Exit Sub
        End If

        If Me.EachPageCheckBox.Checked Then

            Dim saveFile As New SaveFileDialog
            saveFile.Filter = "PDF Files (*.pdf)|*.pdf"

            If saveFile.ShowDialog <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
            Me.OutputFileName = saveFile.FileName

        End If

        Me.Enabled = False

        Me.SplitPanel.Left = (Me.Width / 2) - (Me.SplitPanel.Width / 2)
        Me.SplitPanel.Top = (Me.Height / 2) - (Me.SplitPanel.Height / 2)
        Me.SplitPanel.Visible = True

        ' Lets the panel paint before the worker starts.
        System.Windows.Forms.Application.DoEvents()

        Me.SplitWorker.RunWorkerAsync()

    End Sub

    ''' <summary>
    ''' Runs on the SplitWorker thread when PdfLoader cannot open the source. Each wanted page is
    ''' exported as a JPEG and drawn over a whole new PdfSharp page, either one file per page or one
    ''' file per tab.
    ''' </summary>
    Private Sub processPages()

        Try

            If Me.EachPageCheckBox.Checked Then

                Me.Invoke(New MethodInvoker(Sub()
                    Me.PageProgressBar.Value = 0
                    Me.PageProgressBar.Maximum = Me.inputDocument.PageCount
                End Sub))
                System.Windows.Forms.Application.DoEvents()

                'Running on the document pages
                For pageNumber As Integer = 1 To Me.inputDocument.PageCount

                    'Change progress for: Work on page
                    Dim pageFileName As String = String.Format(System.IO.Path.Combine(System.IO.Path.GetDirectoryName(Me.OutputFileName), System.IO.Path.GetFileNameWithoutExtension(Me.OutputFileName)) & "-{0}.pdf", pageNumber)
                    Me.Invoke(New MethodInvoker(Sub()
                        Me.FileLabel.Text = "Processing: " & System.IO.Path.GetFileName(pageFileName)
                        Me.OverallProgressBar.Maximum = 1
                        Me.PageLabel.Text = String.Format("Working on: {0} of {1}", Me.OverallProgressBar.Value, Me.OverallProgressBar.Maximum)
                        Me.OverallProgressBar.Value = 0
                    End Sub))
                    System.Windows.Forms.Application.DoEvents()

                    ' The new document is bound to pageFileName and written out by Close below.
                    Dim tmpDoc As New PdfSharp.Pdf.PdfDocument(pageFileName)

                    Dim tmpPage As PdfSharp.Pdf.PdfPage = tmpDoc.Pages.Add()
                    inputDocument.ExportJpg(System.IO.Path.GetTempPath() & "\page.jpg", pageNumber, pageNumber, 120.0, 100, -1)

                    Dim xGr As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(tmpPage)
                    ' The export is given "\page.jpg" and numbers its output per page, e.g. page 5
                    ' is <temp>\page-5.jpg.
                    Dim img As PdfSharp.Drawing.XImage = PdfSharp.Drawing.XImage.FromFile(System.IO.Path.GetTempPath() & String.Format("\page-{0}.jpg", pageNumber))

                    ' Stretches the rendered page over the new page's full width and height.
                    xGr.DrawImage(img, 0, 0, tmpPage.Width, tmpPage.Height)

                    ' The image is disposed before its file is deleted, so the file can be
                    ' removed.
                    img.Dispose()
                    IO.File.Delete(System.IO.Path.GetTempPath() & String.Format("\page-{0}.jpg", pageNumber))

                    tmpDoc.Close()

                    'Change progress for: Work on page
                    Me.Invoke(New MethodInvoker(Sub()
                        Me.OverallProgressBar.Value = 1
                        Me.PageLabel.Text = String.Format("Working on: {0} of {1}", Me.OverallProgressBar.Value, Me.OverallProgressBar.Maximum)
                    End Sub))
                    System.Windows.Forms.Application.DoEvents()

                    Me.Invoke(New MethodInvoker(Sub() Me.PageProgressBar.Value += 1))
                    System.Windows.Forms.Application.DoEvents()
                    ' Leaves only when the flag is set and at least two pages are counted, so a
                    ' flag raised during page 1 still lets page 2 be written.
                    If CancellationStatus._Exit And Me.PageProgressBar.Value >= 2 Then
                        Exit Sub
                    End If
                Next

            Else
                'Save different files

                Me.Invoke(New MethodInvoker(Sub()
                    Me.PageProgressBar.Value = 0
                    Me.PageProgressBar.Maximum = Me.OutputTabs.TabCount
                End Sub))

                ' One output PDF per tab, named by the tab control's OutputFileName, with pages in
                ' the tab's list order.
                For Each tmpTab As TabPage In Me.OutputTabs.TabPages

                    Dim tmpSplitControl As PageSplitControl = tmpTab.Controls(0)

                    Me.Invoke(New MethodInvoker(Sub()
                        Me.OverallProgressBar.Maximum = tmpSplitControl.getItems.Count
                        Me.OverallProgressBar.Value = 0
                    End Sub))
                    Dim newDoc As New PdfSharp.Pdf.PdfDocument(tmpSplitControl.OutputFileName)
                    Me.Invoke(New MethodInvoker(Sub() Me.FileLabel.Text = "Processing: " & System.IO.Path.GetFileName(tmpSplitControl.OutputFileName)))
                    System.Windows.Forms.Application.DoEvents()

                    For Each lvItem As ListViewItem In tmpSplitControl.getItems
                        ' "Pg7" gives page 7 of the source.
                        Dim pageNumber As Integer = CInt(lvItem.Text.Replace("Pg", String.Empty))

                        Dim tmpPage As PdfSharp.Pdf.PdfPage = newDoc.Pages.Add()
                        inputDocument.ExportJpg(System.IO.Path.GetTempPath() & "\page.jpg", pageNumber, pageNumber, 120.0, 100, -1)

                        Dim xGr As PdfSharp.Drawing.XGraphics = PdfSharp.Drawing.XGraphics.FromPdfPage(tmpPage)
                        Dim img As PdfSharp.Drawing.XImage = PdfSharp.Drawing.XImage.FromFile(System.IO.Path.GetTempPath() & String.Format("\page-{0}.jpg", pageNumber))

                        xGr.DrawImage(img, 0, 0, tmpPage.Width, tmpPage.Height)

                        img.Dispose()
                        IO.File.Delete(System.IO.Path.GetTempPath() & String.Format("\page-{0}.jpg", pageNumber))

                        Me.Invoke(New MethodInvoker(Sub()
                            Me.PageLabel.Text = String.Format("Working on: {0} of {1}", Me.OverallProgressBar.Value, Me.OverallProgressBar.Maximum)
                            Me.OverallProgressBar.Value += 1
                        End Sub))
                        System.Windows.Forms.Application.DoEvents()
                        ' Exit For leaves only this tab's page loop. This tab's file is still
                        ' closed, and the next tab starts with its counter back at 0.
                        If CancellationStatus._Exit And Me.OverallProgressBar.Value >= 2 Then
                            Exit For
                        End If
                    Next
                    newDoc.Close()

                    Me.Invoke(New MethodInvoker(Sub() Me.PageProgressBar.Value += 1))
                    System.Windows.Forms.Application.DoEvents()

                Next
            End If

        Catch ex As Exception
            ' processPages is called from inside a Catch block of bwSplitFiles_DoWork, so this
            ' rethrow reaches that method's outer catch, which shows "Error:".
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the SplitWorker thread. If PdfLoader opens the source, pages are copied as PDF
    ''' objects; if it throws, processPages rasterizes them instead. The outcome is reported by
    ''' message box through Invoke.
    ''' </summary>
    Private Sub bwSplitFiles_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles SplitWorker.DoWork

        'Can the file be opened for copying its pages?
        Dim doc As PdfSharp.Pdf.PdfDocument = Nothing

        Try

            Dim pagesRendered As Boolean = False
            Try
                ' Uses the same file and password that the load used.
                doc = PdfLoader.getPdfDocument(Me.FileNameBox.Text, Me.password)
            Catch ex2 As System.Exception
                'The file could not be opened: save rendered page images instead
                Me.processPages()
                pagesRendered = True
            End Try

            If Not pagesRendered Then

                If Me.EachPageCheckBox.Checked Then

                    Me.Invoke(New MethodInvoker(Sub()
                        Me.PageProgressBar.Value = 0
                        Me.PageProgressBar.Maximum = doc.PageCount
                    End Sub))
                    System.Windows.Forms.Application.DoEvents()

                    'Running on the document pages
                    For Each iPage As PdfSharp.Pdf.PdfPage In doc.Pages

                        'Change progress for: Work on page
                        Dim pageFileName As String = String.Format(Path.Combine(Path.GetDirectoryName(Me.OutputFileName), Path.GetFileNameWithoutExtension(Me.OutputFileName)) & "-{0}.pdf", Me.PageProgressBar.Value + 1)
                        Me.Invoke(New MethodInvoker(Sub()
                            Me.FileLabel.Text = "Processing: " & Path.GetFileName(pageFileName)
                            Me.OverallProgressBar.Maximum = 1
                            Me.PageLabel.Text = String.Format("Working on: {0} of {1}", Me.OverallProgressBar.Value, Me.OverallProgressBar.Maximum)
                            Me.OverallProgressBar.Value = 0
                        End Sub))
                        System.Windows.Forms.Application.DoEvents()

                        Dim tmpDoc As New PdfSharp.Pdf.PdfDocument(pageFileName)
                        tmpDoc.Pages.Add(iPage)
                        tmpDoc.Close()

                        'Change progress for: Work on page
                        Me.Invoke(New MethodInvoker(Sub()
                            Me.OverallProgressBar.Value = 1
                            Me.PageLabel.Text = String.Format("Working on: {0} of {1}", Me.OverallProgressBar.Value, Me.OverallProgressBar.Maximum)
                        End Sub))
                        System.Windows.Forms.Application.DoEvents()

                        Me.Invoke(New MethodInvoker(Sub() Me.PageProgressBar.Value += 1))
                        System.Windows.Forms.Application.DoEvents()
                        If CancellationStatus._Exit And Me.PageProgressBar.Value >= 2 Then
                            Exit For
                        End If
                    Next

                Else
                    'Save different files

                    Me.Invoke(New MethodInvoker(Sub()
                        Me.PageProgressBar.Value = 0
                        Me.PageProgressBar.Maximum = Me.OutputTabs.TabCount
                    End Sub))
                    System.Windows.Forms.Application.DoEvents()

                    For Each tmpTab As TabPage In Me.OutputTabs.TabPages

                        Dim tmpSplitControl As PageSplitControl = tmpTab.Controls(0)

                        Me.Invoke(New MethodInvoker(Sub()
                            Me.FileLabel.Text = "Processing: " & System.IO.Path.GetFileName(tmpSplitControl.OutputFileName)
                            Me.OverallProgressBar.Maximum = tmpSplitControl.getItems.Count
                            Me.OverallProgressBar.Value = 0
                        End Sub))
                        System.Windows.Forms.Application.DoEvents()

                        Dim tmpDoc As New PdfSharp.Pdf.PdfDocument(tmpSplitControl.OutputFileName)

                        For Each lvItem As ListViewItem In tmpSplitControl.getItems

                            Dim pageNumber As Integer = CInt(lvItem.Text.Replace("Pg", String.Empty))

                            ' Item numbers are 1-based and Pages is 0-based, so "Pg1" reads
                            ' doc.Pages(0).
                            tmpDoc.Pages.Add(doc.Pages(pageNumber - 1))

                            Me.Invoke(New MethodInvoker(Sub()
                                Me.PageLabel.Text = String.Format("Working on: {0} of {1}", Me.OverallProgressBar.Value, Me.OverallProgressBar.Maximum)
                                Me.OverallProgressBar.Value += 1
                            End Sub))
                            System.Windows.Forms.Application.DoEvents()
                            If CancellationStatus._Exit And Me.OverallProgressBar.Value >= 2 Then
                                Exit For
                            End If
                        Next
                        tmpDoc.Close()

                        Me.Invoke(New MethodInvoker(Sub() Me.PageProgressBar.Value += 1))
                        System.Windows.Forms.Application.DoEvents()
                    Next
                End If
                ' Runs only on the copy path; the catch below disposes doc when an error
                ' interrupts it.
                doc.Dispose()

            End If

            ' The same flag that stopped the loops chooses between the "canceled" and "Done!"
            ' messages.
            If CancellationStatus._Exit Then
                Me.Invoke(New MethodInvoker(Sub() MsgBox("Process canceled", MsgBoxStyle.Information)))
            Else
                Me.Invoke(New MethodInvoker(Sub() MsgBox("Done!", MsgBoxStyle.Information)))
            End If

        Catch ex As Exception
            If doc IsNot Nothing Then doc.Dispose()
            Me.Invoke(New MethodInvoker(Sub() MsgBox("Error: " & ex.Message, MsgBoxStyle.Information)))
        End Try

    End Sub

    ''' <summary>
    ''' Accepts a move only for page-list drags. For any other data, Effect is left unchanged.
    ''' </summary>
    Private Sub NewFilePanel_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles NewFilePanel.DragOver

        For i As Integer = 0 To e.Data.GetFormats.Length - 1
            If e.Data.GetFormats()(i).Equals("System.Windows.Forms.ListView+SelectedListViewItemCollection") Then
                e.Effect = DragDropEffects.Move
            End If
        Next

    End Sub

    Private Sub NewFilePanel_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles NewFilePanel.DragDrop

        For i As Integer = 0 To e.Data.GetFormats.Length - 1
            If e.Data.GetFormats()(i).Equals("System.Windows.Forms.ListView+SelectedListViewItemCollection") Then
                ' Creates and selects a new tab first, so btnAdd_Click then puts the dragged pages
                ' into it.
                newFileAdd(sender, New EventArgs)
                btnAdd_Click(sender, New EventArgs)
            End If
        Next

    End Sub

    ''' <summary>
    ''' While page items are dragged over the tab strip, the tab under the pointer is selected and
    ''' the cursor jumps to the centre of its header. For example, a header at X 40, Y 2, 80 wide
    ''' and 20 high puts the cursor at (80, 12) in the control.
    ''' </summary>
    Private Sub OutputTabs_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles OutputTabs.DragOver

        For i As Integer = 0 To e.Data.GetFormats.Length - 1
            If e.Data.GetFormats()(i).Equals("System.Windows.Forms.ListView+SelectedListViewItemCollection") Then
                'Get the current tab under the pointer
                Dim tabC As TabControl = sender
                Dim tabP As Point = tabC.PointToClient(New Point(e.X, e.Y))
                Dim tIndex As Integer = getSelectedTabIndex(tabP, tabC)

                'Select the tab under the pointer while dragging
                If tIndex <> tabC.SelectedIndex Then
                    tabC.SelectedIndex = tIndex
                    tabC.Focus()
                    Dim tabRect As Rectangle = tabC.GetTabRect(tIndex)
                    System.Windows.Forms.Cursor.Position = tabC.PointToScreen(New Point(tabRect.X + tabRect.Width / 2, tabRect.Y + tabRect.Height / 2))

                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the index of the first tab whose header rectangle contains p, which is in
    ''' tab-control client coordinates.
    ''' </summary>
    Private Function getSelectedTabIndex(ByVal p As Point, ByVal tabM As TabControl) As Integer
        Dim i As Integer = 0
        Dim tabRect As Rectangle
        For i = 0 To tabM.TabCount - 1
            tabRect = tabM.GetTabRect(i)
            If tabRect.Contains(p.X, p.Y) Then
                Return i
            End If
        Next
        'No tab under the pointer: keep the current one
        Return tabM.SelectedIndex
    End Function

    ''' <summary>
    ''' Runs on the UI thread after either split path, including after errors, so the form is always
    ''' re-enabled.
    ''' </summary>
    Private Sub bwSplitFiles_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles SplitWorker.RunWorkerCompleted

        Me.SplitPanel.Visible = False
        Me.Enabled = True

    End Sub

    ''' <summary>
    ''' donePages of totalPages are done; 7 of 20 shows 35%.
    ''' </summary>
    Private Function showExportProgress(ByVal totalPages As Integer, ByVal donePages As Integer) As Boolean Handles inputDocument.ExportJpgProgress
        ' Raised on the worker threads that export pages.
        Me.Invoke(New MethodInvoker(Sub()
            ' The division is floating-point, so 1 of 3 rounds to 33. Invoke blocks the exporting
            ' thread until the label is updated. No return value is assigned, so the function
            ' returns False.
            PagesLabel.Text = _
      String.Format("Tpages {0} ->" & vbLf & " Cpages are {1}% completed", totalPages, Math.Round(donePages / totalPages * 100, 0))
        End Sub))
    End Function

    ''' <summary>
    ''' Reattaches the thumbnails like loadPages_RunWorkerCompleted, without changing buttons or
    ''' labels. It does nothing when no pages are listed, and any error is swallowed before the
    ''' cursor is reset.
    ''' </summary>
    Private Sub RefreshButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefreshButton.Click

        If (Me.PagesListView.Items.Count = 0) Then
            Return
        End If

        Me.Cursor = Cursors.WaitCursor

        Try

            ' Rereads the JPEGs only when the image list is incomplete, for example after a
            ' cancelled or failed render.
            If Me.PagesImageList.Images.Count <> Me.inputDocument.PageCount Then
                Me.PagesImageList = New ImageList

                For i As Integer = 1 To Me.inputDocument.PageCount
                    Me.PagesImageList.Images.Add(Image.FromStream(New MemoryStream(File.ReadAllBytes(System.IO.Path.GetTempPath() & "\pdfsplit\" & System.IO.Path.GetFileNameWithoutExtension(Me.FileNameBox.Text) & String.Format("page-{0}.jpg", i)))))
                    System.Windows.Forms.Application.DoEvents()
                Next
            End If

            Me.PagesImageList.ImageSize = New Size(110, 110)
            Me.PagesListView.LargeImageList = Me.PagesImageList

            If Me.PreviewCheckBox.Checked Then
                Me.PagesListView.View = View.LargeIcon
            End If

            'Force the IL index for listview items on the first tab
            For i As Integer = 1 To Me.inputDocument.PageCount
                Dim lvItem As ListViewItem = Me.PagesListView.Items.Item(i - 1)
                lvItem.ImageIndex = (i - 1)
            Next

            For Each tmpTab As TabPage In Me.OutputTabs.TabPages

                Dim tmpSplitControl As PageSplitControl = tmpTab.Controls(0)

                'Set the IL for all the tabs/listviews
                tmpSplitControl.lvPages.LargeImageList = Me.PagesImageList

                'Force the IL index for listview items on the others tabs
                For Each lvItem2 As ListViewItem In tmpSplitControl.lvPages.Items
                    lvItem2.ImageIndex = Integer.Parse(lvItem2.Text.Replace("Pg", String.Empty)) - 1
                Next
            Next

        Catch ex As Exception

        End Try

        Me.Cursor = Cursors.Default

    End Sub
End Class
