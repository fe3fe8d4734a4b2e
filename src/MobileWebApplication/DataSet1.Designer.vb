'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Global.System.Serializable(),  _
 Global.System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class DataSet1
    Inherits Global.System.Data.DataSet
    
    Private tableuserrecord As userrecordDataTable
    
    Public Sub New()
        MyBase.New
        Me.InitClass
    End Sub
    
    Private Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
        MyBase.New
        Me.InitClass
        Me.GetSerializationData(info, context)
    End Sub
    
    <Global.System.ComponentModel.DesignerSerializationVisibilityAttribute(Global.System.ComponentModel.DesignerSerializationVisibility.Content),  _
     Global.System.ComponentModel.BrowsableAttribute(false)>  _
    Public ReadOnly Property userrecord() As userrecordDataTable
        Get
            Return Me.tableuserrecord
        End Get
    End Property
    
    Protected Overrides Function ShouldSerializeTables() As Boolean
        Return false
    End Function
    
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return false
    End Function
    
    Protected Overrides Sub ReadXmlSerializable(ByVal reader As Global.System.Xml.XmlReader)
        Me.ReadXml(reader, Global.System.Data.XmlReadMode.IgnoreSchema)
    End Sub
    
    Protected Overrides Function GetSchemaSerializable() As Global.System.Xml.Schema.XmlSchema
        Dim stream As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
        Me.WriteXmlSchema(New Global.System.Xml.XmlTextWriter(stream, Nothing))
        stream.Position = 0
        Return Global.System.Xml.Schema.XmlSchema.Read(New Global.System.Xml.XmlTextReader(stream), Nothing)
    End Function
    
    Private Sub InitClass()
        Me.DataSetName = "DataSet1"
        Me.Namespace = "http://www.tempuri.org/DataSet1.xsd"
        Me.tableuserrecord = New userrecordDataTable()
        Me.Tables.Add(Me.tableuserrecord)
    End Sub
    
    Private Function ShouldSerializeuserrecord() As Boolean
        Return false
    End Function
    
    Public Delegate Sub userrecordRowChangeEventHandler(ByVal sender As Object, ByVal e As userrecordRowChangeEvent)
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Public Class userrecordDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private columnusername As Global.System.Data.DataColumn
        
        Private columnscore As Global.System.Data.DataColumn
        
        Friend Sub New()
            MyBase.New("userrecord")
            Me.InitClass
        End Sub
        
        <Global.System.ComponentModel.BrowsableAttribute(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        Friend ReadOnly Property usernameColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnusername
            End Get
        End Property
        
        Friend ReadOnly Property scoreColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnscore
            End Get
        End Property
        
        Public Default ReadOnly Property Item(ByVal index As Integer) As userrecordRow
            Get
                Return CType(Me.Rows(index),userrecordRow)
            End Get
        End Property
        
        Public Event userrecordRowChanged As userrecordRowChangeEventHandler
        
        Public Event userrecordRowChanging As userrecordRowChangeEventHandler
        
        Public Event userrecordRowDeleted As userrecordRowChangeEventHandler
        
        Public Event userrecordRowDeleting As userrecordRowChangeEventHandler
        
        Public Overloads Sub AdduserrecordRow(ByVal row As userrecordRow)
            Me.Rows.Add(row)
        End Sub
        
        Public Overloads Function AdduserrecordRow(ByVal username As String, ByVal score As Integer) As userrecordRow
            Dim rowuserrecordRow As userrecordRow = CType(Me.NewRow,userrecordRow)
            rowuserrecordRow.ItemArray = New Object() {username, score}
            Me.Rows.Add(rowuserrecordRow)
            Return rowuserrecordRow
        End Function
        
        Public Function FindByusername(ByVal username As String) As userrecordRow
            Return CType(Me.Rows.Find(New Object() {username}),userrecordRow)
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Private Sub InitClass()
            Me.columnusername = New Global.System.Data.DataColumn("username", GetType(String), "", Global.System.Data.MappingType.Element)
            Me.columnusername.AllowDBNull = false
            Me.columnusername.Unique = true
            Me.Columns.Add(Me.columnusername)
            Me.columnscore = New Global.System.Data.DataColumn("score", GetType(Integer), "", Global.System.Data.MappingType.Element)
            Me.columnscore.AllowDBNull = false
            Me.Columns.Add(Me.columnscore)
            Me.PrimaryKey = New Global.System.Data.DataColumn() {Me.columnusername}
        End Sub
        
        Public Function NewuserrecordRow() As userrecordRow
            Return CType(Me.NewRow,userrecordRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New userrecordRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(userrecordRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            If (Not (Me.userrecordRowChangedEvent) Is Nothing) Then
                RaiseEvent userrecordRowChanged(Me, New userrecordRowChangeEvent(CType(e.Row,userrecordRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            If (Not (Me.userrecordRowChangingEvent) Is Nothing) Then
                RaiseEvent userrecordRowChanging(Me, New userrecordRowChangeEvent(CType(e.Row,userrecordRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            If (Not (Me.userrecordRowDeletedEvent) Is Nothing) Then
                RaiseEvent userrecordRowDeleted(Me, New userrecordRowChangeEvent(CType(e.Row,userrecordRow), e.Action))
            End If
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            If (Not (Me.userrecordRowDeletingEvent) Is Nothing) Then
                RaiseEvent userrecordRowDeleting(Me, New userrecordRowChangeEvent(CType(e.Row,userrecordRow), e.Action))
            End If
        End Sub
        
        Public Sub RemoveuserrecordRow(ByVal row As userrecordRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Public Class userrecordRow
        Inherits Global.System.Data.DataRow
        
        Private tableuserrecord As userrecordDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableuserrecord = CType(Me.Table,userrecordDataTable)
        End Sub
        
        Public Property username() As String
            Get
                Return CType(Me(Me.tableuserrecord.usernameColumn),String)
            End Get
            Set
                Me(Me.tableuserrecord.usernameColumn) = value
            End Set
        End Property
        
        Public Property score() As Integer
            Get
                Return CType(Me(Me.tableuserrecord.scoreColumn),Integer)
            End Get
            Set
                Me(Me.tableuserrecord.scoreColumn) = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''Row event argument class
    '''</summary>
    Public Class userrecordRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As userrecordRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As userrecordRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
        
        Public ReadOnly Property Row() As userrecordRow
            Get
                Return Me.eventRow
            End Get
        End Property
        
        Public ReadOnly Property Action() As Global.System.Data.DataRowAction
            Get
                Return Me.eventAction
            End Get
        End Property
    End Class
End Class
