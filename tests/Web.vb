''' <summary>
''' A browser-like client of the pages served by the web host: it gets a page, then posts back its
''' hidden fields (__VIEWSTATE, __EVENTVALIDATION, __EVENTTARGET …) with the given fields to the page
''' last received (after any redirect), keeping the session cookie. Html is that page.
''' </summary>
Public Class Web
    Private ReadOnly Client As New Net.Http.HttpClient
    Private Url As Uri
    Public Html As String

    Public Sub New(ByVal Url As String)
        Receive(Client.GetAsync(Url).Result)
    End Sub

    Private Sub Receive(ByVal Answer As Net.Http.HttpResponseMessage)
        Url = Answer.RequestMessage.RequestUri
        Html = Answer.Content.ReadAsStringAsync().Result
    End Sub

    ''' <summary>Posts the page back with the given fields (name, value, name, value …) and returns the answer.</summary>
    Public Function Post(ByVal ParamArray Fields() As String) As String
        Dim Form As New Dictionary(Of String, String)
        For Each Hidden As Match In Regex.Matches(Html, "<input type=""hidden"" name=""([^""]*)""[^>]* value=""([^""]*)""")
            Form(Hidden.Groups(1).Value) = Net.WebUtility.HtmlDecode(Hidden.Groups(2).Value)
        Next
        For i As Integer = 0 To Fields.Length - 1 Step 2
            Form(Fields(i)) = Fields(i + 1)
        Next
        Receive(Client.PostAsync(Url, New Net.Http.FormUrlEncodedContent(Form)).Result)
        Return Html
    End Function
End Class
