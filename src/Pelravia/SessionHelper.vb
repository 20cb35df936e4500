Imports Pelravia.Bank

Namespace Pelravia.WebLibrary

    ''' <summary>
    ''' Both accessors go through HttpContext.Current.Session, so they work only inside a request
    ''' that has session state.
    ''' </summary>
    Public Class SessionHelper
        ' The signed-in user, kept in the session.
        Public Shared Property User() As User
            Get
                ' Gives Nothing when no user has been stored yet.
                Return CType(HttpContext.Current.Session("User"), User)
            End Get
            Set(ByVal value As User)
                HttpContext.Current.Session("User") = value
            End Set
        End Property
    End Class

End Namespace
