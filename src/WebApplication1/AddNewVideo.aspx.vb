' Fills a movie drop-down on the first request, then on button click generates the next video ID
' and inserts a Video row that links the chosen movie to the typed format and price. Both handlers
' take the connection string from application state under "strConnect". The click handler runs two
' separate round trips on the same connection: first it reads the highest existing ID, then it
' inserts. lblError reports either outcome.
Imports System.Data.SqlClient

Public Class AddNewVideo
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    Protected WithEvents cmbMovie As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtPrice As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtFormat As System.Web.UI.WebControls.TextBox
    Protected WithEvents CompareValidator1 As System.Web.UI.WebControls.CompareValidator
    Protected WithEvents lblError As System.Web.UI.WebControls.Label
    Protected WithEvents HyperLink8 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink7 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink3 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink5 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink2 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink4 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink1 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblMasters As System.Web.UI.WebControls.Label
    Protected WithEvents CmdAddNewVideo As System.Web.UI.WebControls.Button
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
        If Not IsPostBack Then
            Dim Connect As Object
            Dim MyConnection As SqlConnection
            Connect = Application.Item("strConnect")

            MyConnection = New SqlConnection(Connect)

            ' Fill opens the closed connection itself and closes it again afterwards, so no
            ' explicit Open or Close is needed here.
            Dim MyAdapter As SqlDataAdapter = New SqlDataAdapter("Select MovId,MovTitle from Movie", MyConnection)
            Dim DS As DataSet = New DataSet
            MyAdapter.Fill(DS)
            cmbMovie.DataSource = DS
            ' Points the list at the single table that Fill just created.
            cmbMovie.DataMember = DS.Tables.Item(0).ToString
            cmbMovie.DataTextField = "MovTitle"
            ' The title is shown, but MovId is the submitted value that the insert stores as the
            ' movie reference.
            cmbMovie.DataValueField = "MovId"
            cmbMovie.DataBind()
        End If
    End Sub

    Private Sub CmdAddNewVideo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddNewVideo.Click
        Dim connect As String
        Dim cnn As SqlConnection
        connect = Application.Item("strConnect")
        cnn = New SqlConnection(connect)
        Try

            lblError.Visible = False
            Dim videoId As String
            cnn.Open()
            ' Characters 2 to 5 of each ID are read as a number and incremented. For example,
            ' "V0007" gives 8, and an empty table gives 1, which becomes "V0001" below.
            Dim cmd As SqlCommand = New SqlCommand("Select IsNull(Max(convert(int,substring(VideoID,2,4))),0)+1 as VideoId from Video", cnn)
            Dim rdr As SqlDataReader
            ' The aggregate query always returns exactly one row, so the loop body runs once.
            rdr = cmd.ExecuteReader(CommandBehavior.SingleRow)
            While rdr.Read
                ' The "0000" format pads to four digits, so 8 becomes "0008". Values above 9999
                ' give five digits.
                videoId = rdr.GetInt32(0).ToString("0000")
            End While
            videoId = "V" + videoId
            cnn.Close()
            Dim str As String
            ' The column list is omitted, so the values must follow the Video table's column
            ' order: ID, movie, format, price.
            str = "insert into Video values (@VideoId, @MovId,@Format,@Price);"
            cnn.Open()
            Dim InsertCmd As SqlCommand = New SqlCommand(str, cnn)
            InsertCmd.Parameters.Add(New SqlParameter("@VideoId", System.Data.SqlDbType.VarChar, 11))
            InsertCmd.Parameters("@VideoId").Value = videoId
            InsertCmd.Parameters.Add(New SqlParameter("@MovId", System.Data.SqlDbType.VarChar, 40))
            ' If the movie list is empty, SelectedItem is Nothing and this throws; control then
            ' goes to the Catch.
            InsertCmd.Parameters("@MovId").Value = cmbMovie.SelectedItem.Value
            InsertCmd.Parameters.Add(New SqlParameter("@Format", System.Data.SqlDbType.VarChar, 40))
            InsertCmd.Parameters("@Format").Value = txtFormat.Text
            InsertCmd.Parameters.Add(New SqlParameter("@Price", System.Data.SqlDbType.Money, 8))
            ' The text is passed as-is to a Money parameter. Text that cannot convert fails at
            ' ExecuteNonQuery and is handled by the Catch.
            InsertCmd.Parameters("@Price").Value = txtPrice.Text
            InsertCmd.ExecuteNonQuery()
            InsertCmd.Connection.Close()

            lblError.Visible = True
            lblError.Text = "Video Added Successfully"
        Catch exc As Exception
            ' Any failure from opening, reading or inserting ends here. Close is harmless if the
            ' connection is already closed.
            cnn.Close()
            lblError.Visible = True
            lblError.Text = exc.Source
        End Try
    End Sub

End Class
