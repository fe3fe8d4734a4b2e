' Adds a new Movie row or edits an existing one, depending on whether SetUpdateID was given a
' movie ID before the form loads. In update mode the Load handler reads that movie into a DataSet
' and binds the text boxes to it. The submit handler then checks the required fields and runs a
' parameterised UPDATE or INSERT over the same shared connection and adapter. Database errors are
' shown in a message box and leave the form open. A successful save closes it.
Imports System.Data.SqlClient

Partial Public Class FrmInsertMovie

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Code entered by programmer"

    ''' <summary>
    ''' The movie ID to edit. Left as Nothing or empty, it makes both Load and Submit take the add
    ''' path, because VB's &lt;&gt; treats Nothing as equal to "".
    ''' </summary>
    Private StrIDToUpdate As String

    ''' <summary>
    ''' Must be called before the form is shown, since the Load handler reads StrIDToUpdate once to
    ''' choose between update and add mode.
    ''' </summary>
    Public Sub SetUpdateID(ByVal StrUpID As String)

        StrIDToUpdate = StrUpID

    End Sub
    ''' <summary>
    ''' One connection and adapter are shared by the Load and Submit handlers, so each handler opens
    ''' the connection itself and closes it on every exit path.
    ''' </summary>
    Dim SqlConnection1 As New SqlConnection(StrConnectionString)
    Dim SqlDataAdapter1 As New SqlDataAdapter

    Private Sub CmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSubmit.Click

        ' Checks fields in order and stops at the first blank one, after trimming, and moves focus
        ' there. Description and category are never checked, so they may be saved empty.
        If TxtMovieID.Text.Trim = "" Then

            MessageBox.Show("Please enter the movie ID.")
            TxtMovieID.Focus()

        ElseIf TxtMovieTitle.Text.Trim = "" Then

            MessageBox.Show("Please enter the movie title.")
            TxtMovieTitle.Focus()

        ElseIf TxtDirectorID.Text.Trim = "" Then

            MessageBox.Show("Please enter the director ID.")
            TxtDirectorID.Focus()

        ElseIf TxtProducerID.Text.Trim = "" Then

            MessageBox.Show("Please enter the producer ID.")
            TxtProducerID.Focus()

        ElseIf TxtDuration.Text.Trim = "" Then

            MessageBox.Show("Please enter the duration of movie.")
            TxtDuration.Focus()

        ElseIf TxtRelYear.Text.Trim = "" Then

            MessageBox.Show("Please enter year of release of the movie.")
            TxtRelYear.Focus()

        Else

            ' Update mode is decided by the stored ID, not by any button, so the same Submit
            ' button both updates and adds.
            If StrIDToUpdate <> "" Then

                'User clicked update
                Dim StrSQL As String = _
                "UPDATE Movie " & _
                "SET MovID = @MovID, MovTitle = @MovTitle, DirID = @DirID, ProdID = @ProdID, Duration = @Duration, Description = @Description, Category = @Category, ReleaseYear = @ReleaseYear " & _
                "WHERE MovID = @OldMovID"

                ' The SET clause rewrites MovID too, keyed on @OldMovID. Because Load disables the
                ' ID box, @MovID normally equals the loaded value, e.g. editing M0001 gives SET
                ' MovID = 'M0001' WHERE MovID = 'M0001'.
                Dim cmd As New SqlCommand(StrSQL, SqlConnection1)

                SqlDataAdapter1.UpdateCommand = cmd

                ' Values are assigned by position, so Parameters(0) through Parameters(8) match
                ' the order of the Add calls. Inserting or reordering an Add shifts every index
                ' after it.
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@MovID", SqlDbType.VarChar, 5, "MovID"))
                SqlDataAdapter1.UpdateCommand.Parameters(0).Value = TxtMovieID.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@MovTitle", SqlDbType.VarChar, 40, "MovTitle"))
                SqlDataAdapter1.UpdateCommand.Parameters(1).Value = TxtMovieTitle.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@DirID", SqlDbType.VarChar, 5, "DirID"))
                SqlDataAdapter1.UpdateCommand.Parameters(2).Value = TxtDirectorID.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@ProdID", SqlDbType.VarChar, 5, "ProdID"))
                SqlDataAdapter1.UpdateCommand.Parameters(3).Value = TxtProducerID.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@Duration", SqlDbType.Int, 4, "Duration"))
                ' The Int parameter is given the raw text, and conversion to an integer only
                ' happens when the command executes.
                SqlDataAdapter1.UpdateCommand.Parameters(4).Value = TxtDuration.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 255, "Description"))
                SqlDataAdapter1.UpdateCommand.Parameters(5).Value = TxtDescription.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@Category", SqlDbType.VarChar, 20, "Category"))
                SqlDataAdapter1.UpdateCommand.Parameters(6).Value = TxtCategory.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@ReleaseYear", SqlDbType.Int, 4, "ReleaseYear"))
                SqlDataAdapter1.UpdateCommand.Parameters(7).Value = TxtRelYear.Text
                ' No size is given here, so the parameter's length is taken from the assigned
                ' StrIDToUpdate value.
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@OldMovID", SqlDbType.VarChar))
                SqlDataAdapter1.UpdateCommand.Parameters(8).Value = StrIDToUpdate

                Try
                    ' The connection is opened only inside the Try, so both Catch blocks can close
                    ' it before leaving. On success it stays open until the shared cleanup after
                    ' the If.
                    SqlConnection1.Open()
                    SqlDataAdapter1.UpdateCommand.ExecuteNonQuery()

                Catch SqlExcept As SqlException
                    ' Lists the SqlException's source, number, state, severity class, server,
                    ' message, procedure and line, separated by carriage returns, so server-side
                    ' errors can be diagnosed from the dialog.
                    MessageBox.Show("Source: " & SqlExcept.Source & vbCr & _
                                    "Number: " & SqlExcept.Number.ToString & vbCr & _
                                    "State: " & SqlExcept.State.ToString & vbCr & _
                                    "Class: " & SqlExcept.Class.ToString & vbCr & _
                                    "Server: " & SqlExcept.Server & vbCr & _
                                    "Message: " & SqlExcept.Message & vbCr & _
                                    "Procedure: " & SqlExcept.Procedure & vbCr & _
                                    "Line: " & SqlExcept.LineNumber.ToString)

                    'Close the connection and exit
                    SqlConnection1.Close()
                    ' Exit Sub skips the cleanup and Me.Close at the end of the handler, so after
                    ' an error the form stays open with the user's input intact for a retry.
                    SqlDataAdapter1.Dispose()
                    Exit Sub

                Catch SysExcept As Exception
                    ' A duration or year that is not a number fails to convert to its Int
                    ' parameter here.
                    MessageBox.Show(SysExcept.Message)
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub
                End Try

                ' Reaching this point means ExecuteNonQuery did not throw. Control then falls
                ' through to the shared close and dispose below.
                MessageBox.Show("The record has been Updated")

            Else

                'User clicked add
                Dim StrSQL As String = _
                "INSERT INTO Movie" & _
                "(MovID, MovTitle, DirID, ProdID, Duration, Description, Category, ReleaseYear)" & _
                " VALUES (@MovID, @MovTitle, @DirID, @ProdID, @Duration, @Description, @Category, @ReleaseYear); " & _
                "SELECT MovID, MovTitle, DirID, ProdID, Duration, Description, Category, ReleaseYear FROM Movie WHERE (MovID = @MovID)"

                ' Builds the insert command the same way as the update, with the same positional
                ' parameter indexes, minus @OldMovID.
                Dim cmd As New SqlCommand(StrSQL, SqlConnection1)
                SqlDataAdapter1.InsertCommand = cmd
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@MovID", SqlDbType.VarChar, 5, "MovID"))
                SqlDataAdapter1.InsertCommand.Parameters(0).Value = TxtMovieID.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@MovTitle", SqlDbType.VarChar, 40, "MovTitle"))
                SqlDataAdapter1.InsertCommand.Parameters(1).Value = TxtMovieTitle.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@DirID", SqlDbType.VarChar, 5, "DirID"))
                SqlDataAdapter1.InsertCommand.Parameters(2).Value = TxtDirectorID.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@ProdID", SqlDbType.VarChar, 5, "ProdID"))
                SqlDataAdapter1.InsertCommand.Parameters(3).Value = TxtProducerID.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@Duration", SqlDbType.Int, 4, "Duration"))
                SqlDataAdapter1.InsertCommand.Parameters(4).Value = TxtDuration.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 255, "Description"))
                SqlDataAdapter1.InsertCommand.Parameters(5).Value = TxtDescription.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@Category", SqlDbType.VarChar, 20, "Category"))
                SqlDataAdapter1.InsertCommand.Parameters(6).Value = TxtCategory.Text
                If TxtRelYear.Text = "" Then
                    TxtRelYear.Text = "Null"
                End If
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@ReleaseYear", SqlDbType.Int, 4, "ReleaseYear"))
                SqlDataAdapter1.InsertCommand.Parameters(7).Value = TxtRelYear.Text

                Try
                    SqlConnection1.Open()
                    ' Any error raised by the server for this INSERT and its trailing SELECT lands
                    ' in the first Catch, with the same full detail dialog.
                    SqlDataAdapter1.InsertCommand.ExecuteNonQuery()

                Catch SqlExcept As SqlException
                    MessageBox.Show("Source: " & SqlExcept.Source & vbCr & _
                                    "Number: " & SqlExcept.Number.ToString & vbCr & _
                                    "State: " & SqlExcept.State.ToString & vbCr & _
                                    "Class: " & SqlExcept.Class.ToString & vbCr & _
                                    "Server: " & SqlExcept.Server & vbCr & _
                                    "Message: " & SqlExcept.Message & vbCr & _
                                    "Procedure: " & SqlExcept.Procedure & vbCr & _
                                    "Line: " & SqlExcept.LineNumber.ToString)
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub

                Catch SysExcept As Exception
                    MessageBox.Show(SysExcept.Message)
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub

                End Try

                ' Shown only after a successful insert, because both Catch blocks exit the handler
                ' first.
                MessageBox.Show("The record has been added.", "Record added", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If

            ' Shared cleanup for both successful branches: release the connection and adapter,
            ' then close the form.
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()
            Me.Close()

        End If

    End Sub

    ''' <summary>
    ''' Closes without touching the database, so nothing entered is saved.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Runs only when an ID was set. It switches the caption, locks the ID field and loads the
    ''' existing row so the user edits current values.
    ''' </summary>
    Private Sub FrmInsertMovie_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If StrIDToUpdate <> "" Then
            Me.Text = "Update Movie Info"
            ' Locking the ID keeps @MovID in the update equal to the row being edited.
            TxtMovieID.Enabled = False

            Dim StrSQL As String = _
                "SELECT MovID, MovTitle, DirID, ProdID, Duration, Description, Category, ReleaseYear " & _
                "FROM Movie " & _
                "WHERE MovID = @OldMovID"

            Dim cmd As New SqlCommand(StrSQL, SqlConnection1)
            ' The key is passed as a parameter rather than concatenated into the SQL text.
            cmd.Parameters.Add(New SqlParameter("@OldMovID", SqlDbType.VarChar))
            cmd.Parameters(0).Value = StrIDToUpdate
            Dim MyDataSet As New DataSet

            SqlDataAdapter1.SelectCommand = cmd
            SqlDataAdapter1.SelectCommand.CommandText = StrSQL

            Try
                'Fill
                SqlConnection1.Open()
                ' Fill names the table "Result", and every binding path below depends on that
                ' name. Because the connection was already open, Fill leaves it open, which is why
                ' it is closed explicitly afterwards.
                SqlDataAdapter1.Fill(MyDataSet, "Result")

            Catch SqlExcept As SqlException
                MessageBox.Show("Source: " & SqlExcept.Source & vbCr & _
                                "Number: " & SqlExcept.Number.ToString & vbCr & _
                                "State: " & SqlExcept.State.ToString & vbCr & _
                                "Class: " & SqlExcept.Class.ToString & vbCr & _
                                "Server: " & SqlExcept.Server & vbCr & _
                                "Message: " & SqlExcept.Message & vbCr & _
                                "Procedure: " & SqlExcept.Procedure & vbCr & _
                                "Line: " & SqlExcept.LineNumber.ToString)

                SqlConnection1.Close()
                SqlDataAdapter1.Dispose()
                Exit Sub
            End Try

            ' Each binding shows the current row of Result, which is its first row. A numeric
            ' column such as Duration is formatted as text for the box.
            TxtMovieID.DataBindings.Add(New Binding("Text", MyDataSet, "Result.MovID"))
            TxtMovieTitle.DataBindings.Add(New Binding("Text", MyDataSet, "Result.MovTitle"))
            TxtDirectorID.DataBindings.Add(New Binding("Text", MyDataSet, "Result.DirID"))
            TxtProducerID.DataBindings.Add(New Binding("Text", MyDataSet, "Result.ProdID"))
            TxtDuration.DataBindings.Add(New Binding("Text", MyDataSet, "Result.Duration"))
            TxtDescription.DataBindings.Add(New Binding("Text", MyDataSet, "Result.Description"))
            TxtCategory.DataBindings.Add(New Binding("Text", MyDataSet, "Result.Category"))
            TxtRelYear.DataBindings.Add(New Binding("Text", MyDataSet, "Result.ReleaseYear"))

            ' Runs only after a successful fill. The error path above closes and exits before the
            ' bindings are added, leaving the boxes empty.
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()

        End If

    End Sub

    Private Sub LblMovieID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblMovieID.Click

    End Sub

#End Region

End Class
