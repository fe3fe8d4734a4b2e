Option Strict On
Imports System.Data.SqlClient

''' <summary>
''' One form serves both adding and updating an actor. Calling SetUpdateID with a non-empty ID
''' before the form is shown switches it to update mode.
''' </summary>
Public Class FrmInsertActor

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private SqlDataAdapter1 As New System.Data.SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Built from StrConnectionString when the form is constructed, so each form instance has its
    ''' own connection.
    ''' </summary>
    Private SqlConnection1 As New _
        System.Data.SqlClient.SqlConnection(StrConnectionString)
    ''' <summary>
    ''' Nothing and "" both mean add mode, because VB string comparison treats Nothing as equal to
    ''' "".
    ''' </summary>
    Private StrIDToUpdate As String

    ''' <summary>
    ''' Load reads this value only once, before the form first appears, so call this before Show or
    ''' ShowDialog.
    ''' </summary>
    Public Sub SetUpdateID(ByVal StrUpID As String)

        'Set the value of a instance variable equal to the value of the
        'parameter StrUpID that was passed in from the code which called 
        'out this function.
        StrIDToUpdate = StrUpID
    End Sub

    Private Sub FrmInsertActor_Load(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles MyBase.Load
        ' The custom format shows the date alone, for example 03/07/1975. Both the INSERT and the
        ' UPDATE send the date of the picker's Value as the DOB value.
        DtpDOB.Format = DateTimePickerFormat.Custom
        DtpDOB.CustomFormat = "MM/dd/yyyy"

        'Populate form fields if we are updating this record.

        If StrIDToUpdate <> "" Then
            Me.Text = "Update Actor Info"
            ' The ID box is locked while updating. The row is located through @OldActorID, which
            ' comes from StrIDToUpdate and not from this box.
            TxtActorID.Enabled = False
            'Create a SELECT command to grab this Actor's information
            Dim StrSQL As String
            StrSQL = "SELECT ActorID, " + _
                     "FirstName, " + _
                     "LastName, " + _
                     "DOB, " + _
                     "Background " + _
                     "FROM Actor " + _
                     "WHERE ActorID = @UpdateID"
            'Create a command object that will locate the record and a dummy
            'data set to dump the resulting record into.
            Dim SqlCmd As New SqlCommand(StrSQL, SqlConnection1)
            SqlCmd.Parameters.Add(New SqlParameter("@UpdateID", SqlDbType.VarChar))
            SqlCmd.Parameters(0).Value = StrIDToUpdate
            ' This DataSet is local, but the bindings below keep a reference to it after Load
            ' returns.
            Dim ResultSet As New DataSet

            'Set the value of the SelectCommand property on the data adapter to 
            'this command.
            SqlDataAdapter1.SelectCommand = SqlCmd

            'This step may not have been necessary, but I was having problems
            'so there you go.  One more copy of the search command in the
            'data adapter for good measure.
            SqlDataAdapter1.SelectCommand.CommandText = StrSQL

            ' Using a try...catch block in case something fails.
            Try

                'We open the connection
                SqlConnection1.Open()

                'NOTE: A table named Result will be created in the result set if our 
                'search is successful.  It will have a row for each actor that matched
                'our search criteria, and each row will have the following columns:
                '   .ActorID
                '   .FirstName
                '   .LastName
                '   .DOB
                '   .Background
                SqlDataAdapter1.Fill(ResultSet, "Result")


            Catch SqlExcept As SqlException

                ' Show the details if any problems occur 
                ' while connecting to or accessing the database.
                MessageBox.Show("Source: " + SqlExcept.Source + vbCr + _
                    "Number: " + SqlExcept.Number.ToString + vbCr + _
                    "State: " + SqlExcept.State.ToString + vbCr + _
                    "Class: " + SqlExcept.Class.ToString + vbCr + _
                    "Server: " + SqlExcept.Server + vbCr + _
                    "Message: " + SqlExcept.Message + vbCr + _
                    "Procedure: " + SqlExcept.Procedure + vbCr + _
                    "Line: " + SqlExcept.LineNumber.ToString)
                ' Close the connection.
                SqlConnection1.Close()

                ' release any resources held by the SqlDataAdapter.
                SqlDataAdapter1.Dispose()

                ' Get out of here.
                Exit Sub

            End Try

            'These lines will associate a database field with the appropriate
            'form field and populate it with the appropriate value from
            'the database.
            TxtActorID.DataBindings.Add(New Binding("Text", ResultSet, "Result.ActorID"))
            TxtFName.DataBindings.Add(New Binding("Text", ResultSet, "Result.FirstName"))
            TxtLName.DataBindings.Add(New Binding("Text", ResultSet, "Result.LastName"))
            ' DOB is bound to the picker's Value; Submit reads back the date of that Value.
            DtpDOB.DataBindings.Add(New Binding("Value", ResultSet, "Result.DOB"))
            TxtBackground.DataBindings.Add(New Binding("Text", ResultSet, "Result.Background"))

            ' Close the connection.
            SqlConnection1.Close()
            ' release any resources held by the SqlDataAdapter.
            SqlDataAdapter1.Dispose()

        End If

    End Sub
    ''' <summary>
    ''' Fields are checked in order: ID, first name, last name. The first blank one gets focus and
    ''' nothing is sent. Trim is used only for the check, so the untrimmed text is what gets stored.
    ''' DOB and Background are never checked, and an empty Background is sent as an empty string.
    ''' </summary>
    Private Sub CmdSubmit_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles CmdSubmit.Click

        'Form Validation
        'Force the entry of the ID for the actor.
        If TxtActorID.Text.Trim = "" Then
            MessageBox.Show("Please enter the actor ID.")
            TxtActorID.Focus()
            Exit Sub
        End If

        If TxtFName.Text.Trim = "" Then
            MessageBox.Show("Please enter the first name.")
            TxtFName.Focus()
            Exit Sub
        End If

        If TxtLName.Text.Trim = "" Then
            MessageBox.Show("Please enter the last name.")
            TxtLName.Focus()
            Exit Sub
        End If

        ' If this execution of the module is for the purposes of adding a record.
        If StrIDToUpdate = "" Then

            ' Create an SQL INSERT command.
            Dim StrSQL As String
            ' ExecuteNonQuery below discards the rows returned by the trailing SELECT, so only the
            ' INSERT has any effect.
            StrSQL = "INSERT INTO Actor" + _
                     "(ActorID, FirstName, LastName, DOB, Background) " + _
                     "VALUES (@ActorID, @FirstName, @LastName, @DOB, @Background); " + _
            "SELECT ActorID, FirstName, LastName, DOB, Background " + _
                     "FROM Actor WHERE (ActorID = @ActorID)"

            ' Create database connection objects.
            Dim SqlCmd As New SqlCommand(StrSQL, SqlConnection1)
            ' The command is stored on the adapter but run directly, not through the adapter's
            ' Update. The numeric Parameters indexes below depend on the order of the Add calls.
            SqlDataAdapter1.InsertCommand = SqlCmd

            'Add parameters to the SqlDataAdapter1.InsertCommand() method
            SqlDataAdapter1.InsertCommand.Connection = SqlConnection1

            'Insert command for Actor table with parameters
            SqlDataAdapter1.InsertCommand.Parameters.Add( _
                                 New SqlParameter("@ActorID", _
                                                   SqlDbType.VarChar, _
                                                   5, _
                                                   "ActorID"))
            'Associate this parameter with the value entered by the user,
            SqlDataAdapter1.InsertCommand.Parameters(0).Value = TxtActorID.Text

            SqlDataAdapter1.InsertCommand.Parameters.Add( _
                                 New SqlParameter("@FirstName", _
                                                   SqlDbType.VarChar, _
                                                   50, _
                                                   "FirstName"))
            'Associate this parameter with the value entered by the user,
            SqlDataAdapter1.InsertCommand.Parameters(1).Value = TxtFName.Text

            SqlDataAdapter1.InsertCommand.Parameters.Add( _
                                 New SqlParameter("@LastName", _
                                                   SqlDbType.VarChar, _
                                                   50, _
                                                   "LastName"))
            'Associate this parameter with the value entered by the user,
            SqlDataAdapter1.InsertCommand.Parameters(2).Value = TxtLName.Text
            ' The DateTime parameter receives the picker's date, not its text, which the machine's
            ' date order would read differently.
            SqlDataAdapter1.InsertCommand.Parameters.Add( _
                                 New SqlParameter("@DOB", _
                                                   SqlDbType.DateTime, _
                                                   8, _
                                                   "DOB"))
            'Associate this parameter with the value entered by the user,
            SqlDataAdapter1.InsertCommand.Parameters(3).Value = DtpDOB.Value.Date

            SqlDataAdapter1.InsertCommand.Parameters.Add( _
                                 New SqlParameter("@Background", _
                                                   SqlDbType.VarChar, _
                                                   255, _
                                                   "Background"))
            'Associate this parameter with the value entered by the user,
            SqlDataAdapter1.InsertCommand.Parameters(4).Value = TxtBackground.Text

            ' Using a try...catch block in case something fails.
            Try

                ' Open the connection.

                SqlConnection1.Open()

                ' Any SqlException from this call goes to the catch below. The catch shows the
                ' error, closes and disposes, and leaves the form open so the user can correct the
                ' input.
                SqlDataAdapter1.InsertCommand.ExecuteNonQuery()

            Catch SqlExcept As SqlException

                ' Show the details if an error gets to here.
                MessageBox.Show("Source: " + SqlExcept.Source + vbCr + _
                    "Number: " + SqlExcept.Number.ToString + vbCr + _
                    "State: " + SqlExcept.State.ToString + vbCr + _
                    "Class: " + SqlExcept.Class.ToString + vbCr + _
                    "Server: " + SqlExcept.Server + vbCr + _
                    "Message: " + SqlExcept.Message + vbCr + _
                    "Procedure: " + SqlExcept.Procedure + vbCr + _
                    "Line: " + SqlExcept.LineNumber.ToString)
                ' Close the connection.
                SqlConnection1.Close()

                ' release any resources held by the SqlDataAdapter.
                SqlDataAdapter1.Dispose()

                ' Get out of here.
                Exit Sub

            End Try
            ' Tell the user they have registered a record.
            MessageBox.Show("The record has been added.", _
                            "Record added", _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        Else ' Else if module is being used to update an existing record.

            ' Create the SQL UPDATE statement.
            Dim str_SQL As String
            ' ActorID is also in the SET list, so the key is rewritten from the text box. If no
            ' row matches @OldActorID, zero rows change, no exception is raised, and the success
            ' message still appears.
            str_SQL = "UPDATE Actor SET ActorID = @ActorID, " + _
                      "FirstName = @FirstName, " + _
                      "LastName = @LastName, " + _
                      "DOB = @DOB, " + _
                      "Background = @Background " + _
                      "WHERE ActorID = @OldActorID"
            ' Create connection objects.
            Dim SqlCmd As New SqlCommand(str_SQL, SqlConnection1)

            ' As with the INSERT, this command is executed directly, and parameters are reached by
            ' position, 0 through 5, in the order they are added.
            SqlDataAdapter1.UpdateCommand = SqlCmd

            ' Add the parameters to the SqlDataAdapter1.UpdateCommand() method

            SqlDataAdapter1.UpdateCommand.Parameters.Add( _
            New SqlClient.SqlParameter("@ActorID", _
            SqlDbType.Char, _
            5, _
            "ActorID"))
            SqlDataAdapter1.UpdateCommand.Parameters(0).Value = TxtActorID.Text

            SqlDataAdapter1.UpdateCommand.Parameters.Add( _
        New SqlClient.SqlParameter("@FirstName", _
        SqlDbType.VarChar, _
        50, _
        "FirstName"))
            SqlDataAdapter1.UpdateCommand.Parameters(1).Value = TxtFName.Text

            SqlDataAdapter1.UpdateCommand.Parameters.Add( _
            New SqlClient.SqlParameter("@LastName", _
            SqlDbType.VarChar, _
            50, _
            "LastName"))

            SqlDataAdapter1.UpdateCommand.Parameters(2).Value = TxtLName.Text

            SqlDataAdapter1.UpdateCommand.Parameters.Add( _
            New SqlClient.SqlParameter("@DOB", _
            SqlDbType.DateTime, _
            8, _
            "DOB"))

            SqlDataAdapter1.UpdateCommand.Parameters(3).Value = DtpDOB.Value.Date

            SqlDataAdapter1.UpdateCommand.Parameters.Add( _
            New SqlClient.SqlParameter("@Background", _
            SqlDbType.VarChar, _
            255, _
            "Background"))

            SqlDataAdapter1.UpdateCommand.Parameters(4).Value = TxtBackground.Text

            ' This parameter carries the ID passed to SetUpdateID, so the WHERE clause targets the
            ' row that was loaded even if the ActorID text differs.
            SqlDataAdapter1.UpdateCommand.Parameters.Add( _
            New SqlClient.SqlParameter("@OldActorID", _
            SqlDbType.VarChar))

            SqlDataAdapter1.UpdateCommand.Parameters(5).Value = StrIDToUpdate

            ' Using a try...catch block in case something fails.
            Try

                ' Open the connection.
                SqlConnection1.Open()

                ' Execute the UPDATE command. 
                SqlDataAdapter1.UpdateCommand.ExecuteNonQuery()

            Catch SqlExcept As SqlException

                ' Get out of here if issues are encountered.
                MessageBox.Show("Source: " + SqlExcept.Source + vbCr + _
                    "Number: " + SqlExcept.Number.ToString + vbCr + _
                    "State: " + SqlExcept.State.ToString + vbCr + _
                    "Class: " + SqlExcept.Class.ToString + vbCr + _
                    "Server: " + SqlExcept.Server + vbCr + _
                    "Message: " + SqlExcept.Message + vbCr + _
                    "Procedure: " + SqlExcept.Procedure + vbCr + _
                    "Line: " + SqlExcept.LineNumber.ToString)
                ' Close the connection.
                SqlConnection1.Close()

                ' release any resources held by the SqlDataAdapter.
                SqlDataAdapter1.Dispose()

                ' Get out of here.
                Exit Sub


            End Try

            ' Let the user know the update was made.
            MessageBox.Show("The record has been updated.")

        End If

        ' Regardless of whether adding or updating, close the connection. 
        SqlConnection1.Close()

        ' release any resources held by the sqldataadapter1.                
        SqlDataAdapter1.Dispose()

        ' get out of here.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Nothing is written until Submit runs, so closing here leaves the database untouched.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles CmdCancel.Click

        ' User doesn't need to do anything to cancel the addition.

        Me.Close()

    End Sub

    Private Sub LblDOB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LblDOB.Click

    End Sub
End Class
