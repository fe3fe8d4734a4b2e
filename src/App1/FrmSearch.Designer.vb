Partial Class FrmSearch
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
    Friend WithEvents LblCustID As System.Windows.Forms.Label
    Friend WithEvents LblSearchText As System.Windows.Forms.Label
    Friend WithEvents TxtSearch As System.Windows.Forms.TextBox
    Friend WithEvents LblBrowseBy As System.Windows.Forms.Label
    Friend WithEvents CmbBrowseBy As System.Windows.Forms.ComboBox
    Friend WithEvents CmdSearch As System.Windows.Forms.Button
    Friend WithEvents LblSearchResult As System.Windows.Forms.Label
    Friend WithEvents CmdPlaceOrder As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents LvwSearchResult As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LblSearchText = New System.Windows.Forms.Label()
        Me.TxtSearch = New System.Windows.Forms.TextBox()
        Me.LblBrowseBy = New System.Windows.Forms.Label()
        Me.CmbBrowseBy = New System.Windows.Forms.ComboBox()
        Me.CmdSearch = New System.Windows.Forms.Button()
        Me.LblSearchResult = New System.Windows.Forms.Label()
        Me.CmdPlaceOrder = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.LvwSearchResult = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.LblCustID = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LblSearchText
        '
        Me.LblSearchText.Location = New System.Drawing.Point(19, 26)
        Me.LblSearchText.Name = "LblSearchText"
        Me.LblSearchText.Size = New System.Drawing.Size(87, 17)
        Me.LblSearchText.TabIndex = 0
        Me.LblSearchText.Text = "关键字:"
        '
        'TxtSearch
        '
        Me.TxtSearch.Location = New System.Drawing.Point(125, 17)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(173, 21)
        Me.TxtSearch.TabIndex = 1
        Me.TxtSearch.Text = ""
        '
        'LblBrowseBy
        '
        Me.LblBrowseBy.Location = New System.Drawing.Point(19, 60)
        Me.LblBrowseBy.Name = "LblBrowseBy"
        Me.LblBrowseBy.Size = New System.Drawing.Size(77, 18)
        Me.LblBrowseBy.TabIndex = 2
        Me.LblBrowseBy.Text = "字段:"
        '
        'CmbBrowseBy
        '
        Me.CmbBrowseBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBrowseBy.Items.AddRange(New Object() {"Movie", "Actor", "Director", "Producer"})
        Me.CmbBrowseBy.Location = New System.Drawing.Point(125, 52)
        Me.CmbBrowseBy.Name = "CmbBrowseBy"
        Me.CmbBrowseBy.Size = New System.Drawing.Size(173, 20)
        Me.CmbBrowseBy.TabIndex = 3
        '
        'CmdSearch
        '
        Me.CmdSearch.Location = New System.Drawing.Point(336, 52)
        Me.CmdSearch.Name = "CmdSearch"
        Me.CmdSearch.Size = New System.Drawing.Size(90, 24)
        Me.CmdSearch.TabIndex = 4
        Me.CmdSearch.Text = "查询"
        '
        'LblSearchResult
        '
        Me.LblSearchResult.Location = New System.Drawing.Point(19, 95)
        Me.LblSearchResult.Name = "LblSearchResult"
        Me.LblSearchResult.Size = New System.Drawing.Size(96, 17)
        Me.LblSearchResult.TabIndex = 5
        Me.LblSearchResult.Text = "查询结果:"
        '
        'CmdPlaceOrder
        '
        Me.CmdPlaceOrder.Location = New System.Drawing.Point(106, 293)
        Me.CmdPlaceOrder.Name = "CmdPlaceOrder"
        Me.CmdPlaceOrder.Size = New System.Drawing.Size(105, 25)
        Me.CmdPlaceOrder.TabIndex = 7
        Me.CmdPlaceOrder.Text = "定购"
        '
        'CmdExit
        '
        Me.CmdExit.Location = New System.Drawing.Point(240, 293)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(106, 25)
        Me.CmdExit.TabIndex = 8
        Me.CmdExit.Text = "退出"
        '
        'LvwSearchResult
        '
        Me.LvwSearchResult.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5})
        Me.LvwSearchResult.FullRowSelect = True
        Me.LvwSearchResult.GridLines = True
        Me.LvwSearchResult.Location = New System.Drawing.Point(19, 121)
        Me.LvwSearchResult.Name = "LvwSearchResult"
        Me.LvwSearchResult.Size = New System.Drawing.Size(413, 155)
        Me.LvwSearchResult.TabIndex = 9
        Me.LvwSearchResult.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Movie ID"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Movie Title"
        Me.ColumnHeader2.Width = 77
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
        'LblCustID
        '
        Me.LblCustID.Location = New System.Drawing.Point(336, 26)
        Me.LblCustID.Name = "LblCustID"
        Me.LblCustID.Size = New System.Drawing.Size(106, 17)
        Me.LblCustID.TabIndex = 10
        '
        'FrmSearch
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(451, 332)
        Me.Controls.Add(Me.LblCustID)
        Me.Controls.Add(Me.LvwSearchResult)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdPlaceOrder)
        Me.Controls.Add(Me.LblSearchResult)
        Me.Controls.Add(Me.CmdSearch)
        Me.Controls.Add(Me.CmbBrowseBy)
        Me.Controls.Add(Me.LblBrowseBy)
        Me.Controls.Add(Me.TxtSearch)
        Me.Controls.Add(Me.LblSearchText)
        Me.Name = "FrmSearch"
        Me.Text = "查询"
        Me.ResumeLayout(False)

    End Sub

End Class
