' Collects a customer's details and either inserts a new Customer row or updates an existing one,
' depending on whether an ID was passed to SetUpdateID before the form loaded. With an ID, Load
' selects that row into a local DataSet and binds the controls to it, so the fields open filled.
' On submit, the entries are checked in a fixed order, and then a parameterized UPDATE or INSERT
' runs over the form's single connection. A SqlException shows its details and leaves the form
' open, while success closes the form.
Imports System.Data.SqlClient

Public Class FrmInsertCustomer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An unset (Nothing) or empty value means insert mode, because VB treats Nothing as equal to
    ''' "" in string comparison. Any other value selects update mode in both Load and the submit
    ''' handler.
    ''' </summary>
    Dim StrIDToUpdate As String
    ''' <summary>
    ''' One connection is shared by Load and the submit handler, and it is opened and closed around
    ''' each database call.
    ''' </summary>
    Dim SqlConnection1 As New SqlConnection(StrConnectionString)
    ''' <summary>
    ''' The adapter carries the select, update or insert command in turn. Each command is run
    ''' directly, not through the adapter's Update or Fill of a bound table.
    ''' </summary>
    Dim SqlDataAdapter1 As New SqlDataAdapter

    ''' <summary>
    ''' This must be called before the form is shown, because Load reads the ID only once to decide
    ''' whether to fetch the row.
    ''' </summary>
    Public Sub SetUpdateID(ByVal StrUpID As String)
        StrIDToUpdate = StrUpID

    End Sub

    Private Sub CmdSubmitReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSubmitReg.Click
        'if the add button clicked
        If TxtFName.Text.Trim = "" Then
            MessageBox.Show("Please enter the first name.")
            TxtFName.Focus()
        ElseIf TxtLName.Text.Trim = "" Then
            MessageBox.Show("Please enter the last name.")
            TxtLName.Focus()
        ElseIf TxtAddress.Text.Trim = "" Then
            MessageBox.Show("Please enter the address.")
            TxtAddress.Focus()
        ElseIf TxtCCNumber.Text.Trim = "" Then
            MessageBox.Show("Please enter the credit card number.", "Message Box", MessageBoxButtons.OK)
            TxtCCNumber.Focus()
        ElseIf TxtCCNumber.Text.Trim.Length <> 16 Then
            MessageBox.Show("Invalid credit card number. Please re-enter the credit card number.", "Message Box", MessageBoxButtons.OK)
            TxtCCNumber.Focus()
        ElseIf DtpCCValidUpto.Value.Date < Today Then
            MessageBox.Show("Invalid date")
            DtpCCValidUpto.Focus()

        Else
            If StrIDToUpdate <> "" Then

                'UPDATE record in database
                Dim Strsqlcmd As String

                ' The WHERE clause limits the change to the row whose CustID matches the stored
                ' ID.
                Strsqlcmd = "UPDATE Customer SET FirstName = @FirstName, LastName = @LastName, Address = @Address, City = @City, State = @State, Zip = @Zip, Phone = @Phone, EMail = @EMail, DOB = @DOB, CreditCardNum = @CreditCardNum, CreditCardValidUpto = @CreditCardValidUpto WHERE CustID = @CustID"


                Dim SqlUpCommand1 As SqlCommand
                SqlUpCommand1 = New SqlCommand(Strsqlcmd, SqlConnection1)
                SqlDataAdapter1.UpdateCommand = SqlUpCommand1

                '  Customer info
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50, "FirstName"))
                ' Parameters are addressed by position, so indexes 0 to 10 must follow the Add
                ' order. Inserting a parameter in the middle would shift every later index and put
                ' values in the wrong columns.
                SqlDataAdapter1.UpdateCommand.Parameters(0).Value = TxtFName.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50, "LastName"))
                SqlDataAdapter1.UpdateCommand.Parameters(1).Value = TxtLName.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@Address", SqlDbType.VarChar, 25, "Address"))
                SqlDataAdapter1.UpdateCommand.Parameters(2).Value = TxtAddress.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 25, "City"))
                SqlDataAdapter1.UpdateCommand.Parameters(3).Value = TxtCity.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 15, "State"))
                SqlDataAdapter1.UpdateCommand.Parameters(4).Value = TxtState.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@Zip", SqlDbType.VarChar, 7, "Zip"))
                SqlDataAdapter1.UpdateCommand.Parameters(5).Value = TxtZip.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@Phone", SqlDbType.VarChar, 10, "Phone"))
                SqlDataAdapter1.UpdateCommand.Parameters(6).Value = TxtPhone.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@EMail", SqlDbType.VarChar, 50, "EMail"))
                SqlDataAdapter1.UpdateCommand.Parameters(7).Value = TxtEmail.Text
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@DOB", SqlDbType.DateTime, 8, "DOB"))
                ' Date drops the time of day, so only the calendar date of the picker is saved.
                SqlDataAdapter1.UpdateCommand.Parameters(8).Value = DtpDOB.Value.Date
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@CreditCardNum", SqlDbType.VarChar, 16, "CreditCardNum"))
                ' The trimmed number is saved, which is the same value whose length was checked
                ' above.
                SqlDataAdapter1.UpdateCommand.Parameters(9).Value = TxtCCNumber.Text.Trim
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@CreditCardValidUpto", SqlDbType.DateTime, 8, "CreditCardValidUpto"))
                SqlDataAdapter1.UpdateCommand.Parameters(10).Value = DtpCCValidUpto.Value.Date
                ' CustID is added last with AddWithValue, so its SQL type is inferred from the
                ' String value rather than declared like the others.
                SqlDataAdapter1.UpdateCommand.Parameters.AddWithValue("@CustID", StrIDToUpdate)

                Try
                    SqlConnection1.Open()
                    ' The row count returned is not examined, so the success message below appears
                    ' even if no row matched the ID.
                    SqlDataAdapter1.UpdateCommand.ExecuteNonQuery()

                Catch sqlError As SqlException
                    ' Chr(13) puts each detail of the error on its own line. Only SqlException is
                    ' caught here, and any other exception leaves this handler uncaught.
                    MessageBox.Show( _
                    "Source: " & sqlError.Source & Chr(13) & _
                    "Number: " & sqlError.Number.ToString & Chr(13) & _
                    "State: " & sqlError.State.ToString & Chr(13) & _
                    "Class: " & sqlError.Class.ToString & Chr(13) & _
                    "Server: " & sqlError.Server & Chr(13) & _
                    "Message: " & sqlError.Message & Chr(13) & _
                    "Procedure: " & sqlError.Procedure & Chr(13) & _
                    "Line: " & sqlError.LineNumber.ToString)
                    ' On failure the handler exits before Me.Close, so the form stays open and the
                    ' user can correct the entries and submit again.
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub
                End Try

                ' This is reached only when the update raised no SqlException.
                MessageBox.Show("The record has been Updated")

            Else
                Dim Strsqlcmd As String

                ' CustID is not in the column list, so this command has exactly eleven parameters,
                ' at positions 0 to 10.
                Strsqlcmd = "INSERT INTO Customer(FirstName, LastName, Address, City, State, Zip, Phone, EMail, DOB, CreditCardNum, CreditCardValidUpto) VALUES (@FirstName, @LastName, @Address, @City, @State, @Zip, @Phone, @EMail, @DOB, @CreditCardNum, @CreditCardValidUpto)"


                Dim SqlInCommand1 As SqlCommand
                SqlInCommand1 = New SqlCommand(Strsqlcmd, SqlConnection1)
                SqlDataAdapter1.InsertCommand = SqlInCommand1

                '   Customer info
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@FirstName", SqlDbType.VarChar, 50, "FirstName"))
                ' The values come from the same controls as the update, in the same order, so the
                ' positional indexes match those of the update branch.
                SqlDataAdapter1.InsertCommand.Parameters(0).Value = TxtFName.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@LastName", SqlDbType.VarChar, 50, "LastName"))
                SqlDataAdapter1.InsertCommand.Parameters(1).Value = TxtLName.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@Address", SqlDbType.VarChar, 25, "Address"))
                SqlDataAdapter1.InsertCommand.Parameters(2).Value = TxtAddress.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@City", SqlDbType.VarChar, 25, "City"))
                SqlDataAdapter1.InsertCommand.Parameters(3).Value = TxtCity.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@State", SqlDbType.VarChar, 15, "State"))
                SqlDataAdapter1.InsertCommand.Parameters(4).Value = TxtState.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@Zip", SqlDbType.VarChar, 7, "Zip"))
                SqlDataAdapter1.InsertCommand.Parameters(5).Value = TxtZip.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@Phone", SqlDbType.VarChar, 10, "Phone"))
                SqlDataAdapter1.InsertCommand.Parameters(6).Value = TxtPhone.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@EMail", SqlDbType.VarChar, 50, "EMail"))
                SqlDataAdapter1.InsertCommand.Parameters(7).Value = TxtEmail.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@DOB", SqlDbType.DateTime, 8, "DOB"))
                SqlDataAdapter1.InsertCommand.Parameters(8).Value = DtpDOB.Value.Date
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@CreditCardNum", SqlDbType.VarChar, 16, "CreditCardNum"))
                SqlDataAdapter1.InsertCommand.Parameters(9).Value = TxtCCNumber.Text.Trim
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@CreditCardValidUpto", SqlDbType.DateTime, 8, "CreditCardValidUpto"))
                SqlDataAdapter1.InsertCommand.Parameters(10).Value = DtpCCValidUpto.Value.Date

                Try
                    SqlConnection1.Open()
                    ' If this fails, the catch block below shows the error, closes the connection
                    ' and returns with the form still open.
                    SqlDataAdapter1.InsertCommand.ExecuteNonQuery()

                Catch sqlError As SqlException
                    MessageBox.Show( _
                    "Source: " & sqlError.Source & Chr(13) & _
                    "Number: " & sqlError.Number.ToString & Chr(13) & _
                    "State: " & sqlError.State.ToString & Chr(13) & _
                    "Class: " & sqlError.Class.ToString & Chr(13) & _
                    "Server: " & sqlError.Server & Chr(13) & _
                    "Message: " & sqlError.Message & Chr(13) & _
                    "Procedure: " & sqlError.Procedure & Chr(13) & _
                    "Line: " & sqlError.LineNumber.ToString)
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub
                End Try

                ' This is reached only when the insert raised no SqlException.
                MessageBox.Show("The record has been added", "Record added", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' This cleanup is shared by both branches after a successful write, and then the form
            ' closes.
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()
            Me.Close()

        End If

    End Sub


    ''' <summary>
    ''' The form closes without running any database command, so nothing entered is saved.
    ''' </summary>
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()

    End Sub


    Private Sub FrmInsertCustomer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The custom format shows only the date, e.g. "03/15/1990". The date of each picker's
        ' Value is what is compared and saved.
        DtpDOB.Format = DateTimePickerFormat.Custom
        DtpDOB.CustomFormat = "MM/dd/yyyy"
        DtpCCValidUpto.Format = DateTimePickerFormat.Custom
        DtpCCValidUpto.CustomFormat = "MM/dd/yyyy"

        ' This is the same ID test that the submit handler uses, so the title and the loaded
        ' values match the branch a later submit will take.
        If StrIDToUpdate <> "" Then
            Me.Text = "Update Customer Info"

            Dim Strsqlcmd As String

            Strsqlcmd = "SELECT FirstName, LastName, Address, City, State, Zip, Phone, EMail, DOB, CreditCardNum, CreditCardValidUpto FROM Customer WHERE CustID = @CustID"

            Dim SqlSelectCommand1 As SqlCommand
            SqlSelectCommand1 = New SqlCommand(Strsqlcmd, SqlConnection1)
            ' The ID is sent as a parameter rather than joined into the SQL text.
            SqlSelectCommand1.Parameters.AddWithValue("@CustID", StrIDToUpdate)
            Dim localDS As New DataSet


            SqlDataAdapter1.SelectCommand = SqlSelectCommand1
            SqlDataAdapter1.SelectCommand.CommandText = Strsqlcmd

            Try
                SqlConnection1.Open()
                ' Fill creates a table named "Result" in localDS, and the binding paths below
                ' depend on that name. Fill also leaves the connection open because it was already
                ' open, which is why the connection is closed explicitly afterwards.
                SqlDataAdapter1.Fill(localDS, "Result")

            Catch sqlError As SqlException
                MessageBox.Show( _
                "Source: " & sqlError.Source & Chr(13) & _
                "Number: " & sqlError.Number.ToString & Chr(13) & _
                "State: " & sqlError.State.ToString & Chr(13) & _
                "Class: " & sqlError.Class.ToString & Chr(13) & _
                "Server: " & sqlError.Server & Chr(13) & _
                "Message: " & sqlError.Message & Chr(13) & _
                "Procedure: " & sqlError.Procedure & Chr(13) & _
                "Line: " & sqlError.LineNumber.ToString)
                SqlConnection1.Close()
                SqlDataAdapter1.Dispose()
                Exit Sub
            End Try

            ' The bindings show the first row of Result in the controls. The submit handler reads
            ' the controls, not localDS, so edits reach the database only through the UPDATE
            ' parameters.
            TxtFName.DataBindings.Add(New Binding("Text", localDS, "Result.FirstName"))
            TxtLName.DataBindings.Add(New Binding("Text", localDS, "Result.LastName"))
            TxtAddress.DataBindings.Add(New Binding("Text", localDS, "Result.Address"))
            TxtCity.DataBindings.Add(New Binding("Text", localDS, "Result.City"))
            TxtState.DataBindings.Add(New Binding("Text", localDS, "Result.State"))
            TxtZip.DataBindings.Add(New Binding("Text", localDS, "Result.Zip"))
            TxtPhone.DataBindings.Add(New Binding("Text", localDS, "Result.Phone"))
            ' The path uses "Email" while the selected column is "EMail". DataSet column lookup
            ' falls back to a case-insensitive match, so this binding still resolves.
            TxtEmail.DataBindings.Add(New Binding("Text", localDS, "Result.Email"))
            ' A DateTimePicker's Value is bound here, so the stored date of birth replaces the
            ' picker's default date.
            DtpDOB.DataBindings.Add(New Binding("Value", localDS, "Result.DOB"))
            TxtCCNumber.DataBindings.Add(New Binding("Text", localDS, "Result.CreditCardNum"))
            DtpCCValidUpto.DataBindings.Add(New Binding("Value", localDS, "Result.CreditCardValidUpto"))

            ' This runs only after a successful fill, and the catch block does the same cleanup on
            ' failure.
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()
        End If

    End Sub

End Class
