Namespace Windows
    ''' <summary>
    ''' One control class of a window: ClassName as AutoItX lists it, NumberedClassName with its
    ''' number among the window's controls of that class (Button2).
    ''' </summary>
    Public Class WindowClass

        Private mstrWindowTitle As String = ""

        Public Sub New(ByVal WindowTitle As String)
            mstrWindowTitle = WindowTitle
        End Sub

        Public Property ClassName() As String
        Public Property NumberedClassName() As String
    End Class
End Namespace
