<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInsertCustomer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents DtpCCValidUpto As System.Windows.Forms.DateTimePicker
    Friend WithEvents DtpDOB As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtState As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents CmdSubmitReg As System.Windows.Forms.Button
    Friend WithEvents TxtCCNumber As System.Windows.Forms.TextBox
    Friend WithEvents TxtEmail As System.Windows.Forms.TextBox
    Friend WithEvents TxtPhone As System.Windows.Forms.TextBox
    Friend WithEvents TxtZip As System.Windows.Forms.TextBox
    Friend WithEvents TxtCity As System.Windows.Forms.TextBox
    Friend WithEvents TxtAddress As System.Windows.Forms.TextBox
    Friend WithEvents TxtLName As System.Windows.Forms.TextBox
    Friend WithEvents TxtFName As System.Windows.Forms.TextBox
    Friend WithEvents LblValidUpto As System.Windows.Forms.Label
    Friend WithEvents LblCCNumber As System.Windows.Forms.Label
    Friend WithEvents LblDOB As System.Windows.Forms.Label
    Friend WithEvents LblEmail As System.Windows.Forms.Label
    Friend WithEvents LblPhone As System.Windows.Forms.Label
    Friend WithEvents LblZip As System.Windows.Forms.Label
    Friend WithEvents LblLName As System.Windows.Forms.Label
    Friend WithEvents LblFName As System.Windows.Forms.Label
    Friend WithEvents LblState As System.Windows.Forms.Label
    Friend WithEvents LblCity As System.Windows.Forms.Label
    Friend WithEvents LblAddress As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DtpCCValidUpto = New System.Windows.Forms.DateTimePicker
        Me.DtpDOB = New System.Windows.Forms.DateTimePicker
        Me.TxtState = New System.Windows.Forms.TextBox
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdSubmitReg = New System.Windows.Forms.Button
        Me.TxtCCNumber = New System.Windows.Forms.TextBox
        Me.TxtEmail = New System.Windows.Forms.TextBox
        Me.TxtPhone = New System.Windows.Forms.TextBox
        Me.TxtZip = New System.Windows.Forms.TextBox
        Me.TxtCity = New System.Windows.Forms.TextBox
        Me.TxtAddress = New System.Windows.Forms.TextBox
        Me.TxtLName = New System.Windows.Forms.TextBox
        Me.TxtFName = New System.Windows.Forms.TextBox
        Me.LblValidUpto = New System.Windows.Forms.Label
        Me.LblCCNumber = New System.Windows.Forms.Label
        Me.LblDOB = New System.Windows.Forms.Label
        Me.LblEmail = New System.Windows.Forms.Label
        Me.LblPhone = New System.Windows.Forms.Label
        Me.LblZip = New System.Windows.Forms.Label
        Me.LblLName = New System.Windows.Forms.Label
        Me.LblFName = New System.Windows.Forms.Label
        Me.LblState = New System.Windows.Forms.Label
        Me.LblCity = New System.Windows.Forms.Label
        Me.LblAddress = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'DtpCCValidUpto
        '
        Me.DtpCCValidUpto.Location = New System.Drawing.Point(106, 302)
        Me.DtpCCValidUpto.Name = "DtpCCValidUpto"
        Me.DtpCCValidUpto.Size = New System.Drawing.Size(115, 21)
        Me.DtpCCValidUpto.TabIndex = 117
        '
        'DtpDOB
        '
        Me.DtpDOB.Location = New System.Drawing.Point(336, 302)
        Me.DtpDOB.Name = "DtpDOB"
        Me.DtpDOB.Size = New System.Drawing.Size(115, 21)
        Me.DtpDOB.TabIndex = 116
        '
        'TxtState
        '
        Me.TxtState.Location = New System.Drawing.Point(336, 121)
        Me.TxtState.Name = "TxtState"
        Me.TxtState.Size = New System.Drawing.Size(115, 21)
        Me.TxtState.TabIndex = 97
        Me.TxtState.Text = ""
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(248, 345)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(90, 24)
        Me.CmdCancel.TabIndex = 104
        Me.CmdCancel.Text = "取消"
        '
        'CmdSubmitReg
        '
        Me.CmdSubmitReg.Location = New System.Drawing.Point(133, 345)
        Me.CmdSubmitReg.Name = "CmdSubmitReg"
        Me.CmdSubmitReg.Size = New System.Drawing.Size(90, 24)
        Me.CmdSubmitReg.TabIndex = 102
        Me.CmdSubmitReg.Text = "提交"
        '
        'TxtCCNumber
        '
        Me.TxtCCNumber.Location = New System.Drawing.Point(106, 267)
        Me.TxtCCNumber.Name = "TxtCCNumber"
        Me.TxtCCNumber.Size = New System.Drawing.Size(192, 21)
        Me.TxtCCNumber.TabIndex = 101
        Me.TxtCCNumber.Text = ""
        '
        'TxtEmail
        '
        Me.TxtEmail.Location = New System.Drawing.Point(106, 224)
        Me.TxtEmail.Name = "TxtEmail"
        Me.TxtEmail.Size = New System.Drawing.Size(192, 21)
        Me.TxtEmail.TabIndex = 100
        Me.TxtEmail.Text = ""
        '
        'TxtPhone
        '
        Me.TxtPhone.Location = New System.Drawing.Point(106, 190)
        Me.TxtPhone.MaxLength = 10
        Me.TxtPhone.Name = "TxtPhone"
        Me.TxtPhone.Size = New System.Drawing.Size(120, 21)
        Me.TxtPhone.TabIndex = 99
        Me.TxtPhone.Text = ""
        '
        'TxtZip
        '
        Me.TxtZip.Location = New System.Drawing.Point(106, 155)
        Me.TxtZip.Name = "TxtZip"
        Me.TxtZip.Size = New System.Drawing.Size(120, 21)
        Me.TxtZip.TabIndex = 98
        Me.TxtZip.Text = ""
        '
        'TxtCity
        '
        Me.TxtCity.Location = New System.Drawing.Point(106, 121)
        Me.TxtCity.Name = "TxtCity"
        Me.TxtCity.Size = New System.Drawing.Size(120, 21)
        Me.TxtCity.TabIndex = 96
        Me.TxtCity.Text = ""
        '
        'TxtAddress
        '
        Me.TxtAddress.Location = New System.Drawing.Point(106, 86)
        Me.TxtAddress.Name = "TxtAddress"
        Me.TxtAddress.Size = New System.Drawing.Size(345, 21)
        Me.TxtAddress.TabIndex = 95
        Me.TxtAddress.Text = ""
        '
        'TxtLName
        '
        Me.TxtLName.Location = New System.Drawing.Point(106, 52)
        Me.TxtLName.Name = "TxtLName"
        Me.TxtLName.Size = New System.Drawing.Size(153, 21)
        Me.TxtLName.TabIndex = 94
        Me.TxtLName.Text = ""
        '
        'TxtFName
        '
        Me.TxtFName.Location = New System.Drawing.Point(106, 17)
        Me.TxtFName.Name = "TxtFName"
        Me.TxtFName.Size = New System.Drawing.Size(153, 21)
        Me.TxtFName.TabIndex = 93
        Me.TxtFName.Text = ""
        '
        'LblValidUpto
        '
        Me.LblValidUpto.Location = New System.Drawing.Point(10, 310)
        Me.LblValidUpto.Name = "LblValidUpto"
        Me.LblValidUpto.Size = New System.Drawing.Size(76, 17)
        Me.LblValidUpto.TabIndex = 108
        Me.LblValidUpto.Text = "有效至:"
        '
        'LblCCNumber
        '
        Me.LblCCNumber.Location = New System.Drawing.Point(10, 267)
        Me.LblCCNumber.Name = "LblCCNumber"
        Me.LblCCNumber.Size = New System.Drawing.Size(76, 35)
        Me.LblCCNumber.TabIndex = 115
        Me.LblCCNumber.Text = "信用卡号:"
        '
        'LblDOB
        '
        Me.LblDOB.Location = New System.Drawing.Point(256, 310)
        Me.LblDOB.Name = "LblDOB"
        Me.LblDOB.Size = New System.Drawing.Size(64, 17)
        Me.LblDOB.TabIndex = 114
        Me.LblDOB.Text = "出生日期:"
        '
        'LblEmail
        '
        Me.LblEmail.Location = New System.Drawing.Point(10, 233)
        Me.LblEmail.Name = "LblEmail"
        Me.LblEmail.Size = New System.Drawing.Size(76, 17)
        Me.LblEmail.TabIndex = 113
        Me.LblEmail.Text = "Email:"
        '
        'LblPhone
        '
        Me.LblPhone.Location = New System.Drawing.Point(10, 198)
        Me.LblPhone.Name = "LblPhone"
        Me.LblPhone.Size = New System.Drawing.Size(76, 17)
        Me.LblPhone.TabIndex = 112
        Me.LblPhone.Text = "电话:"
        '
        'LblZip
        '
        Me.LblZip.Location = New System.Drawing.Point(10, 164)
        Me.LblZip.Name = "LblZip"
        Me.LblZip.Size = New System.Drawing.Size(76, 17)
        Me.LblZip.TabIndex = 111
        Me.LblZip.Text = "邮编:"
        '
        'LblLName
        '
        Me.LblLName.Location = New System.Drawing.Point(10, 52)
        Me.LblLName.Name = "LblLName"
        Me.LblLName.Size = New System.Drawing.Size(76, 17)
        Me.LblLName.TabIndex = 106
        Me.LblLName.Text = "名:"
        '
        'LblFName
        '
        Me.LblFName.Location = New System.Drawing.Point(10, 17)
        Me.LblFName.Name = "LblFName"
        Me.LblFName.Size = New System.Drawing.Size(76, 17)
        Me.LblFName.TabIndex = 105
        Me.LblFName.Text = "姓:"
        '
        'LblState
        '
        Me.LblState.Location = New System.Drawing.Point(269, 121)
        Me.LblState.Name = "LblState"
        Me.LblState.Size = New System.Drawing.Size(48, 17)
        Me.LblState.TabIndex = 110
        Me.LblState.Text = "州:"
        '
        'LblCity
        '
        Me.LblCity.Location = New System.Drawing.Point(10, 121)
        Me.LblCity.Name = "LblCity"
        Me.LblCity.Size = New System.Drawing.Size(76, 17)
        Me.LblCity.TabIndex = 109
        Me.LblCity.Text = "城市:"
        '
        'LblAddress
        '
        Me.LblAddress.Location = New System.Drawing.Point(10, 86)
        Me.LblAddress.Name = "LblAddress"
        Me.LblAddress.Size = New System.Drawing.Size(76, 17)
        Me.LblAddress.TabIndex = 107
        Me.LblAddress.Text = "地址:"
        '
        'FrmInsertCustomer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(470, 375)
        Me.Controls.Add(Me.DtpCCValidUpto)
        Me.Controls.Add(Me.DtpDOB)
        Me.Controls.Add(Me.TxtState)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdSubmitReg)
        Me.Controls.Add(Me.TxtCCNumber)
        Me.Controls.Add(Me.TxtEmail)
        Me.Controls.Add(Me.TxtPhone)
        Me.Controls.Add(Me.TxtZip)
        Me.Controls.Add(Me.TxtCity)
        Me.Controls.Add(Me.TxtAddress)
        Me.Controls.Add(Me.TxtLName)
        Me.Controls.Add(Me.TxtFName)
        Me.Controls.Add(Me.LblValidUpto)
        Me.Controls.Add(Me.LblCCNumber)
        Me.Controls.Add(Me.LblDOB)
        Me.Controls.Add(Me.LblEmail)
        Me.Controls.Add(Me.LblPhone)
        Me.Controls.Add(Me.LblZip)
        Me.Controls.Add(Me.LblLName)
        Me.Controls.Add(Me.LblFName)
        Me.Controls.Add(Me.LblState)
        Me.Controls.Add(Me.LblCity)
        Me.Controls.Add(Me.LblAddress)
        Me.Name = "FrmInsertCustomer"
        Me.Text = "添加顾客信息"
        Me.ResumeLayout(False)

    End Sub

End Class
