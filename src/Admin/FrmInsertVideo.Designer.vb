Partial Public Class FrmInsertVideo
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSubmit As System.Windows.Forms.Button
    Friend WithEvents LblPrice As System.Windows.Forms.Label
    Friend WithEvents LblFormat As System.Windows.Forms.Label
    Friend WithEvents LblMovieID As System.Windows.Forms.Label
    Friend WithEvents LblVideoID As System.Windows.Forms.Label
    Friend WithEvents TxtPrice As System.Windows.Forms.TextBox
    Friend WithEvents TxtFormat As System.Windows.Forms.TextBox
    Friend WithEvents TxtMovieID As System.Windows.Forms.TextBox
    Friend WithEvents TxtVideoID As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdSubmit = New System.Windows.Forms.Button
        Me.TxtPrice = New System.Windows.Forms.TextBox
        Me.TxtFormat = New System.Windows.Forms.TextBox
        Me.TxtMovieID = New System.Windows.Forms.TextBox
        Me.TxtVideoID = New System.Windows.Forms.TextBox
        Me.LblPrice = New System.Windows.Forms.Label
        Me.LblFormat = New System.Windows.Forms.Label
        Me.LblMovieID = New System.Windows.Forms.Label
        Me.LblVideoID = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(143, 155)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(90, 25)
        Me.CmdCancel.TabIndex = 23
        Me.CmdCancel.Text = "取消"
        '
        'CmdSubmit
        '
        Me.CmdSubmit.Location = New System.Drawing.Point(28, 155)
        Me.CmdSubmit.Name = "CmdSubmit"
        Me.CmdSubmit.Size = New System.Drawing.Size(90, 25)
        Me.CmdSubmit.TabIndex = 22
        Me.CmdSubmit.Text = "提交"
        '
        'TxtPrice
        '
        Me.TxtPrice.Location = New System.Drawing.Point(115, 112)
        Me.TxtPrice.Name = "TxtPrice"
        Me.TxtPrice.Size = New System.Drawing.Size(135, 21)
        Me.TxtPrice.TabIndex = 20
        Me.TxtPrice.Text = ""
        '
        'TxtFormat
        '
        Me.TxtFormat.Location = New System.Drawing.Point(115, 78)
        Me.TxtFormat.Name = "TxtFormat"
        Me.TxtFormat.Size = New System.Drawing.Size(135, 21)
        Me.TxtFormat.TabIndex = 19
        Me.TxtFormat.Text = ""
        '
        'TxtMovieID
        '
        Me.TxtMovieID.Location = New System.Drawing.Point(115, 43)
        Me.TxtMovieID.MaxLength = 5
        Me.TxtMovieID.Name = "TxtMovieID"
        Me.TxtMovieID.Size = New System.Drawing.Size(135, 21)
        Me.TxtMovieID.TabIndex = 18
        Me.TxtMovieID.Text = ""
        '
        'TxtVideoID
        '
        Me.TxtVideoID.Location = New System.Drawing.Point(115, 9)
        Me.TxtVideoID.MaxLength = 5
        Me.TxtVideoID.Name = "TxtVideoID"
        Me.TxtVideoID.Size = New System.Drawing.Size(135, 21)
        Me.TxtVideoID.TabIndex = 17
        Me.TxtVideoID.Text = ""
        '
        'LblPrice
        '
        Me.LblPrice.Location = New System.Drawing.Point(10, 121)
        Me.LblPrice.Name = "LblPrice"
        Me.LblPrice.Size = New System.Drawing.Size(96, 17)
        Me.LblPrice.TabIndex = 15
        Me.LblPrice.Text = "价格:"
        '
        'LblFormat
        '
        Me.LblFormat.Location = New System.Drawing.Point(10, 86)
        Me.LblFormat.Name = "LblFormat"
        Me.LblFormat.Size = New System.Drawing.Size(96, 17)
        Me.LblFormat.TabIndex = 14
        Me.LblFormat.Text = "格式:"
        '
        'LblMovieID
        '
        Me.LblMovieID.Location = New System.Drawing.Point(10, 52)
        Me.LblMovieID.Name = "LblMovieID"
        Me.LblMovieID.Size = New System.Drawing.Size(96, 17)
        Me.LblMovieID.TabIndex = 13
        Me.LblMovieID.Text = "电影ID:"
        '
        'LblVideoID
        '
        Me.LblVideoID.Location = New System.Drawing.Point(10, 17)
        Me.LblVideoID.Name = "LblVideoID"
        Me.LblVideoID.Size = New System.Drawing.Size(96, 17)
        Me.LblVideoID.TabIndex = 12
        Me.LblVideoID.Text = "视频ID:"
        '
        'FrmInsertVideo
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(259, 194)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdSubmit)
        Me.Controls.Add(Me.TxtPrice)
        Me.Controls.Add(Me.TxtFormat)
        Me.Controls.Add(Me.TxtMovieID)
        Me.Controls.Add(Me.TxtVideoID)
        Me.Controls.Add(Me.LblPrice)
        Me.Controls.Add(Me.LblFormat)
        Me.Controls.Add(Me.LblMovieID)
        Me.Controls.Add(Me.LblVideoID)
        Me.Name = "FrmInsertVideo"
        Me.Text = "添加视频信息"
        Me.ResumeLayout(False)

    End Sub

End Class
