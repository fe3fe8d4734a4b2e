' Lets a user search movies by title, actor, director or producer, list the matches and order the
' selected rows. CmdSearch_Click builds one query over the joined movie tables, adds a prefix
' filter when text is entered, and fills the list view with one row per result.
' CmdPlaceOrder_Click copies the first-column IDs of the selected rows into the shared
' ArrayMovieID and passes them to a new FrmOrder. A registration ID must be stored first through
' SetRegistrationID; otherwise a registration form opens instead. Option Compare Text makes the
' string comparisons in this file case-insensitive.
Option Compare Text

Imports System.Data.SqlClient

Public Class FrmSearch

    Public Shared ObjPlaceOrder As FrmOrder
    Public Shared ObjRegistration As FrmRegistration
    ''' <summary>
    ''' Shared, so an ID set through any instance holds for all of them. In VB, Nothing equals "",
    ''' so an ID that was never set counts as unregistered.
    ''' </summary>
    Private Shared StrRegistrationID As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Sized to the selected rows each time an order is placed. It is shared and reused by every
    ''' order.
    ''' </summary>
    Public Shared ArrayMovieID(10) As String
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Checks run in order: no selection, then missing registration, then the order is placed.
    ''' </summary>
    Private Sub CmdPlaceOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPlaceOrder.Click
        Dim SelectedMovie As ListView.SelectedListViewItemCollection
        Dim NumberOfSelectedMovies As Integer
        Dim Index As Integer
        ' Wraps the list view's current selection, so Count and indexing reflect what is
        ' highlighted now.
        SelectedMovie = New ListView.SelectedListViewItemCollection(LvwSearchResult)
        NumberOfSelectedMovies = SelectedMovie.Count
        If NumberOfSelectedMovies < 1 Then
            MessageBox.Show("You have not selected any movie. Please select movies from the list and then click on the ""Place Order"" button")
        ElseIf StrRegistrationID = "" Then
            MessageBox.Show("You need to register before placing any order.")
            ObjRegistration = New FrmRegistration
            ' Sets the flag on the FrmRegistration class, not on the instance just created.
            FrmRegistration.BlnFromSearchButton = True
            ObjRegistration.Show()
        Else
            ObjPlaceOrder = New FrmOrder
            ObjPlaceOrder.SetRegistrationID(StrRegistrationID)
            ' ReDim without Preserve replaces the array with one sized to the selection, so old
            ' IDs do not carry over. For example, 3 selected rows give indices 0 to 2.
            ReDim ArrayMovieID(NumberOfSelectedMovies - 1)
            For Index = 0 To NumberOfSelectedMovies - 1
                ' An item's Text is its first column, which CmdSearch_Click fills with MovID.
                ArrayMovieID(Index) = SelectedMovie(Index).Text

            Next

            ObjPlaceOrder.SetSelectedMovies(ArrayMovieID, NumberOfSelectedMovies)
            ObjPlaceOrder.Show()
        End If

    End Sub

    ''' <summary>
    ''' The same join is built for all four categories. Only the filter differs, and it is bound as
    ''' a parameter, so the typed text never becomes part of the SQL.
    ''' </summary>
    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click
        Dim ObjConnection As New SqlConnection(StrConnectionString)
        Dim ObjDataAdapter As New SqlDataAdapter
        Dim ObjCommand As New SqlCommand
        Dim ObjCurrentRow As DataRow
        Dim ObjDataSet As DataSet
        Dim TempArrayMovieName() As String
        Dim StrAutoSearch As String
        Dim BlnSearchTextBlank As Boolean
        Dim NumberofMoviesFound As Integer
        Dim SearchType As Integer

        BlnSearchTextBlank = False
        ' Blank or whitespace-only text adds no filter, so every row of the join is returned.
        If TxtSearch.Text.Trim = "" Then
            BlnSearchTextBlank = True
        End If
        Select Case CmbBrowseBy.Text
            Case Is = "Movie"
                SearchType = 0
                ' Joining through actormovie yields one row per movie and actor pair. A movie with
                ' three actors lists three times, because DISTINCT only drops rows that are fully
                ' identical.
                StrAutoSearch = "SELECT DISTINCT " & _
                                "a.MovID, b.ActorID, c.DirID, d.ProdID, a.MovTitle, b.FirstName AS Actor, " & _
                                "c.FirstName AS Director, d.name AS Producer " & _
                                "FROM movie a, actor b, director c, producer d, actormovie e " & _
                                "WHERE a.MovID = e.MovID AND e.ActorID = b.ActorID AND a.DirID = c.DirID " & _
                                "AND a.ProdID = d.ProdID "
                If Not BlnSearchTextBlank Then
                    StrAutoSearch = StrAutoSearch & " AND a.MovTitle LIKE @SearchText"
                    ' The trailing % makes this a prefix match. For example, "Star" matches any
                    ' title beginning with "Star".
                    ObjCommand.Parameters.AddWithValue("@SearchText", TxtSearch.Text & "%")
                End If

            Case Is = "Actor"
                SearchType = 1
                StrAutoSearch = "SELECT DISTINCT " & _
                                "a.MovID, b.ActorID, c.DirID, d.ProdID, a.MovTitle, b.FirstName AS Actor, " & _
                                "c.FirstName AS Director, d.name AS Producer " & _
                                "FROM movie a, actor b, director c, producer d, actormovie e " & _
                                "WHERE a.MovID = e.MovID AND e.ActorID = b.ActorID AND a.DirID = c.DirID " & _
                                "AND a.ProdID = d.ProdID "
                If Not BlnSearchTextBlank Then
                    ' The single parameter is referenced twice, so a row matches if either the
                    ' first or the last name starts with the text.
                    StrAutoSearch = StrAutoSearch & "AND (b.FirstName LIKE @SearchText " & _
                                    "OR b.LastName LIKE @SearchText) "
                    ObjCommand.Parameters.AddWithValue("@SearchText", TxtSearch.Text & "%")
                End If

            Case Is = "Director"
                SearchType = 2
                StrAutoSearch = "SELECT DISTINCT " & _
                                "a.MovID, b.ActorID, c.DirID, d.ProdID, a.MovTitle, b.FirstName AS Actor, " & _
                                "c.FirstName AS Director, d.name AS Producer " & _
                                "FROM movie a, actor b, director c, producer d, actormovie e " & _
                                "WHERE a.MovID = e.MovID AND e.ActorID = b.ActorID AND a.DirID = c.DirID " & _
                                "AND a.ProdID = d.ProdID "
                If Not BlnSearchTextBlank Then
                    StrAutoSearch = StrAutoSearch & "AND (c.FirstName LIKE @SearchText " & _
                                    "OR c.LastName LIKE @SearchText) "
                    ObjCommand.Parameters.AddWithValue("@SearchText", TxtSearch.Text & "%")

                End If
            Case Is = "Producer"
                SearchType = 3
                StrAutoSearch = "SELECT DISTINCT " & _
                                "a.MovID, b.ActorID, c.DirID, d.ProdID, a.MovTitle, b.FirstName AS Actor, " & _
                                "c.FirstName AS Director, d.name AS Producer " & _
                                "FROM movie a, actor b, director c, producer d, actormovie e " & _
                                "WHERE a.MovID = e.MovID AND e.ActorID = b.ActorID AND a.DirID = c.DirID " & _
                                "AND a.ProdID = d.ProdID "
                If Not BlnSearchTextBlank Then
                    StrAutoSearch = StrAutoSearch & " AND d.Name LIKE @SearchText"
                    ObjCommand.Parameters.AddWithValue("@SearchText", TxtSearch.Text & "%")
                End If
            Case Else
                ' -1 leaves the command text empty and suppresses the not-found message below.
                SearchType = -1
                StrAutoSearch = ""

        End Select
        ObjDataSet = New DataSet
        ObjDataAdapter.SelectCommand = ObjCommand
        ObjDataAdapter.SelectCommand.CommandText = StrAutoSearch
        ObjDataAdapter.SelectCommand.Connection = ObjConnection
        ' Fill opens the closed connection itself and closes it again when done.
        ObjDataAdapter.Fill(ObjDataSet, "SearchResult")
        LvwSearchResult.Items.Clear()
        NumberofMoviesFound = 0
        For Each ObjCurrentRow In ObjDataSet.Tables("SearchResult").Rows
            ' Five visible columns are filled from row columns 0, 4, 5, 6 and 7: MovID, title,
            ' actor, director and producer. The actor, director and producer IDs in columns 1 to 3
            ' are not shown.
            ReDim TempArrayMovieName(4)
            TempArrayMovieName(0) = CStr(ObjCurrentRow(0))
            TempArrayMovieName(1) = CStr(ObjCurrentRow(4))
            TempArrayMovieName(2) = CStr(ObjCurrentRow(5))
            TempArrayMovieName(3) = CStr(ObjCurrentRow(6))
            TempArrayMovieName(4) = CStr(ObjCurrentRow(7))
            LvwSearchResult.Items.Add(New ListViewItem(TempArrayMovieName))
            NumberofMoviesFound = NumberofMoviesFound + 1
        Next
        ' Ordering is possible only when the list holds results.
        If NumberofMoviesFound = 0 Then
            CmdPlaceOrder.Enabled = False
        Else
            CmdPlaceOrder.Enabled = True
        End If
        If NumberofMoviesFound = 0 Then
            ' Each message matches the category that was searched. SearchType -1 shows nothing.
            If SearchType = 0 Then
                MessageBox.Show("Couldn't find this movie.")
            ElseIf SearchType = 1 Then
                MessageBox.Show("Couldn't find any movie of this actor.")
            ElseIf SearchType = 2 Then
                MessageBox.Show("Couldn't find any movie of this director.")
            ElseIf SearchType = 3 Then
                MessageBox.Show("Couldn't find any movie of this producer.")
            End If
        End If

        ObjConnection.Close()
        ObjConnection.Dispose()
        ObjCommand.Dispose()
        ObjDataAdapter.Dispose()
    End Sub

    Private Sub FrmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Selects the first category and keeps ordering disabled until a search returns rows.
        CmbBrowseBy.SelectedIndex = 0
        CmdPlaceOrder.Enabled = False
    End Sub

    ''' <summary>
    ''' Stores the ID in the shared field, which CmdPlaceOrder_Click reads before it places an
    ''' order.
    ''' </summary>
    Public Sub SetRegistrationID(ByVal RegID As String)
        StrRegistrationID = RegID
    End Sub
End Class
