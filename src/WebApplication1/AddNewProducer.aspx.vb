Imports System.Data.SqlClient

Public Class AddNewProducer
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents lblError As System.Web.UI.WebControls.Label
    Protected WithEvents txtName As System.Web.UI.WebControls.TextBox
    Protected WithEvents RequiredFieldValidator1 As System.Web.UI.WebControls.RequiredFieldValidator
    Protected WithEvents ValidationSummary1 As System.Web.UI.WebControls.ValidationSummary
    Protected WithEvents HyperLink8 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink7 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink3 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink5 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink2 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink4 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink1 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblMasters As System.Web.UI.WebControls.Label
    Protected WithEvents CmdAddNewProducer As System.Web.UI.WebControls.Button
    Protected WithEvents Panel1 As System.Web.UI.WebControls.Panel
    Protected WithEvents Image3 As System.Web.UI.WebControls.Image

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
        'Put user code to initialize the page here

    End Sub

    Private Sub CmdAddNewProducer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddNewProducer.Click
        Dim strConnect As String
        Dim cnn As SqlConnection
        ' Application state must hold "strConnect" before this handler runs.
        strConnect = Application.Item("strConnect")
        cnn = New SqlConnection(strConnect)
        Try
            lblError.Visible = False
            Dim ProdId As String
            cnn.Open()
            ' Characters 2 to 5 of each ID are read as a number and incremented. For example, a
            ' highest ID of "P0004" gives 4 + 1 = 5, and an empty table gives 0 + 1 = 1.
            Dim cmd As SqlCommand = New SqlCommand("Select IsNull(Max(convert(int,substring(ProdID,2,4))),0)+1 as ProducerId from Producer", cnn)
            Dim rdr As SqlDataReader
            ' The aggregate always returns exactly one row, so the loop body runs once.
            rdr = cmd.ExecuteReader(CommandBehavior.SingleRow)
            While rdr.Read
                ProdId = rdr.GetInt32(0).ToString("0000")
            End While
            ' The number fills the four characters after the prefix, so 5 becomes "P0005".
            ProdId = "P" + ProdId
            ' Closing the connection also ends the reader, which must happen before the insert can
            ' use this connection.
            cnn.Close()

            Dim str As String
            ' The values are matched by position, so this relies on Producer having exactly two
            ' columns, in the order ID then Name.
            str = "insert into Producer values (@ProdId, @Name);"
            cnn.Open()
            Dim InsertCmd As SqlCommand = New SqlCommand(str, cnn)
            InsertCmd.Parameters.Add(New SqlParameter("@ProdId", System.Data.SqlDbType.VarChar, 11))
            InsertCmd.Parameters("@ProdId").Value = ProdId
            InsertCmd.Parameters.Add(New SqlParameter("@Name", System.Data.SqlDbType.VarChar, 40))
            InsertCmd.Parameters("@Name").Value = txtName.Text
            InsertCmd.ExecuteNonQuery()
            InsertCmd.Connection.Close()

            lblError.Visible = True
            lblError.Text = "Producer Added Successfully"
        Catch exc As Exception
            cnn.Close()
            lblError.Visible = True
            ' This shows the name of the component that raised the error, not its message.
            lblError.Text = exc.Source
        End Try
    End Sub

End Class
