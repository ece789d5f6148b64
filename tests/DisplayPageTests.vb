''' <summary>
''' Signs in through the sign-in stand-in and requests the TV display of the site that the
''' README's test command serves on loopback.
''' </summary>
Public Class DisplayPageTests
    Private Const Site As String = "http://127.0.0.1:8080/"

    ''' <summary>Signs in with the given fields and returns the page that the sign-in leads to.</summary>
    Private Shared Function SignIn(userName As String, userRealName As String) As String
        Dim handler As New HttpClientHandler With {.CookieContainer = New CookieContainer()}
        Using client As New HttpClient(handler)
            Dim fields As New FormUrlEncodedContent(New Dictionary(Of String, String) From {
                {"UserName", userName}, {"UserRealName", userRealName}})
            Dim response = client.PostAsync(Site & "SignIn.axd", fields).Result
            Assert.Equal(HttpStatusCode.OK, response.StatusCode)
            Return response.Content.ReadAsStringAsync().Result
        End Using
    End Function

    <Fact>
    Public Sub DisplayPageIsTheMastersLayoutAroundThePagesContent()
        Dim page = SignIn("cnurse", "CHARGE NURSE")
        ' Every slice of the master's markup opens and closes its elements in place.
        XDocument.Parse(page)
        Dim marks = {"<!DOCTYPE html>", "<title>", "CSS/style.css", "jquery.min.js", "jquery-ui-1.10.0.custom.css",
                     "ClockStyle.css", "</head>", "<body", "Hospital Name", "<div style=""display:none;"">",
                     "Address, City, State.", "<span>Charge Nurse</span>", "<div id=""display""></div>"}
        Dim at = 0
        For Each mark In marks
            Dim found = page.IndexOf(mark, at, StringComparison.Ordinal)
            Assert.True(found >= 0, mark & " is missing or out of place")
            at = found + mark.Length
        Next
        Assert.EndsWith("</body>" & vbLf & "</html>", page)
    End Sub

    <Theory>
    <InlineData("cnurse", "CHARGE NURSE", "Charge Nurse")>
    <InlineData("CNURSE", "   ", "Cnurse")>
    <InlineData("cnurse", "tom & jerry", "Tom &amp; Jerry")>
    Public Sub DisplayPageShowsTheUsersNameInProperCase(userName As String, userRealName As String, shown As String)
        Assert.Contains("<span>" & shown & "</span>", SignIn(userName, userRealName))
    End Sub

    <Fact>
    Public Sub DisplayPageRendersWithNoNameInTheSession()
        Using client As New HttpClient()
            Dim response = client.GetAsync(Site & "TV/Default.aspx").Result
            Assert.Equal(HttpStatusCode.OK, response.StatusCode)
            Assert.Contains("<span></span>", response.Content.ReadAsStringAsync().Result)
        End Using
    End Sub
End Class
