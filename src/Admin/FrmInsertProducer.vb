' Adds a new producer row or edits an existing one, depending on whether an ID was set through
' SetUpdateID before the form loads. In update mode, Load reads that row into the two text boxes
' and locks the ID box, and Submit then runs an UPDATE keyed on the stored ID. Otherwise Submit
' runs an INSERT. Load and Submit share one connection and one adapter held in fields. Each path
' opens the connection itself, shows any SqlException details in a message box and then stops.
Imports System.Data.SqlClient

Public Class FrmInsertProducer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' This single connection serves both the read in Load and the write in Submit, so every path
    ''' must close it before the next Open can succeed.
    ''' </summary>
    Dim SqlConnection1 As SqlClient.SqlConnection = New SqlClient.SqlConnection(StrConnectionString)
    Dim SqlDataAdapter1 As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' An unset value is Nothing, and VB compares Nothing as equal to "", so a form that never gets
    ''' SetUpdateID falls into insert mode.
    ''' </summary>
    Dim StrIDToUpdate As String

    ''' <summary>
    ''' Must be called before the form is shown, since Load reads this value to pick its mode and
    ''' fill the boxes.
    ''' </summary>
    Public Sub SetUpdateID(ByVal StrUpID As String)
        StrIDToUpdate = StrUpID
    End Sub

    Private Sub CmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSubmit.Click

        ' Trim only catches blank or whitespace-only input; the untrimmed text is what gets sent
        ' as the parameter value.
        If TxtProducerID.Text.Trim = "" Then
            MessageBox.Show("Please enter producer ID.")
            TxtProducerID.Focus()
            Exit Sub

        End If


        If TxtName.Text.Trim = "" Then
            MessageBox.Show("Please enter the producer name.")
            TxtName.Focus()
            Exit Sub
        End If

        If StrIDToUpdate <> "" Then
            'Update record
            Dim StrUpSQLStatement As String = "UPDATE Producer SET ProdID = @ProdID, Name = @Name WHERE ProdID = @OldProdID"
            Dim UpdateCommand As SqlCommand = New SqlCommand(StrUpSQLStatement, SqlConnection1)

            ' The command is run directly with ExecuteNonQuery, not through the adapter's Update,
            ' so the source-column names on these parameters are not used here.
            SqlDataAdapter1.UpdateCommand = UpdateCommand

            ' A value longer than the parameter Size would be cut to that length before sending;
            ' the ID box takes no more than five characters.
            SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@ProdID", SqlDbType.VarChar, 5, "ProdID"))
            SqlDataAdapter1.UpdateCommand.Parameters(0).Value = TxtProducerID.Text
            SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@Name", SqlDbType.VarChar, 25, "Name"))
            SqlDataAdapter1.UpdateCommand.Parameters(1).Value = TxtName.Text
            SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlParameter("@OldProdID", SqlDbType.VarChar, 5))
            SqlDataAdapter1.UpdateCommand.Parameters(2).Value = StrIDToUpdate
            ' Open connection and execute the update command.
            Try
                SqlConnection1.Open()
                SqlDataAdapter1.UpdateCommand.ExecuteNonQuery()
            Catch Ex As SqlException
                Dim StrError As String
                StrError = "Source: " & Ex.Source & vbCr & "Number: " & Ex.Number.ToString() & vbCr & "State: " & Ex.State.ToString() & vbCr & "Class: " & Ex.Class.ToString() & vbCr & "Server: " & Ex.Server & vbCr & "Message: " & Ex.Message & vbCr & "Procedure: " & Ex.Procedure & vbCr & "Line: " & Ex.LineNumber.ToString()
                MessageBox.Show(StrError)
                ' Leaves the form open after an error so the user can correct the input and submit
                ' again.
                SqlConnection1.Close()
                SqlDataAdapter1.Dispose()
                Exit Sub
            End Try

            MessageBox.Show("The record has been Updated")

        Else


            ' The trailing SELECT returns the new row, but ExecuteNonQuery discards result rows,
            ' so only the insert's effect matters here.
            Dim StrInsertSQLStatement As String = "INSERT INTO Producer(ProdID, Name) VALUES (@ProdID, @Name); SELECT ProdID, Name FROM Producer WHERE (ProdID = @ProdID)"
            Dim InsertCommand As SqlCommand = New SqlCommand(StrInsertSQLStatement, SqlConnection1)

            SqlDataAdapter1.InsertCommand = InsertCommand

            ' Assign SqlConnection1 To the InsertCommand for the SqlDataAdapter.
            SqlDataAdapter1.InsertCommand.Connection = SqlConnection1
            ' Add Parameters To the InsertCommand.
            SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@ProdID", SqlDbType.VarChar, 5, "ProdID"))
            ' Set the parameter value.
            SqlDataAdapter1.InsertCommand.Parameters(0).Value = TxtProducerID.Text
            SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlParameter("@Name", SqlDbType.VarChar, 25, "Name"))
            ' Set the parameter value.
            SqlDataAdapter1.InsertCommand.Parameters(1).Value = TxtName.Text
            ' Open connection and execute the insert command.
            Try
                SqlConnection1.Open()
                SqlDataAdapter1.InsertCommand.ExecuteNonQuery()

            Catch Ex As SqlException
                Dim StrError As String
                StrError = "Source: " & Ex.Source & vbCr & "Number: " & Ex.Number.ToString() & vbCr & "State: " & Ex.State.ToString() & vbCr & "Class: " & Ex.Class.ToString() & vbCr & "Server: " & Ex.Server & vbCr & "Message: " & Ex.Message & vbCr & "Procedure: " & Ex.Procedure & vbCr & "Line: " & Ex.LineNumber.ToString()
                MessageBox.Show(StrError)
                SqlConnection1.Close()
                SqlDataAdapter1.Dispose()
                Exit Sub

            End Try

            MessageBox.Show("The record has been added.", "Record added", MessageBoxButtons.OK, MessageBoxIcon.Information)

        End If

        ' Reached only when the command succeeded. Both error paths have already closed the
        ' connection and returned.
        SqlConnection1.Close()
        SqlDataAdapter1.Dispose()

        ' Close the form
        Me.Close()
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub FrmInsertProducer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If StrIDToUpdate <> "" Then
            Me.Text = "Update Producer Info"
            ' The ID is the lookup key in update mode, so it stays fixed. As a result @ProdID
            ' normally equals @OldProdID on submit.
            TxtProducerID.Enabled = False
            Dim StrSQL As String = "SELECT ProdID, Name FROM Producer WHERE ProdID = @ProdID"
            Dim SqlCommand1 As SqlClient.SqlCommand = New SqlClient.SqlCommand(StrSQL, SqlConnection1)
            ' The parameter size of 5 matches the ID column used on submit. A longer stored ID
            ' would be cut to five characters before sending.
            SqlCommand1.Parameters.Add(New SqlParameter("@ProdID", SqlDbType.VarChar, 5)).Value = StrIDToUpdate

            Dim DataSet1 As DataSet = New DataSet
            SqlDataAdapter1.SelectCommand = SqlCommand1
            SqlDataAdapter1.SelectCommand.CommandText = StrSQL
            Try
                SqlConnection1.Open()
                ' Because the connection was already opened, Fill leaves it open afterwards, so it
                ' is closed explicitly below. Rows land in a table named "Result".
                SqlDataAdapter1.Fill(DataSet1, "Result")
            Catch Ex As SqlException
                Dim StrError As String
                StrError = "Source: " & Ex.Source & vbCr & "Number: " & Ex.Number.ToString() & vbCr & "State: " & Ex.State.ToString() & vbCr & "Class: " & Ex.Class.ToString() & vbCr & "Server: " & Ex.Server & vbCr & "Message: " & Ex.Message & vbCr & "Procedure: " & Ex.Procedure & vbCr & "Line: " & Ex.LineNumber.ToString()
                MessageBox.Show(StrError)
                SqlConnection1.Close()
                SqlDataAdapter1.Dispose()
                Exit Sub
            End Try

            ' The binding paths "Result.ProdID" and "Result.Name" depend on the table name passed
            ' to Fill. If no row matched, the table is empty and nothing is loaded into the boxes.
            TxtProducerID.DataBindings.Add(New Binding("Text", DataSet1, "Result.ProdID"))
            TxtName.DataBindings.Add(New Binding("Text", DataSet1, "Result.Name"))
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()
        End If

    End Sub
End Class
