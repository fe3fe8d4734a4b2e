Partial Class FrmMainAdmin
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

    Friend WithEvents MmnuExit As System.Windows.Forms.MenuItem
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MmnuOperations As System.Windows.Forms.MenuItem
    Friend WithEvents MitmVideo As System.Windows.Forms.MenuItem
    Friend WithEvents MitmDailySales As System.Windows.Forms.MenuItem
    Friend WithEvents MitmInsert As System.Windows.Forms.MenuItem
    Friend WithEvents MitmProducer As System.Windows.Forms.MenuItem
    Friend WithEvents MitmActor As System.Windows.Forms.MenuItem
    Friend WithEvents MitmDirector As System.Windows.Forms.MenuItem
    Friend WithEvents MitmCustomer As System.Windows.Forms.MenuItem
    Friend WithEvents MitmMovie As System.Windows.Forms.MenuItem
    Friend WithEvents MitmMoviesInDemand As System.Windows.Forms.MenuItem
    Friend WithEvents MitmCustDetails As System.Windows.Forms.MenuItem
    Friend WithEvents MitmUpdateDelete As System.Windows.Forms.MenuItem
    Friend WithEvents MmnuReports As System.Windows.Forms.MenuItem

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.MainMenu1 = New System.Windows.Forms.MainMenu()
        Me.MmnuOperations = New System.Windows.Forms.MenuItem()
        Me.MitmInsert = New System.Windows.Forms.MenuItem()
        Me.MitmActor = New System.Windows.Forms.MenuItem()
        Me.MitmDirector = New System.Windows.Forms.MenuItem()
        Me.MitmProducer = New System.Windows.Forms.MenuItem()
        Me.MitmVideo = New System.Windows.Forms.MenuItem()
        Me.MitmMovie = New System.Windows.Forms.MenuItem()
        Me.MitmCustomer = New System.Windows.Forms.MenuItem()
        Me.MitmUpdateDelete = New System.Windows.Forms.MenuItem()
        Me.MmnuReports = New System.Windows.Forms.MenuItem()
        Me.MitmDailySales = New System.Windows.Forms.MenuItem()
        Me.MitmMoviesInDemand = New System.Windows.Forms.MenuItem()
        Me.MitmCustDetails = New System.Windows.Forms.MenuItem()
        Me.MmnuExit = New System.Windows.Forms.MenuItem()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MmnuOperations, Me.MmnuReports, Me.MmnuExit})
        '
        'MmnuOperations
        '
        Me.MmnuOperations.Index = 0
        Me.MmnuOperations.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MitmInsert, Me.MitmUpdateDelete})
        Me.MmnuOperations.Text = "操作"
        '
        'MitmInsert
        '
        Me.MitmInsert.Index = 0
        Me.MitmInsert.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MitmActor, Me.MitmDirector, Me.MitmProducer, Me.MitmVideo, Me.MitmMovie, Me.MitmCustomer})
        Me.MitmInsert.Text = "插入"
        '
        'MitmActor
        '
        Me.MitmActor.Index = 0
        Me.MitmActor.Text = "演员信息"
        '
        'MitmDirector
        '
        Me.MitmDirector.Index = 1
        Me.MitmDirector.Text = "导演信息"
        '
        'MitmProducer
        '
        Me.MitmProducer.Index = 2
        Me.MitmProducer.Text = "制片人信息"
        '
        'MitmVideo
        '
        Me.MitmVideo.Index = 3
        Me.MitmVideo.Text = "视频信息"
        '
        'MitmMovie
        '
        Me.MitmMovie.Index = 4
        Me.MitmMovie.Text = "电影信息"
        '
        'MitmCustomer
        '
        Me.MitmCustomer.Index = 5
        Me.MitmCustomer.Text = "客户信息"
        '
        'MitmUpdateDelete
        '
        Me.MitmUpdateDelete.Index = 1
        Me.MitmUpdateDelete.Text = "修改/删除"
        '
        'MmnuReports
        '
        Me.MmnuReports.Index = 1
        Me.MmnuReports.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MitmDailySales, Me.MitmMoviesInDemand, Me.MitmCustDetails})
        Me.MmnuReports.Text = "报表"
        '
        'MitmDailySales
        '
        Me.MitmDailySales.Index = 0
        Me.MitmDailySales.Text = "每日销售情况"
        '
        'MitmMoviesInDemand
        '
        Me.MitmMoviesInDemand.Index = 1
        Me.MitmMoviesInDemand.Text = "电影需求情况"
        '
        'MitmCustDetails
        '
        Me.MitmCustDetails.Index = 2
        Me.MitmCustDetails.Text = "客户情况表"
        '
        'MmnuExit
        '
        Me.MmnuExit.Index = 2
        Me.MmnuExit.Text = "退出"
        '
        'FrmMainAdmin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.Silver
        Me.ClientSize = New System.Drawing.Size(350, 174)
        Me.Menu = Me.MainMenu1
        Me.Name = "FrmMainAdmin"
        Me.Text = "BelneBex管理"

    End Sub

End Class
