Imports System.Data.SqlClient


Public Class MyAccount
    Inherits System.Web.UI.Page
    Protected WithEvents txtCustID As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnGetData As System.Web.UI.WebControls.Button
    Protected WithEvents dgAccountDetails As System.Web.UI.WebControls.DataGrid
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents Image3 As System.Web.UI.WebControls.Image
    Protected WithEvents HyperLink1 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents CustomValidator1 As System.Web.UI.WebControls.CustomValidator
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Page.IsValid already holds the validators' results here. A failed customer check stops the
    ''' request before the service is called.
    ''' </summary>
    Private Sub btnGetData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetData.Click
        ' The web-service class's GetMyAccount returns one table of the customer's orders, keyed
        ' by OrderID.
        Dim objRentals As New localhost.BelneBexAccDet
        Dim ds As DataSet
        If Not Page.IsValid Then Exit Sub
        Try
            ds = objRentals.GetMyAccount(txtCustID.Text)
            dgAccountDetails.DataSource = ds
            dgAccountDetails.DataBind()
        Catch exc As Exception
            ' Shown where the customer ID's own error would be.
            CustomValidator1.ErrorMessage = exc.Message
            ' Marking the validator invalid after validation has run makes it show the exception
            ' text when the page renders.
            CustomValidator1.IsValid = False
        End Try
    End Sub

    ''' <summary>
    ''' Fires for a command button in any row of the orders grid. DataKeys is kept across the
    ''' postback, so the grid needs no rebinding to find the order.
    ''' </summary>
    Private Sub dgAccountDetails_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgAccountDetails.ItemCommand
        Dim objMyAccDet As localhost.BelneBexAccDet
        Dim OrderID As String
        Dim ds As DataSet
        ' The clicked row's position selects its key. For example, the third row gives
        ' DataKeys(2), that order's ID.
        OrderID = dgAccountDetails.DataKeys(e.Item.ItemIndex).ToString
        objMyAccDet = New localhost.BelneBexAccDet
        ds = objMyAccDet.GetMyAccountDetails(OrderID)
        ' The details grid is filled from one order's lines, joined with video and movie data. The
        ' orders grid keeps its rows.
        DataGrid1.DataSource = ds
        DataGrid1.DataBind()
    End Sub

    ''' <summary>
    ''' Runs when the page validates, which happens before btnGetData_Click for a postback from a
    ''' validating button. Whatever it decides is what Page.IsValid reports there.
    ''' </summary>
    Private Sub CustomValidator1_ServerValidate(ByVal source As System.Object, ByVal args As System.Web.UI.WebControls.ServerValidateEventArgs) Handles CustomValidator1.ServerValidate
        Dim strConnect As String
        Dim strSQL As String
        Dim myCustomerDs As DataSet
        Dim mySqlConnection As SqlConnection
        Dim mySqlDataAdapter As SqlDataAdapter

        myCustomerDs = New DataSet

        strConnect = Application("strConnect")
        strSQL = "Select * from Customer where CustId=@CustId"
        mySqlConnection = New SqlConnection(strConnect)
        mySqlDataAdapter = New SqlDataAdapter(strSQL, mySqlConnection)
        ' Prefixing with "" turns a Nothing value into an empty string, so the parameter always
        ' carries text.
        mySqlDataAdapter.SelectCommand.Parameters.Add(New SqlParameter("@CustId", "" & args.Value))
        ' Text that is no whole number is no customer's ID, and is not looked up.
        If Integer.TryParse(args.Value, Nothing) Then
            ' The table name is given so the check below can find "Customer" whether or not the
            ' query ran.
            mySqlDataAdapter.Fill(myCustomerDs, "Customer")
        Else
            ' An empty table with the same name stands in for a lookup with no hits. For example,
            ' "abc" ends up with zero rows and fails the check below.
            myCustomerDs.Tables.Add("Customer")
        End If

        ' Zero rows fails validation, whether the text was not a number or was a number with no
        ' match, such as "42" with no customer 42. Any row at all passes.
        If myCustomerDs.Tables("Customer").DefaultView.Count = 0 Then
            Me.CustomValidator1.ErrorMessage = "This Customer Id Does not Exist"
            args.IsValid = False
        Else
            args.IsValid = True
        End If

    End Sub
End Class
