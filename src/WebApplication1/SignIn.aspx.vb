''' <summary>
''' Customer sign-in: a Customer ID found in Customer signs the customer in (the session values
''' the search page reads) and goes to the search page.
''' </summary>
Public Class SignIn
    Inherits System.Web.UI.Page
    Protected WithEvents txtCustID As TextBox
    Protected WithEvents CmdSignIn As Button
    Protected WithEvents lblError As Label

    Private Sub CmdSignIn_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSignIn.Click
        ' Text that is no whole number is no customer's ID, and is not looked up.
        If Not Integer.TryParse(txtCustID.Text, Nothing) Then lblError.Text = "This Customer Id Does not Exist" : Return
        Dim cnn As New SqlConnection(CStr(Application("strConnect")))
        Dim cmd As New SqlCommand("SELECT CreditCardNum, CreditCardValidUpto FROM Customer WHERE CustID = @CustID", cnn)
        cmd.Parameters.AddWithValue("@CustID", txtCustID.Text)
        cnn.Open()
        Dim rdr As SqlDataReader = cmd.ExecuteReader()
        Dim Found As Boolean = rdr.Read()
        If Found Then
            Session("UserLoggedIn") = "Yes"
            Session("CustId") = txtCustID.Text
            Session("CCNum") = rdr(0).ToString()
            Session("ValidUpTo") = rdr(1).ToString()
        End If
        cnn.Close()
        If Found Then Response.Redirect("Search.WebForm1.aspx")
        lblError.Text = "This Customer Id Does not Exist"
    End Sub
End Class
