' A tray utility that watches a source folder for new Word documents. For each one it takes a memo
' code and an amount, writes them to Summary.xml in the destination folder and moves the document
' into the processed folder. BtnOK_Click checks the three folders, starts the FileSystemWatcher on
' the source folder and hides the form behind the notification icon. watchDir_Created then does
' the conversion, switching the tray icon between the info, ready and error images to show
' progress. Failures go to the Application event log when logging is selected, and
' btnRefresh_Click reads those entries back; the tray menu and double-click bring the form back.
Imports System.Xml

Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The thread runs as a single-threaded apartment, as Windows Forms needs, and the form's
    ''' message loop runs until Application.Exit.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New Form1)
    End Sub

    ''' <summary>
    ''' Icons are loaded by relative file name from the working directory while the form is
    ''' constructed, so a missing file makes construction fail.
    ''' </summary>
    Dim m_ready As New System.Drawing.Icon("Ready.ICO")
    Dim m_Error As New System.Drawing.Icon("Error.ICO")
    Dim m_Info As New System.Drawing.Icon("Info.ICO")

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Mono raises Load again whenever ShowInTaskbar re-creates the window (Submit, Configure
        ' Application): the defaults are set once, so the folders typed in are kept.
        Static Loaded As Boolean
        If Loaded Then Exit Sub
        Loaded = True
        ' File names are joined to these paths with Path.Combine, so a closing backslash is optional.
        txtSource.Text = "F:\Creative\Source\"
        txtProcessedFile.Text = "F:\Creative\Processed\"
        txtDest.Text = "F:\Creative\Destination\"
        optGenerateLog.Checked = True
    End Sub

    'Check for valid form inputs before beginning directory processing
    'Invalid folders are marked with red error icons
    Private Sub BtnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        'Check input folders
        If Not System.IO.Directory.Exists(txtSource.Text) Then
            ' The folders are checked in order and the first failure stops the check, while each
            ' folder that passes has its error mark cleared; for example, a valid source with a
            ' missing destination marks only txtDest and selects TabDest.
            ErrMessage.SetError(txtSource, "Invalid source directory")
            txtSource.Focus()
            TabControl1.SelectedTab = TabSource
            Exit Sub
        Else
            ErrMessage.SetError(txtSource, "")
        End If
        If Not System.IO.Directory.Exists(txtDest.Text) Then
            ErrMessage.SetError(txtDest, "Invalid destination directory")
            txtDest.Focus()
            TabControl1.SelectedTab = TabDest
            Exit Sub
        Else
            ErrMessage.SetError(txtDest, "")
        End If
        If Not System.IO.Directory.Exists(txtProcessedFile.Text) Then
            ErrMessage.SetError(txtProcessedFile, "Invalid processed file directory")
            txtProcessedFile.Focus()
            TabControl1.SelectedTab = TabSource
            Exit Sub
        Else
            ErrMessage.SetError(txtProcessedFile, "")
        End If

        ' Watching starts only once all three folders exist, and the hidden form leaves only the
        ' tray icon in its ready state.
        watchDir.Path = txtSource.Text
        watchDir.EnableRaisingEvents = True
        icoNotify.Icon = m_ready
        icoNotify.Visible = True
        ShowInTaskbar = False
        Me.Hide()
    End Sub

    'if directory does not exist then highlight the textbox
    Private Sub txtSource_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSource.KeyUp
        ' This check runs on every key release, so the colour follows the text as it is typed; it
        ' only gives a hint, and BtnOK_Click does the check that blocks.
        If System.IO.Directory.Exists(txtSource.Text) Then
            txtSource.BackColor = Color.White
        Else
            txtSource.BackColor = Color.BlanchedAlmond
        End If
    End Sub

    Private Sub txtDest_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDest.KeyUp
        If System.IO.Directory.Exists(txtDest.Text) Then
            txtDest.BackColor = Color.White
        Else
            txtDest.BackColor = Color.BlanchedAlmond
        End If
    End Sub

    Private Sub txtProcessedFile_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtProcessedFile.KeyUp
        If System.IO.Directory.Exists(txtProcessedFile.Text) Then
            txtProcessedFile.BackColor = Color.White
        Else
            txtProcessedFile.BackColor = Color.BlanchedAlmond
        End If
    End Sub

    Private Sub mnuConfigure_Popup(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConfigure.Popup

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' The tray icon is disposed before exit so that it is taken out of the notification area.
        icoNotify.Dispose()
        Application.Exit()
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ' Unlike the double-click handler, this one leaves the tray icon visible while the form is
        ' shown.
        icoNotify.Visible = True
        ShowInTaskbar = True
        Me.Show()
    End Sub

    Private Sub icoNotify_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles icoNotify.DoubleClick
        icoNotify.Visible = False
        ShowInTaskbar = True
        Me.Show()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        icoNotify.Dispose()
        Application.Exit()
    End Sub

    'Convert source word file to XML and move the processed file to destiny 
    Private Sub watchDir_Created(ByVal sender As System.Object, ByVal e As System.IO.FileSystemEventArgs) Handles watchDir.Created
        Dim evtLog As New EventLog
        evtLog.Log = "Application"
        evtLog.MachineName = "."
        evtLog.Source = "MyApp"

        ' Events stop while this document is handled and start again in Finally, so files that
        ' arrive in the meantime raise no Created event.
        watchDir.EnableRaisingEvents = False

        icoNotify.Icon = m_Info
        ' A tray icon's tip takes at most 63 characters.
        icoNotify.Text = Microsoft.VisualBasic.Left("Processed: " & e.Name, 63)

        Dim pathWordDoc As Object
        ' A new Word instance starts for each file, and Finally quits it whether the parse
        ' succeeded or failed.
        Dim objApp As New Word.ApplicationClass
        Dim objDoc As New Word.DocumentClass
        Dim docMemo As String
        Dim docAmount As String
        Dim nAmountPara As Integer
        Dim nPara As Word.Range
        Dim writer As XmlTextWriter

        pathWordDoc = e.FullPath
        Try
            objDoc = CType(objApp.Documents.Open(pathWordDoc), Word.DocumentClass)
            nPara = objDoc.Paragraphs.Item(2).Range
            docMemo = nPara.Text
            ' The memo is the five characters starting at index 15 of the second paragraph; a
            ' paragraph of 30 characters gives characters 15 to 19, and one shorter than 20 throws
            ' and goes to the Catch.
            docMemo = docMemo.Substring(15, 5)

            'Get length of last paragraph (contains SP No)
            nAmountPara = objDoc.Paragraphs.Count
            ' Paragraphs.Item counts from 1, so Count - 2 picks the third paragraph from the end;
            ' a document of 10 paragraphs gives paragraph 8.
            nAmountPara = nAmountPara - 2

            nPara = objDoc.Paragraphs.Item(nAmountPara).Range
            ' Moving the range end back one character drops the paragraph mark, and the amount is
            ' then everything from index 23 onward.
            nPara.MoveEnd(1, -1)
            docAmount = nPara.Text
            docAmount = docAmount.Substring(23)

            ' The file is recreated for every document, so it only holds the latest memo and
            ' amount.
            writer = New XmlTextWriter(System.IO.Path.Combine(txtDest.Text, "Summary.xml"), Nothing)
            writer.Formatting = Formatting.Indented
            writer.WriteComment("Summary of sales at BelneBex")
            writer.WriteStartElement("Sales")
            writer.WriteStartElement("Date")
            ' The attribute holds today's date as the current culture formats it, not the
            ' document's own date.
            writer.WriteAttributeString("Date", Convert.ToString(DateTime.Today))
            writer.WriteElementString("Memo", docMemo)
            writer.WriteElementString("Amount", docAmount)
            writer.WriteEndElement()
            writer.WriteEndElement()

            writer.Flush()
            writer.Close()

            icoNotify.Icon = m_ready
            ' The tag keeps the summary path for LinkLabel1 and is set only after a write
            ' succeeds.
            LinkLabel1.Tag = System.IO.Path.Combine(txtDest.Text, "Summary.xml")

        Catch ex As Exception
            ' A failure while opening, reading or writing ends up here, and it is logged only when
            ' optGenerateLog is checked.
            icoNotify.Icon = m_Error
            icoNotify.Text = Microsoft.VisualBasic.Left("Error in " & e.Name, 63)
            If optGenerateLog.Checked Then
                evtLog.WriteEntry(e.Name & ": " & ex.Message)
            End If
        Finally
            objApp.Quit()
            watchDir.EnableRaisingEvents = True
        End Try

        'wait up to five seconds for Word to release the file; a move that still fails is an error
        For nTry As Integer = 1 To 50
            Try
                System.IO.File.Move(e.FullPath, System.IO.Path.Combine(txtProcessedFile.Text, e.Name))
                Exit For
            Catch ex As Exception
                If nTry = 50 Then
                    icoNotify.Icon = m_Error
                    If optGenerateLog.Checked Then evtLog.WriteEntry(e.Name & ": " & ex.Message)
                End If
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Private Sub BtnViewSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' The list is rebuilt from scratch, holding the message of each log entry written by
        ' MyApp.
        lstEvents.Items.Clear()

        Dim evtLog As New EventLog
        evtLog.Log = "Application"
        evtLog.MachineName = "."
        evtLog.Source = "MyApp"
        Dim entry As EventLogEntry
        For Each entry In evtLog.Entries
            ' Setting Source only affects writing, since Entries returns entries from every
            ' source, so the loop filters them by source.
            If entry.Source = "MyApp" Then
                lstEvents.Items.Add(entry.Message)
            End If
        Next
    End Sub

    Private Sub TabSource_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabSource.Click

    End Sub

    Private Sub BtnSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSummary.Click
        Try
            ' The raw XML text is shown as is, and a missing folder or file raises an error that
            ' the Catch reports.
            Dim objReader As New IO.StreamReader(IO.Path.Combine(txtDest.Text, "Summary.xml"))
            LblSummary.Text = objReader.ReadToEnd
            objReader.Close()
        Catch ex As Exception
            MessageBox.Show("An error was returned: " & ex.Message & "Please check the destination folder for summary")
        End Try

    End Sub

    Private Sub txtProcessedFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProcessedFile.TextChanged

    End Sub

    Private Sub LblSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblSummary.Click

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' The tag is Nothing until a summary has been written in this session; otherwise
        ' Process.Start opens the path with the program associated with it.
        If LinkLabel1.Tag = Nothing Then
            MessageBox.Show("           No File Found in Destination Directory               ")
        Else
            Try
                System.Diagnostics.Process.Start(LinkLabel1.Tag)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
End Class
