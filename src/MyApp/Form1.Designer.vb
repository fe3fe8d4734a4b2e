Partial Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents optGenerateLog As System.Windows.Forms.CheckBox
    Friend WithEvents ErrMessage As System.Windows.Forms.ErrorProvider
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents grpEventLog As System.Windows.Forms.GroupBox
    Friend WithEvents watchDir As System.IO.FileSystemWatcher
    Friend WithEvents icoNotify As System.Windows.Forms.NotifyIcon
    Friend WithEvents txtDest As System.Windows.Forms.TextBox
    Friend WithEvents mnuConfigure As System.Windows.Forms.ContextMenu
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents BtnOK As System.Windows.Forms.Button
    Friend WithEvents txtProcessedFile As System.Windows.Forms.TextBox
    Friend WithEvents txtSource As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabDest As System.Windows.Forms.TabPage
    Friend WithEvents TabXML As System.Windows.Forms.TabPage
    Friend WithEvents lstEvents As System.Windows.Forms.ListBox
    Friend WithEvents BtnSummary As System.Windows.Forms.Button
    Friend WithEvents TabSource As System.Windows.Forms.TabPage
    Friend WithEvents LblSummary As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabSource = New System.Windows.Forms.TabPage
        Me.optGenerateLog = New System.Windows.Forms.CheckBox
        Me.txtProcessedFile = New System.Windows.Forms.TextBox
        Me.txtSource = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabDest = New System.Windows.Forms.TabPage
        Me.btnExit = New System.Windows.Forms.Button
        Me.BtnOK = New System.Windows.Forms.Button
        Me.lstEvents = New System.Windows.Forms.ListBox
        Me.grpEventLog = New System.Windows.Forms.GroupBox
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.txtDest = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.TabXML = New System.Windows.Forms.TabPage
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.LblSummary = New System.Windows.Forms.Label
        Me.BtnSummary = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrMessage = New System.Windows.Forms.ErrorProvider
        Me.watchDir = New System.IO.FileSystemWatcher
        Me.icoNotify = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuConfigure = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.TabControl1.SuspendLayout()
        Me.TabSource.SuspendLayout()
        Me.TabDest.SuspendLayout()
        Me.grpEventLog.SuspendLayout()
        Me.TabXML.SuspendLayout()
        CType(Me.watchDir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabSource)
        Me.TabControl1.Controls.Add(Me.TabDest)
        Me.TabControl1.Controls.Add(Me.TabXML)
        Me.TabControl1.ImageList = Me.ImageList1
        Me.TabControl1.Location = New System.Drawing.Point(29, 17)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(470, 388)
        Me.TabControl1.TabIndex = 0
        '
        'TabSource
        '
        Me.TabSource.Controls.Add(Me.optGenerateLog)
        Me.TabSource.Controls.Add(Me.txtProcessedFile)
        Me.TabSource.Controls.Add(Me.txtSource)
        Me.TabSource.Controls.Add(Me.Label3)
        Me.TabSource.Controls.Add(Me.Label1)
        Me.TabSource.ImageIndex = 0
        Me.TabSource.Location = New System.Drawing.Point(4, 23)
        Me.TabSource.Name = "TabSource"
        Me.TabSource.Size = New System.Drawing.Size(462, 361)
        Me.TabSource.TabIndex = 0
        Me.TabSource.Text = "源代码项"
        '
        'optGenerateLog
        '
        Me.optGenerateLog.Location = New System.Drawing.Point(38, 207)
        Me.optGenerateLog.Name = "optGenerateLog"
        Me.optGenerateLog.Size = New System.Drawing.Size(365, 26)
        Me.optGenerateLog.TabIndex = 4
        Me.optGenerateLog.Text = "产生文件格式化失败日志"
        '
        'txtProcessedFile
        '
        Me.txtProcessedFile.Location = New System.Drawing.Point(19, 138)
        Me.txtProcessedFile.Name = "txtProcessedFile"
        Me.txtProcessedFile.Size = New System.Drawing.Size(365, 21)
        Me.txtProcessedFile.TabIndex = 3
        Me.txtProcessedFile.Text = ""
        '
        'txtSource
        '
        Me.txtSource.Location = New System.Drawing.Point(173, 43)
        Me.txtSource.Name = "txtSource"
        Me.txtSource.Size = New System.Drawing.Size(201, 21)
        Me.txtSource.TabIndex = 2
        Me.txtSource.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(19, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(181, 18)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "被处理后的文件的路径:"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(19, 43)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 17)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "源代码路径"
        '
        'TabDest
        '
        Me.TabDest.Controls.Add(Me.btnExit)
        Me.TabDest.Controls.Add(Me.BtnOK)
        Me.TabDest.Controls.Add(Me.lstEvents)
        Me.TabDest.Controls.Add(Me.grpEventLog)
        Me.TabDest.Controls.Add(Me.txtDest)
        Me.TabDest.Controls.Add(Me.Label2)
        Me.TabDest.ImageIndex = 1
        Me.TabDest.Location = New System.Drawing.Point(4, 23)
        Me.TabDest.Name = "TabDest"
        Me.TabDest.Size = New System.Drawing.Size(462, 361)
        Me.TabDest.TabIndex = 1
        Me.TabDest.Text = "目的文件项"
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(250, 233)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(76, 34)
        Me.btnExit.TabIndex = 8
        Me.btnExit.Text = "退出"
        '
        'BtnOK
        '
        Me.BtnOK.Location = New System.Drawing.Point(67, 233)
        Me.BtnOK.Name = "BtnOK"
        Me.BtnOK.Size = New System.Drawing.Size(77, 34)
        Me.BtnOK.TabIndex = 7
        Me.BtnOK.Text = "提交"
        '
        'lstEvents
        '
        Me.lstEvents.ItemHeight = 12
        Me.lstEvents.Location = New System.Drawing.Point(29, 86)
        Me.lstEvents.Name = "lstEvents"
        Me.lstEvents.Size = New System.Drawing.Size(374, 28)
        Me.lstEvents.TabIndex = 6
        '
        'grpEventLog
        '
        Me.grpEventLog.Controls.Add(Me.btnRefresh)
        Me.grpEventLog.Location = New System.Drawing.Point(10, 60)
        Me.grpEventLog.Name = "grpEventLog"
        Me.grpEventLog.Size = New System.Drawing.Size(422, 130)
        Me.grpEventLog.TabIndex = 3
        Me.grpEventLog.TabStop = False
        Me.grpEventLog.Text = "事件日志"
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(288, 95)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(115, 26)
        Me.btnRefresh.TabIndex = 4
        Me.btnRefresh.Text = "刷新日志"
        '
        'txtDest
        '
        Me.txtDest.Location = New System.Drawing.Point(202, 17)
        Me.txtDest.Name = "txtDest"
        Me.txtDest.Size = New System.Drawing.Size(201, 21)
        Me.txtDest.TabIndex = 1
        Me.txtDest.Text = "TextBox1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(19, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(144, 17)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "目标目录"
        '
        'TabXML
        '
        Me.TabXML.Controls.Add(Me.LinkLabel1)
        Me.TabXML.Controls.Add(Me.LblSummary)
        Me.TabXML.Controls.Add(Me.BtnSummary)
        Me.TabXML.ImageIndex = 2
        Me.TabXML.Location = New System.Drawing.Point(4, 23)
        Me.TabXML.Name = "TabXML"
        Me.TabXML.Size = New System.Drawing.Size(462, 361)
        Me.TabXML.TabIndex = 2
        Me.TabXML.Text = "查看XML"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(317, 17)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(120, 25)
        Me.LinkLabel1.TabIndex = 3
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "在IE浏览器中查看"
        '
        'LblSummary
        '
        Me.LblSummary.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSummary.Location = New System.Drawing.Point(38, 69)
        Me.LblSummary.Name = "LblSummary"
        Me.LblSummary.Size = New System.Drawing.Size(356, 198)
        Me.LblSummary.TabIndex = 2
        Me.LblSummary.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'BtnSummary
        '
        Me.BtnSummary.Location = New System.Drawing.Point(134, 302)
        Me.BtnSummary.Name = "BtnSummary"
        Me.BtnSummary.Size = New System.Drawing.Size(144, 34)
        Me.BtnSummary.TabIndex = 1
        Me.BtnSummary.Text = "查看摘要"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'ErrMessage
        '
        Me.ErrMessage.ContainerControl = Me
        '
        'watchDir
        '
        Me.watchDir.EnableRaisingEvents = True
        Me.watchDir.Filter = "*.doc"
        Me.watchDir.SynchronizingObject = Me
        '
        'icoNotify
        '
        Me.icoNotify.ContextMenu = Me.mnuConfigure
        Me.icoNotify.Text = "NotifyIcon1"
        Me.icoNotify.Visible = True
        '
        'mnuConfigure
        '
        Me.mnuConfigure.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Configure Application"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "Exit"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(585, 427)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "Form1"
        Me.Text = "Word–XML转换器"
        Me.TabControl1.ResumeLayout(False)
        Me.TabSource.ResumeLayout(False)
        Me.TabDest.ResumeLayout(False)
        Me.grpEventLog.ResumeLayout(False)
        Me.TabXML.ResumeLayout(False)
        CType(Me.watchDir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
