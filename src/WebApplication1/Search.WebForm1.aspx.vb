Imports System.Data
Imports System.Data.SqlClient
Imports System.Web.UI.WebControls
Public Class Search
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Cart holds the shopping cart for this request only; Page_Load replaces it with the table
    ''' kept in Session("ShoppingCart") when one exists, and until the first add it is an empty
    ''' table with no columns.
    ''' </summary>
    Dim Cart As New DataTable
    ''' <summary>
    ''' The view that BindGrid shows in DataGrid3 and that CmdPlaceOrder reads the cart rows from;
    ''' it is rebuilt over Cart on each request that needs it.
    ''' </summary>
    Private CartView As New DataView
    ''' <summary>
    ''' Shared, so every request in the application locks the same object; CmdPlaceOrder holds it
    ''' while it works out an order ID and writes the order.
    ''' </summary>
    Private Shared OrderLock As New Object

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    ''' <summary>
    ''' The movie list; DataGrid1_ItemCommand reads the movie id from cell 1 and the format from
    ''' cell 3 of the clicked row, so the column layout must keep those positions.
    ''' </summary>
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents Image1 As System.Web.UI.WebControls.Image
    Protected WithEvents txtSearch As System.Web.UI.WebControls.TextBox
    Protected WithEvents Button3 As System.Web.UI.WebControls.Button
    Protected WithEvents CheckBoxList1 As System.Web.UI.WebControls.CheckBoxList
    Protected WithEvents lstSearch As System.Web.UI.WebControls.DropDownList
    Protected WithEvents RangeValidator1 As System.Web.UI.WebControls.RangeValidator
    ''' <summary>
    ''' The cart grid; update and delete read the movie id, title, video id, format and price from
    ''' cells 2 to 6 and the quantity text box from cell 7.
    ''' </summary>
    Protected WithEvents DataGrid3 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents HyperLink2 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink3 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents Image2 As System.Web.UI.WebControls.Image
    Protected WithEvents HyperLink1 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblCCNo As System.Web.UI.WebControls.Label
    Protected WithEvents lblValidUpTo As System.Web.UI.WebControls.Label
    Protected WithEvents HyperLink4 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents CmdPlaceOrder As System.Web.UI.WebControls.Button
    Protected WithEvents LblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents LblSelectMovies As System.Web.UI.WebControls.Label
    Protected WithEvents LblSearchText As System.Web.UI.WebControls.Label
    Protected WithEvents LblBrowseBy As System.Web.UI.WebControls.Label
    Protected WithEvents CmdSearch As System.Web.UI.WebControls.Button
    Protected WithEvents LblCCNum As System.Web.UI.WebControls.Label
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents CmdShowAllRecords As System.Web.UI.WebControls.Button
    Protected WithEvents Panel1 As System.Web.UI.WebControls.Panel

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Runs on every request, and is also called directly by Button3 and CmdShowAllRecords; it
    ''' fills the card labels, restores the cart from the session, and queries the movie list only
    ''' while Session("LoadPage") is "Yes".
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any value other than "Yes", including no session entry at all, counts as logged out and
        ' blanks the card labels.
        If Session("UserLoggedIn") <> "Yes" Then
            lblCCNo.Text = ""
            lblValidUpTo.Text = ""
        Else
            lblCCNo.Text = CStr(Session("CCNum"))
            lblValidUpTo.Text = CStr(Session("ValidUpTo"))
        End If

        ' The session holds the cart table itself, so later changes to Cart in this request also
        ' change the session copy.
        If Not Session("ShoppingCart") Is Nothing Then
            Cart = CType(Session("ShoppingCart"), DataTable)
            CartView = New DataView(Cart)
        End If

        ' LoadGrid sets the flag back to "No" once it succeeds, so later postbacks page through
        ' Session("Movies") instead of querying again.
        If Session("LoadPage") = "Yes" Then
            LoadGrid()
        End If
    End Sub
    ''' <summary>
    ''' Fills DataGrid1 with every movie row and keeps the DataSet in Session("Movies") so that
    ''' paging can rebind without a query; if anything throws, the grid, the stored list and the
    ''' flag stay as they were and only a message is shown.
    ''' </summary>
    Private Function LoadGrid()
        Dim strConnect As Object = Application("strConnect")
        Dim objConnect As New SqlConnection(CType(strConnect, String))

        Dim ds As New DataSet
        Try
            ' Because of the inner joins, a movie appears once per actor and per video format, and
            ' a movie lacking an actor, director, producer or video row does not appear at all.
            Dim strSQL As String = _
                  "SELECT Movie.MovID as [Movie id], Movie.MovTitle as [Movie],Video.Format, Actor.FirstName +' '+Actor.LastName AS Actor, Director.FirstName +' '+ Director.LastName AS Director, Producer.Name AS Producer" & _
                  " FROM Actor INNER JOIN ActorMovie ON Actor.ActorID = ActorMovie.ActorID INNER JOIN Movie ON ActorMovie.MovID = Movie.MovID" & _
                  " INNER JOIN Director ON Movie.DirID = Director.DirID INNER JOIN Producer ON Movie.ProdID = Producer.ProdID" & _
                  " INNER JOIN Video ON Movie.MovID = Video.MovID"

            Dim da As New SqlDataAdapter(strSQL, objConnect)
            ' Fill opens the closed connection itself and closes it again when done.
            da.Fill(ds)
            DataGrid1.DataSource = ds
            Session("Movies") = ds
            DataGrid1.DataBind()
            Session("LoadPage") = "No"

        Catch
            LblSelectMovies.Text = "Errors Occured."
        End Try

    End Function

    Private Sub DataGrid1_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DataGrid1.PageIndexChanged
        ' Setting the index alone shows nothing new; the grid has to be bound again.
        DataGrid1.CurrentPageIndex = e.NewPageIndex
        ' The grid keeps no rows between requests: page the list that the last search or Show All
        ' gave.
        DataGrid1.DataSource = Session("Movies")
        DataGrid1.DataBind()
    End Sub

    ''' <summary>
    ''' Searches one field chosen in lstSearch for the typed text anywhere inside it, then shows the
    ''' first page of the results and keeps them in Session("Movies") for paging.
    ''' </summary>
    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click
        Dim strConnect As Object = Application("strConnect")
        Dim objConnect As New SqlConnection(CType(strConnect, String))

        Dim ds As New DataSet
        Dim strSQL, strWhere, strType As String

        strType = lstSearch.SelectedItem.Text
        ' If the selected text matches none of the four cases, strWhere stays Nothing and the
        ' query runs with no filter, returning every row.
        Select Case strType
            Case "Actor"

                ' First and last names are joined with no space between them, so first name "Ab"
                ' with last name "Cd" is searched as "AbCd": "bC" matches it, while "Ab Cd" does
                ' not.
                strWhere = " Where Actor.FirstName+Actor.LastName Like '%'+@Search+'%'"
            Case "Director"
                strWhere = " Where Director.FirstName+Director.LastName Like '%'+@Search+'%'"

            Case "Producer"
                strWhere = " Where Producer.Name Like '%'+@Search+'%'"

            Case "Movie"
                strWhere = " Where Movie.MovTitle Like '%'+@Search+'%'"

        End Select

        ' Distinct only removes rows that are equal in every column, so a movie still shows once
        ' per actor and format.
        strSQL = "SELECT Distinct Movie.MovID, Movie.MovTitle,Video.Format, Actor.FirstName +' '+Actor.LastName AS Actor, Director.FirstName +' '+ Director.LastName AS Director, Producer.Name AS Producer" & _
                    " FROM Actor INNER JOIN ActorMovie ON Actor.ActorID = ActorMovie.ActorID INNER JOIN Movie ON ActorMovie.MovID = Movie.MovID" & _
                    " INNER JOIN Director ON Movie.DirID = Director.DirID INNER JOIN Producer ON Movie.ProdID = Producer.ProdID" & _
                    " INNER JOIN Video ON Movie.MovID = Video.MovID" & strWhere

        Dim da As New SqlDataAdapter(strSQL, objConnect)
        ' The text goes in as a parameter and the wildcards are added in SQL, so the typed text is
        ' never part of the statement itself.
        da.SelectCommand.Parameters.Add(New SqlParameter("@Search", txtSearch.Text))
        da.Fill(ds)
        DataGrid1.DataSource = ds
        Session("Movies") = ds
        ' A new search shows its first page, whichever page the grid was on.
        DataGrid1.CurrentPageIndex = 0
        DataGrid1.DataBind()

    End Sub

    ''' <summary>
    ''' Reruns Page_Load, so the list is only requeried if the LoadPage flag is "Yes", then clears
    ''' the search box.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Page_Load(sender, e)
        txtSearch.Text = ""
    End Sub
    ''' <summary>
    ''' Adds the clicked movie in the clicked format to the session cart; this applies to every grid
    ''' command except paging.
    ''' </summary>
    Private Sub DataGrid1_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.ItemCommand
        Dim Action As String
        ' Paging also raises ItemCommand, so logged-out users can still page, and only add clicks
        ' get the login message.
        If Session("UserLoggedIn") <> "Yes" Then
            Action = e.CommandName.ToString
            If (Action = "Page") Then
                Exit Sub
            End If
            LblSelectMovies.Text = "You Need to Login before adding an Item to your cart.If you have not Registered, then register yourself to Place and Order"
            Exit Sub
        End If



        Dim strMovie, strMovId, strFormat, strSQL As String
        Dim strVideoId As String
        Dim decPrice As Decimal
        Dim row As DataRow

        Action = e.CommandName.ToString
        If (Action = "Page") Then
            Exit Sub
        End If

        ''Retrieve the Movie Id from the selected Row
        strMovId = e.Item.Cells(1).Text
        ''Retrieve the Format of Movie from the Selected Row
        strFormat = e.Item.Cells(3).Text

        ''Get Video Id from the video table, Which is selected from a Grid
        Dim strConnect As Object = Application("strConnect")
        ' Looks up the video row for this movie and format to get its VideoID and price; if
        ' several rows match, the loop keeps the last one, and if none match, the title and video
        ' id stay Nothing and the price stays 0.
        strSQL = "SELECT Movie.MovID, Movie.MovTitle, Video.VideoID,Video.Format, Video.Price FROM Movie INNER JOIN Video ON Movie.MovID = dbo.Video.MovID where Movie.MovId=@MovId and Video.Format=@Format"
        Dim objConnect As New SqlConnection(CType(strConnect, String))
        Dim objCommand As New SqlCommand(strSQL, objConnect)
        objCommand.Parameters.Add(New SqlParameter("@MovId", strMovId))
        objCommand.Parameters.Add(New SqlParameter("@Format", strFormat))
        objConnect.Open()
        Dim objDataReader As SqlDataReader = objCommand.ExecuteReader
        Do While objDataReader.Read
            strMovie = objDataReader.GetString(1)
            ' GetString and GetDecimal expect VideoID to be a text column and Price a decimal one,
            ' and throw if they are not.
            strVideoId = objDataReader.GetString(2)
            strFormat = objDataReader.GetString(3)
            decPrice = objDataReader.GetDecimal(4)
        Loop
        objDataReader.Close()
        objConnect.Close()
        ' The first add creates the six columns. Their order matters because CmdPlaceOrder reads
        ' the price, quantity and video id by position (4, 5 and 2).
        If Session("ShoppingCart") Is Nothing Then
            Cart.Columns.Add(New DataColumn("MovId", GetType(System.String)))
            Cart.Columns.Add(New DataColumn("Movie", GetType(System.String)))
            Cart.Columns.Add(New DataColumn("VideoId", GetType(System.String)))
            Cart.Columns.Add(New DataColumn("Format", GetType(System.String)))
            Cart.Columns.Add(New DataColumn("Price", GetType(System.String)))
            Cart.Columns.Add(New DataColumn("Quantity", GetType(System.String)))
            Session("ShoppingCart") = Cart
        Else
            Cart = CType(Session("ShoppingCart"), DataTable)
        End If
        ''Fill the Datatable with the values from Movie Grid
        row = Cart.NewRow()
        row(0) = strMovId
        row(1) = strMovie
        row(2) = strVideoId
        row(3) = strFormat
        ' Price is a string column, so the decimal is stored as its text form.
        row(4) = decPrice
        ' Each add makes a new row with quantity 1; adding the same video twice gives two rows,
        ' not quantity 2.
        row(5) = 1
        ' Finally, add the row to the datatable.
        Cart.Rows.Add(row)

        CartView = New DataView(Cart)
        CartView.Sort = "MovId"
        Session("ShoppingCart") = Cart
        Cart = CType(Session("ShoppingCart"), DataTable)
        ' The grid is bound to this unsorted view, so cart rows show in the order they were added.
        CartView = New DataView(Cart)
        BindGrid()

    End Sub
    ''' <summary>
    ''' Binds whatever CartView the caller last built, so callers must refresh CartView from the
    ''' cart table before calling it.
    ''' </summary>
    Sub BindGrid()
        DataGrid3.DataSource = CartView
        DataGrid3.DataBind()
    End Sub
    ''' <summary>
    ''' Leaves edit mode without changing the cart and hides any quantity message.
    ''' </summary>
    Private Sub DataGrid3_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid3.CancelCommand
        Label2.Text = ""
        Label2.Visible = False
        DataGrid3.EditItemIndex = -1
        BindGrid()
    End Sub

    ''' <summary>
    ''' Puts the clicked row into edit mode; its quantity then becomes the text box that the update
    ''' reads from cell 7.
    ''' </summary>
    Private Sub DataGrid3_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid3.EditCommand
        DataGrid3.EditItemIndex = e.Item.ItemIndex
        BindGrid()
    End Sub

    ''' <summary>
    ''' Checks the new quantity, then swaps the matching cart row for a new one with the same values
    ''' and the new quantity. The new row is appended, so the edited item moves to the end of the
    ''' cart.
    ''' </summary>
    Private Sub DataGrid3_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid3.UpdateCommand
        ''Update Quantity and then Refill the data Grid.
        Dim strMovId, strMovie, strVideoId, strFormat, strPrice, strQty, OldId As String
        Dim txtQty As System.Web.UI.WebControls.TextBox
        Dim newQty As Double

        strMovId = e.Item.Cells(2).Text
        strMovie = e.Item.Cells(3).Text
        strVideoId = e.Item.Cells(4).Text

        strFormat = e.Item.Cells(5).Text
        txtQty = CType(e.Item.Cells(7).Controls(0), System.Web.UI.WebControls.TextBox)
        strPrice = e.Item.Cells(6).Text
        strQty = txtQty.Text
        If Not IsNumeric(txtQty.Text) Then
            Label2.Visible = True
            Label2.Text = "Quantity should be a positive Numeric value"
            Exit Sub
        End If

        newQty = CDbl(strQty)
        ' For example, "2" passes; "0", "-3" and "1.5" fail here, and "abc" has already failed the
        ' IsNumeric test.
        If newQty <= 0 OrElse newQty <> Int(newQty) Then
            Label2.Visible = True
            Label2.Text = "Quantity should be a positive Numeric value"
            Exit Sub
        Else
            Label2.Visible = False
        End If

        OldId = e.Item.Cells(2).Text

        Dim newrow As DataRow
        Cart = CType(Session("ShoppingCart"), DataTable)
        CartView = New DataView(Cart)
        ' The filter uses both ids because one movie can be in the cart in several formats, each
        ' with its own video id.
        CartView.RowFilter = "MovId='" & OldId & "' AND VideoId='" & strVideoId & "'"
        If (CartView.Count > 0) Then
            strMovie = CStr(CartView(0).Item("Movie"))
            strVideoId = CStr(CartView(0).Item("VideoId"))
            strFormat = CStr(CartView(0).Item("Format"))
            strPrice = CStr(CartView(0).Item("Price"))
            ' Only the first match is removed, so other rows for the same video stay as they are.
            CartView.Delete(0)
        Else
            CartView.RowFilter = ""
            DataGrid3.EditItemIndex = -1
            BindGrid()
            Exit Sub
        End If
        CartView.RowFilter = ""

        ''Fill the Datatable with the values from Movie Grid
        newrow = Cart.NewRow()
        newrow("MovId") = strMovId
        newrow("Movie") = strMovie
        newrow("VideoId") = strVideoId
        newrow("Format") = strFormat
        newrow("Price") = strPrice
        ' The quantity is stored as the text that was typed, for example "2".
        newrow("Quantity") = strQty

        Cart.Rows.Add(newrow)

        DataGrid3.EditItemIndex = -1
        BindGrid()
    End Sub

    ''' <summary>
    ''' Removes the first cart row with this movie id and video id; if none is found, the cart is
    ''' left as it was and the grid is just rebound.
    ''' </summary>
    Private Sub DataGrid3_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid3.DeleteCommand
        Dim strMovId As String

        strMovId = e.Item.Cells(2).Text
        Cart = CType(Session("ShoppingCart"), DataTable)
        CartView = New DataView(Cart)
        CartView.RowFilter = "MovId='" & strMovId & "' AND VideoId='" & e.Item.Cells(4).Text & "'"
        If (CartView.Count > 0) Then
            CartView.Delete(0)
        End If
        CartView.RowFilter = ""


        BindGrid()
    End Sub

    ''' <summary>
    ''' Totals the cart, then, under the shared lock, makes the next order ID, writes one Orders row
    ''' and one OrderDetail row per cart row, and finally empties the cart.
    ''' </summary>
    Private Sub CmdPlaceOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPlaceOrder.Click
        ''Create an Order and then Write to the order detail Table.
        ''Let me first Get the Connection String.
        Dim i As Integer
        Dim iItemCount As Integer
        Dim icount As Integer
        ' With an empty cart, a message is shown and nothing is written.
        iItemCount = CartView.Count
        If iItemCount = 0 Then
            Label2.Visible = True
            Label2.Text = "Select some Videos before placing an Order"
            Exit Sub
        Else
            Label2.Visible = False
        End If
        Dim Qty As String
        Dim Total As Decimal
        Total = 0
        icount = 0
        For i = 0 To iItemCount - 1
            ' Price and quantity are stored as text and converted here. For example, rows ("4.99",
            ' "2") and ("3.50", "1") give icount 3 and Total 13.48.
            Dim myVideoPrice As Decimal = CType(CartView(i).Item(4), Decimal)
            Dim myVideoQty As Integer = CType(CartView(i).Item(5), Integer)
            icount += CartView(i).Item(5)
            Total += (myVideoQty * myVideoPrice)
        Next
        Dim strConnect As Object = Application("strConnect")

        ''create New Connection
        Dim objConnect As New SqlConnection(CType(strConnect, String))
        ' One order at a time: two orders could otherwise read the same highest ID below.
        SyncLock OrderLock
            objConnect.Open()
            Dim strSQL As String

            ''Generate an Order Id. First retrieve the max value from the table.
            ''Then Manupulite the value obtained for generating the Order id.
            strSQL = "Select IsNull(Max(convert(int,substring(OrderID,2,4))),0)+1 as orderId from Orders"

            ' Reads the four digits after the leading letter of each OrderID and adds 1 to the
            ' highest; with no orders yet, IsNull makes it 1. For example, a highest ID of "O0042"
            ' gives 43.
            Dim objCommand As New SqlCommand(strSQL, objConnect)
            Dim objDataReader As SqlDataReader

            'Create an Instance of the Data Reader. 
            objDataReader = objCommand.ExecuteReader

            'Fetch the Information from the Data Reader.
            Dim OrderId As String

            Do While objDataReader.Read
                ' The integer is turned into text so that its length can decide the padding below.
                OrderId = CType(objDataReader.GetInt32(0), String)
            Loop

            objDataReader.Close()
            objConnect.Close()

            Dim objNewCommand As SqlCommand
            Dim strOrderNo As String
            Dim CustId As String
            strOrderNo = OrderId
            OrderId = "O"
            ' Pads to four digits after "O": 7 gives "O0007", 123 gives "O0123", and 4 digits get
            ' no padding.
            If strOrderNo.Length = 1 Then

                OrderId = OrderId + "000"
            ElseIf strOrderNo.Length = 2 Then

                OrderId = OrderId + "00"
            ElseIf strOrderNo.Length = 3 Then

                OrderId = OrderId + "0"
            End If
            OrderId = OrderId + strOrderNo
            CustId = CStr(Session("CustId"))

            objConnect.Open()
            ' The Orders insert is positional: order id, date, customer, total item count and
            ' total price, with the count and total written into the SQL as text.
            strSQL = "Insert Into Orders Values(@OrderId,@OrderDate,@CustId," & CType(icount, String) & "," & CType(Total, String) & ")"
            objNewCommand = New SqlCommand(strSQL, objConnect)
            objNewCommand.Parameters.Add(New SqlParameter("@OrderId", OrderId))
            objNewCommand.Parameters.Add(New SqlParameter("@OrderDate", CStr(Now)))
            objNewCommand.Parameters.Add(New SqlParameter("@CustId", CustId))
            objNewCommand.ExecuteNonQuery()
            objNewCommand = Nothing
            objConnect.Close()
            ' All detail rows are written over this one open connection, each with the same
            ' OrderId.
            objConnect.Open()

            ''Now, We will take each item from the Session object and Place an order for that Item.
            Dim VideoId As String

            For i = 0 To iItemCount - 1
                ' Cart values are read by position: 2 is VideoId and 5 is Quantity.
                VideoId = CartView(i).Item(2)
                Qty = CartView(i).Item(5)
                ''Insert Values into Order Detail.
                strSQL = "Insert Into OrderDetail(OrderId,VideoId,Qty) Values(@OrderId,@VideoId,@Qty)"
                objNewCommand = New SqlCommand(strSQL, objConnect)
                objNewCommand.Parameters.Add(New SqlParameter("@OrderId", OrderId))
                objNewCommand.Parameters.Add(New SqlParameter("@VideoId", VideoId))
                objNewCommand.Parameters.Add(New SqlParameter("@Qty", Qty))
                objNewCommand.ExecuteNonQuery()
                objNewCommand = Nothing

            Next

            objConnect.Close()
        End SyncLock
        ' The cart is ordered: empty it, so that another click cannot order it again.
        Cart.Clear()
        ' Cart and CartView both sit over the session's cart table, so clearing it empties the
        ' stored cart too, and the grid binds with no rows.
        BindGrid()

    End Sub

    ''' <summary>
    ''' Marks the user as logged out when this link is data-bound, which is not the same as when it
    ''' is clicked.
    ''' </summary>
    Private Sub HyperLink4_DataBinding(ByVal sender As Object, ByVal e As System.EventArgs) Handles HyperLink4.DataBinding
        Session("UserLoggedIn") = "No"
    End Sub

    ''' <summary>
    ''' Sets the flag so that Page_Load runs LoadGrid and lists every movie again, then clears the
    ''' search box.
    ''' </summary>
    Private Sub CmdShowAllRecords_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdShowAllRecords.Click
        Session("LoadPage") = "Yes"
        Page_Load(sender, e)
        txtSearch.Text = ""
    End Sub
End Class
