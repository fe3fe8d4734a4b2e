' Fills a producer list and a director list on the first request, then, when the add button is
' clicked, builds the next movie ID from the highest existing one and inserts a Movie row from the
' form fields. The designer-created adapter reads directors as DirID plus first and last name
' joined into one Director column. Page_Init must create these components before Page_Load fills
' them. Any failure while adding shows the exception's Source in Label8.
Imports System.Data.Sql
Imports System.Data
Imports System.Data.SqlClient

Public Class AddNewMovies
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.SqlDataAdapter1 = New System.Data.SqlClient.SqlDataAdapter()
        Me.SqlDeleteCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlConnection1 = New System.Data.SqlClient.SqlConnection()
        Me.SqlInsertCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlSelectCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.SqlUpdateCommand1 = New System.Data.SqlClient.SqlCommand()
        Me.DsMovie1 = New WebApplication1.dsMovie()
        Me.DsDirector_New21 = New WebApplication1.dsDirector_New2()
        CType(Me.DsMovie1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsDirector_New21, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'SqlDataAdapter1
        '
        Me.SqlDataAdapter1.DeleteCommand = Me.SqlDeleteCommand1
        Me.SqlDataAdapter1.InsertCommand = Me.SqlInsertCommand1
        Me.SqlDataAdapter1.SelectCommand = Me.SqlSelectCommand1
        Me.SqlDataAdapter1.TableMappings.AddRange(New System.Data.Common.DataTableMapping() {New System.Data.Common.DataTableMapping("Table", "Director", New System.Data.Common.DataColumnMapping() {New System.Data.Common.DataColumnMapping("DirID", "DirID"), New System.Data.Common.DataColumnMapping("Director", "Director")})})
        Me.SqlDataAdapter1.UpdateCommand = Me.SqlUpdateCommand1
        '
        'SqlDeleteCommand1
        '
        Me.SqlDeleteCommand1.CommandText = "DELETE FROM Director WHERE (DirID = @Original_DirID)"
        Me.SqlDeleteCommand1.Connection = Me.SqlConnection1
        Me.SqlDeleteCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_DirID", System.Data.SqlDbType.VarChar, 5, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DirID", System.Data.DataRowVersion.Original, Nothing))
        '
        'SqlConnection1
        '
        Me.SqlConnection1.ConnectionString = CStr(Application("strConnect"))
        '
        'SqlInsertCommand1
        '
        Me.SqlInsertCommand1.CommandText = "INSERT INTO Director(DirID) VALUES (@DirID); SELECT DirID, FirstName + LastN" & _
        "ame AS Director FROM Director WHERE (DirID = @DirID)"
        Me.SqlInsertCommand1.Connection = Me.SqlConnection1
        Me.SqlInsertCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@DirID", System.Data.SqlDbType.VarChar, 5, "DirID"))
        '
        'SqlSelectCommand1
        '
        Me.SqlSelectCommand1.CommandText = "SELECT DirID, FirstName + LastName AS Director FROM Director"
        Me.SqlSelectCommand1.Connection = Me.SqlConnection1
        '
        'SqlUpdateCommand1
        '
        Me.SqlUpdateCommand1.CommandText = "UPDATE Director SET DirID = @DirID WHERE (DirID = @Original_DirID); SELECT DirI" & _
        "D, FirstName + LastName AS Director FROM Director WHERE (DirID = @DirID)"
        Me.SqlUpdateCommand1.Connection = Me.SqlConnection1
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@DirID", System.Data.SqlDbType.VarChar, 5, "DirID"))
        Me.SqlUpdateCommand1.Parameters.Add(New System.Data.SqlClient.SqlParameter("@Original_DirID", System.Data.SqlDbType.VarChar, 5, System.Data.ParameterDirection.Input, False, CType(0, Byte), CType(0, Byte), "DirID", System.Data.DataRowVersion.Original, Nothing))
        '
        'DsMovie1
        '
        Me.DsMovie1.DataSetName = "dsMovie"
        Me.DsMovie1.Locale = New System.Globalization.CultureInfo("en-US")
        '
        'DsDirector_New21
        '
        Me.DsDirector_New21.DataSetName = "dsDirector_New2"
        Me.DsDirector_New21.Locale = New System.Globalization.CultureInfo("en-US")
        CType(Me.DsMovie1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsDirector_New21, System.ComponentModel.ISupportInitialize).EndInit()

    End Sub

#End Region

    ''' <summary>
    ''' Runs before Page_Load, so SqlDataAdapter1 and DsDirector_New21 exist by the time Page_Load
    ''' fills them.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        Dim cn As SqlConnection
        Dim da As SqlDataAdapter
        Dim ds As DataSet
        ' The lists are filled only on the first request. On postback their items come back from
        ' view state, which keeps the selected items available to the click handler.
        If Not IsPostBack Then
            cn = New SqlConnection(Application("strConnect"))
            da = New SqlDataAdapter("Select ProdId,Name from Producer", cn)
            ds = New DataSet
            da.Fill(ds)
            Me.cmbProducer.DataSource = ds
            Me.cmbProducer.DataMember = ds.Tables(0).ToString
            Me.cmbProducer.DataTextField = "Name"
            Me.cmbProducer.DataValueField = "ProdId"
            Me.cmbProducer.DataBind()
            ' The "Table" to "Director" mapping puts the rows into the Director table of
            ' DsDirector_New21 before cmbDirector binds.
            SqlDataAdapter1.Fill(DsDirector_New21)
            Me.cmbDirector.DataBind()
        End If

    End Sub


    Private Sub CmdAddNewMovies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAddNewMovies.Click
        Dim MovieId As String

        Dim strConnect As String = CType(Application("strConnect"), String)
        Dim oConn As SqlConnection = New SqlConnection(strConnect)


        Try
            Dim cmdMasters As SqlCommand
            Dim strInsert As String
            ' Hides any error message left from an earlier attempt.
            Me.Label8.Visible = False
            oConn.Open()
            ' Reads the four characters after the first one of each MovID as a number and adds
            ' one. With an empty Movie table, IsNull gives 0, so the first ID is "M0001".
            cmdMasters = New SqlCommand("Select IsNull(Max(convert(int,substring(MovID,2,4))),0)+1 as MovieId from Movie", oConn)
            Dim dr As SqlDataReader
            dr = cmdMasters.ExecuteReader(CommandBehavior.SingleRow)
            While dr.Read()
                MovieId = dr.GetInt32(0).ToString("0000")
            End While
            ' The number fills the four characters after the prefix, so 13 becomes "M0013" and 7
            ' becomes "M0007".
            MovieId = "M" + MovieId
            oConn.Close()
            ' The values are positional, so their order must match the column order of the Movie
            ' table.
            strInsert = "insert into Movie values (@MovieId, @MovTitle, @DirId,@ProdId,@Duration,@Description,@Category,@ReleaseYear);"
            oConn.Open()


            Dim cmdInsert As SqlCommand = New SqlCommand(strInsert, oConn)

            cmdInsert.Parameters.Add(New SqlParameter("@MovieId", SqlDbType.VarChar, 11))
            cmdInsert.Parameters("@MovieId").Value = MovieId

            cmdInsert.Parameters.Add(New SqlParameter("@MovTitle", SqlDbType.VarChar, 40))
            cmdInsert.Parameters("@MovTitle").Value = txtMovie.Text

            cmdInsert.Parameters.Add(New SqlParameter("@DirId", SqlDbType.VarChar, 20))
            cmdInsert.Parameters("@DirId").Value = Me.cmbDirector.SelectedItem.Value

            cmdInsert.Parameters.Add(New SqlParameter("@ProdId", SqlDbType.VarChar, 20))
            cmdInsert.Parameters("@ProdId").Value = Me.cmbProducer.SelectedItem.Value


            cmdInsert.Parameters.Add(New SqlParameter("@Duration", SqlDbType.Int, 4))
            ' The text becomes an int only when the command runs, so non-numeric input throws and
            ' goes to the Catch.
            cmdInsert.Parameters("@Duration").Value = Me.txtDuration.Text

            cmdInsert.Parameters.Add(New SqlParameter("@Description", SqlDbType.VarChar, 40))
            cmdInsert.Parameters("@Description").Value = Me.txtDesc.Text

            cmdInsert.Parameters.Add(New SqlParameter("@Category", SqlDbType.VarChar, 40))
            cmdInsert.Parameters("@Category").Value = Me.txtCat.Text

            cmdInsert.Parameters.Add(New SqlParameter("@ReleaseYear", SqlDbType.Int, 4))
            cmdInsert.Parameters("@ReleaseYear").Value = Me.txtRelYear.Text


            cmdInsert.ExecuteNonQuery()

            cmdInsert.Connection.Close()

        Catch excp As Exception
            oConn.Close()
            Me.Label8.Visible = True
            Me.Label8.Text = excp.Source
        End Try

    End Sub

End Class
