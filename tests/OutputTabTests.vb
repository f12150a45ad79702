''' <summary>
''' Checks the output tabs: which pages each button or drop puts into the current tab, and how tabs
''' are added and removed. Each test loads a generated PDF through Loaded, so the page list holds
''' Pg1 to PgN and the first tab, File1, is current. CurrentTab reads the control inside the
''' selected tab, so assertions follow whichever tab a click has just selected.
''' </summary>
Public Class OutputTabTests

    <Fact>
    Sub AddPutsTheSelectedPagesInTheCurrentTabOnce()
        Run(Sub()
                Dim splitter As PageSplitForm = Loaded(MakePdf(5))
                SelectPages(splitter.PagesListView, "Pg2", "Pg4")
                splitter.AddButton.PerformClick()
                ' Add copies only the selected pages, in list order.
                Assert.Equal("Pg2,Pg4", Texts(CurrentTab(splitter).getItems))
                Assert.Empty(Said)
                splitter.AddButton.PerformClick()
                Assert.Equal("Pg2,Pg4", Texts(CurrentTab(splitter).getItems))
                ' A second Add of the same pages leaves the tab unchanged and shows exactly one
                ' message.
                Assert.Equal({"Some files could not be added because they are already in the current list"}, Said)
            End Sub)
    End Sub

    <Fact>
    Sub AddOddAndAddEvenTakeEveryOtherPage()
        Run(Sub()
                Dim splitter As PageSplitForm = Loaded(MakePdf(5))
                splitter.AddOddButton.PerformClick()
                Assert.Equal("Pg1,Pg3,Pg5", Texts(CurrentTab(splitter).getItems))
                ' Clear empties the tab between the two steps, so the even pages are not appended
                ' after the odd ones. With five pages, odd gives 1,3,5 and even gives 2,4.
                splitter.ClearButton.PerformClick()
                Assert.Empty(CurrentTab(splitter).getItems)
                splitter.AddEvenButton.PerformClick()
                Assert.Equal("Pg2,Pg4", Texts(CurrentTab(splitter).getItems))
            End Sub)
    End Sub

    <Fact>
    Sub RemoveTakesOutEverySelectedPage()
        Run(Sub()
                Dim splitter As PageSplitForm = Loaded(MakePdf(5))
                splitter.AddAllButton.PerformClick()
                Assert.Equal("Pg1,Pg2,Pg3,Pg4,Pg5", Texts(CurrentTab(splitter).getItems))
                ' Remove acts on the selection in the tab's own list, not the page list: taking
                ' out 1, 3 and 4 leaves 2 and 5.
                SelectPages(CurrentTab(splitter).lvPages, "Pg1", "Pg3", "Pg4")
                splitter.RemoveButton.PerformClick()
                Assert.Equal("Pg2,Pg5", Texts(CurrentTab(splitter).getItems))
            End Sub)
    End Sub

    <Fact>
    Sub ThePlusPanelAddsNumberedTabs()
        Run(Sub()
                Dim splitter As PageSplitForm = Loaded(MakePdf(1))
                ' OnClick is protected, so Raise calls it. Two clicks add page1 and page2 after
                ' File1, and the newest tab is selected.
                Raise(splitter.NewFilePanel, "OnClick", EventArgs.Empty)
                Raise(splitter.NewFilePanel, "OnClick", EventArgs.Empty)
                Assert.Equal("File1,page1,page2", TabNames(splitter))
                Assert.Equal("page2", splitter.OutputTabs.SelectedTab.Text)
            End Sub)
    End Sub

    <Fact>
    Sub ATabsRemoveButtonClosesItButNotFile1()
        Run(Sub()
                Dim splitter As PageSplitForm = Loaded(MakePdf(1))
                Raise(splitter.NewFilePanel, "OnClick", EventArgs.Empty)
                CurrentTab(splitter).btnRemove.PerformClick()
                Assert.Equal("File1", TabNames(splitter))
                ' Removing the new tab leaves File1 current. Pressing File1's own remove button
                ' leaves it in place.
                CurrentTab(splitter).btnRemove.PerformClick()
                Assert.Equal("File1", TabNames(splitter))
            End Sub)
    End Sub

    <Fact>
    Sub PagesDroppedOnThePlusPanelOrOnATabAreAdded()
        Run(Sub()
                Dim splitter As PageSplitForm = Loaded(MakePdf(3))
                SelectPages(splitter.PagesListView, "Pg1")
                ' Dropping on the plus panel opens a new tab, page1, and selects it. The next drop
                ' on that tab's list appends Pg3 after Pg1.
                Raise(splitter.NewFilePanel, "OnDragDrop", Dragged(splitter))
                Assert.Equal("page1", splitter.OutputTabs.SelectedTab.Text)
                SelectPages(splitter.PagesListView, "Pg3")
                Raise(CurrentTab(splitter).lvPages, "OnDragDrop", Dragged(splitter))
                Assert.Equal("Pg1,Pg3", Texts(CurrentTab(splitter).getItems))
            End Sub)
    End Sub

    Private Function TabNames(splitter As PageSplitForm) As String
        ' Tab titles are joined in tab order, so one string comparison checks both names and
        ' order.
        Return String.Join(",", splitter.OutputTabs.TabPages.Cast(Of TabPage).Select(Function(tab) tab.Text))
    End Function

    ''' <summary>
    ''' What dragging the page list's selection hands to a drop target.
    ''' </summary>
    Private Function Dragged(splitter As PageSplitForm) As DragEventArgs
        ' The DataObject carries the SelectedItems collection itself. Move is both the allowed and
        ' the chosen effect, and key state and coordinates are zero.
        Return New DragEventArgs(New DataObject(splitter.PagesListView.SelectedItems), 0, 0, 0, DragDropEffects.Move, DragDropEffects.Move)
    End Function
End Class
