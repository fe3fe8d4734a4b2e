Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Data.SqlClient

<WebService(Namespace:="http://tempuri.org/")> _
Public Class BelneBexAccDet
    Inherits System.Web.Services.WebService

#Region " Web Services Designer Generated Code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Web Services Designer.
        InitializeComponent()

        'Add your own initialization code after the InitializeComponent() call

    End Sub

    'Required by the Web Services Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Web Services Designer
    'It can be modified using the Web Services Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        'CODEGEN: This procedure is required by the Web Services Designer
        'Do not modify it using the code editor.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

    'Function to get the orders of a customer from the Orders table
    <WebMethod()> Public Function GetMyAccount(ByVal CustomerID As String) As DataSet
        Dim strConnect As String
        Dim strSQL As String
        Dim myRentalsDs As DataSet
        Dim mySqlConnection As SqlConnection
        Dim mySqlDataAdapter As SqlDataAdapter
        myRentalsDs = New DataSet()
        strConnect = Application("strConnect")
        strSQL = "SELECT Orders.OrderID, Orders.OrderDate AS [Order Date], " & _
            "Orders.TotalQtyOrdered as [Total Quantity Ordered], " & _
            "Orders.OrderValue as [Order Value] FROM Orders WHERE " & _
            "orders.CustID = @CustID"
        mySqlConnection = New SqlConnection(strConnect)
        mySqlDataAdapter = New SqlDataAdapter(strSQL, mySqlConnection)
        mySqlDataAdapter.SelectCommand.Parameters.Add(New SqlParameter("@CustID", "" & CustomerID))
        mySqlDataAdapter.Fill(myRentalsDs)
        Return myRentalsDs
    End Function
    'Function to fetch the videos of an order from the table OrderDetail
    <WebMethod()> Public Function GetMyAccountDetails(ByVal OrderID As String) As DataSet
        Dim strConnect As String
        Dim strSQL As String
        Dim myRentalsDs As DataSet
        Dim mySqlConnection As SqlConnection
        Dim mySqlDataAdapter As SqlDataAdapter
        myRentalsDs = New DataSet()
        strConnect = Application("strConnect")
        strSQL = "SELECT Movie.MovTitle as [Movie Title], " & _
              "OrderDetail.VideoID, OrderDetail.Qty, Video.Format, " & _
              "Video.Price, Movie.MovID AS [Movie ID] FROM OrderDetail " & _
              "INNER JOIN Video ON OrderDetail.VideoID = Video.VideoID " & _
              "INNER JOIN Movie ON Video.MovID = Movie.MovID WHERE " & _
              "OrderDetail.OrderID = @OrderID"

        mySqlConnection = New SqlConnection(strConnect)
        mySqlDataAdapter = New SqlDataAdapter(strSQL, mySqlConnection)
        mySqlDataAdapter.SelectCommand.Parameters.Add(New SqlParameter("@OrderID", "" & OrderID))
        mySqlDataAdapter.Fill(myRentalsDs)
        Return myRentalsDs
    End Function
End Class
