Imports System.Web.UI

''' <summary>
''' Staff report page; all three reports are shown in the one grid, dgAccountDetails, and whichever
''' button was clicked last decides its contents.
''' </summary>
Public Class ShowReports
    Inherits System.Web.UI.Page
    Protected WithEvents dgAccountDetails As System.Web.UI.WebControls.DataGrid
    Protected WithEvents CmdMoviesInDemand As System.Web.UI.WebControls.Button
    Protected WithEvents CmdSalesReport As System.Web.UI.WebControls.Button
    Protected WithEvents CmdFrequentCustDetails As System.Web.UI.WebControls.Button
    Protected WithEvents Image3 As System.Web.UI.WebControls.Image

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
    End Sub

    Public Function GetSalesReport() As DataSet

        'define objects needed...
        Dim ds As New DataSet() 'in-memory table(s) to store data
        Dim objAdapter As SqlClient.SqlDataAdapter 'used to connect to data and make queries
        Dim objConn As SqlClient.SqlConnection 'used to open a link to the datebase
        Dim strConn As String 'a string to hold the DB connection setting to link to the DB

        ' set the connection string to the correct connection parameters for opening the
        ' data source
        strConn = Application("strConnect")
        '========================================================================================================================================
        '                               Specify the SQL Query
        '========================================================================================================================================


        Dim strSQL As String
        ' One row per order line, so an order with three lines appears three times. OrderValue is
        ' that line's quantity times the video's price, e.g. Qty 3 at 2.50 gives 7.50.
        strSQL = "SELECT Orders.OrderID, Orders.OrderDate, Movie.MovID, Movie.MovTitle, OrderDetail.Qty, (OrderDetail.Qty * Video.Price) as OrderValue"
        ' Inner joins drop any order line whose video or movie row is missing.
        strSQL = strSQL + " FROM Orders INNER JOIN OrderDetail ON Orders.OrderID = OrderDetail.OrderID INNER JOIN Video ON OrderDetail.VideoID = Video.VideoID INNER JOIN Movie ON Video.MovID = Movie.MovID"

        '========================================================================================================================================
        '              Create the connection to the DB
        '========================================================================================================================================

        objConn = New SqlClient.SqlConnection(strConn)
        ' The connection is not opened here; Fill opens a closed connection and closes it again
        ' when done.
        objAdapter = New SqlClient.SqlDataAdapter(strSQL, objConn)

        'fill the dataset and prepare the Data grid
        objAdapter.Fill(ds)
        ' The rows are in the first table of the DataSet, which is the one the grid binds to when
        ' no DataMember is set.
        Return ds
    End Function

    Private Sub CmdSalesReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSalesReport.Click
        ' DataSource applies only to this request, so each click runs the query again.
        Dim ds As DataSet = GetSalesReport()
        dgAccountDetails.DataSource = ds
        Session("Report") = ds
        dgAccountDetails.CurrentPageIndex = 0
        dgAccountDetails.DataBind()
    End Sub

    Private Sub CmdMoviesInDemand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMoviesInDemand.Click
        Dim ds As DataSet = GetMoviesInDemand()
        dgAccountDetails.DataSource = ds
        Session("Report") = ds
        dgAccountDetails.CurrentPageIndex = 0
        dgAccountDetails.DataBind()
    End Sub

    Public Overloads Function GetMoviesInDemand() As DataSet

        'define objects needed...
        Dim ds As New DataSet() 'in-memory table(s) to store data
        Dim objAdapter As SqlClient.SqlDataAdapter 'used to connect to data and make queries
        Dim objConn As SqlClient.SqlConnection 'used to open a link to the datebase
        Dim strConn As String 'a string to hold the DB connection setting to link to the DB

        ' set the connection string to the correct connection parameters for opening the
        ' data source
        strConn = Application("strConnect")
        '========================================================================================================================================
        '                               Specify the SQL Query
        '========================================================================================================================================


        Dim strSQL As String
        ' Lists each movie once if any of its videos was ordered after exactly seven days before
        ' the server's current time. Run at 15:00 on the 10th, an order at 16:00 on the 3rd counts
        ' but one at 14:00 does not. Movies with no matching director or producer row are left
        ' out.
        strSQL = "SELECT a.MovID as [Movie ID], a.MovTitle as [Movie Title], b.FirstName as [First Name], c. Name, a.Category, a.ReleaseYear " + _
                             "FROM Movie a, Director b, Producer c " + _
                             "WHERE MovID IN (select movid from Video where videoid in (select OrderDetail.VideoID from Orders, OrderDetail WHERE OrderDate > DateADD(day, -7, GetDate()) AND Orders.OrderID = OrderDetail.OrderID GROUP BY VideoID )) " + _
                             "AND a.DirID = b.DirID AND a.ProdID = c.ProdID"

        '========================================================================================================================================
        '              Create the connection to the DB
        '========================================================================================================================================

        objConn = New SqlClient.SqlConnection(strConn)
        objAdapter = New SqlClient.SqlDataAdapter(strSQL, objConn)

        'fill the dataset and prepare the Data grid
        objAdapter.Fill(ds)
        Return ds
    End Function

    Public Overloads Function GetCustomerDetails() As DataSet
        'define objects needed...
        Dim ds As New DataSet() 'in-memory table(s) to store data
        Dim objAdapter As SqlClient.SqlDataAdapter 'used to connect to data and make queries
        Dim objConn As SqlClient.SqlConnection 'used to open a link to the datebase
        Dim strConn As String 'a string to hold the DB connection setting to link to the DB

        ' set the connection string to the correct connection parameters for opening the
        ' data source
        strConn = Application("strConnect")
        '========================================================================================================================================
        '                               Specify the SQL Query
        '========================================================================================================================================


        Dim strSQL As String
        ' Strictly more than five: a customer with exactly 5 orders is left out and one with 6 is
        ' listed. Customers with no orders count as 0.
        strSQL = "SELECT CustID as [Customer ID], FirstName as [First Name], LastName as [Last Name], Address, City, State, Zip, Phone, Email, DOB " + _
                             "FROM Customer a " + _
                             "WHERE ( (SELECT COUNT(*) FROM Orders WHERE a.CustID = Orders.CustID) > 5)"

        '========================================================================================================================================
        '              Create the connection to the DB
        '========================================================================================================================================

        objConn = New SqlClient.SqlConnection(strConn)
        objAdapter = New SqlClient.SqlDataAdapter(strSQL, objConn)

        'fill the dataset and prepare the Data grid
        objAdapter.Fill(ds)
        Return ds
    End Function

    Private Sub CmdFrequentCustDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFrequentCustDetails.Click
        Dim ds As DataSet = GetCustomerDetails()
        dgAccountDetails.DataSource = ds
        Session("Report") = ds
        dgAccountDetails.CurrentPageIndex = 0
        dgAccountDetails.DataBind()
    End Sub
   
    Private Sub dgAccountDetails_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles dgAccountDetails.PageIndexChanged
        ' The page index is zero-based and must be set before DataBind so the binding renders the
        ' chosen page.
        dgAccountDetails.CurrentPageIndex = e.NewPageIndex
        ' The grid keeps no rows between requests: page the report that the last click showed.
        dgAccountDetails.DataSource = Session("Report")
        dgAccountDetails.DataBind()
    End Sub

End Class
