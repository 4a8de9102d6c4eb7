Namespace Controls

    Public Class Control

        ''' <summary>
        ''' AutoItX gives an empty handle when the window or the control is missing.
        ''' </summary>
        Public Shared Function Exists(ByVal WindowTitle As String, ByVal Control As String) As Boolean
            Return Common.WindowManager.AutoItx.ControlGetHandle(WindowTitle, "", Control) <> ""
        End Function

    End Class

End Namespace
