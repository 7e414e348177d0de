' Stand-in for Telerik's commercial controls, which no registry serves: only what the zip window uses.
Namespace Telerik.Web.UI

    Public Class RadScriptManager
        Inherits ScriptManager
    End Class

    ' Its content renders as written.
    Public Class RadCodeBlock
        Inherits Control
    End Class

    Public Class RadAjaxPanel
        Inherits WebControls.Panel
    End Class

    Public Class RadAjaxManager
        Inherits Control

        Public Sub Alert(ByVal Message As String)
            ScriptManager.RegisterStartupScript(Page, Page.GetType, "Alert", "alert(" & HttpUtility.JavaScriptStringEncode(Message, True) & ");", True)
        End Sub
    End Class

End Namespace
