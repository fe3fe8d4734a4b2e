''' <summary>
''' Registration screen for new customers: the staff program's customer form, with its fields and
''' checks, whose submit adds the Customer row. Once the row is added, the customer is told the ID
''' to sign in with, and a search window that opened this screen is handed that ID so that Place
''' Order goes on to the order form.
''' </summary>
Public Class FrmRegistration
    Inherits FrmInsertCustomer

    ''' <summary>
    ''' Set by the search window before Show; cleared once the new ID has been handed to it.
    ''' </summary>
    Public Shared BlnFromSearchButton As Boolean

    ''' <summary>
    ''' Runs after the customer form's own submit handler, which closes the form only when the row
    ''' was added. A refused field or a database error leaves it open, and nothing happens here.
    ''' </summary>
    Private Sub CmdSubmitReg_Registered(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSubmitReg.Click
        If Not IsDisposed Then
            Exit Sub
        End If

        Dim ObjConnection As New SqlConnection(StrConnectionString)
        Dim ObjCommand As New SqlCommand("SELECT MAX(CustID) FROM Customer", ObjConnection)
        Dim StrNewID As String

        ObjConnection.Open()
        StrNewID = CStr(ObjCommand.ExecuteScalar())
        ObjConnection.Close()
        ObjConnection.Dispose()
        ObjCommand.Dispose()

        MessageBox.Show("Your Customer ID is " & StrNewID & ". Please use it to sign in.")
        If BlnFromSearchButton Then
            FrmMain.ObjSearch.SetRegistrationID(StrNewID)
            BlnFromSearchButton = False
        End If
    End Sub
End Class
