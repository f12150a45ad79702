Imports System.Diagnostics
Imports System.Reflection
Imports System.Runtime.ExceptionServices
Imports System.Threading

''' <summary>
''' Drives the program as a user would: its windows run on a thread of their own that pumps
''' messages like the program's UI thread, and every window that opens over them is answered
''' from another thread.
''' </summary>
Module Ui

    ''' <summary>
    ''' What the message boxes said, in order; each one was closed with its OK button.
    ''' </summary>
    Public Said As New List(Of String)
    Private answers As New Dictionary(Of String, Action(Of Form))
    Private answered As New HashSet(Of Form)
    Private work As New Concurrent.BlockingCollection(Of Action)
    Private uiThread As Thread
    Private watcher As New Timer(AddressOf AnswerWindows, Nothing, 50, 50)

    ''' <summary>
    ''' Runs steps on the one thread that all the tests' windows share, since Windows Forms under
    ''' Mono hands background work back to the first thread that asked for it.
    ''' </summary>
    Sub Run(steps As Action)
        If uiThread Is Nothing Then
            uiThread = New Thread(AddressOf DoWork) With {.IsBackground = True}
            uiThread.SetApartmentState(ApartmentState.STA)
            uiThread.Start()
        End If
        Dim failure As ExceptionDispatchInfo = Nothing
        Dim done As New ManualResetEventSlim()
        Said.Clear()
        answers.Clear()
        work.Add(Sub()
                     Try
                         steps()
                     Catch ex As Exception
                         failure = ExceptionDispatchInfo.Capture(ex)
                     End Try
                     For Each window As Form In Application.OpenForms.Cast(Of Form).ToList()
                         window.Dispose()
                     Next
                     done.Set()
                 End Sub)
        Assert.True(done.Wait(TimeSpan.FromMinutes(3)), "The test's windows stopped answering.")
        If failure IsNot Nothing Then failure.Throw()
    End Sub

    Private Sub DoWork()
        SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        For Each steps As Action In work.GetConsumingEnumerable()
            steps()
        Next
    End Sub

    ''' <summary>
    ''' The next window titled title that opens is given to answer, on that window's own thread.
    ''' </summary>
    Sub WhenShown(title As String, answer As Action(Of Form))
        SyncLock answered
            answers(title) = answer
        End SyncLock
    End Sub

    Private Sub AnswerWindows(state As Object)
        SyncLock answered
            Try
                For Each window As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If answered.Contains(window) OrElse Not window.IsHandleCreated OrElse Not window.Visible Then Continue For
                    If window.GetType.Name = "MessageBoxForm" Then
                        window.BeginInvoke(Sub() Press(window, "OK"))
                        Said.Add(CStr(window.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(window)))
                    ElseIf answers.ContainsKey(window.Text) Then
                        window.BeginInvoke(answers(window.Text), window)
                        answers.Remove(window.Text)
                    Else
                        Continue For
                    End If
                    answered.Add(window)
                Next
            Catch ex As InvalidOperationException
                ' A window opened or closed while they were read: the next tick looks again.
            End Try
        End SyncLock
    End Sub

    Sub Press(window As Form, buttonText As String)
        window.Controls.OfType(Of Button).First(Function(b) b.Text = buttonText).PerformClick()
    End Sub

    ''' <summary>
    ''' Types fileName into an open or save dialog's "File name:" box and presses buttonText, once
    ''' the dialog has had a second to list its folder, which Mono does on a thread of its own.
    ''' </summary>
    Sub ChooseFile(dialog As Form, fileName As String, buttonText As String)
        Dim shown As Date = Date.Now
        WaitFor(Function() Date.Now > shown.AddSeconds(1))
        Dim label As Label = dialog.Controls.OfType(Of Label).First(Function(l) l.Text = "File name:")
        dialog.Controls.OfType(Of ComboBox).First(Function(c) Math.Abs(c.Top - label.Top) < 10).Text = fileName
        Press(dialog, buttonText)
    End Sub

    ''' <summary>
    ''' Pumps messages until condition holds; False after a minute.
    ''' </summary>
    Function WaitFor(condition As Func(Of Boolean)) As Boolean
        Dim limit As Date = Date.Now.AddMinutes(1)
        While Not condition()
            If Date.Now > limit Then Return False
            Application.DoEvents()
            Thread.Sleep(10)
        End While
        Return True
    End Function

    ''' <summary>
    ''' Raises an event that a user's mouse raises and no public member does, e.g. "OnDoubleClick".
    ''' </summary>
    Sub Raise(target As Control, onEvent As String, e As EventArgs)
        GetType(Control).GetMethod(onEvent, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' The main window as the program opens it.
    ''' </summary>
    Function MainWindow() As PageSplitForm
        Dim main As New PDF_Splitter.frmMain()
        main.Show()
        Return main.SplitControl
    End Function

    Sub LoadFile(splitter As PageSplitForm, file As String)
        splitter.FileNameBox.Text = file
        splitter.LoadButton.PerformClick()
        Assert.True(WaitFor(Function() splitter.PagesListView.Items.Count > 0))
        Assert.True(WaitFor(Function() splitter.PagesLabel.Text.EndsWith("Pages loaded")), splitter.PagesLabel.Text & " " & String.Join(" | ", Said))
    End Sub

    ''' <summary>
    ''' The main window with file loaded, answering the password dialog with password if it asks.
    ''' </summary>
    Function Loaded(file As String, Optional password As String = Nothing) As PageSplitForm
        Dim splitter As PageSplitForm = MainWindow()
        If password IsNot Nothing Then WhenShown("Password", Sub(dialog) TypePassword(dialog, password, "OK"))
        LoadFile(splitter, file)
        Return splitter
    End Function

    ''' <summary>
    ''' The texts that the labels are given from threads other than their window's.
    ''' </summary>
    Function WrittenByWorkers(ParamArray labels As Label()) As List(Of String)
        Dim written As New List(Of String)
        For Each label As Label In labels
            AddHandler label.TextChanged, Sub() If label.InvokeRequired Then written.Add(label.Text)
        Next
        Return written
    End Function

    Sub TypePassword(dialog As PDF_Splitter.frmPassword, password As String, buttonText As String)
        dialog.txtPassword.Text = password
        Press(dialog, buttonText)
    End Sub

    Function CurrentTab(splitter As PageSplitForm) As PageSplitControl
        Return splitter.OutputTabs.SelectedTab.Controls(0)
    End Function

    Function Texts(items As IEnumerable) As String
        Return String.Join(",", items.Cast(Of ListViewItem).Select(Function(item) item.Text))
    End Function

    Sub SelectPages(list As ListView, ParamArray texts As String())
        For Each item As ListViewItem In list.Items
            item.Selected = texts.Contains(item.Text)
        Next
    End Sub

    Function NewFolder() As String
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Function

    ''' <summary>
    ''' A new PDF whose pages say "Page 1", "Page 2"...; with a user password it is AES-256
    ''' encrypted, which PDFsharp 1.50 can't open.
    ''' </summary>
    Function MakePdf(pages As Integer, Optional userPassword As String = Nothing) As String
        Dim file As String = Path.Combine(NewFolder(), Path.GetFileNameWithoutExtension(Path.GetRandomFileName()) & ".pdf")
        Dim objects As New List(Of String) From {"<< /Type /Catalog /Pages 2 0 R >>", "", "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>"}
        Dim kids As New List(Of String)
        For i As Integer = 1 To pages
            Dim content As String = "BT /F1 40 Tf 100 600 Td (Page " & i & ") Tj ET"
            kids.Add(objects.Count + 1 & " 0 R")
            objects.Add("<< /Type /Page /Parent 2 0 R /MediaBox [0 0 612 792] /Resources << /Font << /F1 3 0 R >> >> /Contents " & objects.Count + 2 & " 0 R >>")
            objects.Add("<< /Length " & content.Length & " >>" & vbLf & "stream" & vbLf & content & vbLf & "endstream")
        Next
        objects(1) = "<< /Type /Pages /Kids [" & String.Join(" ", kids) & "] /Count " & pages & " >>"
        Dim pdf As New Text.StringBuilder("%PDF-1.4" & vbLf)
        Dim offsets As New List(Of Integer)
        For i As Integer = 0 To objects.Count - 1
            offsets.Add(pdf.Length)
            pdf.Append(i + 1 & " 0 obj" & vbLf & objects(i) & vbLf & "endobj" & vbLf)
        Next
        Dim xref As Integer = pdf.Length
        pdf.Append("xref" & vbLf & "0 " & objects.Count + 1 & vbLf & "0000000000 65535 f " & vbLf)
        For Each offset As Integer In offsets
            pdf.Append(offset.ToString("D10") & " 00000 n " & vbLf)
        Next
        pdf.Append("trailer" & vbLf & "<< /Size " & objects.Count + 1 & " /Root 1 0 R >>" & vbLf & "startxref" & vbLf & xref & vbLf & "%%EOF" & vbLf)
        IO.File.WriteAllText(file, pdf.ToString())
        If userPassword Is Nothing Then Return file
        Dim locked As String = file.Replace(".pdf", "aes.pdf")
        Tool("qpdf", "--encrypt", userPassword, "owner", "256", "--", file, locked)
        Return locked
    End Function

    ''' <summary>
    ''' Runs a poppler or qpdf tool on paths without spaces and returns what it printed.
    ''' </summary>
    Function Tool(name As String, ParamArray args As String()) As String
        Dim start As New ProcessStartInfo(name, String.Join(" ", args)) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using run As Process = Process.Start(start)
            Dim output As String = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Return output
        End Using
    End Function

    Function PageCount(file As String) As Integer
        Return Integer.Parse(Text.RegularExpressions.Regex.Match(Tool("pdfinfo", file), "Pages:\s*(\d+)").Groups(1).Value)
    End Function
End Module
