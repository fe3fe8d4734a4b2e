''' <summary>
''' Lets the user search one of six tables (Movie, Actor, Director, Producer, Video or Customer),
''' list the matching rows, and then open an edit form for one row or delete the selected rows. The
''' table picked in CmbSearchIn decides which fields CmbSearchBy offers. The search sets the shared
''' Result code and fills LvwSearchResult, and Update and Delete both read Result to know which
''' table the listed rows came from. The first column of every listed row is the record id, and
''' Update and Delete take their keys from it, so a search must run before either button does
''' anything useful. The connection and adapter are form fields used by both the search and the
''' delete, and each of those opens and closes the connection itself.
''' </summary>
Public Class FrmUpdateDelete

    ''' <summary>
    ''' InitializeComponent must run first so that the controls used by the event handlers below
    ''' exist.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Built once when the form is created and shared by the search and the delete, which each open
    ''' it and close it again.
    ''' </summary>
    Dim SqlConnection1 As New SqlClient.SqlConnection(AdminModule.StrConnectionString)
    ''' <summary>
    ''' Its SelectCommand or DeleteCommand is replaced on each click, so no command carries over
    ''' from one use to the next.
    ''' </summary>
    Dim SqlDataAdapter1 As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Table code from the last search: 0 movie, 1 actor, 2 director, 3 producer, 4 video, 5
    ''' customer, -1 unknown name; it starts at 0 before any search.
    ''' </summary>
    Dim Result As Integer

    ''' <summary>
    ''' Setting the index to 0 normally raises SelectedIndexChanged as well, so HandleComboIndexes
    ''' may run twice; it clears the list first, so the second run gives the same items.
    ''' </summary>
    Private Sub FrmUpdateDelete_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CmbSearchIn.SelectedIndex = 0
        Call HandleComboIndexes()
    End Sub

    ''' <summary>
    ''' Each change of table rebuilds the criteria list, so the fields offered always belong to the
    ''' table shown.
    ''' </summary>
    Private Sub CmbSearchIn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmbSearchIn.SelectedIndexChanged
        Call HandleComboIndexes()
    End Sub

    ''' <summary>
    ''' The labels added here are matched again, ignoring case, in CmdSearch_Click, so a label
    ''' changed here must also be changed there; "Producer Id" here still matches "Producer ID"
    ''' there because the comparison ignores case.
    ''' </summary>
    Private Sub HandleComboIndexes()
        'What will be searched in (CmbSearchIn) was changed, so the ComboBox for search criteria (CmbSearchBy) should be updated
        Dim StrTmp As String
        ' Clearing first keeps the previous table's fields from staying in the list.
        CmbSearchBy.Items.Clear()

        StrTmp = CmbSearchIn.Text

        'CmbSearchBy
        If (String.Compare(StrTmp, "Movie", True) = 0) Then
            ' For every table the id field is added first, so it becomes the default criterion.
            CmbSearchBy.Items.Add("Movie Id")
            CmbSearchBy.Items.Add("Movie Title")
            CmbSearchBy.Items.Add("Release Year")
            CmbSearchBy.Items.Add("Category")
        ElseIf (String.Compare(StrTmp, "Actor", True) = 0) Then
            CmbSearchBy.Items.Add("Actor Id")
            CmbSearchBy.Items.Add("First Name")
            CmbSearchBy.Items.Add("Last Name")
        ElseIf (String.Compare(StrTmp, "Director", True) = 0) Then
            CmbSearchBy.Items.Add("Director Id")
            CmbSearchBy.Items.Add("First Name")
            CmbSearchBy.Items.Add("Last Name")
        ElseIf (String.Compare(StrTmp, "Producer", True) = 0) Then
            CmbSearchBy.Items.Add("Producer Id")
            CmbSearchBy.Items.Add("Name")
        ElseIf (String.Compare(StrTmp, "Video", True) = 0) Then
            CmbSearchBy.Items.Add("Video Id")
            CmbSearchBy.Items.Add("Format")
        ElseIf (String.Compare(StrTmp, "Customer", True) = 0) Then
            CmbSearchBy.Items.Add("Customer Id")
            CmbSearchBy.Items.Add("First Name")
            CmbSearchBy.Items.Add("Last Name")
            CmbSearchBy.Items.Add("State")
        Else
            StrTmp = ""
        End If

        ' Selects the first label, which is the id field for each known table.
        CmbSearchBy.SelectedIndex = 0
    End Sub

    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click
        Dim SearchTextIsBlank As Boolean = False

        'Make sure SearchText != ""
        If (TxtSearchText.Text.Trim() = "") Then
            MessageBox.Show("Please enter some text to search.")
            ' True here means the keyword is blank. Every "If Not SearchTextIsBlank" below then
            ' skips the WHERE clause, so after the message the whole table is listed.
            SearchTextIsBlank = True
        End If

        ' StrTmp holds the table name here and is reused further down for the not-found message.
        Dim StrTmp As String
        Dim StrSQL As String
        Dim StrField As String
        StrTmp = CmbSearchIn.Text
        StrField = CmbSearchBy.Text

        If (String.Compare(StrTmp, "Movie", True) = 0) Then
            ' Result is set before the query runs, and the display code below uses it to pick the
            ' column headers and how many columns to read from each row (8 for movies).
            Result = 0

            ' The column order in this SELECT fixes the positions 0 to 7 that the display loop
            ' reads by index, and MovID comes first so it becomes the list item's Text that Update
            ' and Delete use as the key.
            StrSQL = "SELECT DISTINCT MovID, MovTitle, DirID, ProdID, Duration, Description, Category, ReleaseYear FROM Movie "
            If Not SearchTextIsBlank Then
                If (String.Compare(StrField, "Movie Id", True) = 0) Then
                    ' The typed value goes to the server as a parameter, not as part of the SQL
                    ' text.
                    StrSQL = StrSQL & "WHERE MovID = "
                    StrSQL = StrSQL & "@SearchText"
                ElseIf (String.Compare(StrField, "Movie Title", True) = 0) Then
                    ' "@SearchText + '%'" turns the value into a prefix pattern: typing "Sta"
                    ' matches every title that begins with "Sta". Any % or _ the user types keeps
                    ' its LIKE meaning inside the pattern.
                    StrSQL = StrSQL & "WHERE MovTitle LIKE "
                    StrSQL = StrSQL & "@SearchText + '%'"
                ElseIf (String.Compare(StrField, "Release Year", True) = 0) Then
                    StrSQL = StrSQL & "WHERE ReleaseYear = "
                    StrSQL = StrSQL & "@SearchText"
                ElseIf (String.Compare(StrField, "Category", True) = 0) Then
                    StrSQL = StrSQL & "WHERE Category = "
                    StrSQL = StrSQL & "@SearchText"
                End If
            End If
        ElseIf (String.Compare(StrTmp, "Actor", True) = 0) Then
            Result = 1

            ' Three columns, with ActorID first so it becomes the list item's key.
            StrSQL = "SELECT DISTINCT ActorID, FirstName, LastName FROM Actor "
            If Not SearchTextIsBlank Then
                If (String.Compare(StrField, "Actor Id", True) = 0) Then
                    StrSQL = StrSQL & "WHERE ActorID = "
                    StrSQL = StrSQL & "@SearchText"
                ElseIf (String.Compare(StrField, "First Name", True) = 0) Then
                    StrSQL = StrSQL & "WHERE FirstName LIKE "
                    StrSQL = StrSQL & "@SearchText + '%'"
                ElseIf (String.Compare(StrField, "Last Name", True) = 0) Then
                    StrSQL = StrSQL & "WHERE LastName LIKE "
                    StrSQL = StrSQL & "@SearchText + '%'"
                End If
            End If
        ElseIf (String.Compare(StrTmp, "Director", True) = 0) Then
            Result = 2

            ' Three columns, with DirID first so it becomes the list item's key.
            StrSQL = "SELECT DISTINCT DirID, FirstName, LastName FROM Director "
            If Not SearchTextIsBlank Then
                If (String.Compare(StrField, "Director Id", True) = 0) Then
                    StrSQL = StrSQL & "WHERE DirID = "
                    StrSQL = StrSQL & "@SearchText"
                ElseIf (String.Compare(StrField, "First Name", True) = 0) Then
                    StrSQL = StrSQL & "WHERE FirstName LIKE "
                    StrSQL = StrSQL & "@SearchText + '%'"
                ElseIf (String.Compare(StrField, "Last Name", True) = 0) Then
                    StrSQL = StrSQL & "WHERE LastName LIKE "
                    StrSQL = StrSQL & "@SearchText + '%'"
                End If
            End If
        ElseIf (String.Compare(StrTmp, "Producer", True) = 0) Then
            Result = 3

            ' Two columns, with ProdID first so it becomes the list item's key.
            StrSQL = "SELECT DISTINCT ProdID, Name FROM Producer "
            If Not SearchTextIsBlank Then
                If (String.Compare(StrField, "Producer ID", True) = 0) Then
                    StrSQL = StrSQL & "WHERE ProdID = "
                    StrSQL = StrSQL & "@SearchText"
                ElseIf (String.Compare(StrField, "Name", True) = 0) Then
                    StrSQL = StrSQL & "WHERE Name LIKE "
                    StrSQL = StrSQL & "@SearchText + '%'"
                End If
            End If


        ElseIf (String.Compare(StrTmp, "Video", True) = 0) Then
            Result = 4

            ' Four columns, with VideoID first so it becomes the list item's key; both criteria
            ' for videos compare with equality.
            StrSQL = "SELECT DISTINCT VideoID, MovID, Format, Price FROM Video "
            If Not SearchTextIsBlank Then
                If (String.Compare(StrField, "Video ID", True) = 0) Then
                    StrSQL = StrSQL & "WHERE VideoID = "
                ElseIf (String.Compare(StrField, "Format", True) = 0) Then
                    StrSQL = StrSQL & "WHERE Format = "
                End If
                ' Appended once after the inner If and shared by both video criteria.
                StrSQL = StrSQL & "@SearchText"
            End If
        ElseIf (String.Compare(StrTmp, "Customer", True) = 0) Then
            Result = 5
            ' Nine columns, with CustID first so it becomes the list item's key.
            StrSQL = "SELECT DISTINCT CustID, FirstName, LastName, Address, City, State, Zip, Phone, Email FROM Customer "
            If Not SearchTextIsBlank Then
                If (String.Compare(StrField, "Customer Id", True) = 0) Then
                    StrSQL = StrSQL & "WHERE CustID = "
                    StrSQL = StrSQL & "@SearchText"
                ElseIf (String.Compare(StrField, "First Name", True) = 0) Then
                    StrSQL = StrSQL & "WHERE FirstName LIKE "
                    StrSQL = StrSQL & "@SearchText + '%'"
                ElseIf (String.Compare(StrField, "Last Name", True) = 0) Then
                    StrSQL = StrSQL & "WHERE LastName LIKE "
                    StrSQL = StrSQL & "@SearchText + '%'"
                ElseIf (String.Compare(StrField, "State", True) = 0) Then
                    StrSQL = StrSQL & "WHERE State = "
                    StrSQL = StrSQL & "@SearchText"
                End If
            End If
        Else
            ' -1 matches none of the display branches below.
            Result = -1
            StrSQL = ""
        End If

        ' The command text holds @SearchText only when a WHERE clause was added.
        Dim command As New System.Data.SqlClient.SqlCommand(StrSQL, SqlConnection1)
        ' The parameter is added even when the text is blank and the SQL does not use it.
        ' AddWithValue gives it a string type, so SQL Server converts it to match numeric columns:
        ' "12" compares equal to an integer id of 12, while "abc" against such a column raises a
        ' SqlException that the Catch below shows. The text is sent untrimmed, so leading or
        ' trailing spaces become part of a LIKE prefix.
        command.Parameters.AddWithValue("@SearchText", Me.TxtSearchText.Text)

        'Create a DataSet.
        Dim DataSet1 As New System.Data.DataSet
        ' The adapter's select command is replaced on every search, so an earlier query never runs
        ' again.
        SqlDataAdapter1.SelectCommand = command
        SqlDataAdapter1.SelectCommand.CommandText = StrSQL
        ' The connection is opened explicitly, so Fill leaves it open. It is closed at the end of
        ' this method, or here when the search fails.
        Try
            SqlConnection1.Open()
            ' Fill puts the rows into a table named "SearchResultAdmin" in a new DataSet, and the
            ' display loop reads that table back by the same name.
            SqlDataAdapter1.Fill(DataSet1, "SearchResultAdmin")
        Catch ex As System.Data.SqlClient.SqlException
            ' Shows the SqlException details, one per line, separated by Chr(13).
            MessageBox.Show("Source: " & ex.Source & Chr(13) & _
                "Number: " & ex.Number.ToString() & Chr(13) & _
                "State: " & ex.State.ToString() & Chr(13) & _
                "Class: " & ex.Class.ToString() & Chr(13) & _
                "Server: " & ex.Server & Chr(13) & _
                "Message: " & ex.Message & Chr(13) & _
                "Procedure: " & ex.Procedure & Chr(13) & _
                "Line: " & ex.LineNumber.ToString())
            ' Result already names the table searched for, so the rows of an earlier search
            ' must not stay for Update and Delete to take.
            LvwSearchResult.Items.Clear()
            ' Closes the connection opened above before leaving, so the next search or delete can
            ' open it again.
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()
            Exit Sub
        End Try

        ' The columns are cleared as well as the rows, because each table has a different number
        ' and set of columns.
        LvwSearchResult.Items.Clear()
        LvwSearchResult.Columns.Clear()

        Dim MyRow As DataRow 'DataRow
        Dim Count As Integer
        Dim RowCount As Integer

        RowCount = 0

        ' Builds headers whose count and order match the SELECT for the same Result: 8, 3, 3, 2, 4
        ' or 9 columns.
        Select Case Result
            Case 0 'movie
                ' This message is shown only if the loop below adds no rows.
                StrTmp = "Couldn't find this movie."

                Dim Column0 As New ColumnHeader
                Dim Column1 As New ColumnHeader
                Dim Column2 As New ColumnHeader
                Dim Column3 As New ColumnHeader
                Dim Column4 As New ColumnHeader
                Dim Column5 As New ColumnHeader
                Dim Column6 As New ColumnHeader
                Dim Column7 As New ColumnHeader

                ' The headers are added before their Text is set; the list holds these same
                ' objects, so the text set afterwards still shows.
                LvwSearchResult.Columns.AddRange(New ColumnHeader() {Column0, Column1, Column2, Column3, Column4, Column5, Column6, Column7})

                Column0.Text = "Movie ID"
                Column1.Text = "Movie Title"
                Column2.Text = "Director ID"
                Column3.Text = "Producer ID"
                Column4.Text = "Duration"
                Column5.Text = "Description"
                Column6.Text = "Category"
                Column7.Text = "Release Year"

            Case 1 'actor
                StrTmp = "Couldn't find this actor."

                Dim Column0 As New ColumnHeader
                Dim Column1 As New ColumnHeader
                Dim Column2 As New ColumnHeader
                LvwSearchResult.Columns.AddRange(New ColumnHeader() {Column0, Column1, Column2})

                Column0.Text = "Actor ID"
                Column1.Text = "First Name"
                Column2.Text = "Last Name"

            Case 2 'director
                StrTmp = "Couldn't find this director."

                Dim Column0 As New ColumnHeader
                Dim Column1 As New ColumnHeader
                Dim Column2 As New ColumnHeader
                LvwSearchResult.Columns.AddRange(New ColumnHeader() {Column0, Column1, Column2})

                Column0.Text = "Director ID"
                Column1.Text = "First Name"
                Column2.Text = "Last Name"

            Case 3 'producer
                StrTmp = "Couldn't find this producer."

                Dim Column0 As New ColumnHeader
                Dim Column1 As New ColumnHeader
                LvwSearchResult.Columns.AddRange(New ColumnHeader() {Column0, Column1})

                Column0.Text = "Producer ID"
                Column1.Text = "Name"

            Case 4 'video
                StrTmp = "Couldn't find this video."

                Dim Column0 As New ColumnHeader
                Dim Column1 As New ColumnHeader
                Dim Column2 As New ColumnHeader
                Dim Column3 As New ColumnHeader
                LvwSearchResult.Columns.AddRange(New ColumnHeader() {Column0, Column1, Column2, Column3})

                Column0.Text = "Video ID"
                Column1.Text = "Movie ID"
                Column2.Text = "Format"
                Column3.Text = "Price"

            Case 5 'customer
                StrTmp = "Couldn't find this customer."

                Dim Column0 As New ColumnHeader
                Dim Column1 As New ColumnHeader
                Dim Column2 As New ColumnHeader
                Dim Column3 As New ColumnHeader
                Dim Column4 As New ColumnHeader
                Dim Column5 As New ColumnHeader
                Dim Column6 As New ColumnHeader
                Dim Column7 As New ColumnHeader
                Dim Column8 As New ColumnHeader
                LvwSearchResult.Columns.AddRange(New ColumnHeader() {Column0, Column1, Column2, Column3, Column4, Column5, Column6, Column7, Column8})

                Column0.Text = "Customer ID"
                Column1.Text = "First Name"
                Column2.Text = "Last Name"
                Column3.Text = "Address"
                Column4.Text = "City"
                Column5.Text = "State"
                Column6.Text = "Zip"
                Column7.Text = "Phone"
                Column8.Text = "Email"
        End Select

        ' Declared once outside the loop. Each branch sets every position it uses on every row,
        ' either to the value or to "", so no value carries over from one row to the next. Str8 is
        ' used only for customers.
        Dim Str0 As String, Str1 As String, Str2 As String, Str3 As String, Str4 As String, Str5 As String, Str6 As String, Str7 As String
        Dim Str8 As String
        ' Each DataRow is turned into one list item, with the branch chosen by Result.
        For Each MyRow In DataSet1.Tables("SearchResultAdmin").Rows

            If (Result = 0) Then
                'Iterate throgh the columns in a row.
                For Count = 0 To 7
                    ' A DBNull cannot be assigned to a String, so null columns become empty text.
                    If (MyRow.IsNull(Count)) Then
                        If (Count = 0) Then
                            Str0 = ""
                        ElseIf (Count = 1) Then
                            Str1 = ""
                        ElseIf (Count = 2) Then
                            Str2 = ""
                        ElseIf (Count = 3) Then
                            Str3 = ""
                        ElseIf (Count = 4) Then
                            Str4 = ""
                        ElseIf (Count = 5) Then
                            Str5 = ""
                        ElseIf (Count = 6) Then
                            Str6 = ""
                        ElseIf (Count = 7) Then
                            Str7 = ""
                        End If
                    Else
                        If (Count = 0) Then
                            ' MyRow(n) returns an Object that is converted to its text on
                            ' assignment; an integer id 12 becomes "12".
                            Str0 = MyRow(0)
                        ElseIf (Count = 1) Then
                            Str1 = MyRow(1)
                        ElseIf (Count = 2) Then
                            Str2 = MyRow(2)
                        ElseIf (Count = 3) Then
                            Str3 = MyRow(3)
                        ElseIf (Count = 4) Then
                            Str4 = MyRow(4)
                        ElseIf (Count = 5) Then
                            Str5 = MyRow(5)
                        ElseIf (Count = 6) Then
                            Str6 = MyRow(6)
                        ElseIf (Count = 7) Then
                            Str7 = MyRow(7)
                        End If
                    End If
                Next
                ' The first array element becomes the ListViewItem's Text and the rest become
                ' subitems, so the record id is what Update and Delete later read as Text.
                Dim arrItems As String() = {Str0, Str1, Str2, Str3, Str4, Str5, Str6, Str7}
                LvwSearchResult.Items.Add(New ListViewItem(arrItems))

            ElseIf (Result = 1) Then
                'Iterate throgh the columns in a row.
                For Count = 0 To 2
                    If (MyRow.IsNull(Count)) Then
                        If (Count = 0) Then
                            Str0 = ""
                        ElseIf (Count = 1) Then
                            Str1 = ""
                        ElseIf (Count = 2) Then
                            Str2 = ""
                        End If
                    Else
                        If (Count = 0) Then
                            ' Indexing by Count gives the same column as the literal indexes used
                            ' in the other branches.
                            Str0 = MyRow(Count)
                        ElseIf (Count = 1) Then
                            Str1 = MyRow(Count)
                        ElseIf (Count = 2) Then
                            Str2 = MyRow(Count)
                        End If
                    End If
                Next
                Dim arrItems As String() = {Str0, Str1, Str2}
                LvwSearchResult.Items.Add(New ListViewItem(arrItems))

            ElseIf (Result = 2) Then
                'Iterate throgh the columns in a row.
                For Count = 0 To 2
                    If (MyRow.IsNull(Count)) Then
                        If (Count = 0) Then
                            Str0 = ""
                        ElseIf (Count = 1) Then
                            Str1 = ""
                        ElseIf (Count = 2) Then
                            Str2 = ""
                        End If
                    Else
                        If (Count = 0) Then
                            Str0 = MyRow(0)
                        ElseIf (Count = 1) Then
                            Str1 = MyRow(1)
                        ElseIf (Count = 2) Then
                            Str2 = MyRow(2)
                        End If
                    End If
                Next
                Dim arrItems As String() = {Str0, Str1, Str2}
                LvwSearchResult.Items.Add(New ListViewItem(arrItems))

            ElseIf (Result = 3) Then
                ' Two columns for producers: ProdID and Name.
                For Count = 0 To 1
                    If (MyRow.IsNull(Count)) Then
                        If (Count = 0) Then
                            Str0 = ""
                        ElseIf (Count = 1) Then
                            Str1 = ""
                        End If
                    Else
                        If (Count = 0) Then
                            Str0 = MyRow(0)
                        ElseIf (Count = 1) Then
                            Str1 = MyRow(1)
                        End If
                    End If
                Next
                Dim arrItems As String() = {Str0, Str1}
                LvwSearchResult.Items.Add(New ListViewItem(arrItems))

            ElseIf (Result = 4) Then
                'Iterate throgh the columns in a row.
                For Count = 0 To 3
                    ' Four columns for videos, in SELECT order: VideoID, MovID, Format, Price.
                    If (MyRow.IsNull(Count)) Then
                        If (Count = 0) Then
                            Str0 = ""
                        ElseIf (Count = 1) Then
                            Str1 = ""
                        ElseIf (Count = 2) Then
                            Str2 = ""
                        ElseIf (Count = 3) Then
                            Str3 = ""
                        End If
                    Else
                        If (Count = 0) Then
                            Str0 = MyRow(0)
                        ElseIf (Count = 1) Then
                            Str1 = MyRow(1)
                        ElseIf (Count = 2) Then
                            Str2 = MyRow(2)
                        ElseIf (Count = 3) Then
                            Str3 = MyRow(3)
                        End If
                    End If
                Next
                Dim arrItems As String() = {Str0, Str1, Str2, Str3}
                LvwSearchResult.Items.Add(New ListViewItem(arrItems))

            ElseIf (Result = 5) Then
                'Iterate throgh the columns in a row.
                For Count = 0 To 8
                    ' Nine columns for customers, in SELECT order from CustID to Email.
                    If (MyRow.IsNull(Count)) Then
                        If (Count = 0) Then
                            Str0 = ""
                        ElseIf (Count = 1) Then
                            Str1 = ""
                        ElseIf (Count = 2) Then
                            Str2 = ""
                        ElseIf (Count = 3) Then
                            Str3 = ""
                        ElseIf (Count = 4) Then
                            Str4 = ""
                        ElseIf (Count = 5) Then
                            Str5 = ""
                        ElseIf (Count = 6) Then
                            Str6 = ""
                        ElseIf (Count = 7) Then
                            Str7 = ""
                        ElseIf (Count = 8) Then
                            Str8 = ""
                        End If
                    Else
                        If (Count = 0) Then
                            Str0 = MyRow(0)
                        ElseIf (Count = 1) Then
                            Str1 = MyRow(1)
                        ElseIf (Count = 2) Then
                            Str2 = MyRow(2)
                        ElseIf (Count = 3) Then
                            Str3 = MyRow(3)
                        ElseIf (Count = 4) Then
                            Str4 = MyRow(4)
                        ElseIf (Count = 5) Then
                            Str5 = MyRow(5)
                        ElseIf (Count = 6) Then
                            Str6 = MyRow(6)
                        ElseIf (Count = 7) Then
                            Str7 = MyRow(7)
                        ElseIf (Count = 8) Then
                            Str8 = MyRow(8)
                        End If
                    End If
                Next
                ' Same layout as the headers for case 5, with CustID as the item Text.
                Dim arrItems As String() = {Str0, Str1, Str2, Str3, Str4, Str5, Str6, Str7, Str8}
                LvwSearchResult.Items.Add(New ListViewItem(arrItems))
            End If
            ' RowCount counts the rows added. Zero means the query matched nothing.
            RowCount = RowCount + 1
        Next

        ' RowCount stays zero when the result table is empty; StrTmp then holds the message chosen
        ' for the table.
        If (RowCount = 0) Then
            'No record was found
            MessageBox.Show(StrTmp)
        End If

        ' A failed Open or Fill leaves through the Catch above and does not reach this point.
        SqlConnection1.Close()
        ' Reached only after a successful Fill.
        SqlDataAdapter1.Dispose()
    End Sub

    ''' <summary>
    ''' Opens the edit form for the one selected row. The form is chosen by Result from the last
    ''' search, and it receives the row's id as text.
    ''' </summary>
    Private Sub CmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUpdate.Click
        ' The collection wraps the list's current selection, so its Count is the number of rows
        ' highlighted right now.
        Dim SelectedListViewItemCollection As New ListView.SelectedListViewItemCollection(LvwSearchResult)
        Dim Count As Integer = SelectedListViewItemCollection.Count
        If (Count < 1) Then
            MessageBox.Show("You have not selected any records.")
            Exit Sub
        ElseIf (Count > 1) Then
            ' More than one selected row returns with no message, because only one record can be
            ' edited at a time.
            Exit Sub
        End If

        Dim StrTmp As String
        ' The item's Text is the first column, which holds the record id for every table.
        StrTmp = SelectedListViewItemCollection(0).Text

        If (Result = 0) Then 'movie
            Dim frmMovie As New FrmInsertMovie()
            ' The id is passed before Show, as the same string shown in the list.
            frmMovie.SetUpdateID(StrTmp)
            ' Show opens the form without waiting, so this list is not refreshed after the edit.
            frmMovie.Show()

        ElseIf (Result = 1) Then 'actor
            Dim frm As New FrmInsertActor()
            frm.SetUpdateID(StrTmp)
            frm.Show()

        ElseIf (Result = 2) Then 'director
            Dim frm As New FrmInsertDirector()
            frm.SetUpdateID(StrTmp)
            frm.Show()

        ElseIf (Result = 3) Then 'producer
            Dim frm As New FrmInsertProducer()
            frm.SetUpdateID(StrTmp)
            frm.Show()

        ElseIf (Result = 4) Then 'video
            Dim frm As New FrmInsertVideo()
            frm.SetUpdateID(StrTmp)
            frm.Show()

        ElseIf (Result = 5) Then 'customer
            Dim frm As New FrmInsertCustomer()
            frm.SetUpdateID(StrTmp)
            frm.Show()
        End If
    End Sub

    ''' <summary>
    ''' After a Yes/No confirmation, deletes every selected row of the last-searched table with a
    ''' single DELETE ... IN statement, one parameter per id, and removes those rows from the list.
    ''' </summary>
    Private Sub CmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDelete.Click
        Dim SelectedListViewItemCollection As New ListView.SelectedListViewItemCollection(LvwSearchResult)
        Dim Count As Integer = SelectedListViewItemCollection.Count
        If (Count < 1) Then
            MessageBox.Show("You have not selected any records.")
            Exit Sub
        End If

        Dim DialogResult As DialogResult
        ' Only Yes and No are offered, so anything other than No goes ahead with the delete.
        DialogResult = MessageBox.Show("Are you sure you want to delete this record?", "", System.Windows.Forms.MessageBoxButtons.YesNo)
        If DialogResult = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        Dim i As Integer, StrTmp As String, StrTmp2 As String
        Dim Ids As New List(Of String)
        ' Each pass reads selected item 0 and then removes it; the removed item also leaves the
        ' selection, so item 0 is the next selected row. With ids 4, 7 and 9 selected, StrTmp
        ' becomes "@Id0,@Id1,@Id2" and Ids becomes {"4","7","9"}.
        For i = 0 To Count - 1
            ' StrTmp starts as Nothing, which concatenation treats as "".
            StrTmp = StrTmp & "@Id" & i.ToString()
            Ids.Add(SelectedListViewItemCollection(0).Text)
            ' A comma goes between placeholders but not after the last one.
            If (i < Count - 1) Then
                StrTmp = StrTmp & ","
            End If
            ' The row leaves the list here, before the DELETE runs.
            SelectedListViewItemCollection(0).Remove()
        Next

        ' Result from the last search picks the table; the key column matches the first column of
        ' that search's SELECT.
        If (Result = 0) Then 'movie
            StrTmp2 = "DELETE FROM movie WHERE MovID IN ("
            StrTmp2 = StrTmp2 & StrTmp & ")"
        ElseIf (Result = 1) Then 'actor
            StrTmp2 = "DELETE FROM actor WHERE ActorID IN ("
            StrTmp2 = StrTmp2 & StrTmp & ")"
        ElseIf (Result = 2) Then 'director
            StrTmp2 = "DELETE FROM director WHERE DirID IN ("
            StrTmp2 = StrTmp2 & StrTmp & ")"
        ElseIf (Result = 3) Then 'producer
            StrTmp2 = "DELETE FROM producer WHERE ProdID IN ("
            StrTmp2 = StrTmp2 & StrTmp & ")"
        ElseIf (Result = 4) Then 'video
            StrTmp2 = "DELETE FROM video WHERE VideoID IN ("
            StrTmp2 = StrTmp2 & StrTmp & ")"
        ElseIf (Result = 5) Then 'customer
            StrTmp2 = "DELETE FROM customer WHERE CustID IN ("
            StrTmp2 = StrTmp2 & StrTmp & ")"
        End If

        ' The command uses the shared connection, which is opened inside the Try below.
        Dim command As New SqlClient.SqlCommand(StrTmp2, SqlConnection1)
        For i = 0 To Ids.Count - 1
            ' Parameter names follow the same index as the placeholders, so @Id0 gets the first
            ' collected id.
            command.Parameters.AddWithValue("@Id" & i.ToString(), Ids(i))
        Next
        ' The command is stored on the adapter and then executed directly, not through the
        ' adapter's Update.
        SqlDataAdapter1.DeleteCommand = command

        Try
            SqlConnection1.Open()
            ' ExecuteNonQuery returns the number of rows deleted, and that number is not used.
            SqlDataAdapter1.DeleteCommand.ExecuteNonQuery()
        Catch ex As System.Data.SqlClient.SqlException
            MessageBox.Show("Source: " & ex.Source & Chr(13) & _
                "Number: " & ex.Number.ToString() & Chr(13) & _
                "State: " & ex.State.ToString() & Chr(13) & _
                "Class: " & ex.Class.ToString() & Chr(13) & _
                "Server: " & ex.Server & Chr(13) & _
                "Message: " & ex.Message & Chr(13) & _
                "Procedure: " & ex.Procedure & Chr(13) & _
                "Line: " & ex.LineNumber.ToString())
        Finally
            ' Finally closes the connection whether or not the delete succeeded.
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()
        End Try
    End Sub

    Private Sub CmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClear.Click
        ' Only the rows are cleared; the columns and Result stay as they were, and with no rows
        ' nothing can be selected for Update or Delete.
        LvwSearchResult.Items.Clear()
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Closes only this form; edit forms opened from it are separate windows.
        Me.Close()
    End Sub
End Class
