''' <summary>
''' Admin's jobs, each opened from the main window's menus as the staff opens them.
''' </summary>
Public Class AdminTests
    Inherits FormTests

    ''' <summary>
    ''' A new main window for every test, since xUnit builds a fresh instance of the class per test;
    ''' FormTests.Dispose closes it and every child form afterwards, so the shared Obj fields on
    ''' FrmMainAdmin are read only after this window's own menu clicks.
    ''' </summary>
    Private ReadOnly Main As New FrmMainAdmin

    Public Sub New()
        ' Yes is the answer DeleteFound relies on: the delete confirmation is answered Yes, so the
        ' row is gone and each add-find-update-delete test can assert False at its end; Reset also
        ' drops texts left by the test before.
        MsgBoxes.Reset(DialogResult.Yes)
        Main.Show()
    End Sub

    ''' <summary>Searches Table by Field in Ud, or in a new edit/delete window, and returns the window.</summary>
    Private Function Search(ByVal Table As String, ByVal Field As String, ByVal Text As String, Optional ByVal Ud As FrmUpdateDelete = Nothing) As FrmUpdateDelete
        ' With no window passed, a fresh edit/delete window is opened from the menu and read back
        ' from FrmMainAdmin.ObjUpdateDelete; FailedOrEmptySearchSaysSoAndLeavesNothingToUpdate
        ' passes its own window instead, so that successive searches run in one window.
        If Ud Is Nothing Then
            Main.MitmUpdateDelete.PerformClick()
            Ud = FrmMainAdmin.ObjUpdateDelete
        End If
        Ud.CmbSearchIn.SelectedItem = Table
        Ud.CmbSearchBy.SelectedItem = Field
        Ud.TxtSearchText.Text = Text
        ' Results land in LvwSearchResult, one row per record, with the record's ID as the row's
        ' text; FindEach, OpenForUpdate and DeleteFound all rely on that first column.
        Ud.CmdSearch.PerformClick()
        Return Ud
    End Function

    ''' <summary>Searches Table by each "field=text" pair and checks that each finds just Id.</summary>
    Private Function FindEach(ByVal Table As String, ByVal Id As String, ByVal ParamArray Searches() As String) As FrmUpdateDelete
        Dim Ud As FrmUpdateDelete
        ' Each pair is split at "=": "First Name=gret" searches field "First Name" for "gret";
        ' each pair gets a new window because no Ud is passed to Search.
        For Each Pair As String In Searches
            Ud = Search(Table, Pair.Split("="c)(0), Pair.Split("="c)(1))
            ' Comparing with a one-element array fails on no match and on any second match, so
            ' each search must find exactly Id; the tests pass lower-case prefixes such as "gret"
            ' or "berg", so these must find the capitalised names.
            Assert.Equal({Id}, Ud.LvwSearchResult.Items.Cast(Of ListViewItem).Select(Function(Item) Item.Text))
        Next
        ' The window from the last search is returned, still listing Id as its only row, and
        ' OpenForUpdate and DeleteFound both act on its row 0.
        Return Ud
    End Function

    ''' <summary>Opens the found row for update and returns the form that opens.</summary>
    Private Function OpenForUpdate(Of T As Form)(ByVal Ud As FrmUpdateDelete) As T
        ' The row must be selected before Update; with nothing selected the window only shows "You
        ' have not selected any records.", as FailedOrEmptySearchSaysSoAndLeavesNothingToUpdate
        ' checks.
        Ud.LvwSearchResult.Items(0).Selected = True
        Ud.CmdUpdate.PerformClick()
        ' Last picks the newest open form of type T, because the insert form opened for the add is
        ' still open when the update form of the same type appears.
        Return Application.OpenForms.OfType(Of T).Last()
    End Function

    ''' <summary>Deletes the found row after the Yes, and says whether the table still holds Id.</summary>
    Private Function DeleteFound(ByVal Ud As FrmUpdateDelete, ByVal Table As String, ByVal Key As String, ByVal Id As Object) As Boolean
        Ud.LvwSearchResult.Items(0).Selected = True
        Ud.CmdDelete.PerformClick()
        ' The confirmation must have been shown; the timer in MsgBoxes answered it with the Yes
        ' set in the constructor.
        Assert.Contains("Are you sure you want to delete this record?", MsgBoxes.Texts)
        ' Table and key column are joined into the text because parameters can't name them; only
        ' the value is bound to @p0, and a count above zero means the delete left the row in
        ' place.
        Return CInt(Db("SELECT COUNT(*) FROM " & Table & " WHERE " & Key & " = @p0", Id)) > 0
    End Function

    ''' <summary>Types Text into Box key by key, as the keyboard does, so that the box's own limits apply.</summary>
    Private Shared Sub TypeInto(ByVal Box As TextBox, ByVal Text As String)
        ' WndProc is protected on TextBox, so it is fetched by reflection and called directly on
        ' the box.
        Dim WndProc As MethodInfo = GetType(TextBox).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each Key As Char In Text
            ' Each character goes in as its own message, with the character code in the message's
            ' first argument, so the box handles it as it does a key press; reading Box.Handle
            ' gives the window handle the message is addressed to.
            WndProc.Invoke(Box, New Object() {Message.Create(Box.Handle, &H102, New IntPtr(AscW(Key)), IntPtr.Zero)})
        Next
    End Sub

    <Fact>
    Public Sub ActorIsAddedFoundUpdatedAndDeleted()
        ' VB date literals are always month first, so #3/7/1975# is 7 March 1975; under en-GB it
        ' prints as 07/03/1975, and the DOB checks catch any step that turns the date into text
        ' and back month first.
        DayFirst(Sub()
                     Main.MitmActor.PerformClick()
                     With FrmMainAdmin.ObjActor
                         .TxtActorID.Text = "A0101"
                         .TxtFName.Text = "Greta"
                         .TxtLName.Text = "Garbolt"
                         .DtpDOB.Value = #3/7/1975#
                         .CmdSubmit.PerformClick()
                     End With
                     Assert.Contains("The record has been added.", MsgBoxes.Texts)
                     Assert.Equal(#3/7/1975#, Db("SELECT DOB FROM Actor WHERE ActorID = @p0", "A0101"))
                     ' Three separate searches, by ID, by a lower-case prefix of the first name
                     ' and by a prefix of the last name, must each find only A0101.
                     Dim Ud As FrmUpdateDelete = FindEach("Actor", "A0101", "Actor Id=A0101", "First Name=gret", "Last Name=Garb")
                     ' The update opens the same form type used for the add, filled from the row,
                     ' which the first-name check below confirms.
                     Dim Frm As FrmInsertActor = OpenForUpdate(Of FrmInsertActor)(Ud)
                     Assert.Equal("Greta", Frm.TxtFName.Text)
                     Frm.TxtFName.Text = "Gretel"
                     Frm.DtpDOB.Value = #8/9/1976#
                     Frm.CmdSubmit.PerformClick()
                     Assert.Equal("Gretel", Db("SELECT FirstName FROM Actor WHERE ActorID = @p0", "A0101"))
                     Assert.Equal(#8/9/1976#, Db("SELECT DOB FROM Actor WHERE ActorID = @p0", "A0101"))
                     ' The last search window still lists A0101, because updating changed the name
                     ' and DOB but not the ID the row is found by.
                     Assert.False(DeleteFound(Ud, "Actor", "ActorID", "A0101"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub DirectorIsAddedFoundUpdatedAndDeleted()
        DayFirst(Sub()
                     Main.MitmDirector.PerformClick()
                     Dim Shown As String
                     With FrmMainAdmin.ObjDirector
                         ' Typed key by key, so the box's own length limit trims "D01019"; the DOB
                         ' check below expects the stored ID to be D0101.
                         TypeInto(.TxtDirectorID, "D01019")
                         Shown = .TxtDirectorID.Text
                         .TxtFName.Text = "Ingmar"
                         .TxtLName.Text = "Bergen"
                         .DtpDOB.Value = #3/7/1975#
                         .CmdSubmit.PerformClick()
                     End With
                     ' What the box shows after typing is compared with the stored ID, instead of
                     ' a literal, so the check holds however the box trimmed the input.
                     Assert.Equal(Shown, Db("SELECT DirID FROM Director WHERE LastName = @p0", "Bergen"))
                     Assert.Equal(#3/7/1975#, Db("SELECT DOB FROM Director WHERE DirID = @p0", "D0101"))
                     Dim Ud As FrmUpdateDelete = FindEach("Director", "D0101", "Director Id=D0101", "First Name=Ingm", "Last Name=berg")
                     Dim Frm As FrmInsertDirector = OpenForUpdate(Of FrmInsertDirector)(Ud)
                     Assert.Equal("Bergen", Frm.TxtLName.Text)
                     Frm.TxtLName.Text = "Bergman"
                     Frm.DtpDOB.Value = #8/9/1976#
                     Frm.CmdSubmit.PerformClick()
                     Assert.Equal("Bergman", Db("SELECT LastName FROM Director WHERE DirID = @p0", "D0101"))
                     Assert.Equal(#8/9/1976#, Db("SELECT DOB FROM Director WHERE DirID = @p0", "D0101"))
                     Assert.False(DeleteFound(Ud, "Director", "DirID", "D0101"))
                 End Sub)
    End Sub

    <Fact>
    Public Sub ProducerIsAddedFoundUpdatedAndDeleted()
        ' NextId returns one more than the highest number after the first letter, so if P0007 is
        ' the highest producer ID this returns P0008, and reruns never collide with earlier rows.
        Dim Id As String = NextId("Producer", "ProdID")
        Main.MitmProducer.PerformClick()
        With FrmMainAdmin.ObjProducer
            .TxtProducerID.Text = Id
            .TxtName.Text = "Zanuckle"
            .CmdSubmit.PerformClick()
        End With
        ' "zanu" is a lower-case prefix of "Zanuckle", so the name search must match it.
        Dim Ud As FrmUpdateDelete = FindEach("Producer", Id, "Producer Id=" & Id, "Name=zanu")
        Dim Frm As FrmInsertProducer = OpenForUpdate(Of FrmInsertProducer)(Ud)
        Frm.TxtName.Text = "Zanuck"
        Frm.CmdSubmit.PerformClick()
        Assert.Equal("Zanuck", Db("SELECT Name FROM Producer WHERE ProdID = @p0", Id))
        Assert.False(DeleteFound(Ud, "Producer", "ProdID", Id))
    End Sub

    ''' <summary>Opens the movie form, fills it in for movie Id, submits and returns the form.</summary>
    Private Function SubmitMovie(ByVal Id As String) As FrmInsertMovie
        Main.MitmMovie.PerformClick()
        With FrmMainAdmin.ObjMovie
            .TxtMovieID.Text = Id
            .TxtMovieTitle.Text = "Persona Grata"
            .TxtDirectorID.Text = "D0101"
            .TxtProducerID.Text = "P001"
            .TxtDuration.Text = "85"
            .TxtRelYear.Text = "1966"
            .TxtCategory.Text = "Noir"
            .CmdSubmit.PerformClick()
        End With
        ' The form is returned so that callers can check it stays open after a refused submit.
        Return FrmMainAdmin.ObjMovie
    End Function

    <Fact>
    Public Sub MovieIsAddedFoundUpdatedAndDeleted()
        Dim Id As String = NextId("Movie", "MovID")
        SubmitMovie(Id)
        ' Four searches, including year "1966" and the lower-case "noir" for category "Noir", must
        ' each find only this movie.
        Dim Ud As FrmUpdateDelete = FindEach("Movie", Id, "Movie Id=" & Id, "Movie Title=persona g", "Release Year=1966", "Category=noir")
        Dim Frm As FrmInsertMovie = OpenForUpdate(Of FrmInsertMovie)(Ud)
        Assert.Equal("85", Frm.TxtDuration.Text)
        ' Earlier boxes are cleared so that Assert.Single counts only the box raised by the
        ' non-numeric duration.
        MsgBoxes.Texts.Clear()
        Frm.TxtDuration.Text = "83 min"
        Frm.CmdSubmit.PerformClick()
        Assert.Single(MsgBoxes.Texts)
        ' The refused update must leave the form open for a second try, which then stores 83.
        Assert.True(Frm.Visible)
        Frm.TxtDuration.Text = "83"
        Frm.CmdSubmit.PerformClick()
        Assert.Equal(83, Db("SELECT Duration FROM Movie WHERE MovID = @p0", Id))
        Assert.False(DeleteFound(Ud, "Movie", "MovID", Id))
    End Sub

    <Fact>
    Public Sub VideoIsAddedFoundUpdatedAndDeleted()
        Dim Id As String = NextId("Video", "VideoID")
        Main.MitmVideo.PerformClick()
        With FrmMainAdmin.ObjVideo
            .TxtVideoID.Text = Id
            .TxtMovieID.Text = "M001"
            .TxtFormat.Text = "BETA"
            ' The first submit uses "$4.50"; the test expects it refused with one box and the form
            ' kept open, and then accepts "4.5".
            .TxtPrice.Text = "$4.50"
            .CmdSubmit.PerformClick()
            Assert.Single(MsgBoxes.Texts)
            Assert.True(.Visible)
            .TxtPrice.Text = "4.5"
            .CmdSubmit.PerformClick()
        End With
        Dim Ud As FrmUpdateDelete = FindEach("Video", Id, "Video Id=" & Id, "Format=BETA")
        Dim Frm As FrmInsertVideo = OpenForUpdate(Of FrmInsertVideo)(Ud)
        Frm.TxtPrice.Text = "5.25"
        Frm.CmdSubmit.PerformClick()
        ' The price column comes back as an Object, so CDec makes the comparison with 5.25D
        ' decimal to decimal.
        Assert.Equal(5.25D, CDec(Db("SELECT Price FROM Video WHERE VideoID = @p0", Id)))
        Assert.False(DeleteFound(Ud, "Video", "VideoID", Id))
    End Sub

    <Fact>
    Public Sub CustomerIsAddedFoundUpdatedAndDeleted()
        DayFirst(Sub()
                     Main.MitmCustomer.PerformClick()
                     Dim Phone As String
                     With FrmMainAdmin.ObjCustomer
                         .TxtFName.Text = "Oskar"
                         .TxtLName.Text = "Mattsson"
                         .TxtAddress.Text = "2 Elm Rd"
                         .TxtState.Text = "Vermland"
                         ' The phone number is typed key by key so the box's own filtering
                         ' applies; the stored phone is compared with what the box shows.
                         TypeInto(.TxtPhone, "054-123 45 67")
                         Phone = .TxtPhone.Text
                         .TxtCCNumber.Text = "4000111122223333"
                         ' An expiry two years ahead passes the card date check, which
                         ' CustomerCardChecks shows refusing a past date with "Invalid date".
                         .DtpCCValidUpto.Value = Now.AddYears(2)
                         .DtpDOB.Value = #3/7/1975#
                         .CmdSubmitReg.PerformClick()
                     End With
                     Assert.Contains("The record has been added", MsgBoxes.Texts)
                     ' No customer ID is typed, so the database assigns it, and the ID is looked
                     ' up by the unique last name.
                     Dim Id As String = CStr(Db("SELECT CustID FROM Customer WHERE LastName = @p0", "Mattsson"))
                     Assert.Equal(Phone, Db("SELECT Phone FROM Customer WHERE CustID = @p0", Id))
                     Assert.Equal(#3/7/1975#, Db("SELECT DOB FROM Customer WHERE CustID = @p0", Id))
                     Dim Ud As FrmUpdateDelete = FindEach("Customer", Id, "Customer Id=" & Id, "First Name=osk", "Last Name=Matts", "State=Vermland")
                     Dim Frm As FrmInsertCustomer = OpenForUpdate(Of FrmInsertCustomer)(Ud)
                     Assert.Equal("4000111122223333", Frm.TxtCCNumber.Text)
                     ' City was left empty at the add, so a stored "Karlstad" proves the update
                     ' wrote the new field.
                     Frm.TxtCity.Text = "Karlstad"
                     Frm.DtpDOB.Value = #8/9/1976#
                     Frm.CmdSubmitReg.PerformClick()
                     Assert.Equal("Karlstad", Db("SELECT City FROM Customer WHERE CustID = @p0", Id))
                     Assert.Equal(#8/9/1976#, Db("SELECT DOB FROM Customer WHERE CustID = @p0", Id))
                     Assert.False(DeleteFound(Ud, "Customer", "CustID", Id))
                 End Sub)
    End Sub

    <Fact>
    Public Sub FailedOrEmptySearchSaysSoAndLeavesNothingToUpdate()
        ' The actor is inserted directly so the search has a row to select before the failed
        ' searches.
        Db("INSERT INTO Actor (ActorID, FirstName, LastName) VALUES (@p0, @p1, @p2)", "A0104", "Max", "Sydow")
        Dim Ud As FrmUpdateDelete = FindEach("Actor", "A0104", "Actor Id=A0104")
        ' Selecting the row first means the later "nothing selected" boxes show that each new
        ' search cleared the earlier selection.
        Ud.LvwSearchResult.Items(0).Selected = True
        ' A non-numeric customer ID makes the search fail at the server; the first box carries the
        ' server's error number, checked below.
        Search("Customer", "Customer Id", "abc", Ud)
        Ud.CmdUpdate.PerformClick()
        Search("Producer", "Name", "no such producer", Ud)
        Ud.CmdUpdate.PerformClick()
        ' Delete, like Update, stops at "nothing selected", so no confirmation box appears between
        ' them.
        Ud.CmdDelete.PerformClick()
        Assert.Contains("Number: 245", MsgBoxes.Texts(0))
        ' Texts after the error box, in order: Update after the failed customer search, the empty
        ' producer search, then Update and Delete after it.
        Assert.Equal({"You have not selected any records.", "Couldn't find this producer.", "You have not selected any records.", "You have not selected any records."}, MsgBoxes.Texts.Skip(1))
    End Sub

    <Fact>
    Public Sub ExistingActorOrMovieIdShowsTheSqlErrorAndKeepsTheForm()
        ' The existing row is put in place first, so the form's insert of the same ID is refused
        ' by the database.
        Db("INSERT INTO Actor (ActorID, FirstName, LastName) VALUES (@p0, @p1, @p2)", "A0102", "Liv", "Ullmann")
        Main.MitmActor.PerformClick()
        Dim Frm As FrmInsertActor = FrmMainAdmin.ObjActor
        Frm.TxtActorID.Text = "A0102"
        Frm.TxtFName.Text = "Bibi"
        Frm.TxtLName.Text = "Anders"
        Frm.CmdSubmit.PerformClick()
        ' Exactly one box, carrying the server's error number, and the form stays open with its
        ' input.
        Assert.Contains("Number: 2627", MsgBoxes.Texts.Single())
        Assert.True(Frm.Visible)
        ' The first name from the first insert remains, so the refused insert changed nothing.
        Assert.Equal("Liv", Db("SELECT FirstName FROM Actor WHERE ActorID = @p0", "A0102"))

        Dim MovID As String = NextId("Movie", "MovID")
        ' A movie row with only ID and title is enough to make SubmitMovie's insert clash on
        ' MovID.
        Db("INSERT INTO Movie (MovID, MovTitle) VALUES (@p0, @p1)", MovID, "Wild Strawberries")
        ' Clearing leaves Single to count only the box from the movie form.
        MsgBoxes.Texts.Clear()
        Dim Mov As FrmInsertMovie = SubmitMovie(MovID)
        Assert.Contains("Number: 2627", MsgBoxes.Texts.Single())
        Assert.True(Mov.Visible)
        Assert.Equal("Wild Strawberries", Db("SELECT MovTitle FROM Movie WHERE MovID = @p0", MovID))
    End Sub

    ''' <summary>Puts an order for Video in place, placed Days days ago.</summary>
    Private Sub Order(ByVal OrderID As String, ByVal CustID As Object, ByVal Video As String, ByVal Days As Integer)
        ' With no column list, the values follow the table's column order; Days 0 puts the order
        ' at today's date and 10 at ten days ago.
        Db("INSERT INTO Orders VALUES (@p0, @p1, @p2, @p3, @p4)", OrderID, Now.AddDays(-Days), CustID, 1, 7.5)
        Db("INSERT INTO OrderDetail VALUES (@p0, @p1, @p2)", OrderID, Video, 1)
    End Sub

    ''' <summary>Puts a movie of director D0201 and producer ProdID in place with one video; returns both IDs.</summary>
    Private Function Film(ByVal ProdID As String) As String()
        ' Both IDs are taken before the inserts; each call inserts its rows, so the next call to
        ' Film gets the following numbers.
        Dim Ids As String() = {NextId("Movie", "MovID"), NextId("Video", "VideoID")}
        ' Director D0201 must already exist; the reports test inserts it before its first call to
        ' Film.
        Db("INSERT INTO Movie (MovID, MovTitle, DirID, ProdID) VALUES (@p0, @p1, @p2, @p3)", Ids(0), "Title", "D0201", ProdID)
        Db("INSERT INTO Video VALUES (@p0, @p1, @p2, @p3)", Ids(1), Ids(0), "DVD", 7.5)
        Return Ids
    End Function

    ''' <summary>Puts a customer with every field filled in place and returns its ID.</summary>
    Private Function Customer(ByVal LastName As String) As Object
        ' Every text column gets LastName through the reused @p0, and the DOB is thirty years
        ' back; the batch ends with MAX(CustID), which gives the new row as long as IDs grow with
        ' each insert.
        Return Db("INSERT INTO Customer (FirstName, LastName, Address, City, State, Zip, Phone, Email, DOB) VALUES (@p0, @p0, @p0, @p0, @p0, @p0, @p0, @p0, @p1); SELECT MAX(CustID) FROM Customer", LastName, Now.AddYears(-30))
    End Function

    ''' <summary>Opens a report from the Reports menu and returns the first column of its rows.</summary>
    Private Function Report(ByVal Item As MenuItem) As String()
        Item.PerformClick()
        ' Only the first column of each row is returned; the tests read other columns straight
        ' from the list.
        Return FrmMainAdmin.ObjReport.LvwReport.Items.Cast(Of ListViewItem).Select(Function(Row) Row.Text).ToArray()
    End Function

    <Fact>
    Public Sub ReportsListRecentSalesMoviesInDemandAndFrequentCustomers()
        Db("INSERT INTO Director (DirID, FirstName, LastName) VALUES (@p0, @p1, @p2)", "D0201", "Sofia", "Copp")
        Dim ProdID As String = NextId("Producer", "ProdID")
        Db("INSERT INTO Producer VALUES (@p0, @p1)", ProdID, "Ealing")
        ' Recent is ordered within the last two days, Old only ten days back.
        Dim Recent As String() = Film(ProdID), Old As String() = Film(ProdID)
        Dim Frequent As Object = Customer("Quent")
        Dim Rare As Object = Customer("Rare")
        ' Sparse has only first name, last name and address filled in, so the customer report must
        ' list a row with empty fields.
        Dim Sparse As Object = Db("INSERT INTO Customer (FirstName, LastName, Address) VALUES (@p0, @p0, @p0); SELECT MAX(CustID) FROM Customer", "Sparse")
        ' i runs 1 to 4: Frequent gets O0201–O0204 today, Rare O0211–O0214 today, Sparse
        ' O0221–O0224 two days ago.
        For i As Integer = 1 To 4
            Order("O020" & i, Frequent, Recent(1), 0)
            Order("O021" & i, Rare, Recent(1), 0)
            Order("O022" & i, Sparse, Recent(1), 2)
        Next
        ' With O0205 and O0225, Frequent and Sparse have five orders each and Rare four, so the
        ' customer report must list five orders but not four.
        Order("O0205", Frequent, Old(1), 10)
        Order("O0225", Sparse, Old(1), 10)
        ' A second detail row on O0201 makes the sales report list that order twice, which is why
        ' the total below counts each order ID once.
        Db("INSERT INTO OrderDetail VALUES (@p0, @p1, @p2)", "O0201", Film(ProdID)(1), 1)

        Dim Sales As String() = Report(Main.MitmDailySales)
        ' The first set is the superset, so O0201, O0204 and O0211 must all be among the listed
        ' IDs; O0205, ten days old, must be absent.
        Assert.Subset(New HashSet(Of String)(Sales), New HashSet(Of String)({"O0201", "O0204", "O0211"}))
        Assert.DoesNotContain("O0205", Sales)
        ' Rows are grouped by order ID and the sixth column of one row per group is summed, so
        ' repeated rows of O0201 count once; the report's total box must match.
        Dim Total As Double = FrmMainAdmin.ObjReport.LvwReport.Items.Cast(Of ListViewItem).GroupBy(Function(Row) Row.Text).Sum(Function(Rows) CDbl(Rows.First().SubItems(5).Text))
        Assert.Equal(Total, CDbl(FrmMainAdmin.ObjReport.TxtTotalAmountSale.Text))

        ' Recent, with twelve orders in the last two days, must be listed; Old, with two orders
        ' ten days back, must not.
        Dim InDemand As String() = Report(Main.MitmMoviesInDemand)
        Assert.Contains(Recent(0), InDemand)
        Assert.DoesNotContain(Old(0), InDemand)

        Dim Customers As String() = Report(Main.MitmCustDetails)
        Assert.Contains(CStr(Frequent), Customers)
        Assert.Contains(CStr(Sparse), Customers)
        Assert.DoesNotContain(CStr(Rare), Customers)
        ' None of the three reports may show a message box.
        Assert.Empty(MsgBoxes.Texts)
    End Sub

    <Fact>
    Public Sub ExitClosesTheMainWindow()
        Main.MmnuExit.PerformClick()
        ' Exit must dispose the main window, not merely hide it.
        Assert.True(Main.IsDisposed)
    End Sub
End Class

''' <summary>Admin's checks that refuse a form before anything is sent.</summary>
Public Class AdminChecksTests

    ''' <summary>
    ''' This class doesn't inherit FormTests, so each test resets MsgBoxes and closes its own form.
    ''' </summary>
    <Fact>
    Public Sub ActorWithoutIdIsRefused()
        MsgBoxes.Reset()
        Dim Frm As New FrmInsertActor
        Frm.Show()
        Frm.TxtFName.Text = "Ann"
        Frm.TxtLName.Text = "Lee"
        ' Names are filled in and only the ID is empty, so the one box must name the actor ID.
        Frm.CmdSubmit.PerformClick()
        Assert.Equal({"Please enter the actor ID."}, MsgBoxes.Texts)
        Assert.True(Frm.Visible)
        Frm.Close()
    End Sub

    <Fact>
    Public Sub CustomerCardChecks()
        MsgBoxes.Reset()
        Dim Frm As New FrmInsertCustomer
        Frm.Show()
        Frm.TxtFName.Text = "Ann"
        Frm.TxtLName.Text = "Lee"
        Frm.TxtAddress.Text = "1 Main St"
        ' A 15-digit card number is refused first; the single box for this submit shows that no
        ' date check ran after it.
        Frm.TxtCCNumber.Text = "123456789012345"
        Frm.CmdSubmitReg.PerformClick()
        Frm.TxtCCNumber.Text = "1234567890123456"
        ' With 16 digits the number passes and the past expiry yields "Invalid date", giving
        ' exactly two boxes in all.
        Frm.DtpCCValidUpto.Value = Now.AddYears(-1)
        Frm.CmdSubmitReg.PerformClick()
        Assert.Equal({"Invalid credit card number. Please re-enter the credit card number.", "Invalid date"}, MsgBoxes.Texts)
        Frm.Close()
    End Sub
End Class
