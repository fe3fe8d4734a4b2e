' Fills a list view with one of three database reports when the form loads, chosen by the shared
' report-type number: customers with five or more orders, movies ordered in the last week, or the
' last day's sales with a total. Load builds the columns, runs one SQL query through the form's
' connection and adapter into a DataSet table, then turns each row into a list item. Any error is
' shown in a message box, and the connection is closed and the adapter disposed after each load.
Imports System.Data.SqlClient

Public Class FrmReports

    ''' <summary>
    ''' Built from the admin module's connection string when the form is created. The customer and
    ''' movie branches open it, and the end of Load closes it.
    ''' </summary>
    Dim SqlConnection1 As New SqlConnection(AdminModule.StrConnectionString)
    Dim SqlDataAdapter1 As New SqlDataAdapter()
    Dim DsDataSet As DataSet


    ''' <summary>
    ''' Only Load reads this, so it must hold the wanted report before the form loads. A value of 2
    ''' gives the customer report, 1 gives the movies report, and any other value, zero included,
    ''' gives the daily sales report.
    ''' </summary>
    Public Shared IntReportType As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub FrmReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        LvwReport.Items.Clear()
        DsDataSet = New DataSet()

        Try
            ' Ten headers are made for every report, but only the customer report adds all ten;
            ' the others add the first six. Text set after AddRange still shows because the list
            ' holds these same header objects.
            Dim Column1 As New ColumnHeader, Column2 As New ColumnHeader, Column3 As New ColumnHeader
            Dim Column4 As New ColumnHeader, Column5 As New ColumnHeader, Column6 As New ColumnHeader
            Dim Column7 As New ColumnHeader, Column8 As New ColumnHeader, Column9 As New ColumnHeader
            Dim Column10 As New ColumnHeader

            If IntReportType = 2 Then
                Me.Text = "Customer Details Report"
                TxtTotalAmountSale.Enabled = False
                LblTotalAmountSale.Visible = False
                LvwReport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Column1, Column2, Column3, Column4, Column5, Column6, Column7, Column8, Column9, Column10})
                Column1.Text = "Customer ID"
                Column2.Text = "First Name"
                Column3.Text = "Last Name"
                Column4.Text = "Address"
                Column5.Text = "City"
                Column6.Text = "State"
                Column7.Text = "Zip"
                Column8.Text = "Phone"
                Column9.Text = "Email"
                Column10.Text = "Date of Birth"

                ' The correlated subquery counts each customer's orders. A customer with 4 orders
                ' is left out, and one with 5 is listed.
                Dim myStr As String = "SELECT CustID, FirstName, LastName, Address, City, State, Zip, Phone, Email, DOB FROM Customer a WHERE ( (SELECT COUNT(*) FROM Orders WHERE a.CustID = Orders.CustID) >= 5)"
                Dim mycmd As New SqlCommand(myStr, SqlConnection1)
                Dim DR As DataRow
                DsDataSet = New DataSet()
                SqlDataAdapter1.SelectCommand = mycmd
                SqlDataAdapter1.SelectCommand.CommandText = myStr
                SqlConnection1.Open()
                SqlDataAdapter1.Fill(DsDataSet, "CustomerReport")
                Dim arrItems() As String
                For Each DR In DsDataSet.Tables("CustomerReport").Rows
                    ' The optional fields may be empty; "" & turns a DBNull into "".
                    arrItems = New String() {DR("CustID"), DR("FirstName"), DR("LastName"), DR("Address"), "" & DR("City"), "" & DR("State"), "" & DR("Zip"), "" & DR("Phone"), "" & DR("Email"), "" & DR("DOB")}
                    LvwReport.Items.Add(New ListViewItem(arrItems))
                Next
            ElseIf IntReportType = 1 Then
                Me.Text = "Movies In Demand Report"
                TxtTotalAmountSale.Enabled = False
                LblTotalAmountSale.Visible = False
                LvwReport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Column1, Column2, Column3, Column4, Column5, Column6})
                Column1.Text = "Movie ID"
                Column2.Text = "Movie Title"
                Column3.Text = "Director"
                Column4.Text = "Producer"
                Column5.Text = "Category"
                Column6.Text = "Release Year"

                ' Lists each movie that has a video in an order dated within the last seven days
                ' of the server clock. The director's first name and the producer's name are
                ' joined in by their IDs.
                Dim myStr As String = "SELECT a.MovID, a.MovTitle, b.FirstName, c. Name, a.Category, a.ReleaseYear FROM Movie a, Director b, Producer c WHERE MovID IN (SELECT movid FROM Video WHERE videoid IN (SELECT b.VideoID FROM Orders a, OrderDetail b WHERE a.OrderID=b.OrderID AND a.OrderDate > DateADD(day, -7, GetDate()) GROUP BY b.VideoID )) AND a.DirID = b.DirID AND a.ProdID = c.ProdID"
                Dim mycmd As New SqlCommand(myStr, SqlConnection1)
                Dim DR As DataRow
                SqlDataAdapter1.SelectCommand = mycmd
                SqlDataAdapter1.SelectCommand.CommandText = myStr
                SqlConnection1.Open()
                SqlDataAdapter1.Fill(DsDataSet, "MoviesInDemandReport")
                Dim arrItems() As String
                Dim strCategory As String
                Dim intReleaseYear As Integer
                For Each DR In DsDataSet.Tables("MoviesInDemandReport").Rows
                    ' Category and release year can be null. They become an empty string and 0, so
                    ' a movie with no year shows 0 in its column.
                    If DR.IsNull(4) Then
                        strCategory = ""
                    Else
                        strCategory = DR(4)
                    End If
                    If DR.IsNull(5) Then
                        intReleaseYear = 0
                    Else
                        intReleaseYear = DR(5)
                    End If
                    arrItems = New String() {DR(0), DR(1), DR(2), DR(3), strCategory, intReleaseYear}
                    LvwReport.Items.Add(New ListViewItem(arrItems))
                Next
            Else
                Me.Text = "Daily Sales Report"
                TxtTotalAmountSale.Visible = True
                LblTotalAmountSale.Visible = True
                Dim myStr As String
                LvwReport.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Column1, Column2, Column3, Column4, Column5, Column6})
                Column1.Text = "Order ID"
                Column2.Text = "Order Date"
                Column3.Text = "Movie ID"
                Column4.Text = "Movie Title"
                Column5.Text = "Quantity Ordered"
                Column6.Text = "Order Value"

                ' Takes orders dated within the last 24 hours of the server clock, giving one row
                ' per order and movie. ORDER BY OrderID keeps an order's rows together, and the
                ' running total below relies on that.
                myStr = "SELECT DISTINCT a.OrderID, a.OrderDate, d.MovID, d.MovTitle, a.TotalQtyOrdered, a.OrderValue FROM Orders a, OrderDetail b, Video c, Movie d WHERE a.OrderID = b.OrderID AND b.VideoID = c.VideoID AND c.MovID = d.MovID  AND a.OrderDate > DateADD(day, -1, GetDate()) ORDER BY a.OrderID"

                Dim mycmd As New SqlCommand(myStr, SqlConnection1)
                Dim dr As DataRow
                Dim dblTotalAmount As Double

                SqlDataAdapter1.SelectCommand = mycmd
                SqlDataAdapter1.SelectCommand.CommandText = myStr
                ' There is no Open call here because Fill opens the closed connection itself and
                ' closes it again when done.
                SqlDataAdapter1.Fill(DsDataSet, "SalesReport")

                Dim arrItems() As String
                ' Starts empty so the first row always counts as a new order.
                Dim strLastOrderID As String = ""
                For Each dr In DsDataSet.Tables("SalesReport").Rows
                    arrItems = New String() {dr(0), dr(1), dr(2), dr(3), dr(4), dr(5)}
                    LvwReport.Items.Add(New ListViewItem(arrItems))
                    ' An order of several movies has a row for each, next to each other by OrderID;
                    ' its value counts once.
                    If dr(0) <> strLastOrderID Then dblTotalAmount += dr(5)
                    ' For example, order 7 worth 30 with two movies gives two rows. The first row
                    ' adds 30 and stores 7; the second matches 7 and adds nothing, so the total is
                    ' 30.
                    strLastOrderID = dr(0)
                Next
                ' The Double is turned into text implicitly, so with no rows the box shows 0.
                TxtTotalAmountSale.Text = dblTotalAmount

            End If

        Catch ex As Exception
            ' Shows the full exception text after a line break. Columns added before the failure
            ' stay in the list.
            MsgBox("Error Occurred:" + Chr(10) + ex.ToString)
        End Try

        ' Runs after every branch and after any caught error. In the sales path the connection is
        ' already closed here, since Fill opened and closed it.
        SqlConnection1.Close()
        SqlDataAdapter1.Dispose()

    End Sub

    Private Sub MmnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MmnuExit.Click
        Me.Close()
    End Sub

End Class
