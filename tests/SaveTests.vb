''' <summary>
''' Checks saving. Save presses Process and pumps messages until the split worker is idle; the tests
''' then read the written files through Tool with pdfinfo, pdftotext and pdfimages. Tabs get their
''' pages from the page list and their output names from txtFileName or a Save As answer, and
''' each-page mode writes one numbered file per page. Password-protected inputs are used where the
''' pages end up stored as images. One test also closes the window mid-save, relying on frmMain's
''' closing handler and the shared CancellationStatus._Exit flag.
''' </summary>
Public Class SaveTests

    <Fact>
    Sub SaveWritesEachTabsPagesInTheTabsOrder()
        Run(Sub()
                Dim splitter As PageSplitForm = Loaded(MakePdf(5))
                Dim folder As String = NewFolder()
                ' Adding Pg3 before Pg1 in two separate clicks makes tab order differ from page
                ' order, so the text check can tell which order was written.
                For Each page As String In {"Pg3", "Pg1"}
                    SelectPages(splitter.PagesListView, page)
                    splitter.AddButton.PerformClick()
                Next
                ' The name has no extension, yet the asserts read first.pdf, so the save appends
                ' ".pdf".
                CurrentTab(splitter).txtFileName.Text = Path.Combine(folder, "first")
                Raise(splitter.NewFilePanel, "OnClick", EventArgs.Empty)
                SelectPages(splitter.PagesListView, "Pg5")
                splitter.AddButton.PerformClick()
                CurrentTab(splitter).txtFileName.Text = Path.Combine(folder, "second.pdf")
                Dim offThread As List(Of String) = WrittenByWorkers(splitter.FileLabel, splitter.PageLabel)
                Save(splitter)
                Assert.Equal({"Done!"}, Said)
                Assert.Empty(offThread)
                Dim first As String = Tool("pdftotext", Path.Combine(folder, "first.pdf"), "-")
                Assert.Equal(2, PageCount(Path.Combine(folder, "first.pdf")))
                ' This holds only if "Page 1" starts after "Page 3" starts. If "Page 1" were
                ' missing, IndexOf would return -1 and fall outside the range.
                Assert.InRange(first.IndexOf("Page 1"), first.IndexOf("Page 3") + 1, first.Length)
                Assert.Equal(1, PageCount(Path.Combine(folder, "second.pdf")))
                Assert.Contains("Page 5", Tool("pdftotext", Path.Combine(folder, "second.pdf"), "-"))
            End Sub)
    End Sub

    <Fact>
    Sub SaveEachPageWritesNumberedFilesBesideTheChosenName()
        Run(Sub()
                Dim splitter As PageSplitForm = Loaded(MakePdf(3))
                Dim folder As String = NewFolder()
                ' In each-page mode the name comes from Save As. With out.pdf and three pages, the
                ' files are out-1.pdf to out-3.pdf, each holding one page.
                splitter.EachPageCheckBox.Checked = True
                WhenShown("Save As", Sub(dialog) ChooseFile(dialog, Path.Combine(folder, "out.pdf"), "Save"))
                Save(splitter)
                Assert.Equal({"Done!"}, Said)
                For i As Integer = 1 To 3
                    Dim file As String = Path.Combine(folder, "out-" & i & ".pdf")
                    Assert.Equal(1, PageCount(file))
                    Assert.Contains("Page " & i, Tool("pdftotext", file, "-"))
                Next
            End Sub)
    End Sub

    <Fact>
    Sub AFileThatCantBeCopiedIsSavedAsRenderedPagesInBothModes()
        Run(Sub()
                ' This input loads with its password, and saving it stores each page as a single
                ' image, as the image counts below show.
                Dim splitter As PageSplitForm = Loaded(MakePdf(2, "secret"), "secret")
                Dim folder As String = NewFolder()
                splitter.AddAllButton.PerformClick()
                CurrentTab(splitter).txtFileName.Text = Path.Combine(folder, "all.pdf")
                Dim offThread As List(Of String) = WrittenByWorkers(splitter.FileLabel, splitter.PageLabel, splitter.PagesLabel)
                Save(splitter)
                Assert.Equal(2, PageCount(Path.Combine(folder, "all.pdf")))
                Assert.Equal(2, Images(Path.Combine(folder, "all.pdf")))
                splitter.EachPageCheckBox.Checked = True
                WhenShown("Save As", Sub(dialog) ChooseFile(dialog, Path.Combine(folder, "page.pdf"), "Save"))
                Save(splitter)
                ' Said keeps growing across both saves within the test, hence the two entries.
                Assert.Equal({"Done!", "Done!"}, Said)
                Assert.Empty(offThread)
                For i As Integer = 1 To 2
                    Assert.Equal(1, Images(Path.Combine(folder, "page-" & i & ".pdf")))
                Next
            End Sub)
    End Sub

    <Fact>
    Sub ClosingTheWindowDuringASaveStopsIt()
        Run(Sub()
                ' The close comes right after Process, while the worker is busy. frmMain cancels
                ' that close, sets _Exit, and closes the window once the worker completes.
                Dim splitter As PageSplitForm = Loaded(MakePdf(5, "secret"), "secret")
                Dim output As String = Path.Combine(NewFolder(), "all.pdf")
                splitter.AddAllButton.PerformClick()
                CurrentTab(splitter).txtFileName.Text = output
                splitter.ProcessButton.PerformClick()
                Try
                    splitter.ParentForm.Close()
                    Assert.True(WaitFor(Function() splitter.IsDisposed))
                Finally
                    ' _Exit is Shared, so it is cleared in Finally, even if the wait fails.
                    ' Otherwise later saves in the same run would read it as set.
                    CancellationStatus._Exit = False
                End Try
                Assert.Equal({"Process canceled"}, Said)
                ' The file is still written, holding only the pages saved before the stop: two of
                ' the five here.
                Assert.Equal(2, PageCount(output))
            End Sub)
    End Sub

    Private Sub Save(splitter As PageSplitForm)
        splitter.ProcessButton.PerformClick()
        ' WaitFor pumps messages, so the worker's completion and progress callbacks run on this
        ' thread while it waits.
        Assert.True(WaitFor(Function() Not splitter.SplitWorker.IsBusy))
    End Sub

    ''' <summary>
    ''' How many images the file's pages hold, as pdfimages lists them.
    ''' </summary>
    Private Function Images(file As String) As Integer
        ' pdfimages -list prints one table row per image, with "image" in its type column, so
        ' counting those lines gives the number of images.
        Return Tool("pdfimages", "-list", file).Split(vbLf).Count(Function(line) line.Contains(" image "))
    End Function
End Class
