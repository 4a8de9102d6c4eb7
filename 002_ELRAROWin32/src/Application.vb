''' <summary>
''' The program whose windows are driven: ActiveWindow is a new Window holding the active window's
''' title at the time of the call.
''' </summary>
Public Class Application

    Public ReadOnly Property ActiveWindow() As Windows.Window
        Get
            Dim objWindow As New Windows.Window()
            objWindow.Title = Common.WindowManager.AutoItx.WinGetTitle("", "")
            Return objWindow
        End Get
    End Property

End Class
