''' <summary>
''' Checks that a chosen file reaches the page list. Each test runs inside Ui.Run on the shared
''' window thread and builds the main window with MainWindow or Loaded. It then drives the window's
''' buttons and asserts on the page list, its image list and the message texts that Ui collected in
''' Said. Answers for the password, file and preview windows are registered with WhenShown before
''' the click that opens them, because the watcher matches an open window by its title as soon as
''' that window is visible. Run clears Said first, so each test sees only its own messages.
''' </summary>
Public Class LoadTests

    <Fact>
    Sub TheProgramOpensTheWholeSplitter()
        Run(Sub()
                Dim shown As Boolean = False
                WhenShown("PDF Splitter", Sub(main As PDF_Splitter.frmMain)
                                              Dim preview As CheckBox = main.SplitControl.PreviewCheckBox
                                              ' shown is True only if the preview checkbox's
                                              ' rectangle, mapped to the screen and back into the
                                              ' main window's client coordinates, lies wholly
                                              ' inside the client area, meaning the splitter
                                              ' control is laid out in view.
                                              shown = main.ClientRectangle.Contains(main.RectangleToClient(preview.RectangleToScreen(preview.ClientRectangle)))
                                              ' Closing the main window ends the program's message
                                              ' loop, so Main returns and the assert below runs.
                                              main.Close()
                                          End Sub)
                ' This starts the program's own startup, so the window checked is the one the
                ' program opens, not one built by MainWindow.
                My.MyApplication.Main({})
                Assert.True(shown)
            End Sub)
    End Sub

    <Fact>
    Sub LoadListsThePagesAndRendersTheirThumbnails()
        Run(Sub()
                Dim splitter As PageSplitForm = MainWindow()
                Dim labels As New List(Of String)
                ' Every label text is recorded, so the test can see that loading passed through
                ' "100% completed" and not only the final "Pages loaded" that LoadFile waits for.
                AddHandler splitter.PagesLabel.TextChanged, Sub() labels.Add(splitter.PagesLabel.Text)
                ' Only texts set from a thread other than the label's are collected, so an empty
                ' list shows that progress reached the label through its own thread.
                Dim offThread As List(Of String) = WrittenByWorkers(splitter.PagesLabel)
                LoadFile(splitter, MakePdf(5))
                Assert.Equal("Pg1,Pg2,Pg3,Pg4,Pg5", Texts(splitter.PagesListView.Items))
                Assert.Equal(5, splitter.PagesListView.LargeImageList.Images.Count)
                ' The fifth item uses image 4, so thumbnails are indexed in page order.
                Assert.Equal(4, splitter.PagesListView.Items(4).ImageIndex)
                Assert.Contains(labels, Function(text) text.EndsWith("100% completed"))
                Assert.Empty(offThread)
                Assert.Empty(Said)
            End Sub)
    End Sub

    <Fact>
    Sub WithoutAReadableFileLoadAndSaveSayWhy()
        Run(Sub()
                Dim splitter As PageSplitForm = MainWindow()
                ' Process with nothing loaded gives the first message, and Load with no name typed
                ' gives the second. The third comes from loading a name in a new, empty folder,
                ' which cannot exist.
                splitter.ProcessButton.PerformClick()
                splitter.LoadButton.PerformClick()
                splitter.FileNameBox.Text = Path.Combine(NewFolder(), "missing.pdf")
                splitter.LoadButton.PerformClick()
                Assert.Equal(3, Said.Count)
                Assert.Equal("Please load a file first", Said(0))
                Assert.Equal("Error: Insert a filename", Said(1))
                Assert.StartsWith("Error: ", Said(2))
                ' After a failed load the button is enabled again, so the user can retry.
                Assert.True(splitter.LoadButton.Enabled)
            End Sub)
    End Sub

    <Fact>
    Sub BrowseSetsTheInputFileAndATabsOutputFile()
        Run(Sub()
                Dim file As String = MakePdf(1)
                Dim output As String = Path.Combine(NewFolder(), "out.pdf")
                Dim splitter As PageSplitForm = MainWindow()
                ' The answer has to be registered before the click because the dialog opens
                ' modally inside PerformClick and is answered from the watcher's timer.
                WhenShown("Open", Sub(dialog) ChooseFile(dialog, file, "Open"))
                splitter.BrowseButton.PerformClick()
                Assert.Equal(file, splitter.FileNameBox.Text)
                LoadFile(splitter, file)
                WhenShown("Save As", Sub(dialog) ChooseFile(dialog, output, "Save"))
                ' Each output tab has its own browse button, and its Save As answer sets only that
                ' tab's OutputFileName.
                CurrentTab(splitter).btnBrowse.PerformClick()
                Assert.Equal(output, CurrentTab(splitter).OutputFileName)
            End Sub)
    End Sub

    <Fact>
    Sub TheRightPasswordOpensAProtectedFile()
        Run(Sub()
                ' Loaded registers the Password answer before loading, so the protected file's
                ' three pages are listed.
                Dim splitter As PageSplitForm = Loaded(MakePdf(3, "secret"), "secret")
                Assert.Equal("Pg1,Pg2,Pg3", Texts(splitter.PagesListView.Items))
            End Sub)
    End Sub

    <Fact>
    Sub AWrongPasswordOrCancelLeavesTheFileUnloaded()
        Run(Sub()
                Dim splitter As PageSplitForm = MainWindow()
                splitter.FileNameBox.Text = MakePdf(3, "secret")
                WhenShown("Password", Sub(dialog) TypePassword(dialog, "wrong", "OK"))
                splitter.LoadButton.PerformClick()
                ' A wrong password produces exactly one message and nothing more.
                Assert.Equal({"Wrong password"}, Said)
                WhenShown("Password", Sub(dialog) TypePassword(dialog, "secret", "Cancel"))
                splitter.LoadButton.PerformClick()
                ' Cancel adds no message, so Said still holds one entry, and no pages are listed.
                Assert.Equal(1, Said.Count)
                Assert.Empty(splitter.PagesListView.Items)
                Assert.True(splitter.LoadButton.Enabled)
            End Sub)
    End Sub

    <Fact>
    Sub DoubleClickShowsThePageImageOnlyWithShowPreview()
        Run(Sub()
                Dim splitter As PageSplitForm = Loaded(MakePdf(2))
                Dim shown As Byte() = Nothing
                WhenShown("Preview", Sub(preview As PreviewForm)
                                         shown = Bytes(preview.picPreview.Image)
                                         preview.Close()
                                     End Sub)
                SelectPages(splitter.PagesListView, "Pg2")
                Raise(splitter.PagesListView, "OnDoubleClick", EventArgs.Empty)
                ' With preview unchecked, a double-click opens no Preview window, so shown stays
                ' Nothing.
                Assert.Null(shown)
                splitter.PreviewCheckBox.Checked = True
                ' Checking preview also switches the current tab's own list to large icons.
                Assert.Equal(View.LargeIcon, CurrentTab(splitter).lvPages.View)
                Raise(splitter.PagesListView, "OnDoubleClick", EventArgs.Empty)
                ' The item's Tag is the path of the rendered page image. Using releases the file
                ' that Image.FromFile keeps open, and both images go through Bitmap so their bytes
                ' compare alike.
                Using page As Image = Image.FromFile(CStr(splitter.PagesListView.Items(1).Tag))
                    Assert.Equal(Bytes(New Bitmap(page)), shown)
                End Using
            End Sub)
    End Sub

    <Fact>
    Sub RefreshReloadsThumbnailsThatAreMissing()
        Run(Sub()
                Dim splitter As PageSplitForm = Loaded(MakePdf(2))
                ' Clearing the image list leaves items pointing at missing images; Refresh has to
                ' refill it with both pages.
                splitter.PagesImageList.Images.Clear()
                splitter.RefreshButton.PerformClick()
                Assert.Equal(2, splitter.PagesListView.LargeImageList.Images.Count)
            End Sub)
    End Sub

    Private Function Bytes(picture As Image) As Byte()
        ' ImageConverter encodes the image to bytes, so Assert.Equal compares two pictures by
        ' content.
        Return New ImageConverter().ConvertTo(picture, GetType(Byte()))
    End Function
End Class
