Partial Class FrmInsertMovie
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
    Friend WithEvents TxtDuration As System.Windows.Forms.TextBox
    Friend WithEvents TxtProducerID As System.Windows.Forms.TextBox
    Friend WithEvents TxtDirectorID As System.Windows.Forms.TextBox
    Friend WithEvents TxtMovieTitle As System.Windows.Forms.TextBox
    Friend WithEvents TxtMovieID As System.Windows.Forms.TextBox
    Friend WithEvents LblDuration As System.Windows.Forms.Label
    Friend WithEvents LblProducerID As System.Windows.Forms.Label
    Friend WithEvents LblDirectorID As System.Windows.Forms.Label
    Friend WithEvents LblMovieTitle As System.Windows.Forms.Label
    Friend WithEvents LblMovieID As System.Windows.Forms.Label
    Friend WithEvents TxtRelYear As System.Windows.Forms.TextBox
    Friend WithEvents TxtCategory As System.Windows.Forms.TextBox
    Friend WithEvents TxtDescription As System.Windows.Forms.TextBox
    Friend WithEvents LblDescription As System.Windows.Forms.Label
    Friend WithEvents LblRelYear As System.Windows.Forms.Label
    Friend WithEvents LblCategory As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.CmdSubmit = New System.Windows.Forms.Button()
        Me.TxtDuration = New System.Windows.Forms.TextBox()
        Me.TxtProducerID = New System.Windows.Forms.TextBox()
        Me.TxtDirectorID = New System.Windows.Forms.TextBox()
        Me.TxtMovieTitle = New System.Windows.Forms.TextBox()
        Me.TxtMovieID = New System.Windows.Forms.TextBox()
        Me.LblDuration = New System.Windows.Forms.Label()
        Me.LblProducerID = New System.Windows.Forms.Label()
        Me.LblDirectorID = New System.Windows.Forms.Label()
        Me.LblMovieTitle = New System.Windows.Forms.Label()
        Me.LblMovieID = New System.Windows.Forms.Label()
        Me.TxtRelYear = New System.Windows.Forms.TextBox()
        Me.TxtCategory = New System.Windows.Forms.TextBox()
        Me.TxtDescription = New System.Windows.Forms.TextBox()
        Me.LblRelYear = New System.Windows.Forms.Label()
        Me.LblCategory = New System.Windows.Forms.Label()
        Me.LblDescription = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(162, 284)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(90, 25)
        Me.CmdCancel.TabIndex = 23
        Me.CmdCancel.Text = "取消"
        '
        'CmdSubmit
        '
        Me.CmdSubmit.Location = New System.Drawing.Point(47, 284)
        Me.CmdSubmit.Name = "CmdSubmit"
        Me.CmdSubmit.Size = New System.Drawing.Size(90, 25)
        Me.CmdSubmit.TabIndex = 22
        Me.CmdSubmit.Text = "提交"
        '
        'TxtDuration
        '
        Me.TxtDuration.Location = New System.Drawing.Point(144, 146)
        Me.TxtDuration.Name = "TxtDuration"
        Me.TxtDuration.Size = New System.Drawing.Size(144, 21)
        Me.TxtDuration.TabIndex = 21
        Me.TxtDuration.Text = ""
        '
        'TxtProducerID
        '
        Me.TxtProducerID.Location = New System.Drawing.Point(144, 112)
        Me.TxtProducerID.MaxLength = 5
        Me.TxtProducerID.Name = "TxtProducerID"
        Me.TxtProducerID.Size = New System.Drawing.Size(144, 21)
        Me.TxtProducerID.TabIndex = 20
        Me.TxtProducerID.Text = ""
        '
        'TxtDirectorID
        '
        Me.TxtDirectorID.Location = New System.Drawing.Point(144, 78)
        Me.TxtDirectorID.MaxLength = 5
        Me.TxtDirectorID.Name = "TxtDirectorID"
        Me.TxtDirectorID.Size = New System.Drawing.Size(144, 21)
        Me.TxtDirectorID.TabIndex = 19
        Me.TxtDirectorID.Text = ""
        '
        'TxtMovieTitle
        '
        Me.TxtMovieTitle.Location = New System.Drawing.Point(144, 43)
        Me.TxtMovieTitle.Name = "TxtMovieTitle"
        Me.TxtMovieTitle.Size = New System.Drawing.Size(144, 21)
        Me.TxtMovieTitle.TabIndex = 18
        Me.TxtMovieTitle.Text = ""
        '
        'TxtMovieID
        '
        Me.TxtMovieID.Location = New System.Drawing.Point(144, 9)
        Me.TxtMovieID.MaxLength = 5
        Me.TxtMovieID.Name = "TxtMovieID"
        Me.TxtMovieID.Size = New System.Drawing.Size(144, 21)
        Me.TxtMovieID.TabIndex = 17
        Me.TxtMovieID.Text = ""
        '
        'LblDuration
        '
        Me.LblDuration.Location = New System.Drawing.Point(10, 155)
        Me.LblDuration.Name = "LblDuration"
        Me.LblDuration.Size = New System.Drawing.Size(120, 17)
        Me.LblDuration.TabIndex = 16
        Me.LblDuration.Text = "片长:"
        '
        'LblProducerID
        '
        Me.LblProducerID.Location = New System.Drawing.Point(10, 121)
        Me.LblProducerID.Name = "LblProducerID"
        Me.LblProducerID.Size = New System.Drawing.Size(120, 17)
        Me.LblProducerID.TabIndex = 15
        Me.LblProducerID.Text = "产品ID:"
        '
        'LblDirectorID
        '
        Me.LblDirectorID.Location = New System.Drawing.Point(10, 86)
        Me.LblDirectorID.Name = "LblDirectorID"
        Me.LblDirectorID.Size = New System.Drawing.Size(120, 17)
        Me.LblDirectorID.TabIndex = 14
        Me.LblDirectorID.Text = "导演ID:"
        '
        'LblMovieTitle
        '
        Me.LblMovieTitle.Location = New System.Drawing.Point(10, 52)
        Me.LblMovieTitle.Name = "LblMovieTitle"
        Me.LblMovieTitle.Size = New System.Drawing.Size(120, 17)
        Me.LblMovieTitle.TabIndex = 13
        Me.LblMovieTitle.Text = "电影名称:"
        '
        'LblMovieID
        '
        Me.LblMovieID.Location = New System.Drawing.Point(10, 17)
        Me.LblMovieID.Name = "LblMovieID"
        Me.LblMovieID.Size = New System.Drawing.Size(120, 17)
        Me.LblMovieID.TabIndex = 12
        Me.LblMovieID.Text = "电影ID:"
        '
        'TxtRelYear
        '
        Me.TxtRelYear.Location = New System.Drawing.Point(144, 250)
        Me.TxtRelYear.Name = "TxtRelYear"
        Me.TxtRelYear.Size = New System.Drawing.Size(144, 21)
        Me.TxtRelYear.TabIndex = 29
        Me.TxtRelYear.Text = ""
        '
        'TxtCategory
        '
        Me.TxtCategory.Location = New System.Drawing.Point(144, 215)
        Me.TxtCategory.Name = "TxtCategory"
        Me.TxtCategory.Size = New System.Drawing.Size(144, 21)
        Me.TxtCategory.TabIndex = 28
        Me.TxtCategory.Text = ""
        '
        'TxtDescription
        '
        Me.TxtDescription.Location = New System.Drawing.Point(144, 181)
        Me.TxtDescription.Name = "TxtDescription"
        Me.TxtDescription.Size = New System.Drawing.Size(144, 21)
        Me.TxtDescription.TabIndex = 27
        Me.TxtDescription.Text = ""
        '
        'LblRelYear
        '
        Me.LblRelYear.Location = New System.Drawing.Point(10, 258)
        Me.LblRelYear.Name = "LblRelYear"
        Me.LblRelYear.Size = New System.Drawing.Size(120, 18)
        Me.LblRelYear.TabIndex = 26
        Me.LblRelYear.Text = "发行日期:"
        '
        'LblCategory
        '
        Me.LblCategory.Location = New System.Drawing.Point(10, 224)
        Me.LblCategory.Name = "LblCategory"
        Me.LblCategory.Size = New System.Drawing.Size(120, 17)
        Me.LblCategory.TabIndex = 25
        Me.LblCategory.Text = "类型:"
        '
        'LblDescription
        '
        Me.LblDescription.Location = New System.Drawing.Point(10, 190)
        Me.LblDescription.Name = "LblDescription"
        Me.LblDescription.Size = New System.Drawing.Size(120, 17)
        Me.LblDescription.TabIndex = 24
        Me.LblDescription.Text = "描述:"
        '
        'FrmInsertMovie
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(297, 324)
        Me.Controls.Add(Me.TxtRelYear)
        Me.Controls.Add(Me.TxtCategory)
        Me.Controls.Add(Me.TxtDescription)
        Me.Controls.Add(Me.LblRelYear)
        Me.Controls.Add(Me.LblCategory)
        Me.Controls.Add(Me.LblDescription)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdSubmit)
        Me.Controls.Add(Me.TxtDuration)
        Me.Controls.Add(Me.TxtProducerID)
        Me.Controls.Add(Me.TxtDirectorID)
        Me.Controls.Add(Me.TxtMovieTitle)
        Me.Controls.Add(Me.TxtMovieID)
        Me.Controls.Add(Me.LblDuration)
        Me.Controls.Add(Me.LblProducerID)
        Me.Controls.Add(Me.LblDirectorID)
        Me.Controls.Add(Me.LblMovieTitle)
        Me.Controls.Add(Me.LblMovieID)
        Me.Name = "FrmInsertMovie"
        Me.Text = "添加电影信息"
        Me.ResumeLayout(False)

    End Sub

End Class
