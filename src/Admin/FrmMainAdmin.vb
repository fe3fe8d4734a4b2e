Public Class FrmMainAdmin

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread. Application.Run keeps the
    ''' message loop alive until this form closes.
    ''' </summary>
    <STAThread()> Public Shared Sub Main()
        Application.Run(New FrmMainAdmin)
    End Sub

    ''' <summary>
    ''' The designer call must come first so the menu items exist before any code touches them.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    '*************************************************************************
    'Name of Public class: FrmMainAdmin
    'Type: Public class
    'Inherited from : System.Windows.Forms.form
    'Discription : This class contains all the functionality and forms
    '              to perform entities transactions.
    '*************************************************************************

    Public Shared ObjActor As FrmInsertActor
    ''' <summary>
    ''' These Shared fields hold only the most recent form opened by each menu item. They are common
    ''' to every FrmMainAdmin instance, and earlier forms of the same kind are not tracked here.
    ''' </summary>
    Public Shared ObjDirector As FrmInsertDirector
    Public Shared ObjProducer As FrmInsertProducer
    Public Shared ObjMovie As FrmInsertMovie
    Public Shared ObjVideo As FrmInsertVideo
    Public Shared ObjCustomer As FrmInsertCustomer
    Public Shared ObjUpdateDelete As FrmUpdateDelete
    Public Shared ObjReport As FrmReports

    '*************************************************************************
    'Name of Private sub: MitmActor_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs :  sender As System.Object, ByVal e As System.EventArgs
    'Description: Handles the MitmActor_Click event
    '*************************************************************************
    Private Sub MitmActor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitmActor.Click
        ' Each click builds a new modeless form, so repeated clicks open several actor windows at
        ' once. The previous instance stays open but drops out of ObjActor.
        ObjActor = New FrmInsertActor
        ObjActor.Show()
    End Sub
    'End of MitmActor_Click sub procedure

    '*************************************************************************
    'Name of Private sub: MitmDirector_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs : sender As System.Object, ByVal e As System.EventArgs
    'Description:Handles the Menu item Director Insert Click Event
    '            It will create an object of that frm and show it.
    '*************************************************************************
    Private Sub MitmDirector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitmDirector.Click
        ' As with actors, every click opens another independent window and replaces the stored
        ' reference.
        ObjDirector = New FrmInsertDirector
        ObjDirector.Show()
    End Sub
    'End of MitmDirector_Click procedure

    '*************************************************************************
    'Name of Private sub: MitmProducer_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs : sender As System.Object, ByVal e As System.EventArgs
    'Description:Handles the Menu item Producer Insert Click Event
    '            It will create an object of that frm and show it.
    '*************************************************************************
    Private Sub MitmProducer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitmProducer.Click
        ObjProducer = New FrmInsertProducer
        ObjProducer.Show()
    End Sub
    'End of MitmProducer_Click procedure

    '*************************************************************************
    'Name of Private sub: MitmVideo_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs : sender As System.Object, ByVal e As System.EventArgs
    'Description:Handles the Menu item Video Insert Click Event
    '            It will create an object of that frm and show it.
    '*************************************************************************
    Private Sub MitmVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitmVideo.Click
        ObjVideo = New FrmInsertVideo
        ObjVideo.Show()
    End Sub
    'End of MitmVideo_Click procedure

    '*************************************************************************
    'Name of Private sub: MitmMovie_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs : sender As System.Object, ByVal e As System.EventArgs
    'Description:Handles the Menu item Movie Insert Click Event
    '            It will create an object of that frm and show it.
    '*************************************************************************
    Private Sub MitmMovie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitmMovie.Click
        ObjMovie = New FrmInsertMovie
        ObjMovie.Show()
    End Sub
    'End of MitmMovie_Click procedure

    '*************************************************************************
    'Name of Private sub: MitmCustomer_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs : sender As System.Object, ByVal e As System.EventArgs
    'Description:Handles the Menu item Customer Insert Click Event
    '            It will create an object of that frm and show it.
    '*************************************************************************
    Private Sub MitmCustomer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitmCustomer.Click
        ObjCustomer = New FrmInsertCustomer
        ObjCustomer.Show()
    End Sub
    'End of MitmCustomer_Click procedure

    '*************************************************************************
    'Name of Private sub: MitmUpdateDelete_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs : sender As System.Object, ByVal e As System.EventArgs
    'Description:Handles the Menu item UpdateDelete Click Event
    '            it will create an object of that frm and show it.
    '*************************************************************************
    Private Sub MitmUpdateDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitmUpdateDelete.Click
        ' A fresh edit/delete form is made per click, so two can be open on the same records at
        ' once.
        ObjUpdateDelete = New FrmUpdateDelete
        ObjUpdateDelete.Show()
    End Sub
    'End of MitmUpdateDelete_Click procedure

    '*************************************************************************
    'Name of Private sub: MitmDailySales_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs : sender As System.Object, ByVal e As System.EventArgs
    'Description:Handles the Menu item Daily Sales Click Event
    '            It will create an object of that frm and show it.
    '*************************************************************************
    Private Sub MitmDailySales_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitmDailySales.Click
        ObjReport = New FrmReports
        ' IntReportType is Shared, so it is set on the class and not on ObjReport. Every open
        ' FrmReports sees the last value written. It is set before Show so the new form opens with
        ' the chosen report: 0 is daily sales, 1 movies in demand, 2 customer details.
        FrmReports.IntReportType = 0
        ObjReport.Show()
    End Sub
    'End of MitmDailySales_Click procedure

    '*************************************************************************
    'Name of Private sub: MitmMoviesInDemand_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs : sender As System.Object, ByVal e As System.EventArgs
    'Description:Handles the Menu item MoviesInDemand Click Event
    '            It will create an object of that frm and show it.
    '*************************************************************************
    Private Sub MitmMoviesInDemand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitmMoviesInDemand.Click
        ObjReport = New FrmReports
        ' Value 1 picks the movies in demand report. It overwrites the Shared type for any report
        ' form already open.
        FrmReports.IntReportType = 1
        ObjReport.Show()
    End Sub
    'End of MitmMoviesInDemand_Click procedure

    '*************************************************************************
    'Name of Private sub: MitmCustDetails_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs : sender As System.Object, ByVal e As System.EventArgs
    'Description:Handles the Menu item Customer Details Click Event
    '            It will create an object of that frm and show it.
    '*************************************************************************
    Private Sub MitmCustDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitmCustDetails.Click
        ObjReport = New FrmReports
        ' Value 2 picks the customer details report. Any earlier report form now shares this type.
        FrmReports.IntReportType = 2
        ObjReport.Show()
    End Sub
    'End of MitmCustDetails_Click procedure

    '*************************************************************************
    'Name of Private sub: MmnuExit_Click
    'Type:  sub procedure
    'Returns:  None
    'Inputs : sender As System.Object, ByVal e As System.EventArgs
    'Description:Handles the menu item Exit Click Event
    '            It will close the program
    '************************************************************************
    Private Sub MmnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MmnuExit.Click
        ' This form is the one passed to Application.Run, so closing it ends the message loop. The
        ' whole application then exits, together with any forms opened from the menu.
        Me.Close()
    End Sub

End Class
'End of Public class FrmMainAdmin
