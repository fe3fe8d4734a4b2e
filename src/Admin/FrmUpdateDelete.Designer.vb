Partial Class FrmUpdateDelete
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

    Friend WithEvents CmbSearchIn As System.Windows.Forms.ComboBox
    Friend WithEvents CmbSearchBy As System.Windows.Forms.ComboBox
    Friend WithEvents TxtSearchText As System.Windows.Forms.TextBox
    Friend WithEvents CmdSearch As System.Windows.Forms.Button
    Friend WithEvents LvwSearchResult As System.Windows.Forms.ListView
    Friend WithEvents CmdUpdate As System.Windows.Forms.Button
    Friend WithEvents CmdDelete As System.Windows.Forms.Button
    Friend WithEvents CmdClear As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents LblSearchIn As System.Windows.Forms.Label
    Friend WithEvents LblSearchBy As System.Windows.Forms.Label
    Friend WithEvents LblSearchText As System.Windows.Forms.Label
    Friend WithEvents LblSearchResult As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.CmbSearchIn = New System.Windows.Forms.ComboBox
        Me.CmbSearchBy = New System.Windows.Forms.ComboBox
        Me.TxtSearchText = New System.Windows.Forms.TextBox
        Me.CmdSearch = New System.Windows.Forms.Button
        Me.LvwSearchResult = New System.Windows.Forms.ListView
        Me.CmdUpdate = New System.Windows.Forms.Button
        Me.CmdDelete = New System.Windows.Forms.Button
        Me.CmdClear = New System.Windows.Forms.Button
        Me.CmdCancel = New System.Windows.Forms.Button
        Me.LblSearchIn = New System.Windows.Forms.Label
        Me.LblSearchBy = New System.Windows.Forms.Label
        Me.LblSearchText = New System.Windows.Forms.Label
        Me.LblSearchResult = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'CmbSearchIn
        '
        Me.CmbSearchIn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSearchIn.Items.AddRange(New Object() {"Actor", "Director", "Producer", "Movie", "Video", "Customer"})
        Me.CmbSearchIn.Location = New System.Drawing.Point(19, 43)
        Me.CmbSearchIn.Name = "CmbSearchIn"
        Me.CmbSearchIn.Size = New System.Drawing.Size(145, 20)
        Me.CmbSearchIn.TabIndex = 0
        '
        'CmbSearchBy
        '
        Me.CmbSearchBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSearchBy.Location = New System.Drawing.Point(182, 43)
        Me.CmbSearchBy.Name = "CmbSearchBy"
        Me.CmbSearchBy.Size = New System.Drawing.Size(146, 20)
        Me.CmbSearchBy.TabIndex = 1
        '
        'TxtSearchText
        '
        Me.TxtSearchText.Location = New System.Drawing.Point(365, 43)
        Me.TxtSearchText.Name = "TxtSearchText"
        Me.TxtSearchText.Size = New System.Drawing.Size(120, 21)
        Me.TxtSearchText.TabIndex = 2
        Me.TxtSearchText.Text = ""
        '
        'CmdSearch
        '
        Me.CmdSearch.Location = New System.Drawing.Point(499, 43)
        Me.CmdSearch.Name = "CmdSearch"
        Me.CmdSearch.Size = New System.Drawing.Size(58, 22)
        Me.CmdSearch.TabIndex = 3
        Me.CmdSearch.Text = "查询"
        '
        'LvwSearchResult
        '
        Me.LvwSearchResult.FullRowSelect = True
        Me.LvwSearchResult.GridLines = True
        Me.LvwSearchResult.Location = New System.Drawing.Point(19, 103)
        Me.LvwSearchResult.Name = "LvwSearchResult"
        Me.LvwSearchResult.Size = New System.Drawing.Size(538, 155)
        Me.LvwSearchResult.TabIndex = 4
        Me.LvwSearchResult.View = System.Windows.Forms.View.Details
        '
        'CmdUpdate
        '
        Me.CmdUpdate.Location = New System.Drawing.Point(56, 276)
        Me.CmdUpdate.Name = "CmdUpdate"
        Me.CmdUpdate.Size = New System.Drawing.Size(90, 24)
        Me.CmdUpdate.TabIndex = 5
        Me.CmdUpdate.Text = "修改"
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(181, 276)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(90, 24)
        Me.CmdDelete.TabIndex = 6
        Me.CmdDelete.Text = "删除"
        '
        'CmdClear
        '
        Me.CmdClear.Location = New System.Drawing.Point(306, 276)
        Me.CmdClear.Name = "CmdClear"
        Me.CmdClear.Size = New System.Drawing.Size(90, 24)
        Me.CmdClear.TabIndex = 7
        Me.CmdClear.Text = "清空"
        '
        'CmdCancel
        '
        Me.CmdCancel.Location = New System.Drawing.Point(431, 276)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(90, 24)
        Me.CmdCancel.TabIndex = 8
        Me.CmdCancel.Text = "取消"
        '
        'LblSearchIn
        '
        Me.LblSearchIn.Location = New System.Drawing.Point(19, 17)
        Me.LblSearchIn.Name = "LblSearchIn"
        Me.LblSearchIn.Size = New System.Drawing.Size(96, 17)
        Me.LblSearchIn.TabIndex = 9
        Me.LblSearchIn.Text = "表:"
        '
        'LblSearchBy
        '
        Me.LblSearchBy.Location = New System.Drawing.Point(182, 17)
        Me.LblSearchBy.Name = "LblSearchBy"
        Me.LblSearchBy.Size = New System.Drawing.Size(96, 17)
        Me.LblSearchBy.TabIndex = 10
        Me.LblSearchBy.Text = "字段:"
        '
        'LblSearchText
        '
        Me.LblSearchText.Location = New System.Drawing.Point(365, 17)
        Me.LblSearchText.Name = "LblSearchText"
        Me.LblSearchText.Size = New System.Drawing.Size(120, 17)
        Me.LblSearchText.TabIndex = 11
        Me.LblSearchText.Text = "关键字:"
        '
        'LblSearchResult
        '
        Me.LblSearchResult.Location = New System.Drawing.Point(19, 78)
        Me.LblSearchResult.Name = "LblSearchResult"
        Me.LblSearchResult.Size = New System.Drawing.Size(96, 17)
        Me.LblSearchResult.TabIndex = 12
        Me.LblSearchResult.Text = "查询结果:"
        '
        'FrmUpdateDelete
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(576, 315)
        Me.Controls.Add(Me.LblSearchResult)
        Me.Controls.Add(Me.LblSearchText)
        Me.Controls.Add(Me.LblSearchBy)
        Me.Controls.Add(Me.LblSearchIn)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.CmdClear)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.CmdUpdate)
        Me.Controls.Add(Me.LvwSearchResult)
        Me.Controls.Add(Me.CmdSearch)
        Me.Controls.Add(Me.TxtSearchText)
        Me.Controls.Add(Me.CmbSearchBy)
        Me.Controls.Add(Me.CmbSearchIn)
        Me.Name = "FrmUpdateDelete"
        Me.Text = "修改/删除"
        Me.ResumeLayout(False)

    End Sub

End Class
