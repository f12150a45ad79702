<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageSplitForm
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.PagesImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.LoadPagesWorker = New System.ComponentModel.BackgroundWorker()
        Me.SplitPanel = New System.Windows.Forms.Panel()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.OverallProgressBar = New System.Windows.Forms.ProgressBar()
        Me.PageLabel = New System.Windows.Forms.Label()
        Me.PageProgressBar = New System.Windows.Forms.ProgressBar()
        Me.FileLabel = New System.Windows.Forms.Label()
        Me.MainSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.ThumbnailSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.PagesLabel = New System.Windows.Forms.Label()
        Me.PagesListView = New System.Windows.Forms.ListView()
        Me.LeftSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.AddEvenButton = New System.Windows.Forms.Button()
        Me.AddOddButton = New System.Windows.Forms.Button()
        Me.ClearButton = New System.Windows.Forms.Button()
        Me.AddAllButton = New System.Windows.Forms.Button()
        Me.RemoveButton = New System.Windows.Forms.Button()
        Me.AddButton = New System.Windows.Forms.Button()
        Me.NewFilePanel = New System.Windows.Forms.Panel()
        Me.ProcessButton = New System.Windows.Forms.Button()
        Me.EachPageCheckBox = New System.Windows.Forms.CheckBox()
        Me.OutputTabs = New System.Windows.Forms.TabControl()
        Me.FirstFileTab = New System.Windows.Forms.TabPage()
        Me.HintLabel = New System.Windows.Forms.Label()
        Me.OptionsGroup = New System.Windows.Forms.GroupBox()
        Me.FileNameLabel = New System.Windows.Forms.Label()
        Me.PreviewCheckBox = New System.Windows.Forms.CheckBox()
        Me.FileNameBox = New System.Windows.Forms.TextBox()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.LoadButton = New System.Windows.Forms.Button()
        Me.SplitWorker = New System.ComponentModel.BackgroundWorker()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.SplitPanel.SuspendLayout()
        Me.MainSplitContainer.Panel1.SuspendLayout()
        Me.MainSplitContainer.Panel2.SuspendLayout()
        Me.MainSplitContainer.SuspendLayout()
        Me.ThumbnailSplitContainer.Panel1.SuspendLayout()
        Me.ThumbnailSplitContainer.Panel2.SuspendLayout()
        Me.ThumbnailSplitContainer.SuspendLayout()
        Me.LeftSplitContainer.Panel1.SuspendLayout()
        Me.LeftSplitContainer.Panel2.SuspendLayout()
        Me.LeftSplitContainer.SuspendLayout()
        Me.OutputTabs.SuspendLayout()
        Me.OptionsGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'PagesImageList
        '
        Me.PagesImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.PagesImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.PagesImageList.TransparentColor = System.Drawing.Color.Transparent
        '
        'LoadPagesWorker
        '
        Me.LoadPagesWorker.WorkerSupportsCancellation = True
        '
        'SplitPanel
        '
        Me.SplitPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitPanel.Controls.Add(Me.TitleLabel)
        Me.SplitPanel.Controls.Add(Me.OverallProgressBar)
        Me.SplitPanel.Controls.Add(Me.PageLabel)
        Me.SplitPanel.Controls.Add(Me.PageProgressBar)
        Me.SplitPanel.Controls.Add(Me.FileLabel)
        Me.SplitPanel.Location = New System.Drawing.Point(440, 162)
        Me.SplitPanel.Name = "panelSplit"
        Me.SplitPanel.Size = New System.Drawing.Size(316, 171)
        Me.SplitPanel.TabIndex = 15
        Me.SplitPanel.Visible = False
        '
        'TitleLabel
        '
        Me.TitleLabel.BackColor = System.Drawing.SystemColors.Highlight
        Me.TitleLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TitleLabel.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.TitleLabel.Location = New System.Drawing.Point(-3, 0)
        Me.TitleLabel.Name = "lblTitle"
        Me.TitleLabel.Size = New System.Drawing.Size(319, 23)
        Me.TitleLabel.TabIndex = 4
        Me.TitleLabel.Text = "Saving..."
        Me.TitleLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OverallProgressBar
        '
        Me.OverallProgressBar.Location = New System.Drawing.Point(14, 118)
        Me.OverallProgressBar.Name = "ProgressBar2"
        Me.OverallProgressBar.Size = New System.Drawing.Size(284, 23)
        Me.OverallProgressBar.TabIndex = 3
        '
        'PageLabel
        '
        Me.PageLabel.AutoSize = True
        Me.PageLabel.Location = New System.Drawing.Point(11, 102)
        Me.PageLabel.Name = "lblPage"
        Me.PageLabel.Size = New System.Drawing.Size(80, 13)
        Me.PageLabel.TabIndex = 2
        Me.PageLabel.Text = "Work on Page:"
        '
        'PageProgressBar
        '
        Me.PageProgressBar.Location = New System.Drawing.Point(14, 54)
        Me.PageProgressBar.Name = "ProgressBar1"
        Me.PageProgressBar.Size = New System.Drawing.Size(284, 23)
        Me.PageProgressBar.TabIndex = 1
        '
        'FileLabel
        '
        Me.FileLabel.AutoSize = True
        Me.FileLabel.Location = New System.Drawing.Point(11, 38)
        Me.FileLabel.Name = "lblFile"
        Me.FileLabel.Size = New System.Drawing.Size(71, 13)
        Me.FileLabel.TabIndex = 0
        Me.FileLabel.Text = "Processing: "
        '
        'MainSplitContainer
        '
        Me.MainSplitContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top _
                    Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MainSplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MainSplitContainer.Location = New System.Drawing.Point(5, 44)
        Me.MainSplitContainer.Name = "SplitContainer1"
        '
        'MainSplitContainer.Panel1
        '
        Me.MainSplitContainer.Panel1.Controls.Add(Me.ThumbnailSplitContainer)
        '
        'MainSplitContainer.Panel2
        '
        Me.MainSplitContainer.Panel2.Controls.Add(Me.LeftSplitContainer)
        Me.MainSplitContainer.Size = New System.Drawing.Size(773, 430)
        Me.MainSplitContainer.SplitterDistance = 336
        Me.MainSplitContainer.SplitterWidth = 1
        Me.MainSplitContainer.TabIndex = 6
        '
        'ThumbnailSplitContainer
        '
        Me.ThumbnailSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ThumbnailSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.ThumbnailSplitContainer.IsSplitterFixed = True
        Me.ThumbnailSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.ThumbnailSplitContainer.Name = "SplitContainer3"
        Me.ThumbnailSplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'ThumbnailSplitContainer.Panel1
        '
        Me.ThumbnailSplitContainer.Panel1.Controls.Add(Me.RefreshButton)
        Me.ThumbnailSplitContainer.Panel1.Controls.Add(Me.PagesLabel)
        '
        'ThumbnailSplitContainer.Panel2
        '
        Me.ThumbnailSplitContainer.Panel2.Controls.Add(Me.PagesListView)
        Me.ThumbnailSplitContainer.Size = New System.Drawing.Size(334, 428)
        Me.ThumbnailSplitContainer.SplitterDistance = 25
        Me.ThumbnailSplitContainer.SplitterWidth = 1
        Me.ThumbnailSplitContainer.TabIndex = 8
        '
        'RefreshButton
        '
        Me.RefreshButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RefreshButton.Enabled = False
        Me.RefreshButton.Image = ButtonImageResources.refresh
        Me.RefreshButton.Location = New System.Drawing.Point(307, 1)
        Me.RefreshButton.Name = "btnNewFile"
        Me.RefreshButton.Size = New System.Drawing.Size(25, 23)
        Me.RefreshButton.TabIndex = 14
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'PagesLabel
        '
        Me.PagesLabel.AutoSize = True
        Me.PagesLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PagesLabel.Location = New System.Drawing.Point(3, 6)
        Me.PagesLabel.Name = "lblPages"
        Me.PagesLabel.Size = New System.Drawing.Size(77, 13)
        Me.PagesLabel.TabIndex = 5
        Me.PagesLabel.Text = "Pages: (loading)"
        '
        'PagesListView
        '
        Me.PagesListView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PagesListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PagesListView.Location = New System.Drawing.Point(0, 0)
        Me.PagesListView.Name = "lvPages"
        Me.PagesListView.Size = New System.Drawing.Size(334, 402)
        Me.PagesListView.TabIndex = 0
        Me.PagesListView.TileSize = New System.Drawing.Size(1, 1)
        Me.PagesListView.UseCompatibleStateImageBehavior = False
        '
        'LeftSplitContainer
        '
        Me.LeftSplitContainer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LeftSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LeftSplitContainer.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.LeftSplitContainer.IsSplitterFixed = True
        Me.LeftSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.LeftSplitContainer.Name = "SplitContainer2"
        '
        'LeftSplitContainer.Panel1
        '
        Me.LeftSplitContainer.Panel1.Controls.Add(Me.AddEvenButton)
        Me.LeftSplitContainer.Panel1.Controls.Add(Me.AddOddButton)
        Me.LeftSplitContainer.Panel1.Controls.Add(Me.ClearButton)
        Me.LeftSplitContainer.Panel1.Controls.Add(Me.AddAllButton)
        Me.LeftSplitContainer.Panel1.Controls.Add(Me.RemoveButton)
        Me.LeftSplitContainer.Panel1.Controls.Add(Me.AddButton)
        Me.LeftSplitContainer.Panel1.Enabled = False
        '
        'LeftSplitContainer.Panel2
        '
        Me.LeftSplitContainer.Panel2.Controls.Add(Me.NewFilePanel)
        Me.LeftSplitContainer.Panel2.Controls.Add(Me.ProcessButton)
        Me.LeftSplitContainer.Panel2.Controls.Add(Me.EachPageCheckBox)
        Me.LeftSplitContainer.Panel2.Controls.Add(Me.OutputTabs)
        Me.LeftSplitContainer.Panel2.Controls.Add(Me.HintLabel)
        Me.LeftSplitContainer.Size = New System.Drawing.Size(436, 430)
        Me.LeftSplitContainer.SplitterDistance = 75
        Me.LeftSplitContainer.SplitterWidth = 1
        Me.LeftSplitContainer.TabIndex = 0
        '
        'AddEvenButton
        '
        Me.AddEvenButton.Location = New System.Drawing.Point(0, 209)
        Me.AddEvenButton.Name = "btnAddEven"
        Me.AddEvenButton.Size = New System.Drawing.Size(73, 42)
        Me.AddEvenButton.TabIndex = 5
        Me.AddEvenButton.Text = "Add Even"
        Me.AddEvenButton.UseVisualStyleBackColor = True
        '
        'AddOddButton
        '
        Me.AddOddButton.Location = New System.Drawing.Point(0, 164)
        Me.AddOddButton.Name = "btnAddOdd"
        Me.AddOddButton.Size = New System.Drawing.Size(73, 42)
        Me.AddOddButton.TabIndex = 4
        Me.AddOddButton.Text = "Add Odd"
        Me.AddOddButton.UseVisualStyleBackColor = True
        '
        'ClearButton
        '
        Me.ClearButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ClearButton.Location = New System.Drawing.Point(0, 378)
        Me.ClearButton.Name = "btnClear"
        Me.ClearButton.Size = New System.Drawing.Size(73, 42)
        Me.ClearButton.TabIndex = 3
        Me.ClearButton.Text = "Remove All"
        Me.ClearButton.UseVisualStyleBackColor = True
        '
        'AddAllButton
        '
        Me.AddAllButton.Location = New System.Drawing.Point(0, 119)
        Me.AddAllButton.Name = "btnAll"
        Me.AddAllButton.Size = New System.Drawing.Size(73, 42)
        Me.AddAllButton.TabIndex = 2
        Me.AddAllButton.Text = "Add All"
        Me.AddAllButton.UseVisualStyleBackColor = True
        '
        'RemoveButton
        '
        Me.RemoveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.RemoveButton.Location = New System.Drawing.Point(0, 333)
        Me.RemoveButton.Name = "btnRemove"
        Me.RemoveButton.Size = New System.Drawing.Size(73, 42)
        Me.RemoveButton.TabIndex = 1
        Me.RemoveButton.Text = "Remove"
        Me.RemoveButton.UseVisualStyleBackColor = True
        '
        'AddButton
        '
        Me.AddButton.Location = New System.Drawing.Point(0, 74)
        Me.AddButton.Name = "btnAdd"
        Me.AddButton.Size = New System.Drawing.Size(73, 42)
        Me.AddButton.TabIndex = 0
        Me.AddButton.Text = "Add ->"
        Me.AddButton.UseVisualStyleBackColor = True
        '
        'NewFilePanel
        '
        Me.NewFilePanel.AllowDrop = True
        Me.NewFilePanel.BackgroundImage = ButtonImageResources.addfile
        Me.NewFilePanel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.NewFilePanel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.NewFilePanel.Location = New System.Drawing.Point(60, 35)
        Me.NewFilePanel.Name = "btnNewFile2"
        Me.NewFilePanel.Size = New System.Drawing.Size(15, 15)
        Me.NewFilePanel.TabIndex = 12
        '
        'ProcessButton
        '
        Me.ProcessButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProcessButton.Image = ButtonImageResources.disc
        Me.ProcessButton.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ProcessButton.Location = New System.Drawing.Point(272, 3)
        Me.ProcessButton.Name = "btnProcess"
        Me.ProcessButton.Size = New System.Drawing.Size(83, 28)
        Me.ProcessButton.TabIndex = 9
        Me.ProcessButton.Text = "Save"
        Me.ProcessButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.ProcessButton.UseVisualStyleBackColor = True
        '
        'EachPageCheckBox
        '
        Me.EachPageCheckBox.AutoSize = True
        Me.EachPageCheckBox.Location = New System.Drawing.Point(80, 8)
        Me.EachPageCheckBox.Name = "chkEachPage"
        Me.EachPageCheckBox.Size = New System.Drawing.Size(186, 17)
        Me.EachPageCheckBox.TabIndex = 10
        Me.EachPageCheckBox.Text = "Save each page in a separate file"
        Me.EachPageCheckBox.UseVisualStyleBackColor = True
        '
        'OutputTabs
        '
        Me.OutputTabs.AllowDrop = True
        Me.OutputTabs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutputTabs.Controls.Add(Me.FirstFileTab)
        Me.OutputTabs.Location = New System.Drawing.Point(3, 33)
        Me.OutputTabs.Name = "tabOutput"
        Me.OutputTabs.SelectedIndex = 0
        Me.OutputTabs.Size = New System.Drawing.Size(353, 392)
        Me.OutputTabs.TabIndex = 0
        '
        'FirstFileTab
        '
        Me.FirstFileTab.Location = New System.Drawing.Point(4, 22)
        Me.FirstFileTab.Name = "tabFile1"
        Me.FirstFileTab.Padding = New System.Windows.Forms.Padding(3)
        Me.FirstFileTab.Size = New System.Drawing.Size(345, 366)
        Me.FirstFileTab.TabIndex = 0
        Me.FirstFileTab.Text = "File1"
        Me.FirstFileTab.UseVisualStyleBackColor = True
        '
        'HintLabel
        '
        Me.HintLabel.AutoSize = True
        Me.HintLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HintLabel.Location = New System.Drawing.Point(3, 8)
        Me.HintLabel.Name = "lblLines"
        Me.HintLabel.Size = New System.Drawing.Size(66, 13)
        Me.HintLabel.TabIndex = 8
        Me.HintLabel.Text = "File 1 (0 </>)"
        '
        'OptionsGroup
        '
        Me.OptionsGroup.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OptionsGroup.Controls.Add(Me.FileNameLabel)
        Me.OptionsGroup.Controls.Add(Me.PreviewCheckBox)
        Me.OptionsGroup.Controls.Add(Me.FileNameBox)
        Me.OptionsGroup.Controls.Add(Me.BrowseButton)
        Me.OptionsGroup.Controls.Add(Me.LoadButton)
        Me.OptionsGroup.Location = New System.Drawing.Point(3, -2)
        Me.OptionsGroup.Name = "GroupBox1"
        Me.OptionsGroup.Size = New System.Drawing.Size(775, 41)
        Me.OptionsGroup.TabIndex = 11
        Me.OptionsGroup.TabStop = False
        '
        'FileNameLabel
        '
        Me.FileNameLabel.AutoSize = True
        Me.FileNameLabel.Location = New System.Drawing.Point(8, 17)
        Me.FileNameLabel.Name = "Label1"
        Me.FileNameLabel.Size = New System.Drawing.Size(80, 13)
        Me.FileNameLabel.TabIndex = 1
        Me.FileNameLabel.Text = "File to process:"
        '
        'PreviewCheckBox
        '
        Me.PreviewCheckBox.AutoSize = True
        Me.PreviewCheckBox.Location = New System.Drawing.Point(673, 16)
        Me.PreviewCheckBox.Name = "chkPreview"
        Me.PreviewCheckBox.Size = New System.Drawing.Size(92, 17)
        Me.PreviewCheckBox.TabIndex = 7
        Me.PreviewCheckBox.Text = "Show preview"
        Me.PreviewCheckBox.UseVisualStyleBackColor = True
        '
        'FileNameBox
        '
        Me.FileNameBox.Location = New System.Drawing.Point(95, 14)
        Me.FileNameBox.Name = "txtFileName"
        Me.FileNameBox.Size = New System.Drawing.Size(441, 20)
        Me.FileNameBox.TabIndex = 2
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(537, 13)
        Me.BrowseButton.Name = "btnBrowse"
        Me.BrowseButton.Size = New System.Drawing.Size(27, 23)
        Me.BrowseButton.TabIndex = 3
        Me.BrowseButton.Text = "..."
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'LoadButton
        '
        Me.LoadButton.Image = ButtonImageResources.load
        Me.LoadButton.Location = New System.Drawing.Point(570, 10)
        Me.LoadButton.Name = "btnLoad"
        Me.LoadButton.Size = New System.Drawing.Size(84, 27)
        Me.LoadButton.TabIndex = 4
        Me.LoadButton.Text = "Load"
        Me.LoadButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.LoadButton.UseVisualStyleBackColor = True
        '
        'SplitWorker
        '
        Me.SplitWorker.WorkerSupportsCancellation = True
        '
        'PageSplitForm
        '
        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.SplitPanel)
        Me.Controls.Add(Me.OptionsGroup)
        Me.Controls.Add(Me.MainSplitContainer)
        Me.Name = "SplitControl"
        Me.Size = New System.Drawing.Size(783, 480)
        Me.SplitPanel.ResumeLayout(False)
        Me.SplitPanel.PerformLayout()
        Me.MainSplitContainer.Panel1.ResumeLayout(False)
        Me.MainSplitContainer.Panel2.ResumeLayout(False)
        Me.MainSplitContainer.ResumeLayout(False)
        Me.ThumbnailSplitContainer.Panel1.ResumeLayout(False)
        Me.ThumbnailSplitContainer.Panel1.PerformLayout()
        Me.ThumbnailSplitContainer.Panel2.ResumeLayout(False)
        Me.ThumbnailSplitContainer.ResumeLayout(False)
        Me.LeftSplitContainer.Panel1.ResumeLayout(False)
        Me.LeftSplitContainer.Panel2.ResumeLayout(False)
        Me.LeftSplitContainer.Panel2.PerformLayout()
        Me.LeftSplitContainer.ResumeLayout(False)
        Me.OutputTabs.ResumeLayout(False)
        Me.OptionsGroup.ResumeLayout(False)
        Me.OptionsGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PagesImageList As System.Windows.Forms.ImageList
    Friend WithEvents LoadPagesWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents SplitPanel As System.Windows.Forms.Panel
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents OverallProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents PageLabel As System.Windows.Forms.Label
    Friend WithEvents PageProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents FileLabel As System.Windows.Forms.Label
    Friend WithEvents MainSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents ThumbnailSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents PagesLabel As System.Windows.Forms.Label
    Friend WithEvents PagesListView As System.Windows.Forms.ListView
    Friend WithEvents LeftSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents AddEvenButton As System.Windows.Forms.Button
    Friend WithEvents AddOddButton As System.Windows.Forms.Button
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    Friend WithEvents AddAllButton As System.Windows.Forms.Button
    Friend WithEvents RemoveButton As System.Windows.Forms.Button
    Friend WithEvents AddButton As System.Windows.Forms.Button
    Friend WithEvents ProcessButton As System.Windows.Forms.Button
    Friend WithEvents EachPageCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OutputTabs As System.Windows.Forms.TabControl
    Friend WithEvents FirstFileTab As System.Windows.Forms.TabPage
    Friend WithEvents HintLabel As System.Windows.Forms.Label
    Friend WithEvents OptionsGroup As System.Windows.Forms.GroupBox
    Friend WithEvents FileNameLabel As System.Windows.Forms.Label
    Friend WithEvents PreviewCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FileNameBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents LoadButton As System.Windows.Forms.Button
    Friend WithEvents SplitWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents NewFilePanel As System.Windows.Forms.Panel
    Friend WithEvents RefreshButton As System.Windows.Forms.Button

End Class
