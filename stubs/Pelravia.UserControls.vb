' Stand-in for the web app's message box: shows the message to the user as an alert on the current page.
Namespace Pelravia.UserControls
    Public Class MessageBox
        Public Shared Sub Show(ByVal message As String)
            Dim page As System.Web.UI.Page = System.Web.HttpContext.Current.Handler
            Dim script As String = "alert(" & System.Web.HttpUtility.JavaScriptStringEncode(message, True) & ");"
            page.ClientScript.RegisterStartupScript(GetType(MessageBox), "MessageBox", script, True)
        End Sub
    End Class
End Namespace
