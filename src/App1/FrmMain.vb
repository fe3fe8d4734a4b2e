' Main window of a Windows Forms app: Main runs it, and its buttons open search or registration
' forms or exit. The customer ID button checks that the text is a whole number, then asks the
' Customer table whether that ID exists before passing it to a new search form. Opened forms are
' held in shared fields, and each click replaces the previous reference.
Imports System.Data.SqlClient

Public Class FrmMain

    Public Shared ObjSearch As FrmSearch
    Public Shared ObjRegistration As FrmRegistration

    <STAThread()> Public Shared Sub Main()
        Application.Run(New FrmMain)
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region " Control Routines "

    Private Sub CmdRegCustomerSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRegCustomer.Click
        ' Whitespace-only input counts as empty and gets its own prompt.
        If TxtCustomerID.Text.Trim() = "" Then
            MessageBox.Show("Please enter your ID.")
        Else
            ' The search form is created before validation, so even a rejected ID replaces
            ' ObjSearch with a form that is never shown.
            ObjSearch = New FrmSearch

            ' Text that is not a whole number is rejected before any database call.
            If Integer.TryParse(TxtCustomerID.Text, 0) = True Then
                If IsCustomerIDValid(TxtCustomerID.Text) = True Then
                    ' The untrimmed text is passed on; TryParse accepts surrounding whitespace, so
                    ' " 42 " gets here unchanged.
                    ObjSearch.SetRegistrationID(TxtCustomerID.Text)
                    ObjSearch.Show()
                Else
                    MessageBox.Show("Invalid CustomerID")
                End If
            Else
                MessageBox.Show("Invalid CustomerID")
            End If
        End If

    End Sub

    Private Function IsCustomerIDValid(ByVal custID As String) As Boolean
        Dim ObjConnection As SqlConnection
        Dim ObjCommand As SqlCommand
        Dim StrSelection As String
        Dim RecordExists As Integer

        ObjConnection = New SqlConnection(StrConnectionString)
        ' COUNT returns 0 rather than no row when the ID is absent, so ExecuteScalar always yields
        ' a number for CInt.
        StrSelection = "SELECT COUNT(CustID) FROM Customer WHERE CustID = @CustID"
        ObjConnection.Open()
        ObjCommand = New SqlCommand(StrSelection, ObjConnection)
        ObjCommand.Parameters.AddWithValue("@CustID", custID)
        Try
            RecordExists = CInt(ObjCommand.ExecuteScalar())
        Finally
            ObjConnection.Close()
            ObjConnection.Dispose()
            ObjCommand.Dispose()
        End Try

        ' A match gives a count of 1, so the result is True; a count of 0 gives False.
        If RecordExists > 0 Then
            IsCustomerIDValid = True
        Else
            IsCustomerIDValid = False
        End If
    End Function

    Private Sub CmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRegister.Click
        ObjRegistration = New FrmRegistration
        ObjRegistration.Show()
    End Sub

    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click
        ObjSearch = New FrmSearch
        ObjSearch.Show()
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Closing the form given to Application.Run ends the message loop and the application.
        Me.Close()

    End Sub

#End Region

End Class
