Namespace Pelravia.Bank

    ''' <summary>
    ''' Serializable, so session stores outside the process can hold it.
    ''' </summary>
    <Serializable()>
    Public Class User
        Public Property UserId As Integer
    End Class

End Namespace
