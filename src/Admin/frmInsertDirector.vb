' Adds a row to the Director table or, when given an existing ID before it loads, edits that row
' instead. SetUpdateID has to run before the form is shown, because Load reads the stored ID to
' choose update mode, fill the boxes from the database through data bindings and lock the ID box.
' Submit checks the three required boxes, then builds a parameterized UPDATE or INSERT on the
' shared connection and adapter and runs it. It shows any SqlException in detail and closes the
' form only after a successful write.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Data.OleDb

Public Class FrmInsertDirector
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Holds the key of the row being edited. An unset field is Nothing, and VB treats Nothing
    ''' &lt;&gt; "" as False, so both Nothing and an empty string mean insert mode.
    ''' </summary>
    Dim StrIDToUpdate As String

    ''' <summary>
    ''' Shared by Load and Submit. Each handler opens it just before its command and closes it again
    ''' afterward.
    ''' </summary>
    Dim SqlConnection1 As New SqlConnection(AdminModule.StrConnectionString)
    Dim SqlDataAdapter1 As New SqlDataAdapter

    ''' <summary>
    ''' Must be called before Show. Load runs once, when the form first appears, and that is the
    ''' only point where the mode, the title and the ID lock are decided.
    ''' </summary>
    Public Sub SetUpdateID(ByVal StrUpID As String)
        StrIDToUpdate = StrUpID
    End Sub


    Private Sub CmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSubmit.Click
        ' The checks run in order, and the first empty box gets the message and the focus. The
        ' database is touched only when ID, first name and last name are all non-blank after
        ' trimming. DOB and Background are never required.
        If TxtDirectorID.Text.Trim = "" Then
            MessageBox.Show("Please enter director ID.")
            TxtDirectorID.Focus()
        ElseIf TxtFName.Text.Trim = "" Then
            MessageBox.Show("Please enter first name.")
            TxtFName.Focus()
        ElseIf TxtLName.Text.Trim = "" Then
            MessageBox.Show("Please enter last name.")
            TxtLName.Focus()
        Else
            If StrIDToUpdate <> "" Then
                ' The new DirID comes from the text box, but the row is found by @OldDirID, the
                ' key passed to SetUpdateID. The edit still hits the original row even if the ID
                ' text differs from it.
                Dim StrSQL1 As String = "UPDATE Director SET DirID = @DirID, " & _
                    "FirstName = @FirstName, LastName = @LastName, " & _
                    "DOB = @DOB, Background = @Background " & _
                    "WHERE DirID = @OldDirID"
                Dim SqlCommand1 As New SqlCommand(StrSQL1, SqlConnection1)
                SqlDataAdapter1.UpdateCommand = SqlCommand1
                ' The values below are set by index. Parameters must therefore be added in this
                ' exact order, so that 0 to 4 line up with DirID, FirstName, LastName, DOB and
                ' Background.
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@DirID", SqlDbType.Char, 5, "DirID"))
                SqlDataAdapter1.UpdateCommand.Parameters(0).Value = TxtDirectorID.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New _
                   SqlParameter("@FirstName", SqlDbType.VarChar, 50, "FirstName"))
                SqlDataAdapter1.UpdateCommand.Parameters(1).Value = TxtFName.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New _
                   SqlParameter("@LastName", SqlDbType.VarChar, 50, "LastName"))
                SqlDataAdapter1.UpdateCommand.Parameters(2).Value = TxtLName.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New _
                   SqlParameter("@DOB", SqlDbType.DateTime, 8, "DOB"))
                ' Sends the picker's date, not its text, which the machine's date order would
                ' read differently.
                SqlDataAdapter1.UpdateCommand.Parameters(3).Value = DtpDOB.Value.Date
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New _
                   SqlParameter("@Background", SqlDbType.VarChar, 255, "Background"))
                SqlDataAdapter1.UpdateCommand.Parameters(4).Value = TxtBackground.Text
                ' AddWithValue infers the parameter type from the .NET String. This old key is not
                ' given an explicit size like the others.
                SqlDataAdapter1.UpdateCommand.Parameters.AddWithValue("@OldDirID", StrIDToUpdate)
                Try
                    SqlConnection1.Open()
                    SqlDataAdapter1.UpdateCommand.ExecuteNonQuery()
                Catch SQLexc1 As SqlException
                    ' The message lists every diagnostic field of the exception. The connection is
                    ' then closed and the handler exits without closing the form, so the user can
                    ' correct the input and submit again.
                    MessageBox.Show("Source: " & SQLexc1.Source & Chr(13) & "Number: " & SQLexc1.Number.ToString & Chr(13) & "State: " & SQLexc1.State.ToString & Chr(13) & "Class: " & SQLexc1.Class.ToString & Chr(13) & "Server: " & SQLexc1.Server & Chr(13) & "Message: " & SQLexc1.Message & Chr(13) & "Procedure: " & SQLexc1.Procedure & Chr(13) & "Line: " & SQLexc1.LineNumber.ToString)
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub
                End Try
                MessageBox.Show("The record has been Updated")

            Else
                ' The trailing SELECT reuses @DirID to read back the inserted row. ExecuteNonQuery
                ' only returns the affected-row count, so any rows it selects are not read here.
                Dim StrSql1 As String = "INSERT INTO Director" & _
                    "(DirID, FirstName, LastName, DOB, Background) " & _
                    "VALUES (@DirID, @FirstName, @LastName, @DOB, @Background); " & _
                    "SELECT DirID, FirstName, LastName, DOB, Background " & _
                    "FROM Director WHERE (DirID = @DirID)"
                Dim SqlCommand1 As New SqlCommand(StrSql1, SqlConnection1)
                SqlDataAdapter1.InsertCommand = SqlCommand1
                SqlDataAdapter1.InsertCommand.Connection = SqlConnection1
                SqlDataAdapter1.InsertCommand.Parameters.Add(New _
                   SqlParameter("@DirID", SqlDbType.VarChar, 5, "DirID"))
                SqlDataAdapter1.InsertCommand.Parameters(0).Value = TxtDirectorID.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New _
                   SqlParameter("@FirstName", SqlDbType.VarChar, 50, "FirstName"))
                SqlDataAdapter1.InsertCommand.Parameters(1).Value = TxtFName.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New _
                   SqlParameter("@LastName", SqlDbType.VarChar, 50, "LastName"))
                SqlDataAdapter1.InsertCommand.Parameters(2).Value = TxtLName.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New _
                   SqlParameter("@DOB", SqlDbType.DateTime, 8, "DOB"))
                ' Sends only the date part of the picker value, so the stored DOB has a midnight
                ' time.
                SqlDataAdapter1.InsertCommand.Parameters(3).Value = DtpDOB.Value.Date
                SqlDataAdapter1.InsertCommand.Parameters.Add(New _
                   SqlParameter("@Background", SqlDbType.VarChar, 255, "Background"))
                SqlDataAdapter1.InsertCommand.Parameters(4).Value = TxtBackground.Text
                Try
                    SqlConnection1.Open()
                    SqlDataAdapter1.InsertCommand.ExecuteNonQuery()
                Catch SQLexc1 As SqlException
                    MessageBox.Show("Source: " & SQLexc1.Source & Chr(13) & _
                        "Number: " & SQLexc1.Number.ToString & Chr(13) & _
                        "State: " & SQLexc1.State.ToString & Chr(13) & _
                        "Class: " & SQLexc1.Class.ToString & Chr(13) & _
                        "Server: " & SQLexc1.Server & Chr(13) & _
                        "Message: " & SQLexc1.Message & Chr(13) & _
                        "Procedure: " & SQLexc1.Procedure & Chr(13) & _
                        "Line: " & SQLexc1.LineNumber.ToString)
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub
                End Try
                MessageBox.Show("The record has been added.", "Record added", _
                    MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If
            ' Reached only when the UPDATE or INSERT ran without a SqlException, so the form
            ' closes only after a successful write.
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()
            Me.Close()
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' Closes without touching the database, and any typed changes are discarded.
        Me.Close()
    End Sub

    Private Sub FrmInsertDirector_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A fixed month/day/year display format, so the picker shows the same layout whatever the
        ' machine's culture.
        DtpDOB.Format = DateTimePickerFormat.Custom
        DtpDOB.CustomFormat = "MM/dd/yyyy"

        If StrIDToUpdate <> "" Then
            Me.Text = "Update Director Info"
            ' In update mode the key box is disabled. Its bound value then stays equal to
            ' StrIDToUpdate, so the UPDATE normally rewrites DirID with its own value.
            TxtDirectorID.Enabled = False
            Dim StrSQL1 As String = "SELECT DirID, FirstName, LastName, DOB, " & _
                "Background FROM Director " & _
                "WHERE DirID = @DirID"
            Dim SqlCommand1 As New SqlCommand(StrSQL1, SqlConnection1)
            SqlCommand1.Parameters.AddWithValue("@DirID", StrIDToUpdate)
            Dim DataSet1 As New DataSet
            SqlDataAdapter1.SelectCommand = SqlCommand1
            SqlDataAdapter1.SelectCommand.CommandText = StrSQL1
            Try
                SqlConnection1.Open()
                ' Loads the matching row into a table named "Result". The bindings below address
                ' its columns as "Result.<column>", so this table name and those paths must stay
                ' in step.
                SqlDataAdapter1.Fill(DataSet1, "Result")
            Catch SQLexc1 As SqlException
                MessageBox.Show("Source: " & SQLexc1.Source & Chr(13) & _
                    "Number: " & SQLexc1.Number.ToString & Chr(13) & _
                    "State: " & SQLexc1.State.ToString & Chr(13) & _
                    "Class: " & SQLexc1.Class.ToString & Chr(13) & _
                    "Server: " & SQLexc1.Server & Chr(13) & _
                    "Message: " & SQLexc1.Message & Chr(13) & _
                    "Procedure: " & SQLexc1.Procedure & Chr(13) & _
                    "Line: " & SQLexc1.LineNumber.ToString)
                SqlConnection1.Close()
                SqlDataAdapter1.Dispose()
                Exit Sub
            End Try
            ' Each binding copies a column of the current row into a control. This is how Submit
            ' later reads the loaded values back from the same boxes in update mode.
            TxtDirectorID.DataBindings.Add(New Binding("Text", DataSet1, _
                "Result.DirID"))
            TxtFName.DataBindings.Add(New Binding("Text", DataSet1, _
                "Result.FirstName"))
            TxtLName.DataBindings.Add(New Binding("Text", DataSet1, _
                "Result.LastName"))
            DtpDOB.DataBindings.Add(New Binding("Value", DataSet1, _
                "Result.DOB"))
            TxtBackground.DataBindings.Add(New Binding("Text", DataSet1, _
                "Result.Background"))
            ' Fill was given a connection that was already open, and it leaves a connection in the
            ' state it found it. That is why an explicit close is needed here.
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()
        End If
    End Sub
End Class
