''' <summary>
''' Runs a statement on catalog movies through the SQL Server stand-in, so that tests can put rows in
''' place and check what the programs wrote. Values are bound to @p0, @p1 … in order; returns the
''' first column of the first row.
''' </summary>
Public Module Database
    Public Function Db(ByVal Sql As String, ByVal ParamArray Values() As Object) As Object
        Using Cn As New SqlClient.SqlConnection(Configuration.ConfigurationManager.AppSettings("StrConnectionString"))
            Dim Cmd As New SqlClient.SqlCommand(Sql, Cn)
            For i As Integer = 0 To Values.Length - 1
                Cmd.Parameters.AddWithValue("@p" & i, Values(i))
            Next
            Cn.Open()
            Return Cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Table's next ID as the site makes it from one more than the highest number in characters
    ''' 2 to 5 of Column: that number padded to four digits after Column's first letter.</summary>
    Public Function NextId(ByVal Table As String, ByVal Column As String) As String
        Dim Number As Integer = CInt(Db("SELECT ISNULL(MAX(CONVERT(int, SUBSTRING(" & Column & ", 2, 4))), 0) + 1 FROM " & Table))
        Return Column(0) & Number.ToString("0000")
    End Function
End Module
