' Asks for a password, stores it in session on button click, then starts the client-side RunReport
' function.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports Telerik.Web.UI
Imports System.Net.Mail
Imports System.Web.UI
Imports System.Web.UI.WebControls

Partial Class admin_passwords_zipwindow
    Inherits System.Web.UI.Page
    Implements System.Web.SessionState.IRequiresSessionState

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If Not Page.IsPostBack Then
            Passwordstate.Common.QuerySessionStatus(Page.Request.Url.AbsolutePath)
            litHead.Text = Environment.NewLine & Passwordstate.Common.ReturnCSSStyling()
            Password.Focus()

            ' Set only on first load, so button postbacks leave it unchanged.
            Session("ReportRunning") = True
        End If
    End Sub

    Protected Sub RunReportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RunReportButton.Click
        ' An empty password returns early, so session is untouched and no script is registered.
        If Password.Text = "" Then
            RadAjaxManager1.Alert("You must first specify a password.")
            Exit Sub
        End If

        Session("ZipProtection") = Password.Text

        ' Registered after the session write, so the password is stored before RunReport runs.
        ScriptManager.RegisterStartupScript(Me, Me.GetType, "JavaScript", "RunReport();", True)
    End Sub

End Class
