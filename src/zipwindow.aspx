<%@ Page Inherits="admin_passwords_zipwindow" CodeBehind="zipwindow.aspx.vb" AutoEventWireup="false" %>
<%@ Register Assembly="Telerik.Web.UI" Namespace="Telerik.Web.UI" TagPrefix="telerik" %>
<!DOCTYPE html>
<html>
<head id="Head1" runat="server">
    <title>Zip File Password</title>
    <asp:Literal ID="litHead" runat="server" />
    <telerik:RadCodeBlock ID="RadCodeBlock1" runat="server">
    <script type="text/javascript">
        // The report belongs to the window that opened this one.
        function RunReport() {
            var Opener = window.opener;
            if (Opener && Opener.RunReport) Opener.RunReport();
            window.close();
        }
    </script>
    </telerik:RadCodeBlock>
</head>
<body>
    <form id="form1" runat="server">
    <telerik:RadScriptManager ID="RadScriptManager1" runat="server" />
    <telerik:RadAjaxManager ID="RadAjaxManager1" runat="server" />
    <telerik:RadAjaxPanel ID="MainPanel" runat="server">
        <asp:Image ID="Image2" runat="server" ImageUrl="blank.gif" AlternateText="" />
        <asp:Label ID="Label7" runat="server" AssociatedControlID="Password" Text="Password for the zip file:" />
        <asp:TextBox ID="Password" runat="server" TextMode="Password" />
        <p>
            <asp:LinkButton ID="RunReportButton" runat="server" Text="Run Report" />
            <asp:LinkButton ID="CancelButton" runat="server" Text="Cancel" OnClientClick="window.close(); return false;" />
        </p>
    </telerik:RadAjaxPanel>
    </form>
</body>
</html>
