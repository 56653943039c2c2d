Imports System.Net
Imports Xunit

Public Class ParticipantPageTests
    ''' <summary>
    ''' Asks a server on local port 8080 for the page without following redirects, and returns
    ''' Nothing when no Location header comes back.
    ''' </summary>
    Private Function Location(query As String) As String
        Dim request As HttpWebRequest = WebRequest.Create("http://127.0.0.1:8080/Participant.aspx?" & query)
        request.AllowAutoRedirect = False
        Using response = request.GetResponse()
            Return response.Headers("Location")
        End Using
    End Function

    <Fact>
    Public Sub PendingFormIsNotRedirected()
        ' A pending form writes text instead of redirecting, so no Location header is sent.
        Assert.Null(Location("pid=2"))
    End Sub

    <Fact>
    Public Sub RedirectsToLatestOrChosenFormView()
        ' Without rfid the page picks form 11, while rfid=10 selects form 10 and the 2011 view
        ' page.
        Assert.Equal("/apps/forms/PolstFormView.aspx?rid=1&rfid=11&pid=1", Location("pid=1"))
        Assert.Equal("/apps/forms/PolstFormView2011.aspx?rid=1&rfid=10&pid=1", Location("pid=1&rfid=10"))
    End Sub
End Class
