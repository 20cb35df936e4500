Imports Pelravia.Bank
Imports Pelravia.WebLibrary

' Sign-in stand-in: the bank's sign-in is not rebuilt here. Each new session is signed in as the user
' that web.config names (appSetting SignInUserId), a plain customer, with that user's accounts.
Public Class Global_asax
    Inherits HttpApplication

    Sub Session_Start(ByVal sender As Object, ByVal e As EventArgs)
        Dim userId As Integer = CInt(System.Configuration.ConfigurationManager.AppSettings("SignInUserId"))
        SessionHelper.User = New User With {.UserId = userId}
        Session("ParentLoginId") = Nothing
        Session("HelpDesk_AccountList") = New MelleLio.WsHelpDesk.Proxy.AuthenticationClient().GetHdAccountsAndMenus(userId, Nothing)
    End Sub
End Class
