''' <summary>
''' App1's jobs, from its main window as a customer uses it. Movies show in the search only
''' with ActorMovie rows, which no screen writes, so the class puts a small catalogue in place.
''' </summary>
Public Class App1Tests
    Inherits FormTests

    ''' <summary>
    ''' A new App1 main window for each test; the catalogue built in the constructor is kept across
    ''' tests in shared fields.
    ''' </summary>
    Private ReadOnly Main As New App1.FrmMain
    ''' <summary>The two movies' IDs, put in place by the first test.</summary>
    Private Shared Films As String()
    ''' <summary>The producer of the movies that single tests add (see AddMovie).</summary>
    Private Shared Losange As String

    Public Sub New()
        MsgBoxes.Reset()
        ' Films is shared, so only the first instance built in a run writes the catalogue, and
        ' later tests reuse its rows.
        If Films Is Nothing Then
            Dim ProdID As String = NextId("Producer", "ProdID")
            Db("INSERT INTO Director (DirID, FirstName, LastName) VALUES (@p0, @p1, @p2)", "D0301", "Agnes", "Varda")
            Db("INSERT INTO Producer VALUES (@p0, @p1)", ProdID, "Tamaris")
            Db("INSERT INTO Actor (ActorID, FirstName, LastName) VALUES (@p0, @p1, @p2)", "A0301", "Sandrine", "Bonnaire")
            ' Placeholders, filled in the loop below.
            Films = {"", ""}
            For i As Integer = 0 To 1
                Films(i) = NextId("Movie", "MovID")
                Db("INSERT INTO Movie (MovID, MovTitle, DirID, ProdID) VALUES (@p0, @p1, @p2, @p3)", Films(i), "Vagabond " & i, "D0301", ProdID)
                Db("INSERT INTO ActorMovie VALUES (@p0, @p1)", "A0301", Films(i))
                ' Prices 4.5 and 5.5 (4.5 + i) make the order total of 10 that
                ' OrderWritesOrdersAndDetailsForTheSignedInCustomer checks.
                Db("INSERT INTO Video VALUES (@p0, @p1, @p2, @p3)", NextId("Video", "VideoID"), Films(i), "DVD", 4.5 + i)
            Next
            ' Sorted so it can be compared with Search's sorted results.
            Films = Films.OrderBy(Function(Id) Id).ToArray()
            ' A second producer, director and two actors whose names match none of the prefixes
            ' BrowseSearchesEachWayByPrefix searches for, so movies added later don't appear in
            ' its results.
            Losange = NextId("Producer", "ProdID")
            Db("INSERT INTO Producer VALUES (@p0, @p1)", Losange, "Losange")
            Db("INSERT INTO Director (DirID, FirstName, LastName) VALUES (@p0, @p1, @p2)", "D0302", "Jacques", "Rozier")
            Db("INSERT INTO Actor (ActorID, FirstName, LastName) VALUES (@p0, @p1, @p2)", "A0302", "Bernard", "Menez")
            Db("INSERT INTO Actor (ActorID, FirstName, LastName) VALUES (@p0, @p1, @p2)", "A0303", "Michel", "Lonsdale")
        End If
        Main.Show()
    End Sub

    ''' <summary>Puts in place a movie by Jacques Rozier (whom BrowseSearchesEachWayByPrefix doesn't find) with
    ''' the given actors and one copy at each price; returns its ID.</summary>
    Private Function AddMovie(ByVal Title As String, ByVal Actors As String(), ByVal ParamArray Prices As Decimal()) As String
        ' The ID is taken before the insert; each video's NextId likewise runs after the previous
        ' video's insert, so each copy gets a new number.
        Dim MovID As String = NextId("Movie", "MovID")
        Db("INSERT INTO Movie (MovID, MovTitle, DirID, ProdID) VALUES (@p0, @p1, @p2, @p3)", MovID, Title, "D0302", Losange)
        For Each ActorID As String In Actors
            Db("INSERT INTO ActorMovie VALUES (@p0, @p1)", ActorID, MovID)
        Next
        For Each Price As Decimal In Prices
            Db("INSERT INTO Video VALUES (@p0, @p1, @p2, @p3)", NextId("Video", "VideoID"), MovID, "DVD", Price)
        Next
        Return MovID
    End Function

    ''' <summary>Signs in as a new customer with a card; returns the customer's ID.</summary>
    Private Function SignIn(ByVal Name As String) As String
        ' Card number and expiry are stored with the customer so that the order form can show the
        ' card, as checked later.
        Dim Id As String = CStr(Db("INSERT INTO Customer (FirstName, LastName, CreditCardNum, CreditCardValidUpto) VALUES (@p0, @p0, @p1, @p2); SELECT MAX(CustID) FROM Customer", Name, "4242424242424242", #6/30/2031#))
        Main.TxtCustomerID.Text = Id
        ' Signing in with a valid ID opens the search window, as SignInChecksTheCustomerId checks.
        Main.CmdRegCustomer.PerformClick()
        Return Id
    End Function

    ''' <summary>Searches by Kind and returns the movie IDs the list shows, in order.</summary>
    Private Function Search(ByVal Kind As String, ByVal Text As String) As String()
        ' The search window is read from FrmMain's shared field, so a sign-in or a click on Search
        ' must have opened it first.
        Dim Frm As App1.FrmSearch = App1.FrmMain.ObjSearch
        Frm.CmbBrowseBy.SelectedItem = Kind
        Frm.TxtSearch.Text = Text
        Frm.CmdSearch.PerformClick()
        ' Sorted, so the order the list shows its rows in doesn't matter.
        Return Frm.LvwSearchResult.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text).OrderBy(Function(Id) Id).ToArray()
    End Function

    ''' <summary>Fills the registration form with a valid customer and submits it; returns the new ID.</summary>
    Private Function Register(ByVal Frm As App1.FrmRegistration, ByVal LastName As String) As String
        Frm.TxtFName.Text = "Mona"
        Frm.TxtLName.Text = LastName
        Frm.TxtAddress.Text = "3 Quai"
        Frm.TxtCCNumber.Text = "5500000000000004"
        Frm.DtpCCValidUpto.Value = Now.AddYears(1)
        Frm.CmdSubmitReg.PerformClick()
        ' MAX narrows to the newest customer of that last name.
        Return CStr(Db("SELECT MAX(CustID) FROM Customer WHERE LastName = @p0", LastName))
    End Function

    ''' <summary>Selects every row that a search for the title finds (both movies by default) and clicks Place Order.</summary>
    Private Sub PlaceOrder(Optional ByVal Title As String = "Vagabond")
        Search("Movie", Title)
        ' Every found row is selected; a movie with two copies lists twice, so "Adieu" selects
        ' thirteen rows.
        For Each Item As ListViewItem In App1.FrmMain.ObjSearch.LvwSearchResult.Items
            Item.Selected = True
        Next
        App1.FrmMain.ObjSearch.CmdPlaceOrder.PerformClick()
    End Sub

    <Fact>
    Public Sub SignInChecksTheCustomerId()
        Dim Id As String = CStr(Db("INSERT INTO Customer (FirstName, LastName) VALUES (@p0, @p0); SELECT MAX(CustID) FROM Customer", "Sign"))
        ' "" gives the empty-ID box; "abc", "1.5" and "99999" each give "Invalid CustomerID"; the
        ' real ID gives no box and opens the search window.
        For Each Text As String In {"", "abc", "1.5", "99999", Id}
            Main.TxtCustomerID.Text = Text
            Main.CmdRegCustomer.PerformClick()
        Next
        Assert.Equal({"Please enter your ID.", "Invalid CustomerID", "Invalid CustomerID", "Invalid CustomerID"}, MsgBoxes.Texts)
        Assert.True(App1.FrmMain.ObjSearch.Visible)
    End Sub

    <Fact>
    Public Sub RegisterTellsTheNewCustomerId()
        Main.CmdRegister.PerformClick()
        Dim Id As String = Register(App1.FrmMain.ObjRegistration, "Registered")
        Assert.Equal({"The record has been added", "Your Customer ID is " & Id & ". Please use it to sign in."}, MsgBoxes.Texts)
    End Sub

    <Fact>
    Public Sub BrowseSearchesEachWayByPrefix()
        Main.CmdSearch.PerformClick()
        Assert.Equal(Films, Search("Movie", "vagab"))
        Assert.Equal(Films, Search("Actor", "Bonn"))
        Assert.Equal(Films, Search("Director", "agn"))
        Assert.Equal(Films, Search("Producer", "Tama"))
        ' "Sandrine" is an actor's first name, not a director's, and "agabond" lies inside
        ' "Vagabond" but not at its start, so neither may match.
        Assert.Empty(Search("Director", "Sandrine"))
        Assert.Empty(Search("Movie", "agabond"))
        Assert.Empty(Search("Actor", "Zed"))
        Assert.Empty(Search("Producer", "Zed"))
        Assert.Equal({"Couldn't find any movie of this director.", "Couldn't find this movie.", "Couldn't find any movie of this actor.", "Couldn't find any movie of this producer."}, MsgBoxes.Texts)
        ' With the last search empty, Place Order must be disabled.
        Assert.False(App1.FrmMain.ObjSearch.CmdPlaceOrder.Enabled)
    End Sub

    <Fact>
    Public Sub OrderWritesOrdersAndDetailsForTheSignedInCustomer()
        Dim Id As String = SignIn("Orderer")
        PlaceOrder()
        Dim Order As App1.FrmOrder = App1.FrmSearch.ObjPlaceOrder
        Assert.Equal(Films, Order.LvwItemsOrdered.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text).OrderBy(Function(Film) Film))
        ' The two copies cost 4.5 and 5.5, so the total is 10.
        Assert.Equal(10.0, CDbl(Order.TxtTotalAmount.Text))
        Assert.Equal("4242424242424242", Order.TxtCCNumber.Text)
        Order.CmdOrderNow.PerformClick()
        Dim OrderID As String = CStr(Db("SELECT OrderID FROM Orders WHERE CustID = @p0", Id))
        Assert.Equal(10D, CDec(Db("SELECT OrderValue FROM Orders WHERE OrderID = @p0", OrderID)))
        ' Detail rows are joined to Video so both catalogue movies must appear in the new order.
        Assert.Equal(2, CInt(Db("SELECT COUNT(*) FROM OrderDetail d, Video v WHERE d.VideoID = v.VideoID AND OrderID = @p0 AND MovID IN (@p1, @p2)", OrderID, Films(0), Films(1))))
        Assert.Equal("You will receive your order within 5 business days. Thank you for shopping with us.", MsgBoxes.Texts.Last())
    End Sub

    <Fact>
    Public Sub OrderTakesEachSelectedMovieOnceAtThePriceOfTheCopyOrdered()
        ' Twelve movies, the first with two actors and two copies, so the search lists thirteen rows;
        ' ordered where prices are written with a decimal comma.
        Dim Movies As New List(Of String) From {AddMovie("Adieu 0", {"A0302", "A0303"}, 2.45D, 3.15D)}
        ' Eleven more movies at 1.1 each, with actor A0302 only.
        For i As Integer = 1 To 11
            Movies.Add(AddMovie("Adieu " & i, {"A0302"}, 1.1D))
        Next
        Dim Id As String = SignIn("Adieu")
        ' de-DE writes decimals with a comma, so the total box and the stored value must agree
        ' under that culture too.
        DayFirst(Sub()
                     PlaceOrder("Adieu")
                     Dim Order As App1.FrmOrder = App1.FrmSearch.ObjPlaceOrder
                     Assert.Equal(Movies.OrderBy(Function(Film) Film), Order.LvwItemsOrdered.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text).OrderBy(Function(Film) Film))
                     Dim Total As Double = CDbl(Order.TxtTotalAmount.Text)
                     Order.CmdOrderNow.PerformClick()
                     ' The stored value must match the box to two places: 11 × 1.1 = 12.10 plus
                     ' 2.45 or 3.15 for the copy ordered of Adieu 0.
                     Assert.Equal(Total, CDbl(Db("SELECT OrderValue FROM Orders WHERE CustID = @p0", Id)), 2)
                 End Sub, "de-DE")
        ' Twelve detail rows, one per movie, though Adieu 0 was listed and selected twice.
        Assert.Equal(12, CInt(Db("SELECT COUNT(*) FROM OrderDetail d, Orders o WHERE d.OrderID = o.OrderID AND CustID = @p0", Id)))
    End Sub

    <Fact>
    Public Sub OrderNowShowsADatabaseFailureAndCanBeClickedAgain()
        ' A movie without a copy makes the order's price query fail; then the server can't be reached.
        AddMovie("Zazie", {"A0303"})
        Dim Id As String = SignIn("Zazie")
        PlaceOrder("Zazie")
        Dim Order As App1.FrmOrder = App1.FrmSearch.ObjPlaceOrder
        ' Two clicks, so the second proves the button still works after a failure.
        Order.CmdOrderNow.PerformClick()
        Order.CmdOrderNow.PerformClick()
        ' Pointing the form's connection at an unreachable server makes the third click fail at
        ' connecting.
        Order.SqlConnection1.ConnectionString = "data source=127.0.0.1,1;connect timeout=2;user id=sa;pwd=;"
        Order.CmdOrderNow.PerformClick()
        Assert.Equal(3, MsgBoxes.Texts.Count)
        Assert.All(MsgBoxes.Texts, Sub(Text) Assert.StartsWith("Source: ", Text))
        ' None of the three failures may leave an Orders row.
        Assert.Null(Db("SELECT OrderID FROM Orders WHERE CustID = @p0", Id))
    End Sub

    <Fact>
    Public Sub UnregisteredOrderGoesThroughRegistration()
        Main.CmdSearch.PerformClick()
        ' Clearing the registration ID leaves the search window with no customer, so Place Order
        ' must ask for registration.
        App1.FrmMain.ObjSearch.SetRegistrationID("")
        PlaceOrder()
        Assert.Equal("You need to register before placing any order.", MsgBoxes.Texts.Single())
        Dim Id As String = Register(App1.FrmSearch.ObjRegistration, "Newcomer")
        ' After registering from the search window, a second click opens the order form with the
        ' new customer's card.
        App1.FrmMain.ObjSearch.CmdPlaceOrder.PerformClick()
        Assert.True(App1.FrmSearch.ObjPlaceOrder.Visible)
        Assert.Equal("5500000000000004", App1.FrmSearch.ObjPlaceOrder.TxtCCNumber.Text)
    End Sub
End Class
