Namespace Passwordstate

    Public Class Common

        ' Stops the page when the browser sends the cookie of a session that has ended.
        Public Shared Sub QuerySessionStatus(ByVal PagePath As String)
            Dim Context As HttpContext = HttpContext.Current
            If Context.Session.IsNewSession AndAlso InStr(Context.Request.Headers("Cookie"), "ASP.NET_SessionId") > 0 Then
                Context.Response.Write("Your session has expired: please reopen " & HttpUtility.HtmlEncode(PagePath) & ".")
                Context.Response.End()
            End If
        End Sub

        Public Shared Function ReturnCSSStyling() As String
            Return "<style>body{font:12px Arial,sans-serif;background:#f4f6f8}a{margin-right:8px}</style>"
        End Function

    End Class

End Namespace
