' Drives the zip window as a browser does, served as the README starts it.
Public Class ZipWindowTests

    ''' <summary>
    ''' Every request of one instance shares this container, so the session cookie from the first
    ''' GET returns with the postback; xUnit builds a new instance for each test, so each test
    ''' starts with no cookies.
    ''' </summary>
    Private ReadOnly Cookies As New CookieContainer()
    ' The startup script's call, not the client script's call on the opener.
    Private Const StartupCall As String = "(?<!\.)RunReport\(\);"

    ''' <summary>
    ''' With Form as Nothing this sends a GET; otherwise it posts Form url-encoded. Either way it
    ''' returns the body as text.
    ''' </summary>
    Private Function Send(ByVal Form As String) As String
        Dim Request As HttpWebRequest = WebRequest.Create("http://127.0.0.1:8080/zipwindow.aspx")
        Request.CookieContainer = Cookies
        ' Mono writes the focus script only for a browser.
        Request.UserAgent = "Mozilla/5.0 Firefox/120.0"
        If Form IsNot Nothing Then
            Request.Method = "POST"
            Request.ContentType = "application/x-www-form-urlencoded"
            Using Writer As New StreamWriter(Request.GetRequestStream())
                Writer.Write(Form)
            End Using
        End If
        Using Reader As New StreamReader(Request.GetResponse().GetResponseStream())
            Return Reader.ReadToEnd()
        End Using
    End Function

    ''' <summary>
    ''' This loads the page, copies its hidden state fields into a postback that names
    ''' RunReportButton as the event target, and posts it in the same session.
    ''' </summary>
    Private Function RunReport(ByVal Password As String) As String
        Dim Page As String = Send(Nothing)
        Dim Form As String = "__EVENTTARGET=RunReportButton&__EVENTARGUMENT=&Password=" & Uri.EscapeDataString(Password)
        For Each Name As String In {"__VIEWSTATE", "__EVENTVALIDATION"}
            ' If an input is absent, the match fails and Groups(1).Value is empty, so the field is
            ' posted empty.
            Dim Value As String = Text.RegularExpressions.Regex.Match(Page, "id=""" & Name & """ value=""([^""]*)""").Groups(1).Value
            Form &= "&" & Name & "=" & Uri.EscapeDataString(Value)
        Next
        Return Send(Form)
    End Function

    <Fact>
    Public Sub OpeningShowsStyledWindowWithFocusAndClientScript()
        Dim Page As String = Send(Nothing)
        Assert.Contains("<style>", Page)
        Assert.Contains("<input type=""password"" name=""Password""", Page)
        Assert.Contains("WebForm_AutoFocus('Password')", Page)
        Assert.Contains("function RunReport()", Page)
        Assert.Contains("onclick=""window.close(); return false;""", Page)
    End Sub

    <Fact>
    Public Sub RunReportWithPasswordStartsReport()
        Dim Page As String = RunReport("s3cret")
        Assert.Matches(StartupCall, Page)
        Assert.DoesNotContain("alert(", Page)
    End Sub

    <Fact>
    Public Sub EmptyPasswordAlertsAndStartsNothing()
        Dim Page As String = RunReport("")
        Assert.Contains("alert(""You must first specify a password."");", Page)
        Assert.DoesNotMatch(StartupCall, Page)
    End Sub

    <Fact>
    Public Sub EndedSessionIsRefused()
        ' The server knows no session with this id, so IsNewSession is true while the Cookie
        ' header names ASP.NET_SessionId. QuerySessionStatus then ends the response before any
        ' form renders.
        Cookies.Add(New Cookie("ASP.NET_SessionId", "abcdefghijklmnopqrstuvwx", "/", "127.0.0.1"))
        Dim Page As String = Send(Nothing)
        Assert.Contains("session has expired", Page)
        Assert.DoesNotContain("<form", Page)
    End Sub

End Class
