Partial Class FrmOrder
    Inherits System.Windows.Forms.Form

    Friend WithEvents LvwItemsOrdered As System.Windows.Forms.ListView
    Friend WithEvents LblSelectedItems As System.Windows.Forms.Label
    Friend WithEvents LblCCNumber As System.Windows.Forms.Label
    Friend WithEvents LblValidUpto As System.Windows.Forms.Label
    Friend WithEvents TxtCCNumber As System.Windows.Forms.TextBox
    Friend WithEvents TxtValidUpto As System.Windows.Forms.TextBox
    Friend WithEvents CmdOrderNow As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents LblTotalAmount As System.Windows.Forms.Label
    Friend WithEvents TxtTotalAmount As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Friend WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection

    Private components As System.ComponentModel.IContainer

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LvwItemsOrdered = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.LblSelectedItems = New System.Windows.Forms.Label()
        Me.LblCCNumber = New System.Windows.Forms.Label()
        Me.LblValidUpto = New System.Windows.Forms.Label()
        Me.TxtCCNumber = New System.Windows.Forms.TextBox()
        Me.TxtValidUpto = New System.Windows.Forms.TextBox()
        Me.CmdOrderNow = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.LblTotalAmount = New System.Windows.Forms.Label()
        Me.TxtTotalAmount = New System.Windows.Forms.TextBox()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SuspendLayout()
        '
        'LvwItemsOrdered
        '
        Me.LvwItemsOrdered.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.LvwItemsOrdered.FullRowSelect = True
        Me.LvwItemsOrdered.GridLines = True
        Me.LvwItemsOrdered.Location = New System.Drawing.Point(19, 34)
        Me.LvwItemsOrdered.Name = "LvwItemsOrdered"
        Me.LvwItemsOrdered.Size = New System.Drawing.Size(403, 138)
        Me.LvwItemsOrdered.TabIndex = 0
        Me.LvwItemsOrdered.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Movie ID"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Movie Title"
        Me.ColumnHeader2.Width = 70
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Actor"
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Director"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Producer"
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Price"
        '
        'LblSelectedItems
        '
        Me.LblSelectedItems.Location = New System.Drawing.Point(19, 9)
        Me.LblSelectedItems.Name = "LblSelectedItems"
        Me.LblSelectedItems.Size = New System.Drawing.Size(106, 17)
        Me.LblSelectedItems.TabIndex = 1
        Me.LblSelectedItems.Text = "选择的项:"
        '
        'LblCCNumber
        '
        Me.LblCCNumber.Location = New System.Drawing.Point(19, 241)
        Me.LblCCNumber.Name = "LblCCNumber"
        Me.LblCCNumber.Size = New System.Drawing.Size(135, 17)
        Me.LblCCNumber.TabIndex = 2
        Me.LblCCNumber.Text = "信用卡号:"
        '
        'LblValidUpto
        '
        Me.LblValidUpto.Location = New System.Drawing.Point(19, 267)
        Me.LblValidUpto.Name = "LblValidUpto"
        Me.LblValidUpto.Size = New System.Drawing.Size(87, 17)
        Me.LblValidUpto.TabIndex = 3
        Me.LblValidUpto.Text = "有效至:"
        '
        'TxtCCNumber
        '
        Me.TxtCCNumber.Location = New System.Drawing.Point(173, 233)
        Me.TxtCCNumber.Name = "TxtCCNumber"
        Me.TxtCCNumber.Size = New System.Drawing.Size(192, 21)
        Me.TxtCCNumber.TabIndex = 4
        Me.TxtCCNumber.Text = ""
        '
        'TxtValidUpto
        '
        Me.TxtValidUpto.Location = New System.Drawing.Point(173, 267)
        Me.TxtValidUpto.Name = "TxtValidUpto"
        Me.TxtValidUpto.Size = New System.Drawing.Size(192, 21)
        Me.TxtValidUpto.TabIndex = 5
        Me.TxtValidUpto.Text = ""
        '
        'CmdOrderNow
        '
        Me.CmdOrderNow.Location = New System.Drawing.Point(121, 310)
        Me.CmdOrderNow.Name = "CmdOrderNow"
        Me.CmdOrderNow.Size = New System.Drawing.Size(89, 26)
        Me.CmdOrderNow.TabIndex = 6
        Me.CmdOrderNow.Text = "定购"
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(233, 310)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(89, 26)
        Me.CmdCancel.TabIndex = 7
        Me.CmdCancel.Text = "取消"
        '
        'LblTotalAmount
        '
        Me.LblTotalAmount.Location = New System.Drawing.Point(202, 194)
        Me.LblTotalAmount.Name = "LblTotalAmount"
        Me.LblTotalAmount.Size = New System.Drawing.Size(96, 17)
        Me.LblTotalAmount.TabIndex = 8
        Me.LblTotalAmount.Text = "总计:"
        '
        'TxtTotalAmount
        '
        Me.TxtTotalAmount.Location = New System.Drawing.Point(307, 190)
        Me.TxtTotalAmount.Name = "TxtTotalAmount"
        Me.TxtTotalAmount.Size = New System.Drawing.Size(115, 21)
        Me.TxtTotalAmount.TabIndex = 9
        Me.TxtTotalAmount.Text = ""
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Orders", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("OrderID", "OrderID"), New System.Data.Common.DataColumnMapping("OrderDate", "OrderDate"), New System.Data.Common.DataColumnMapping("CustID", "CustID"), New System.Data.Common.DataColumnMapping("TotalQtyOrdered", "TotalQtyOrdered"), New System.Data.Common.DataColumnMapping("OrderValue", "OrderValue"), New System.Data.Common.DataColumnMapping("Expr1", "Expr1"), New System.Data.Common.DataColumnMapping("VideoID", "VideoID"), New System.Data.Common.DataColumnMapping("Qty", "Qty")})})
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = StrConnectionString
        '
        'FrmOrder
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(441, 350)
        Me.Controls.Add(Me.TxtTotalAmount)
        Me.Controls.Add(Me.LblTotalAmount)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdOrderNow)
        Me.Controls.Add(Me.TxtValidUpto)
        Me.Controls.Add(Me.TxtCCNumber)
        Me.Controls.Add(Me.LblValidUpto)
        Me.Controls.Add(Me.LblCCNumber)
        Me.Controls.Add(Me.LblSelectedItems)
        Me.Controls.Add(Me.LvwItemsOrdered)
        Me.Name = "FrmOrder"
        Me.Text = "定购"
        Me.ResumeLayout(False)

    End Sub

End Class
