Imports ELRARO.Win32.Settings
Imports ELRARO.Win32.Windows

Public Class ClickTests

    <Fact>
    Public Sub ClickHitsTheButton()
        Dim objButton As New Button With {.Text = "Press", .Bounds = New Rectangle(40, 50, 100, 40)}
        Dim intClicks As Integer = 0
        AddHandler objButton.Click, Sub() intClicks += 1
        Using objOther As Form = ShowForm("Other window"), objForm As Form = ShowForm("Click window", objButton)
            Dim objScreen As Point = objButton.PointToScreen(New Point(20, 20))
            objOther.Activate() : Pump()
            Window.Click("Click window", objScreen.X - objForm.Left, objScreen.Y - objForm.Top)
            Pump()
            Assert.Equal(1, intClicks)
            Dim objWindow As New Window With {.Title = "Click window"}
            objWindow.Click(objScreen.X - objForm.Left, objScreen.Y - objForm.Top)
            Pump()
            Assert.Equal(2, intClicks)
            WindowManager.Settings.MouseSettings.CoordinateMode = CoordinateModes.EntireScreen
            Try
                objWindow.Click(objScreen.X, objScreen.Y)
                Pump()
                Assert.Equal(3, intClicks)
            Finally
                WindowManager.Settings.MouseSettings.CoordinateMode = CoordinateModes.ActiveWindow
            End Try
        End Using
    End Sub
End Class
