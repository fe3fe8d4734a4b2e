Partial Class FrmInsertActor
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
    Friend WithEvents LblActorID As System.Windows.Forms.Label
    Friend WithEvents LblFName As System.Windows.Forms.Label
    Friend WithEvents LblLName As System.Windows.Forms.Label
    Friend WithEvents LblDOB As System.Windows.Forms.Label
    Friend WithEvents LblBackground As System.Windows.Forms.Label
    Friend WithEvents TxtActorID As System.Windows.Forms.TextBox
    Friend WithEvents TxtFName As System.Windows.Forms.TextBox
    Friend WithEvents TxtLName As System.Windows.Forms.TextBox
    Friend WithEvents TxtBackground As System.Windows.Forms.TextBox
    Friend WithEvents CmdSubmit As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents DtpDOB As System.Windows.Forms.DateTimePicker
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LblActorID = New System.Windows.Forms.Label
        Me.LblFName = New System.Windows.Forms.Label
        Me.LblLName = New System.Windows.Forms.Label
        Me.LblDOB = New System.Windows.Forms.Label
        Me.LblBackground = New System.Windows.Forms.Label
        Me.TxtActorID = New System.Windows.Forms.TextBox
        Me.TxtFName = New System.Windows.Forms.TextBox
        Me.TxtLName = New System.Windows.Forms.TextBox
        Me.TxtBackground = New System.Windows.Forms.TextBox
        Me.CmdSubmit = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.DtpDOB = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'LblActorID
        '
        Me.LblActorID.Location = New System.Drawing.Point(10, 17)
        Me.LblActorID.Name = "LblActorID"
        Me.LblActorID.Size = New System.Drawing.Size(120, 17)
        Me.LblActorID.TabIndex = 0
        Me.LblActorID.Text = "演员ID号:"
        '
        'LblFName
        '
        Me.LblFName.Location = New System.Drawing.Point(10, 52)
        Me.LblFName.Name = "LblFName"
        Me.LblFName.Size = New System.Drawing.Size(120, 17)
        Me.LblFName.TabIndex = 1
        Me.LblFName.Text = "姓:"
        '
        'LblLName
        '
        Me.LblLName.Location = New System.Drawing.Point(10, 86)
        Me.LblLName.Name = "LblLName"
        Me.LblLName.Size = New System.Drawing.Size(120, 17)
        Me.LblLName.TabIndex = 2
        Me.LblLName.Text = "名:"
        '
        'LblDOB
        '
        Me.LblDOB.Location = New System.Drawing.Point(10, 121)
        Me.LblDOB.Name = "LblDOB"
        Me.LblDOB.Size = New System.Drawing.Size(120, 17)
        Me.LblDOB.TabIndex = 3
        Me.LblDOB.Text = "出生日期:"
        '
        'LblBackground
        '
        Me.LblBackground.Location = New System.Drawing.Point(10, 155)
        Me.LblBackground.Name = "LblBackground"
        Me.LblBackground.Size = New System.Drawing.Size(120, 17)
        Me.LblBackground.TabIndex = 4
        Me.LblBackground.Text = "背景:"
        '
        'TxtActorID
        '
        Me.TxtActorID.Location = New System.Drawing.Point(144, 9)
        Me.TxtActorID.MaxLength = 5
        Me.TxtActorID.Name = "TxtActorID"
        Me.TxtActorID.Size = New System.Drawing.Size(120, 21)
        Me.TxtActorID.TabIndex = 5
        Me.TxtActorID.Text = ""
        '
        'TxtFName
        '
        Me.TxtFName.Location = New System.Drawing.Point(144, 43)
        Me.TxtFName.Name = "TxtFName"
        Me.TxtFName.Size = New System.Drawing.Size(120, 21)
        Me.TxtFName.TabIndex = 6
        Me.TxtFName.Text = ""
        '
        'TxtLName
        '
        Me.TxtLName.Location = New System.Drawing.Point(144, 78)
        Me.TxtLName.Name = "TxtLName"
        Me.TxtLName.Size = New System.Drawing.Size(120, 21)
        Me.TxtLName.TabIndex = 7
        Me.TxtLName.Text = ""
        '
        'TxtBackground
        '
        Me.TxtBackground.Location = New System.Drawing.Point(144, 146)
        Me.TxtBackground.Name = "TxtBackground"
        Me.TxtBackground.Size = New System.Drawing.Size(120, 21)
        Me.TxtBackground.TabIndex = 9
        Me.TxtBackground.Text = ""
        '
        'CmdSubmit
        '
        Me.CmdSubmit.Location = New System.Drawing.Point(37, 190)
        Me.CmdSubmit.Name = "CmdSubmit"
        Me.CmdSubmit.Size = New System.Drawing.Size(90, 24)
        Me.CmdSubmit.TabIndex = 10
        Me.CmdSubmit.Text = "提交"
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(152, 190)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(90, 24)
        Me.CmdCancel.TabIndex = 11
        Me.CmdCancel.Text = "取消"
        '
        'DtpDOB
        '
        Me.DtpDOB.Location = New System.Drawing.Point(144, 112)
        Me.DtpDOB.Name = "DtpDOB"
        Me.DtpDOB.Size = New System.Drawing.Size(115, 21)
        Me.DtpDOB.TabIndex = 12
        '
        'FrmInsertActor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(278, 229)
        Me.Controls.Add(Me.DtpDOB)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdSubmit)
        Me.Controls.Add(Me.TxtBackground)
        Me.Controls.Add(Me.TxtLName)
        Me.Controls.Add(Me.TxtFName)
        Me.Controls.Add(Me.TxtActorID)
        Me.Controls.Add(Me.LblBackground)
        Me.Controls.Add(Me.LblDOB)
        Me.Controls.Add(Me.LblLName)
        Me.Controls.Add(Me.LblFName)
        Me.Controls.Add(Me.LblActorID)
        Me.Name = "FrmInsertActor"
        Me.Text = "添加演员信息"
        Me.ResumeLayout(False)

    End Sub

End Class
