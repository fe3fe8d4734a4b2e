Module AdminModule

    ''' <summary>
    ''' Read when each FrmInsertActor is constructed; later changes affect only forms created
    ''' afterward.
    ''' </summary>
    Public StrConnectionString As String = "data source=dbserver.example;initial catalog=movies;user id=sa;pwd=;"
End Module
