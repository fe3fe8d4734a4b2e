''' <summary>
''' Reads the StrConnectionString app setting into a shared public field, which the actor form uses
''' to build its SQL connection.
''' </summary>
Module AdminModule

    Public StrConnectionString As String = ConfigurationManager.AppSettings("StrConnectionString")
End Module
