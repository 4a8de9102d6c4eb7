''' <summary>
''' AutoItX's class with the window states that AutoIt has and its COM class lacks.
''' </summary>
Public Class AutoItxExtended
    Inherits AutoItX3Lib.AutoItX3Class

    Public ReadOnly Property SW_ENABLE() As Integer = 64
    Public ReadOnly Property SW_DISABLE() As Integer = 65
End Class
