''' <summary>
''' Lets the user list, page through, edit and delete Producer rows in a DataGrid backed by the
''' typed dataset DsProducer1. On every request Page_Load refills the dataset through
''' SqlDataAdapter1, whose designer-built commands map the ProdID and Name columns. Each grid
''' handler finds its row by the key in DataGrid1.DataKeys, changes or deletes it in the dataset,
''' and then calls Update to send it to the database. Update's WHERE clause matches both the
''' original ProdID and the original Name. DataBind follows every change of page, edit row or data.
''' </summary>
Public Class Producer1
    Inherits System.Web.UI.Page
    Protected WithEvents SqlDataAdapter1 As System.Data.SqlClient.SqlDataAdapter
    Protected WithEvents SqlSelectCommand1 As System.Data.SqlClient.SqlCommand
    Protected WithEvents SqlInsertCommand1 As System.Data.SqlClient.SqlCommand
    Protected WithEvents SqlUpdateCommand1 As System.Data.SqlClient.SqlCommand
    Protected WithEvents SqlDeleteCommand1 As System.Data.SqlClient.SqlCommand
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents SqlConnection1 As System.Data.SqlClient.SqlConnection
    Protected WithEvents DsProducer1 As WebApplication1.dsProducer
    Protected WithEvents Image3 As System.Web.UI.WebControls.Image
    Protected WithEvents HyperLink9 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink8 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink7 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink3 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink5 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink2 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink4 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink1 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents lblMasters As System.Web.UI.WebControls.Label
    Protected WithEvents Panel1 As System.Web.UI.WebControls.Panel

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand
        Me.DsProducer1 = New WebApplication1.dsProducer
        CType(Me.DsProducer1, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.DeleteCommand = Me.SqlDeleteCommand1
        Me.SqlDataAdapter1.InsertCommand = Me.SqlInsertCommand1
        Me.SqlDataAdapter1.SelectCommand = Me.SqlSelectCommand1
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Producer", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("ProdID", "ProdID"), New System.Data.Common.DataColumnMapping("Name", "Name")})})
        Me.SqlDataAdapter1.UpdateCommand = Me.SqlUpdateCommand1
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = "DELETE FROM Producer WHERE (ProdID = @Original_ProdID) AND (Name = @Original_Nam" & _
        "e)"
        Me.SqlDeleteCommand1.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ProdID", System.Data.SqlDbType.NChar, 5, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProdID", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Name", System.Data.SqlDbType.NChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = CStr(Application("strConnect"))
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "INSERT INTO Producer(ProdID, Name) VALUES (@ProdID, @Name); SELECT ProdID, Name " & _
        "FROM Producer WHERE (ProdID = @ProdID)"
        Me.SqlInsertCommand1.Connection = Me.SqlConnection1
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProdID", System.Data.SqlDbType.NChar, 5, "ProdID"))
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Name", System.Data.SqlDbType.NChar, 25, "Name"))
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT ProdID, Name FROM Producer"
        Me.SqlSelectCommand1.Connection = Me.SqlConnection1
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = "UPDATE Producer SET ProdID = @ProdID, Name = @Name WHERE (ProdID = @Original_Pro" & _
        "dID) AND (Name = @Original_Name); SELECT ProdID, Name FROM Producer WHERE (ProdI" & _
        "D = @ProdID)"
        Me.SqlUpdateCommand1.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@ProdID", System.Data.SqlDbType.NChar, 5, "ProdID"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Name", System.Data.SqlDbType.NChar, 25, "Name"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_ProdID", System.Data.SqlDbType.NChar, 5, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "ProdID", System.Data.DataRowVersion.Original, Nothing))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_Name", System.Data.SqlDbType.NChar, 25, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "Name", System.Data.DataRowVersion.Original, Nothing))
        '
        'DsProducer1
        '
        Me.DsProducer1.DataSetName = "dsProducer"
        Me.DsProducer1.Locale = New System.Globalization.CultureInfo("en-US")
        CType(Me.DsProducer1, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The fill runs on postbacks too, so the handlers' FindByProdID searches freshly loaded
        ' rows. Binding only on first load leaves the grid's posted-back state to events.
        Me.SqlDataAdapter1.Fill(Me.DsProducer1)
        If Not Page.IsPostBack Then
            Me.DataGrid1.DataBind()
        End If
    End Sub

    Private Sub DataGrid1_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles DataGrid1.PageIndexChanged
        ' The grid pages itself; only the page index changes before rebinding.
        DataGrid1.CurrentPageIndex = e.NewPageIndex
        DataGrid1.DataBind()
    End Sub

    Private Sub DataGrid1_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.DeleteCommand
        Dim ProdID As String = Me.DataGrid1.DataKeys(e.Item.ItemIndex).ToString()
        Dim producerRow As dsProducer.ProducerRow
        producerRow = Me.DsProducer1.Producer.FindByProdID(ProdID)
        ' Delete only marks the row. Update then sends a DELETE that needs the stored ProdID and
        ' Name to equal the loaded ones.
        producerRow.Delete()
        Me.SqlDataAdapter1.Update(Me.DsProducer1, "Producer")
        ' The only row of the last page is gone with it: show the page before.
        If Me.DataGrid1.Items.Count = 1 AndAlso Me.DataGrid1.CurrentPageIndex > 0 Then Me.DataGrid1.CurrentPageIndex -= 1

        Me.DataGrid1.DataBind()
    End Sub

    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        DataGrid1.EditItemIndex = e.Item.ItemIndex
        DataGrid1.DataBind()
    End Sub

    Private Sub DataGrid1_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.CancelCommand
        DataGrid1.EditItemIndex = -1
        DataGrid1.DataBind()
    End Sub

    Private Sub DataGrid1_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.UpdateCommand
        Dim ProdID As String = Me.DataGrid1.DataKeys(e.Item.ItemIndex).ToString()
        ' Cells(3) is taken to be the Name column's edit text box in the row being edited. A
        ' change of the grid's column order breaks this cast.
        Dim txtName As System.Web.UI.WebControls.TextBox = CType(e.Item.Cells(3).Controls(0), System.Web.UI.WebControls.TextBox)
        Dim producerRow As dsProducer.ProducerRow
        producerRow = Me.DsProducer1.Producer.FindByProdID(ProdID)
        ' The key is written back unchanged, so only Name can differ.
        producerRow.ProdID = ProdID
        producerRow.Name = txtName.Text
        ' If the Name in the database changed since the fill, the UPDATE matches no row and
        ' SqlDataAdapter throws DBConcurrencyException, so the edit row stays open.
        Me.SqlDataAdapter1.Update(Me.DsProducer1)

        ' set the datagrid not editable
        Me.DataGrid1.EditItemIndex = -1
        ' bind the data again
        Me.DataGrid1.DataBind()
    End Sub
End Class
