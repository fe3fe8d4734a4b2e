''' <summary>
''' Drives a five-question quiz page through the Web client and checks the high score kept in the
''' Userrecord table. Play submits the name form and then one radio choice per question; Record
''' reads the first Userrecord row straight from the database. The test clears that table first, so
''' the first player sets the record and the second, lower score must leave it unchanged.
''' </summary>
Public Class QuizTests
    Const Quiz As String = "http://127.0.0.1:8081/MobileWebForm1.aspx"
    Const Master As String = "data source=127.0.0.1;initial catalog=master;user id=sa;pwd=;"

    ''' <summary>Plays from the name form on: Answers(i) is the choice for question i + 1.</summary>
    Private Shared Sub Play(ByVal Page As Web, ByVal Name As String, ByVal ParamArray Answers() As String)
        Page.Post("TxtEnterName", Name, "BtnStart", "Start")
        Dim Buttons() As String = {"CmdForm2", "cmdForm3", "CmdForm4", "CmdForm5", "CmdForm6"}
        For i As Integer = 0 To 4
            ' For i = 0 this posts RdForm2 with Answers(0) and clicks CmdForm2, so Answers needs
            ' at least five items or the index throws.
            Page.Post("RdForm" & (i + 2), Answers(i), Buttons(i), "Next")
        Next
    End Sub

    Private Shared Function Record() As String
        Using Db As New SqlClient.SqlConnection(Master)
            Db.Open()
            Using Reader = New SqlClient.SqlCommand("SELECT UserName, MaxScore FROM Userrecord", Db).ExecuteReader()
                ' Only the first row is read, since the test expects a single record after its
                ' reset.
                Reader.Read()
                Return Reader(0) & " " & Reader(1)
            End Using
        End Using
    End Function

    ' The first game finds no record yet; the second runs in the same session after Start again, so
    ' its score must start from 0.
    <Fact>
    Public Sub TwoPlayersAndTheHighScore()
        Using Db As New SqlClient.SqlConnection(Master)
            Db.Open()
            Dim Reset As New SqlClient.SqlCommand("DELETE FROM Userrecord", Db)
            Reset.ExecuteNonQuery()
        End Using
        Dim Page As New Web(Quiz)
        ' An empty name keeps the name form and shows the prompt.
        Assert.Contains("Please enter your name.", Page.Post("TxtEnterName", "", "BtnStart", "Start"))

        ' Ticks make the name unique per run.
        Dim Best As String = "Ann" & Now.Ticks
        Play(Page, Best, "Steven Spielberg", "1997", "Star Wars", "Tom Hanks", "Pixar")
        ' Changing answers one and five drops the score from 50 to 30, so each right answer counts
        ' 10.
        Assert.Contains("Hi " & Best & ". Your score is 50", Page.Html)
        Assert.Equal(Best & " 50", Record())
        ' Start again returns to the name form within the same session.
        Assert.Contains("name=""TxtEnterName""", Page.Post("cmdStartAgain", "Start again"))

        Play(Page, "Bob", "George Lucas", "1997", "Star Wars", "Tom Hanks", "DreamWorks")
        Assert.Contains("Hi Bob. Your score is 30", Page.Html)
        Assert.Contains("The highest score in this quiz was scored by " & Best, Page.Html)
        ' A score of 30 is below 50, so the record stays with the first player.
        Assert.Equal(Best & " 50", Record())
    End Sub
End Class
