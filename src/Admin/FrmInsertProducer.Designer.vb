Partial Class FrmInsertProducer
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

    Friend WithEvents LblProducerID As System.Windows.Forms.Label
    Friend WithEvents LblName As System.Windows.Forms.Label
    Friend WithEvents TxtName As System.Windows.Forms.TextBox
    Friend WithEvents CmdSubmit As System.Windows.Forms.Button
    Friend WithEvents TxtProducerID As System.Windows.Forms.TextBox
    Friend WithEvents CmdCancel As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.CmdSubmit = New System.Windows.Forms.Button
        Me.TxtName = New System.Windows.Forms.TextBox
        Me.TxtProducerID = New System.Windows.Forms.TextBox
        Me.LblName = New System.Windows.Forms.Label
        Me.LblProducerID = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(154, 86)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(90, 25)
        Me.CmdCancel.TabIndex = 17
        Me.CmdCancel.Text = "取消"
        '
        'CmdSubmit
        '
        Me.CmdSubmit.Location = New System.Drawing.Point(38, 86)
        Me.CmdSubmit.Name = "CmdSubmit"
        Me.CmdSubmit.Size = New System.Drawing.Size(90, 25)
        Me.CmdSubmit.TabIndex = 16
        Me.CmdSubmit.Text = "提交"
        '
        'TxtName
        '
        Me.TxtName.Location = New System.Drawing.Point(125, 43)
        Me.TxtName.Name = "TxtName"
        Me.TxtName.Size = New System.Drawing.Size(144, 21)
        Me.TxtName.TabIndex = 15
        Me.TxtName.Text = ""
        '
        'TxtProducerID
        '
        Me.TxtProducerID.Location = New System.Drawing.Point(125, 9)
        Me.TxtProducerID.MaxLength = 5
        Me.TxtProducerID.Name = "TxtProducerID"
        Me.TxtProducerID.Size = New System.Drawing.Size(144, 21)
        Me.TxtProducerID.TabIndex = 14
        Me.TxtProducerID.Text = ""
        '
        'LblName
        '
        Me.LblName.Location = New System.Drawing.Point(10, 52)
        Me.LblName.Name = "LblName"
        Me.LblName.Size = New System.Drawing.Size(96, 17)
        Me.LblName.TabIndex = 13
        Me.LblName.Text = "名称:"
        '
        'LblProducerID
        '
        Me.LblProducerID.Location = New System.Drawing.Point(10, 17)
        Me.LblProducerID.Name = "LblProducerID"
        Me.LblProducerID.Size = New System.Drawing.Size(96, 17)
        Me.LblProducerID.TabIndex = 12
        Me.LblProducerID.Text = "产品ID:"
        '
        'FrmInsertProducer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(278, 126)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdSubmit)
        Me.Controls.Add(Me.TxtName)
        Me.Controls.Add(Me.TxtProducerID)
        Me.Controls.Add(Me.LblName)
        Me.Controls.Add(Me.LblProducerID)
        Me.Name = "FrmInsertProducer"
        Me.Text = "添加产品信息"
        Me.ResumeLayout(False)

    End Sub

End Class
