<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMain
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GrbRegisteredCustomer = New System.Windows.Forms.GroupBox
        Me.CmdRegCustomer = New System.Windows.Forms.Button
        Me.TxtCustomerID = New System.Windows.Forms.TextBox
        Me.LblCustomerID = New System.Windows.Forms.Label
        Me.GrbNewCustomer = New System.Windows.Forms.GroupBox
        Me.CmdSearch = New System.Windows.Forms.Button
        Me.LblWithoutReg = New System.Windows.Forms.Label
        Me.CmdRegister = New System.Windows.Forms.Button
        Me.LblToRegister = New System.Windows.Forms.Label
        Me.LblWelcome = New System.Windows.Forms.Label
        Me.CmdExit = New System.Windows.Forms.Button
        Me.GrbRegisteredCustomer.SuspendLayout()
        Me.GrbNewCustomer.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrbRegisteredCustomer
        '
        Me.GrbRegisteredCustomer.Controls.Add(Me.CmdRegCustomer)
        Me.GrbRegisteredCustomer.Controls.Add(Me.TxtCustomerID)
        Me.GrbRegisteredCustomer.Controls.Add(Me.LblCustomerID)
        Me.GrbRegisteredCustomer.Location = New System.Drawing.Point(19, 69)
        Me.GrbRegisteredCustomer.Name = "GrbRegisteredCustomer"
        Me.GrbRegisteredCustomer.Size = New System.Drawing.Size(336, 121)
        Me.GrbRegisteredCustomer.TabIndex = 0
        Me.GrbRegisteredCustomer.TabStop = False
        Me.GrbRegisteredCustomer.Text = "注册用户"
        '
        'CmdRegCustomer
        '
        Me.CmdRegCustomer.Location = New System.Drawing.Point(134, 78)
        Me.CmdRegCustomer.Name = "CmdRegCustomer"
        Me.CmdRegCustomer.Size = New System.Drawing.Size(90, 24)
        Me.CmdRegCustomer.TabIndex = 2
        Me.CmdRegCustomer.Text = "提交"
        '
        'TxtCustomerID
        '
        Me.TxtCustomerID.Location = New System.Drawing.Point(134, 34)
        Me.TxtCustomerID.Name = "TxtCustomerID"
        Me.TxtCustomerID.Size = New System.Drawing.Size(173, 21)
        Me.TxtCustomerID.TabIndex = 1
        Me.TxtCustomerID.Text = ""
        '
        'LblCustomerID
        '
        Me.LblCustomerID.Location = New System.Drawing.Point(29, 34)
        Me.LblCustomerID.Name = "LblCustomerID"
        Me.LblCustomerID.Size = New System.Drawing.Size(86, 18)
        Me.LblCustomerID.TabIndex = 0
        Me.LblCustomerID.Text = "用户ID:"
        '
        'GrbNewCustomer
        '
        Me.GrbNewCustomer.Controls.Add(Me.CmdSearch)
        Me.GrbNewCustomer.Controls.Add(Me.LblWithoutReg)
        Me.GrbNewCustomer.Controls.Add(Me.CmdRegister)
        Me.GrbNewCustomer.Controls.Add(Me.LblToRegister)
        Me.GrbNewCustomer.Location = New System.Drawing.Point(19, 207)
        Me.GrbNewCustomer.Name = "GrbNewCustomer"
        Me.GrbNewCustomer.Size = New System.Drawing.Size(336, 120)
        Me.GrbNewCustomer.TabIndex = 1
        Me.GrbNewCustomer.TabStop = False
        Me.GrbNewCustomer.Text = "新用户"
        '
        'CmdSearch
        '
        Me.CmdSearch.Location = New System.Drawing.Point(230, 78)
        Me.CmdSearch.Name = "CmdSearch"
        Me.CmdSearch.Size = New System.Drawing.Size(77, 25)
        Me.CmdSearch.TabIndex = 3
        Me.CmdSearch.Text = "搜索"
        '
        'LblWithoutReg
        '
        Me.LblWithoutReg.Location = New System.Drawing.Point(28, 86)
        Me.LblWithoutReg.Name = "LblWithoutReg"
        Me.LblWithoutReg.Size = New System.Drawing.Size(182, 17)
        Me.LblWithoutReg.TabIndex = 2
        Me.LblWithoutReg.Text = "随便逛逛"
        '
        'CmdRegister
        '
        Me.CmdRegister.Location = New System.Drawing.Point(230, 34)
        Me.CmdRegister.Name = "CmdRegister"
        Me.CmdRegister.Size = New System.Drawing.Size(77, 26)
        Me.CmdRegister.TabIndex = 1
        Me.CmdRegister.Text = "注册"
        '
        'LblToRegister
        '
        Me.LblToRegister.Location = New System.Drawing.Point(28, 34)
        Me.LblToRegister.Name = "LblToRegister"
        Me.LblToRegister.Size = New System.Drawing.Size(96, 18)
        Me.LblToRegister.TabIndex = 0
        Me.LblToRegister.Text = "注册:"
        '
        'LblWelcome
        '
        Me.LblWelcome.Font = New System.Drawing.Font("Comic Sans MS", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblWelcome.ForeColor = System.Drawing.SystemColors.Desktop
        Me.LblWelcome.Location = New System.Drawing.Point(19, 17)
        Me.LblWelcome.Name = "LblWelcome"
        Me.LblWelcome.Size = New System.Drawing.Size(336, 43)
        Me.LblWelcome.TabIndex = 2
        Me.LblWelcome.Text = "欢迎来到 BelneBex"
        Me.LblWelcome.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(143, 336)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(90, 25)
        Me.CmdExit.TabIndex = 3
        Me.CmdExit.Text = "退出"
        '
        'FrmMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(374, 367)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.LblWelcome)
        Me.Controls.Add(Me.GrbNewCustomer)
        Me.Controls.Add(Me.GrbRegisteredCustomer)
        Me.Name = "FrmMain"
        Me.Text = "BelneBex的世界"
        Me.GrbRegisteredCustomer.ResumeLayout(False)
        Me.GrbNewCustomer.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GrbRegisteredCustomer As System.Windows.Forms.GroupBox
    Friend WithEvents CmdRegCustomer As System.Windows.Forms.Button
    Friend WithEvents TxtCustomerID As System.Windows.Forms.TextBox
    Friend WithEvents LblCustomerID As System.Windows.Forms.Label
    Friend WithEvents GrbNewCustomer As System.Windows.Forms.GroupBox
    Friend WithEvents CmdSearch As System.Windows.Forms.Button
    Friend WithEvents LblWithoutReg As System.Windows.Forms.Label
    Friend WithEvents CmdRegister As System.Windows.Forms.Button
    Friend WithEvents LblToRegister As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents LblWelcome As System.Windows.Forms.Label

End Class
