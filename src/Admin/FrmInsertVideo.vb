' Provides one form for adding a Video row or editing an existing one, chosen by whether an ID was
' passed in before the form loads. In edit mode, Load reads the row into a DataSet and binds the
' text boxes to it. The submit button then builds an UPDATE or INSERT command on the shared
' adapter and runs it directly. The connection and adapter are form fields reused by both
' handlers, and each handler opens the connection and closes it again on success or failure.
' SetUpdateID must be called before the form is shown for edit mode to take effect.
Imports System.Data.SqlClient
Public Class FrmInsertVideo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Left as Nothing unless SetUpdateID is called. VB compares Nothing equal to "", so an unset
    ''' ID selects insert mode.
    ''' </summary>
    Dim StrIDToUpdate As String 'Var to hold the ID to be updated
    ''' <summary>
    ''' Shared by Load and the submit handler, which each open the connection before running a
    ''' command and close it afterwards.
    ''' </summary>
    Dim SqlConnection1 As New SqlClient.SqlConnection(StrConnectionString)
    Dim SqlDataAdapter1 As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Must run before Load fires, since both Load and the submit handler read the stored ID to
    ''' choose between edit and insert.
    ''' </summary>
    Public Sub SetUpdateID(ByVal StrUpID As String)
        StrIDToUpdate = StrUpID
    End Sub

    ''' <summary>
    ''' Validates the required boxes, then runs either the update or the insert. On success it
    ''' closes the form. On any exception it shows the error and returns with the form still open,
    ''' so the user can correct the entries and submit again.
    ''' </summary>
    Private Sub CmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSubmit.Click

        ' Format is the only field that may be left blank. A blank Format is sent as an empty
        ' string.
        If TxtVideoID.Text.Trim = "" Then
            MessageBox.Show("Please enter video ID.")
            TxtVideoID.Focus()
        ElseIf TxtMovieID.Text.Trim = "" Then
            MessageBox.Show("Please enter the movie ID.")
            TxtMovieID.Focus()
        ElseIf TxtPrice.Text.Trim = "" Then
            MessageBox.Show("Please enter price for the video.")
            TxtPrice.Focus()
        Else
            ' Edit mode: the key comes from the stored ID rather than TxtVideoID, which Load
            ' disables.
            If StrIDToUpdate <> "" Then 'So the form was loaded with an id to update
                '   Instantiate the Update command for the adapter
                Dim StrUpdateCommand As String = "UPDATE Video SET MovID = @MovID, Format = @Format, Price = @Price WHERE VideoID = @VideoID"
                Dim SqlUpdateCommand As New SqlClient.SqlCommand(StrUpdateCommand, SqlConnection1)
                ' A new command is built on each click, so a retry after a failed attempt does not
                ' pile up duplicate parameters on the adapter.
                SqlDataAdapter1.UpdateCommand = SqlUpdateCommand

                '   Specify parameters for the update command
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@MovID", SqlDbType.VarChar, 5, "MovID"))
                SqlDataAdapter1.UpdateCommand.Parameters(0).Value = TxtMovieID.Text

                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Format", SqlDbType.VarChar, 4, "Format"))
                SqlDataAdapter1.UpdateCommand.Parameters(1).Value = TxtFormat.Text

                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@Price", SqlDbType.Money, 8, "Price"))
                SqlDataAdapter1.UpdateCommand.Parameters(2).Value = TxtPrice.Text

                ' Parameters are read by position, so the order of the Add calls must match the
                ' indexes used to set their values.
                SqlDataAdapter1.UpdateCommand.Parameters.Add(New SqlClient.SqlParameter("@VideoID", SqlDbType.VarChar))
                SqlDataAdapter1.UpdateCommand.Parameters(3).Value = StrIDToUpdate

                '   Execute command
                Try
                    SqlConnection1.Open()
                    ' The command runs directly rather than through the adapter's Update method.
                    ' The affected-row count is not checked, so the success message appears even
                    ' if no row matched the ID.
                    SqlDataAdapter1.UpdateCommand.ExecuteNonQuery()
                Catch ex As SqlClient.SqlException
                    MessageBox.Show("Source: " & ex.Source & ControlChars.Cr & "Number: " & ex.Number.ToString & ControlChars.Cr & _
                            "State: " & ex.State.ToString & ControlChars.Cr & "Class: " & ex.Class.ToString & ControlChars.Cr & _
                            "Server: " & ex.Server & ControlChars.Cr & "Message: " & ex.Message & ControlChars.Cr & _
                            "Procedure: " & ex.Procedure & ControlChars.Cr & "Line: " & ex.LineNumber.ToString)
                    ' The connection is closed before leaving so that the next submit can open it
                    ' again.
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub
                Catch ex As Exception
                    ' A price that is not a number fails to convert to the Money parameter here.
                    MessageBox.Show(ex.Message)
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub
                End Try

                ' Reached only when the update raised no exception.
                MessageBox.Show("The record has been Updated")

            Else 'You are adding a new record
                '   Instantiate a parameterized insert command.
                Dim StrSqlCommand As String = "INSERT INTO Video(VideoID, MovID, Format, Price) VALUES " & _
                        "(@VideoID, @MovID, @Format, @Price); SELECT VideoID, MovID, Format, Price FROM Video WHERE (VideoID = @VideoID)"
                ' The trailing SELECT returns the new row, but ExecuteNonQuery discards that
                ' result set.
                Dim SqlInsertCommand As New SqlClient.SqlCommand(StrSqlCommand, SqlConnection1)

                SqlDataAdapter1.InsertCommand = SqlInsertCommand
                SqlDataAdapter1.InsertCommand.Connection = SqlConnection1

                'Specify the parameters
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@VideoID", SqlDbType.VarChar, 5, "VideoID"))
                SqlDataAdapter1.InsertCommand.Parameters(0).Value = TxtVideoID.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@MovID", SqlDbType.VarChar, 5, "MovID"))
                SqlDataAdapter1.InsertCommand.Parameters(1).Value = TxtMovieID.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@Format", SqlDbType.VarChar, 4, "Format"))
                SqlDataAdapter1.InsertCommand.Parameters(2).Value = TxtFormat.Text
                SqlDataAdapter1.InsertCommand.Parameters.Add(New SqlClient.SqlParameter("@Price", SqlDbType.Money, 8, "Price"))
                SqlDataAdapter1.InsertCommand.Parameters(3).Value = TxtPrice.Text
                '   finally do insertion
                Try
                    SqlConnection1.Open()
                    ' A duplicate VideoID, or any other error raised by the server, arrives here
                    ' as a SqlException.
                    SqlDataAdapter1.InsertCommand.ExecuteNonQuery()
                Catch ex As SqlClient.SqlException
                    MessageBox.Show("Source: " & ex.Source & ControlChars.Cr & "Number: " & ex.Number.ToString & ControlChars.Cr & _
                            "State: " & ex.State.ToString & ControlChars.Cr & "Class: " & ex.Class.ToString & ControlChars.Cr & _
                            "Server: " & ex.Server & ControlChars.Cr & "Message: " & ex.Message & ControlChars.Cr & _
                            "Procedure: " & ex.Procedure & ControlChars.Cr & "Line: " & ex.LineNumber.ToString)
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                    SqlConnection1.Close()
                    SqlDataAdapter1.Dispose()
                    Exit Sub
                End Try

                MessageBox.Show("The record has been added", "Record added", MessageBoxButtons.OK, MessageBoxIcon.Information)

            End If 'End if for insert/update check
            ' Reached only after a successful update or insert, because every Catch exits early.
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()
            Me.Close()
        End If 'End If of all data is entered
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close() 'Do nothing when cancel, just close the form
    End Sub

    ''' <summary>
    ''' Runs only in edit mode. It fills a DataSet table named "Result" with the row for the stored
    ''' ID and binds each box to one of its columns.
    ''' </summary>
    Private Sub FrmInsertVideo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If StrIDToUpdate <> "" Then
            Me.Text = "Update Video Info"
            ' The key cannot be edited, because the update uses the stored ID in its WHERE clause
            ' rather than this box.
            TxtVideoID.Enabled = False

            '   Use SqlDataAdapter.SelectCommand to fill a result table(i.e. dataset)
            '   Step 1: Create a command object
            Dim StrSelectCommand As String = "SELECT VideoID, MovID, Format, Price FROM Video WHERE VideoID = @VideoID"
            Dim SqlSelectCommand As New SqlClient.SqlCommand(StrSelectCommand, SqlConnection1)
            ' The ID is passed as a parameter instead of being spliced into the SQL text.
            SqlSelectCommand.Parameters.Add(New SqlClient.SqlParameter("@VideoID", SqlDbType.VarChar)).Value = StrIDToUpdate

            '   Step 2: Fill the result table(i.e. a dataset)
            Dim DsVideo As New DataSet
            SqlDataAdapter1.SelectCommand = SqlSelectCommand '    This is common
            SqlDataAdapter1.SelectCommand.CommandText = StrSelectCommand '   This is common
            Try
                SqlConnection1.Open()
                ' The connection is already open, so Fill leaves it open, and it is closed once
                ' the bindings are added.
                SqlDataAdapter1.Fill(DsVideo, "Result")
            Catch ex As SqlClient.SqlException
                MessageBox.Show("Source: " & ex.Source & ControlChars.Cr & "Number: " & ex.Number.ToString & ControlChars.Cr & _
                        "State: " & ex.State.ToString & ControlChars.Cr & "Class: " & ex.Class.ToString & ControlChars.Cr & _
                        "Server: " & ex.Server & ControlChars.Cr & "Message: " & ex.Message & ControlChars.Cr & _
                        "Procedure: " & ex.Procedure & ControlChars.Cr & "Line: " & ex.LineNumber.ToString)
                ' After a failed read the form still opens in edit mode, with empty boxes and the
                ' ID box disabled.
                SqlConnection1.Close()
                SqlDataAdapter1.Dispose()
                Exit Sub
            End Try

            '   You can then data bind your controls to this dataset
            TxtVideoID.DataBindings.Add(New Binding("Text", DsVideo, "Result.VideoID"))
            TxtMovieID.DataBindings.Add(New Binding("Text", DsVideo, "Result.MovID"))
            TxtFormat.DataBindings.Add(New Binding("Text", DsVideo, "Result.Format"))
            TxtPrice.DataBindings.Add(New Binding("Text", DsVideo, "Result.Price"))
            SqlConnection1.Close()
            SqlDataAdapter1.Dispose()
        End If 'End of update mode initializations

    End Sub

End Class
