Namespace Pelravia.UserControls

    ' The date picker: a date box.
    Partial Public Class PelraviaDatePicker
        Inherits System.Web.UI.UserControl

        Protected WithEvents uxDate As Global.System.Web.UI.WebControls.TextBox

        ''' <summary>
        ''' Passes the box's raw string both ways with no parsing or checking, so callers must
        ''' handle the date format themselves.
        ''' </summary>
        Public Property Text() As String
            Get
                Return uxDate.Text
            End Get
            Set(ByVal value As String)
                uxDate.Text = value
            End Set
        End Property
    End Class

End Namespace
