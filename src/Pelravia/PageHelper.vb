Namespace Pelravia.WebLibrary

    Public Enum eControlState
        Enable
        Disable
        Display
    End Enum

    Public Class PageHelper
        ' Enable and Disable set the controls' Enabled; Display empties text boxes and labels for a new entry.
        Public Shared Sub ResetControls(ByVal state As eControlState, ByVal ParamArray controls() As WebControl)
            For Each ctl As WebControl In controls
                If state = eControlState.Display Then
                    If TypeOf ctl Is ITextControl Then CType(ctl, ITextControl).Text = String.Empty
                Else
                    ctl.Enabled = (state = eControlState.Enable)
                End If
            Next
        End Sub
    End Class

End Namespace
