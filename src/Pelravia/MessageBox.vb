Namespace Pelravia.UserControls

    ' The web message box: the browser shows each message in an alert when the answer to the request loads.
    Public Class MessageBox
        Public Shared Sub Show(ByVal message As String)
            Dim page As Page = CType(HttpContext.Current.Handler, Page)
            page.ClientScript.RegisterStartupScript(GetType(MessageBox), Guid.NewGuid().ToString(),
                "alert(" & HttpUtility.JavaScriptStringEncode(message, True) & ");", True)
        End Sub
    End Class

End Namespace
