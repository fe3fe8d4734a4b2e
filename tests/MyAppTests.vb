''' <summary>
''' MyApp's jobs. Form1 loads its icons from the working directory (the build copies them to
''' this assembly's folder); the event log needs MONO_EVENTLOG_TYPE, which .ci/run sets.
''' </summary>
Public Class MyAppTests
    Implements IDisposable

    ''' <summary>
    ''' The constructor changes the working directory so Form1 finds its icons; Dispose restores it.
    ''' </summary>
    Private ReadOnly OldDir As String = Environment.CurrentDirectory
    Private ReadOnly Frm As Form1
    ''' <summary>
    ''' A unique root per test keeps runs apart; Dispose deletes it.
    ''' </summary>
    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "myapp-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Each path ends in "/", so file names are appended directly; Watch trims that slash to type
    ''' the folders with or without it.
    ''' </summary>
    Private ReadOnly Src As String = Root & "/src/", Dest As String = Root & "/dest/", Done As String = Root & "/done/"
    ''' <summary>
    ''' The memo's number and total lines are the values checked in Summary.xml: "SP042" and
    ''' "1234.50".
    ''' </summary>
    Const Memo As String = "Daily sales" & vbLf & "Memo number is SP042, sold today" & vbLf & "Shop: Main Street" & vbLf &
        "Total amount (in USD): 1234.50" & vbLf & "Signed" & vbLf & "Manager" & vbLf

    Public Sub New()
        MsgBoxes.Reset()
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Frm = New Form1
        Frm.Show()
        ' Mono raises Load, which fills in the default folders, only once the window is mapped.
        Assert.True(WaitFor(Function() Frm.txtSource.Text <> ""))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Events are stopped before disposing so the watcher doesn't react while Root is being
        ' deleted.
        Frm.watchDir.EnableRaisingEvents = False
        Frm.Dispose()
        Environment.CurrentDirectory = OldDir
        If Directory.Exists(Root) Then Directory.Delete(Root, True)
    End Sub

    ''' <summary>Makes the three folders, types them in (ending with Slash) and submits.</summary>
    Private Sub Watch(Optional ByVal Slash As String = "/")
        For Each Dir As String In {Src, Dest, Done}
            Directory.CreateDirectory(Dir)
        Next
        ' TrimEnd then Slash: Watch("") types ".../src" with no closing slash.
        Frm.txtSource.Text = Src.TrimEnd("/"c) & Slash
        Frm.txtDest.Text = Dest.TrimEnd("/"c) & Slash
        Frm.txtProcessedFile.Text = Done.TrimEnd("/"c) & Slash
        Click(Frm.TabDest, Frm.BtnOK)
    End Sub

    ''' <summary>Clicks a button as a person does: on its tab, in the shown window.</summary>
    Private Sub Click(ByVal Tab As TabPage, ByVal Button As Button)
        ' Show first, because a successful submit hides the window to the tray.
        Frm.Show()
        Frm.TabControl1.SelectedTab = Tab
        Button.PerformClick()
    End Sub

    ''' <summary>Pumps the form's events until the condition holds or 10 s have passed.</summary>
    Private Shared Function WaitFor(ByVal Condition As Func(Of Boolean)) As Boolean
        ' Waiting is capped at ten seconds; the condition's final value is returned so a failed
        ' wait makes the assert fail instead of hanging.
        Dim Till As Date = Now.AddSeconds(10)
        Do Until Condition() OrElse Now > Till
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return Condition()
    End Function

    <Fact>
    Public Sub SubmitMarksEachMissingFolder()
        ' Src and Dest exist, but the boxes name missing "none/" subfolders, and Done isn't
        ' created, so each submit finds the next missing folder in turn.
        Directory.CreateDirectory(Src)
        Directory.CreateDirectory(Dest)
        Frm.txtSource.Text = Src & "none/"
        Frm.txtDest.Text = Dest & "none/"
        Frm.txtProcessedFile.Text = Done
        Click(Frm.TabDest, Frm.BtnOK)
        ' Errors come one at a time, source first, and the tab switches to the faulty box's tab;
        ' the processed-file box is on the source tab.
        Assert.Equal("Invalid source directory", Frm.ErrMessage.GetError(Frm.txtSource))
        Assert.Same(Frm.TabSource, Frm.TabControl1.SelectedTab)
        Frm.txtSource.Text = Src
        Click(Frm.TabDest, Frm.BtnOK)
        Assert.Equal("", Frm.ErrMessage.GetError(Frm.txtSource))
        Assert.Equal("Invalid destination directory", Frm.ErrMessage.GetError(Frm.txtDest))
        Assert.Same(Frm.TabDest, Frm.TabControl1.SelectedTab)
        Frm.txtDest.Text = Dest
        Click(Frm.TabDest, Frm.BtnOK)
        Assert.Equal("Invalid processed file directory", Frm.ErrMessage.GetError(Frm.txtProcessedFile))
        Assert.Same(Frm.TabSource, Frm.TabControl1.SelectedTab)
        Assert.True(Frm.Visible)
        ' None of the refused submits may point the watcher at Src.
        Assert.NotEqual(Src, Frm.watchDir.Path)
    End Sub

    <Fact>
    Public Sub SubmitWithThreeFoldersWatchesFromTheTray()
        Watch()
        Assert.Equal("", Frm.ErrMessage.GetError(Frm.txtProcessedFile))
        Assert.True(Frm.watchDir.EnableRaisingEvents)
        Assert.Equal(Src, Frm.watchDir.Path)
        ' A successful submit hides the window and leaves it in the tray.
        Assert.False(Frm.Visible)
        Assert.False(Frm.ShowInTaskbar)
        Assert.True(Frm.icoNotify.Visible)
        Assert.NotNull(Frm.icoNotify.Icon)
    End Sub

    <Fact>
    Public Sub DroppedMemoGivesSummaryAndMoves()
        Watch()
        File.WriteAllText(Src & "memo.doc", Memo)
        ' The memo must be moved to Done, leaving no copy in Src.
        Assert.True(WaitFor(Function() File.Exists(Done & "memo.doc")))
        Assert.False(File.Exists(Src & "memo.doc"))
        Dim Summary As New XmlDocument
        Summary.Load(Dest & "Summary.xml")
        Assert.Equal("SP042", Summary.SelectSingleNode("/Sales/Date/Memo").InnerText)
        Assert.Equal("1234.50", Summary.SelectSingleNode("/Sales/Date/Amount").InnerText)
        ' The link keeps the summary's path in its Tag.
        Assert.Equal(Dest & "Summary.xml", CStr(Frm.LinkLabel1.Tag))
        Assert.True(Frm.watchDir.EnableRaisingEvents)
    End Sub

    <Fact>
    Public Sub ShortFileIsLoggedListedAndMoved()
        ' A unique name, so log entries from earlier runs can't satisfy the check.
        Dim Name As String = "short-" & Guid.NewGuid().ToString("N") & ".doc"
        ' An entry from another source, which the refreshed list must leave out.
        Dim Other As New EventLog("Application", ".", "OtherApp")
        Other.WriteEntry("not MyApp's")
        Watch()
        ' Two lines, too few for a memo, so the file is logged and moved with no summary written.
        File.WriteAllText(Src & Name, "Memo" & vbLf & "too short" & vbLf)
        Assert.True(WaitFor(Function() File.Exists(Done & Name)))
        ' The tray icon must be the form's private m_Error icon, read by reflection.
        Assert.Same(GetType(Form1).GetField("m_Error", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Frm), Frm.icoNotify.Icon)
        Assert.False(File.Exists(Dest & "Summary.xml"))
        Click(Frm.TabDest, Frm.btnRefresh)
        Dim Listed As List(Of String) = Frm.lstEvents.Items.Cast(Of String).ToList()
        Assert.Contains(Listed, Function(Text) Text.StartsWith(Name & ": "))
        Assert.DoesNotContain("not MyApp's", Listed)
    End Sub

    ' Folders typed without a closing slash, and a name too long for the tray icon's tip (63 characters).
    <Fact>
    Public Sub FoldersWithoutSlashAndALongNameStillWork()
        ' 60 "m"s plus ".doc" makes 64 characters.
        Dim Name As String = New String("m"c, 60) & ".doc"
        Watch("")
        File.WriteAllText(Src & Name, Memo)
        Assert.True(WaitFor(Function() File.Exists(Done & Name)))
        Assert.True(File.Exists(Dest & "Summary.xml"))
        Assert.True(Frm.watchDir.EnableRaisingEvents)
    End Sub

    ' A processed file of the same name stays in the way: the move gives up and says so. Without
    ' that, the handler would spin until the timer frees the name after 20 s, and the test fails.
    <Fact>
    Public Sub MoveThatKeepsFailingIsLogged()
        Dim Name As String = "again-" & Guid.NewGuid().ToString("N") & ".doc"
        Watch()
        File.WriteAllText(Done & Name, "processed before")
        ' The timer frees the name after 20000 ms, as a backstop; End Using disposes it.
        Using Unblock As New Threading.Timer(Sub(State) File.Delete(Done & Name), Nothing, 20000, Threading.Timeout.Infinite)
            File.WriteAllText(Src & Name, Memo)
            Assert.True(WaitFor(Function() Frm.icoNotify.Icon Is GetType(Form1).GetField("m_Error", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Frm)))
        End Using
        ' The source file stays, and the older file in Done keeps its text.
        Assert.True(File.Exists(Src & Name))
        Assert.Equal("processed before", File.ReadAllText(Done & Name))
        Click(Frm.TabDest, Frm.btnRefresh)
        Assert.Contains(Frm.lstEvents.Items.Cast(Of String), Function(Text) Text.StartsWith(Name & ": "))
        Assert.True(Frm.watchDir.EnableRaisingEvents)
    End Sub

    <Fact>
    Public Sub ViewSummaryShowsXmlOrItsMessage()
        Directory.CreateDirectory(Dest)
        Frm.txtDest.Text = Dest
        Click(Frm.TabXML, Frm.BtnSummary)
        ' The first click, with no Summary.xml yet, must give one error box; WaitFor lets the
        ' timer in MsgBoxes record it.
        Assert.True(WaitFor(Function() MsgBoxes.Texts.Count = 1))
        Assert.StartsWith("An error was returned: ", MsgBoxes.Texts(0))
        File.WriteAllText(Dest & "Summary.xml", "<Sales><Memo>SP042</Memo></Sales>")
        Click(Frm.TabXML, Frm.BtnSummary)
        Assert.Equal("<Sales><Memo>SP042</Memo></Sales>", Frm.LblSummary.Text)
    End Sub

    <Fact>
    Public Sub LinkWithoutSummaryShowsItsMessage()
        ' LinkLabel has no public click, so the protected OnLinkClicked is called by reflection
        ' for the label's first link.
        Dim Link As New LinkLabelLinkClickedEventArgs(Frm.LinkLabel1.Links(0))
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Frm.LinkLabel1, {Link})
        Assert.True(WaitFor(Function() MsgBoxes.Texts.Count = 1))
        ' Trim drops surrounding whitespace from the box's text.
        Assert.Equal("No File Found in Destination Directory", MsgBoxes.Texts(0).Trim())
    End Sub

    <Fact>
    Public Sub TrayMenuShowsTheWindowAndExits()
        Watch()
        Assert.False(Frm.Visible)
        ' Menu item 0 brings the window back to the taskbar with the three folders still filled
        ' in; item 1 exits.
        Frm.icoNotify.ContextMenu.MenuItems(0).PerformClick()
        Assert.True(Frm.Visible)
        Assert.True(Frm.ShowInTaskbar)
        Assert.Equal({Src, Dest, Done}, {Frm.txtSource.Text, Frm.txtDest.Text, Frm.txtProcessedFile.Text})
        Frm.icoNotify.ContextMenu.MenuItems(1).PerformClick()
        Assert.True(WaitFor(Function() Frm.IsDisposed))
        ' Pumping lets events still queued after the exit run before the next test.
        MsgBoxes.Pump()
    End Sub

    <Fact>
    Public Sub FolderBoxesMarkMissingFolders()
        Directory.CreateDirectory(Src)
        ' OnKeyUp is protected on Control, so it is called by reflection to raise the box's key-up
        ' handling.
        Dim OnKeyUp As MethodInfo = GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each Box As TextBox In {Frm.txtSource, Frm.txtDest, Frm.txtProcessedFile}
            Box.Text = Src & "none/"
            OnKeyUp.Invoke(Box, {New KeyEventArgs(Keys.E)})
            ' A missing folder turns the box BlanchedAlmond; an existing one, typed next, turns it
            ' back to White.
            Assert.Equal(Color.BlanchedAlmond, Box.BackColor)
            Box.Text = Src
            OnKeyUp.Invoke(Box, {New KeyEventArgs(Keys.Oem2)})
            Assert.Equal(Color.White, Box.BackColor)
        Next
    End Sub
End Class
