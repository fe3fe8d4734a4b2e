Partial Class FrmReports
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents LvwReport As System.Windows.Forms.ListView

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LvwReport = New System.Windows.Forms.ListView
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MmnuExit = New System.Windows.Forms.MenuItem
        Me.LblTotalAmountSale = New System.Windows.Forms.Label
        Me.TxtTotalAmountSale = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'LvwReport
        '
        Me.LvwReport.FullRowSelect = True
        Me.LvwReport.GridLines = True
        Me.LvwReport.Location = New System.Drawing.Point(10, 9)
        Me.LvwReport.Name = "LvwReport"
        Me.LvwReport.Size = New System.Drawing.Size(537, 370)
        Me.LvwReport.TabIndex = 0
        Me.LvwReport.View = System.Windows.Forms.View.Details
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MmnuExit})
        '
        'MmnuExit
        '
        Me.MmnuExit.Index = 0
        Me.MmnuExit.Text = "  退出"
        '
        'LblTotalAmountSale
        '
        Me.LblTotalAmountSale.Location = New System.Drawing.Point(317, 396)
        Me.LblTotalAmountSale.Name = "LblTotalAmountSale"
        Me.LblTotalAmountSale.Size = New System.Drawing.Size(96, 18)
        Me.LblTotalAmountSale.TabIndex = 1
        Me.LblTotalAmountSale.Text = "总计:"
        '
        'TxtTotalAmountSale
        '
        Me.TxtTotalAmountSale.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.TxtTotalAmountSale.ForeColor = System.Drawing.SystemColors.Info
        Me.TxtTotalAmountSale.Location = New System.Drawing.Point(432, 388)
        Me.TxtTotalAmountSale.Name = "TxtTotalAmountSale"
        Me.TxtTotalAmountSale.ReadOnly = True
        Me.TxtTotalAmountSale.Size = New System.Drawing.Size(115, 21)
        Me.TxtTotalAmountSale.TabIndex = 2
        Me.TxtTotalAmountSale.Text = ""
        Me.TxtTotalAmountSale.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtTotalAmountSale.Visible = False
        '
        'FrmReports
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(556, 415)
        Me.Controls.Add(Me.TxtTotalAmountSale)
        Me.Controls.Add(Me.LblTotalAmountSale)
        Me.Controls.Add(Me.LvwReport)
        Me.Menu = Me.MainMenu1
        Me.Name = "FrmReports"
        Me.Text = "报表"
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MmnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents LblTotalAmountSale As System.Windows.Forms.Label
    Friend WithEvents TxtTotalAmountSale As System.Windows.Forms.TextBox

End Class
