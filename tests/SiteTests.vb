''' <summary>
''' What WebApplication1's tests share: the site's address (bash webhost src/WebApplication1 8080),
''' the postback targets of its grids' links, and the rows its pages need,
''' added once: eleven producers, two movies with a video, a director and an actor each, and a customer
''' with eleven orders of Webtest Alpha made today and one of Webtest Beta made ten days ago.
''' </summary>
Public Module Site
    Public Const Root As String = "http://127.0.0.1:8080/"
    ''' <summary>
    ''' Zero until Prepare has read the IDs, and Prepare uses that to do its work only once per test
    ''' process.
    ''' </summary>
    Public CustID As Integer
    ''' <summary>
    ''' Read from the catalog, so tests use the IDs the rows actually got rather than fixed values.
    ''' </summary>
    Public Producer, MovieA, MovieB, VideoA, OldOrder As String

    ''' <summary>Adds the rows when the catalog lacks them and reads their IDs (the test classes' constructors call it).</summary>
    Public Sub Prepare()
        ' Later constructor calls return at once; the first call fills all six fields.
        If CustID <> 0 Then Return
        ' The Webtest customer stands for the whole set: when it exists, no rows are added and
        ' only the IDs are read.
        If Db("SELECT COUNT(*) FROM Customer WHERE LastName = @p0", "Webtest") = 0 Then
            For i As Integer = 1 To 11
                Db("INSERT INTO Producer VALUES (@p0, @p1)", NextId("Producer", "ProdID"), "Webtest Producer " & i)
            Next
            ' Each array holds title, format, price, director ID and names, actor ID and names,
            ' and producer name, read below by index 0 to 9.
            For Each Movie As Object() In {New Object() {"Webtest Alpha", "VHS", 3.25D, "DW1", "Wanda", "Webb", "AW1", "Walter", "Wise", "Webtest Producer 1"},
                                          New Object() {"Webtest Beta", "DVD", 2.5D, "DW2", "Dora", "Dunn", "AW2", "Bill", "Bond", "Webtest Producer 2"}}
                ' The ID is taken first because the ActorMovie insert links the actor to it before
                ' the movie row itself is added.
                Dim Id As String = NextId("Movie", "MovID")
                Db("INSERT INTO Director VALUES (@p0, @p1, @p2, NULL, NULL)", Movie(3), Movie(4), Movie(5))
                Db("INSERT INTO Actor VALUES (@p0, @p1, @p2, NULL, NULL)", Movie(6), Movie(7), Movie(8))
                Db("INSERT INTO ActorMovie VALUES (@p0, @p1)", Movie(6), Id)
                ' The producer ID is looked up by name inside the insert; @p5 appears twice, so
                ' two columns get "Drama".
                Db("INSERT INTO Movie VALUES (@p0, @p1, @p2, (SELECT ProdID FROM Producer WHERE Name = @p3), @p4, @p5, @p5, @p6)", Id, Movie(0), Movie(3), Movie(9), 100, "Drama", 2001)
                ' One video per movie: Alpha on VHS at 3.25, Beta on DVD at 2.5.
                Db("INSERT INTO Video VALUES (@p0, @p1, @p2, @p3)", NextId("Video", "VideoID"), Id, Movie(1), Movie(2))
            Next
            ' "Web" fills every text column except LastName and the card; only LastName Webtest is
            ' used to find this customer again.
            Db("INSERT INTO Customer (FirstName, LastName, Address, City, State, Zip, Phone, Email, DOB, CreditCardNum, CreditCardValidUpto) VALUES (@p0, @p1, @p0, @p0, @p0, @p0, @p0, @p0, @p2, @p3, @p4)",
               "Web", "Webtest", #1/1/1980#, "4111111111111111", #12/31/2030#)
            ' Twelve passes, i from 0 to 11: the first eleven order Alpha today for 9.75, the last
            ' orders Beta ten days ago for 7.5, each with quantity 3.
            For i As Integer = 0 To 11
                ' The order and its single detail line go in one batch sharing @p0; the customer
                ' is the newest Webtest one, as in the MAX lookup below.
                Db("INSERT INTO Orders VALUES (@p0, @p1, (SELECT MAX(CustID) FROM Customer WHERE LastName = @p2), @p3, @p4); INSERT INTO OrderDetail VALUES (@p0, (SELECT MIN(VideoID) FROM Video INNER JOIN Movie ON Video.MovID = Movie.MovID WHERE MovTitle = @p5), @p3)",
                   NextId("Orders", "OrderID"), Now.AddDays(If(i = 11, -10, 0)), "Webtest", 3, If(i = 11, 7.5D, 9.75D), If(i = 11, "Webtest Beta", "Webtest Alpha"))
            Next
        End If
        ' MAX picks the newest Webtest customer if there are several.
        CustID = Db("SELECT MAX(CustID) FROM Customer WHERE LastName = @p0", "Webtest")
        Producer = Db("SELECT ProdID FROM Producer WHERE Name = @p0", "Webtest Producer 1")
        MovieA = Db("SELECT MovID FROM Movie WHERE MovTitle = @p0", "Webtest Alpha")
        MovieB = Db("SELECT MovID FROM Movie WHERE MovTitle = @p0", "Webtest Beta")
        ' VideoA is the item whose quantity the cart test checks in OrderDetail.
        VideoA = Db("SELECT VideoID FROM Video WHERE MovID = @p0", MovieA)
        ' The 7.5 order is the single Beta order dated ten days back, so its value identifies it.
        OldOrder = Db("SELECT OrderID FROM Orders WHERE CustID = @p0 AND OrderValue = @p1", CustID, 7.5D)
    End Sub

    ''' <summary>The postback target of the link Text in the first table row that shows Row and has that link.</summary>
    Public Function Target(ByVal Html As String, ByVal Row As String, ByVal Text As String) As String
        ' The inner group refuses to cross a closing tag, so each match ends at the first </tr>
        ' and covers one row; Singleline lets the dot span line breaks.
        For Each Tr As Match In Regex.Matches(Html, "<tr>(?:(?!</tr>).)*</tr>", RegexOptions.Singleline)
            ' Text goes into the pattern unescaped. The &#39; entities match how the page writes
            ' __doPostBack('target',''), and the group captures the target up to the next &, for
            ' example Grid$ctl02$ctl00.
            Dim Link As Match = Regex.Match(Tr.Value, "__doPostBack\(&#39;([^&]*)&#39;,&#39;&#39;\)"">" & Text & "<")
            ' Row is a plain substring test, so callers add the brackets, as in ">Webtest Temp<",
            ' to keep it from also matching "Webtest Temp Renamed".
            If Tr.Value.Contains(Row) AndAlso Link.Success Then Return Link.Groups(1).Value
        Next
        Throw New Xunit.Sdk.XunitException("No link " & Text & " in a row with " & Row)
    End Function

    ''' <summary>Goes on with the grid's "&gt;" link until the page shows Text.</summary>
    Public Sub PageTo(ByVal Page As Web, ByVal Text As String)
        ' There is no page limit: if Text never appears, the loop ends only when Target throws on
        ' a page without a ">" link.
        Do Until Page.Html.Contains(Text)
            ' Posting just __EVENTTARGET along with the page's hidden fields acts like clicking
            ' the pager link.
            Page.Post("__EVENTTARGET", Target(Page.Html, "&gt;", "&gt;"))
        Loop
    End Sub

    ''' <summary>The grid's pages from the one shown on, joined.</summary>
    Public Function AllPages(ByVal Page As Web) As String
        Dim Html As String = Page.Html
        ' The test looks for the same link shape that Target needs, so the last page ends the loop
        ' instead of throwing.
        Do While Page.Html.Contains("&#39;,&#39;&#39;)"">&gt;<")
            ' The returned HTML is appended after the page already shown, so the result holds
            ' every page in order.
            Html &= Page.Post("__EVENTTARGET", Target(Page.Html, "&gt;", "&gt;"))
        Loop
        Return Html
    End Function
End Module

''' <summary>
''' Tests the staff pages against the rows Prepare adds; each instance calls Prepare, which inserts
''' at most once per process.
''' </summary>
Public Class StaffPagesTests

    Public Sub New()
        Prepare()
    End Sub

    <Fact>
    Public Sub HomePageLinksEveryStaffPage()
        Dim Html As String = New Web(Root & "AdminHomePage.aspx").Html
        ' Each page must be linked from the home page and must answer with a non-empty body.
        For Each Page As String In {"AddNewMovies", "AddNewProducer", "AddNewVideo", "Producer1", "ShowReports"}
            Assert.Contains("href=""" & Page & ".aspx""", Html)
            Assert.NotEmpty(New Web(Root & Page & ".aspx").Html)
        Next
    End Sub

    <Fact>
    Public Sub AddMovie()
        ' Clears a movie left by an earlier run, so the count check below starts at zero.
        Db("DELETE FROM Movie WHERE MovTitle = @p0", "Webtest Gamma")
        ' Numbers up to 99 taken: the next ID, M0100, still fits the five-character column.
        Db("INSERT INTO Movie (MovID, MovTitle) VALUES (@p0, @p1)", "M0099", "Webtest 99")
        Dim Page As New Web(Root & "AddNewMovies.aspx")
        Assert.Contains("<option value=""DW1"">WandaWebb</option>", Page.Html)
        Assert.Contains("<option value=""" & Producer & """>Webtest Producer 1</option>", Page.Html)
        Dim Fields() As String = {"txtMovie", "Webtest Gamma", "cmbDirector", "DW1", "cmbProducer", Producer, "txtDuration", "long",
            "txtDesc", "Heist", "txtCat", "Drama", "txtRelYear", "2002", "CmdAddNewMovies", "Add Movie"}
        ' "long" as the duration is rejected: the page shows Label8 and adds no row.
        Assert.Contains("<span id=""Label8"">", Page.Post(Fields))
        Assert.Equal(0, CInt(Db("SELECT COUNT(*) FROM Movie WHERE MovTitle = @p0", "Webtest Gamma")))
        ' The ID is read after the rejected post and before the accepted one, and the new movie is
        ' expected to get it.
        Dim Id As String = NextId("Movie", "MovID")
        ' Fields(7) is the txtDuration value.
        Fields(7) = "95"
        Assert.DoesNotContain("<span id=""Label8"">", Page.Post(Fields))
        Assert.Equal(95, CInt(Db("SELECT Duration FROM Movie WHERE MovID = @p0 AND MovTitle = @p1 AND DirID = @p2 AND ProdID = @p3", Id, "Webtest Gamma", "DW1", Producer)))
        ' Only the placeholder is removed; Webtest Gamma stays until the next run deletes it
        ' first.
        Db("DELETE FROM Movie WHERE MovID = @p0", "M0099")
    End Sub

    <Fact>
    Public Sub AddProducer()
        Db("DELETE FROM Producer WHERE Name = @p0", "Webtest Added")
        ' The expected ID is read only after the placeholder row exists.
        Db("INSERT INTO Producer VALUES (@p0, @p1)", "P0099", "Webtest 99")
        Dim Id As String = NextId("Producer", "ProdID")
        Dim Page As New Web(Root & "AddNewProducer.aspx")
        Assert.Contains(">Producer Added Successfully<", Page.Post("txtName", "Webtest Added", "CmdAddNewProducer", "Add Producer"))
        Assert.Equal("Webtest Added", Db("SELECT Name FROM Producer WHERE ProdID = @p0", Id))
        Db("DELETE FROM Producer WHERE ProdID = @p0", "P0099")
    End Sub

    <Fact>
    Public Sub AddVideo()
        ' Laserdisc identifies videos added by this test in earlier runs.
        Db("DELETE FROM Video WHERE Format = @p0", "Laserdisc")
        Db("INSERT INTO Video (VideoID) VALUES (@p0)", "V0099")
        Dim Id As String = NextId("Video", "VideoID")
        Dim Page As New Web(Root & "AddNewVideo.aspx")
        Assert.Contains("<option value=""" & MovieB & """>Webtest Beta</option>", Page.Html)
        Assert.Contains(">Video Added Successfully<", Page.Post("cmbMovie", MovieB, "txtFormat", "Laserdisc", "txtPrice", "4.25", "CmdAddNewVideo", "Add Video"))
        ' The row must carry the expected ID, Beta's movie, the format and the price.
        Assert.Equal(4.25D, CDec(Db("SELECT Price FROM Video WHERE VideoID = @p0 AND MovID = @p1 AND Format = @p2", Id, MovieB, "Laserdisc")))
        Db("DELETE FROM Video WHERE VideoID IN (@p0, @p1)", Id, "V0099")
    End Sub

    <Fact>
    Public Sub ProducersGridPagesEditsAndDeletes()
        ' The LIKE pattern also removes "Webtest Temp Renamed" rows left by earlier runs.
        Db("DELETE FROM Producer WHERE Name LIKE @p0", "Webtest Temp%")
        ' Webtest Temp comes alone on the last page, ten rows a page.
        Do Until CInt(Db("SELECT COUNT(*) FROM Producer")) Mod 10 = 0
            Db("INSERT INTO Producer VALUES (@p0, @p1)", NextId("Producer", "ProdID"), "Webtest Filler")
        Loop
        Dim Id As String = NextId("Producer", "ProdID")
        Db("INSERT INTO Producer VALUES (@p0, @p1)", Id, "Webtest Temp")
        Dim Page As New Web(Root & "Producer1.aspx")
        ' The first page is full: ten Edit links.
        Assert.Equal(10, Regex.Matches(Page.Html, ">Edit<").Count)
        PageTo(Page, ">Webtest Temp<")
        Page.Post("__EVENTTARGET", Target(Page.Html, ">Webtest Temp<", "Edit"))
        ' In edit mode the name is a text box, whose generated name is found by its current value.
        Dim Box As String = Regex.Match(Page.Html, "value=""Webtest Temp"" name=""([^""]*)""").Groups(1).Value
        ' The new value and the Update link go in one post, as a browser submits the edited box
        ' with the click.
        Page.Post(Box, "Webtest Temp Renamed", "__EVENTTARGET", Target(Page.Html, "Webtest Temp", "Update"))
        Assert.Equal("Webtest Temp Renamed", Db("SELECT Name FROM Producer WHERE ProdID = @p0", Id))
        Page.Post("__EVENTTARGET", Target(Page.Html, ">Webtest Temp Renamed<", "Edit"))
        Page.Post("__EVENTTARGET", Target(Page.Html, "Webtest Temp Renamed", "Cancel"))
        ' After Cancel, no row is left in edit mode.
        Assert.DoesNotContain(">Update<", Page.Html)
        Page.Post("__EVENTTARGET", Target(Page.Html, ">Webtest Temp Renamed<", "Delete"))
        Assert.Equal(0, CInt(Db("SELECT COUNT(*) FROM Producer WHERE ProdID = @p0", Id)))
        Assert.DoesNotContain("Webtest Temp", Page.Html)
        ' With its only row deleted, the grid again shows a full page of ten, so it has moved back
        ' from the emptied last page.
        Assert.Equal(10, Regex.Matches(Page.Html, ">Edit<").Count)
    End Sub

    <Fact>
    Public Sub Reports()
        Dim Page As New Web(Root & "ShowReports.aspx")
        Page.Post("CmdSalesReport", "Sales Report")
        ' The sales report pages on until the old order appears.
        PageTo(Page, ">" & OldOrder & "<")
        ' The old order's row shows its ID, Beta's movie ID and title, quantity 3, and value 7.5
        ' with any trailing zeros.
        Assert.Matches(">" & OldOrder & "<.*>" & MovieB & "</td><td>Webtest Beta</td><td>3</td><td>7.50*<", Page.Html)
        Page.Post("CmdMoviesInDemand", "Movies in Demand")
        ' Alpha has eleven orders today and Beta one from ten days back; only Alpha must be
        ' listed.
        Dim InDemand As String = AllPages(Page)
        Assert.Contains(">Webtest Alpha<", InDemand)
        Assert.DoesNotContain(">Webtest Beta<", InDemand)
        Assert.Contains(">Webtest<", Page.Post("CmdFrequentCustDetails", "Frequent Customers"))
    End Sub
End Class

''' <summary>
''' Tests the customer pages (search, sign-in, cart, orders, account) and the SOAP service on
''' Prepare's rows.
''' </summary>
Public Class CustomerPagesTests

    Public Sub New()
        Prepare()
    End Sub

    ''' <summary>Signs the Webtest customer in and returns the client on the search page it goes to.</summary>
    Private Shared Function SignedIn() As Web
        Dim Page As New Web(Root & "SignIn.aspx")
        ' A successful sign-in shows the customer's card number, and the client keeps the session
        ' cookie, so the returned client stays signed in.
        Assert.Contains(">4111111111111111<", Page.Post("txtCustID", CStr(CustID), "CmdSignIn", "Sign In"))
        Return Page
    End Function

    <Fact>
    Public Sub ShowAllAndSearchByEachKind()
        ' Eleven movies found by one search fill two pages, and Show All has two or more: each
        ' search starts again from its first page.
        Db("INSERT INTO Actor VALUES (@p0, @p1, @p2, NULL, NULL)", "AW3", "Pia", "Page")
        For i As Integer = 1 To 11
            ' Each "Paging n" movie gets Beta's producer, actor AW3 and one DVD video.
            Db("INSERT INTO Movie VALUES (@p0, @p1, @p2, (SELECT ProdID FROM Movie WHERE MovID = @p3), 90, NULL, NULL, 2002); INSERT INTO ActorMovie VALUES (@p4, @p0); INSERT INTO Video VALUES (@p5, @p0, @p6, 1)",
               NextId("Movie", "MovID"), "Paging " & i, "DW2", MovieB, "AW3", NextId("Video", "VideoID"), "DVD")
        Next
        Dim Page As New Web(Root & "Search.WebForm1.aspx")
        Page.Post("CmdShowAllRecords", "Show All Records")
        Dim All As String = AllPages(Page)
        Assert.Contains(">Webtest Alpha<", All)
        Assert.Contains(">Webtest Beta<", All)
        ' Pairs of kind and text, each expected to find Alpha only: "terWI" and "DAweb" match the
        ' joined names WalterWise and WandaWebb without regard to case, and "PRODUCER 1" matches
        ' Webtest Producer 1.
        Dim Searches() As String = {"Actor", "terWI", "Director", "DAweb", "Producer", "PRODUCER 1", "Movie", "alph"}
        ' Step 2 visits i = 0, 2, 4 and 6, each the kind followed by its text.
        For i As Integer = 0 To 6 Step 2
            Page.Post("lstSearch", Searches(i), "txtSearch", Searches(i + 1), "CmdSearch", "Search")
            Assert.Contains(">Webtest Alpha<", Page.Html)
            Assert.DoesNotContain(">Webtest Beta<", Page.Html)
        Next
        Page.Post("lstSearch", "Movie", "txtSearch", "Paging", "CmdSearch", "Search")
        Dim Found As String = AllPages(Page)
        Assert.Equal(11, Regex.Matches(Found, ">Paging \d+<").Count)
        Assert.DoesNotContain(">Webtest Alpha<", Found)
    End Sub

    <Fact>
    Public Sub SignedOutVisitorMustSignInToAddToTheCart()
        ' A non-numeric ID is refused with the same message as an unknown one.
        Assert.Contains(">This Customer Id Does not Exist<", New Web(Root & "SignIn.aspx").Post("txtCustID", "abc", "CmdSignIn", "Sign In"))
        Dim Page As New Web(Root & "Search.WebForm1.aspx")
        Page.Post("lstSearch", "Movie", "txtSearch", "Webtest", "CmdSearch", "Search")
        ' Add to Cart is clicked without signing in.
        Page.Post("__EVENTTARGET", Target(Page.Html, ">Webtest Alpha<", "Add to Cart"))
        Assert.Contains("You Need to Login before adding an Item to your cart", Page.Html)
    End Sub

    <Fact>
    Public Sub EmptyCartCannotBeOrdered()
        Dim Page As Web = SignedIn()
        ' The count is read before the click, so an equal count afterwards shows no order was
        ' added.
        Dim Orders As Object = Db("SELECT COUNT(*) FROM Orders")
        Assert.Contains(">Select some Videos before placing an Order<", Page.Post("CmdPlaceOrder", "Place Order"))
        Assert.Equal(Orders, Db("SELECT COUNT(*) FROM Orders"))
    End Sub

    <Fact>
    Public Sub CartChangesAndOrder()
        Dim Page As Web = SignedIn()
        Page.Post("lstSearch", "Movie", "txtSearch", "Webtest", "CmdSearch", "Search")
        Page.Post("__EVENTTARGET", Target(Page.Html, ">Webtest Alpha<", "Add to Cart"))
        Page.Post("__EVENTTARGET", Target(Page.Html, ">Webtest Beta<", "Add to Cart"))
        Page.Post("__EVENTTARGET", Target(Page.Html, ">Webtest Alpha<", "Edit"))
        ' Alpha's quantity box in DataGrid3 holds 1 after one Add to Cart; the name prefix keeps
        ' the match inside that grid.
        Dim Box As String = Regex.Match(Page.Html, "value=""1"" name=""(DataGrid3[^""]*)""").Groups(1).Value
        ' "two" is not numeric and "0" is not positive; both must produce the row's error.
        For Each Wrong As String In {"two", "0"}
            Page.Post(Box, Wrong, "__EVENTTARGET", Target(Page.Html, "Webtest Alpha", "Update"))
            Assert.Contains(">Quantity should be a positive Numeric value<", Page.Html)
        Next
        Page.Post(Box, "2", "__EVENTTARGET", Target(Page.Html, "Webtest Alpha", "Update"))
        Page.Post("__EVENTTARGET", Target(Page.Html, ">Webtest Beta<", "Remove"))
        Dim Order As String = NextId("Orders", "OrderID")
        Page.Post("CmdPlaceOrder", "Place Order")
        ' With Beta removed, two Alpha videos at 3.25 give 6.5.
        Assert.Equal(1, CInt(Db("SELECT COUNT(*) FROM Orders WHERE OrderID = @p0 AND CustID = @p1 AND TotalQtyOrdered = @p2 AND OrderValue = @p3", Order, CustID, 2, 6.5D)))
        ' With Beta removed, the order has a single detail line.
        Assert.Equal(1, CInt(Db("SELECT COUNT(*) FROM OrderDetail WHERE OrderID = @p0", Order)))
        Assert.Equal(2, CInt(Db("SELECT Qty FROM OrderDetail WHERE OrderID = @p0 AND VideoID = @p1", Order, VideoA)))
    End Sub

    <Fact>
    Public Sub OrdersPlacedAtOnceAreAllKept()
        Dim Pages As New List(Of Web)
        ' Eight separate sessions, each signed in with Alpha in its cart.
        For i As Integer = 1 To 8
            Dim Page As Web = SignedIn()
            Page.Post("lstSearch", "Movie", "txtSearch", "Webtest Alpha", "CmdSearch", "Search")
            Page.Post("__EVENTTARGET", Target(Page.Html, ">Webtest Alpha<", "Add to Cart"))
            Pages.Add(Page)
        Next
        Dim Orders As Integer = CInt(Db("SELECT COUNT(*) FROM Orders"))
        ' Each thread posts through its own client, so no client is shared between threads.
        Dim Customers As List(Of Threading.Thread) = Pages.ConvertAll(Function(Page) New Threading.Thread(Sub() Page.Post("CmdPlaceOrder", "Place Order")))
        Customers.ForEach(Sub(Customer) Customer.Start())
        Customers.ForEach(Sub(Customer) Customer.Join())
        ' The count must grow by exactly eight, so no concurrent order is lost or merged.
        Assert.Equal(Orders + 8, CInt(Db("SELECT COUNT(*) FROM Orders")))
    End Sub

    <Fact>
    Public Sub MyAccountShowsOrdersAndTheirVideos()
        Dim Page As New Web(Root & "MyAccount.aspx")
        ' 999999 is a number with no customer and "abc" is not a number; both give the same
        ' message.
        For Each Unknown As String In {"999999", "abc"}
            Assert.Contains("This Customer Id Does not Exist", Page.Post("txtCustID", Unknown, "btnGetData", "Get Data"))
        Next
        Page.Post("txtCustID", CStr(CustID), "btnGetData", "Get Data")
        Assert.DoesNotContain("This Customer Id Does not Exist", Page.Html)
        ' Details opens the old order's videos.
        Page.Post("__EVENTTARGET", Target(Page.Html, ">" & OldOrder & "<", "Details"))
        ' Beta, one column of any content, quantity 3, then DVD.
        Assert.Matches(">Webtest Beta</td><td>[^<]*</td><td>3</td><td>DVD<", Page.Html)
    End Sub

    ''' <summary>Calls Method of the web service over SOAP with its one argument and returns the answer.</summary>
    Private Shared Function Soap(ByVal Method As String, ByVal Argument As String, ByVal Value As String) As String
        Dim Client As New Net.Http.HttpClient
        ' The SOAPAction value must be quoted, so the quotes are doubled inside the string.
        Client.DefaultRequestHeaders.Add("SOAPAction", """http://tempuri.org/" & Method & """")
        ' Method, Argument and Value go into the envelope unescaped, and .Result waits for the
        ' reply synchronously.
        Return Client.PostAsync(Root & "BelneBexAccDet.asmx", New Net.Http.StringContent("<soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body><" &
            Method & " xmlns=""http://tempuri.org/""><" & Argument & ">" & Value & "</" & Argument & "></" & Method & "></soap:Body></soap:Envelope>",
            Text.Encoding.UTF8, "text/xml")).Result.Content.ReadAsStringAsync().Result
    End Function

    <Fact>
    Public Sub WebServiceOverSoap()
        ' Column names with spaces come back encoded as _x0020_; (?s) lets .*? cross lines and
        ' stop at the first value after the order ID.
        Assert.Matches("(?s)<OrderID>" & OldOrder & "</OrderID>.*?<Order_x0020_Value>7.5", Soap("GetMyAccount", "CustomerID", CStr(CustID)))
        ' The old order's details must list Beta with quantity 3.
        Assert.Matches("(?s)<Movie_x0020_Title>Webtest Beta</Movie_x0020_Title>.*<Qty>3</Qty>", Soap("GetMyAccountDetails", "OrderID", OldOrder))
    End Sub
End Class
