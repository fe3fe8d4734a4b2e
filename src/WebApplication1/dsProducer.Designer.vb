'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class dsProducer
    Inherits Global.System.Data.DataSet
    
    Private tableProducer As ProducerDataTable
    
    Public Sub New()
        MyBase.New
        Me.tableProducer = New ProducerDataTable()
        Me.Tables.Add(Me.tableProducer)
    End Sub
    
    Public ReadOnly Property Producer() As ProducerDataTable
        Get
            Return Me.tableProducer
        End Get
    End Property
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Public Class ProducerDataTable
        Inherits Global.System.Data.DataTable
        
        Private columnProdID As Global.System.Data.DataColumn
        
        Private columnName As Global.System.Data.DataColumn
        
        Friend Sub New()
            MyBase.New("Producer")
            Me.columnProdID = New Global.System.Data.DataColumn("ProdID", GetType(String), "", Global.System.Data.MappingType.Element)
            Me.columnProdID.AllowDBNull = false
            Me.columnProdID.Unique = true
            Me.Columns.Add(Me.columnProdID)
            Me.columnName = New Global.System.Data.DataColumn("Name", GetType(String), "", Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnName)
            Me.PrimaryKey = New Global.System.Data.DataColumn() {Me.columnProdID}
        End Sub
        
        Friend ReadOnly Property ProdIDColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnProdID
            End Get
        End Property
        
        Friend ReadOnly Property NameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnName
            End Get
        End Property
        
        Public Function FindByProdID(ByVal ProdID As String) As ProducerRow
            Return CType(Me.Rows.Find(New Object() {ProdID}),ProducerRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ProducerRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ProducerRow)
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class ProducerRow
        Inherits Global.System.Data.DataRow
        
        Private tableProducer As ProducerDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableProducer = CType(Me.Table,ProducerDataTable)
        End Sub
        
        Public Property ProdID() As String
            Get
                Return CType(Me(Me.tableProducer.ProdIDColumn),String)
            End Get
            Set
                Me(Me.tableProducer.ProdIDColumn) = value
            End Set
        End Property
        
        Public Property Name() As String
            Get
                Return CType(Me(Me.tableProducer.NameColumn),String)
            End Get
            Set
                Me(Me.tableProducer.NameColumn) = value
            End Set
        End Property
    End Class
End Class
