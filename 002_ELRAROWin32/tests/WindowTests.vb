Imports ELRARO.Win32.Windows
Imports ELRARO.Win32.Settings.Window

Public Class WindowTests

    <Fact>
    Public Sub GetInstanceGivesOneManager()
        Assert.Same(WindowsManager.GetInstance(), WindowsManager.GetInstance())
        Assert.Same(WindowsManager.GetInstance(), Common.WindowManager)
    End Sub

    Private Sub CheckCommands(ByVal objForm As Form, ByVal objOther As Form, ByVal Minimize As Action, ByVal Maximize As Action,
                              ByVal Restore As Action, ByVal Hide As Action, ByVal Show As Action, ByVal Disable As Action,
                              ByVal Enable As Action, ByVal SetFocus As Action, ByVal Close As Action)
        Minimize() : Assert.Equal(FormWindowState.Minimized, objForm.WindowState)
        Maximize() : Assert.Equal(FormWindowState.Maximized, objForm.WindowState)
        Restore() : Assert.Equal(FormWindowState.Normal, objForm.WindowState)
        Hide() : Assert.False(objForm.Visible)
        Show() : Assert.True(objForm.Visible)
        Disable() : Assert.False(objForm.Enabled)
        Enable() : Assert.True(objForm.Enabled)
        objOther.Activate() : Pump()
        SetFocus() : Assert.Same(objForm, Form.ActiveForm)
        Close() : Assert.True(objForm.IsDisposed)
    End Sub

    <Fact>
    Public Sub InstanceCommandsChangeTheForm()
        Using objOther As Form = ShowForm("Other window"), objForm As Form = ShowForm("Command window")
            Dim w As New Window With {.Title = "Command window"}
            CheckCommands(objForm, objOther, AddressOf w.Minimize, AddressOf w.Maximize, AddressOf w.Restore, AddressOf w.Hide,
                          AddressOf w.Show, AddressOf w.Disable, AddressOf w.Enable, AddressOf w.SetFocus, AddressOf w.Close)
        End Using
        Using objForm As Form = ShowForm("Kill window")
            Dim objWindow As New Window With {.Title = "Kill window"}
            objWindow.Kill()
            Assert.True(objForm.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub SharedCommandsChangeTheForm()
        Const T As String = "Shared command window"
        Using objOther As Form = ShowForm("Other window"), objForm As Form = ShowForm(T)
            CheckCommands(objForm, objOther, Sub() Window.Minimize(T), Sub() Window.Maximize(T), Sub() Window.Restore(T),
                          Sub() Window.Hide(T), Sub() Window.Show(T), Sub() Window.Disable(T), Sub() Window.Enable(T),
                          Sub() Window.SetFocus(T), Sub() Window.Close(T))
        End Using
        Using objForm As Form = ShowForm("Kill window")
            Window.Kill("Kill window")
            Assert.True(objForm.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub QueriesFindTheWindow()
        Using objForm As Form = ShowForm("Query window one", New Label With {.Text = "Hello"})
            Dim objWindow As New Window With {.Title = "Query win"}
            Assert.Equal("Query window one", objWindow.FullTitle)
            Assert.Equal("Query window one", Window.FullTitle("Query win"))
            Assert.Equal(objForm.Handle.ToInt64(), Convert.ToInt64(objWindow.Handle, 16))
            Assert.True(objWindow.Exists)
            Assert.False(Window.Exists("No such window"))
            Assert.True(objWindow.Active)
            Assert.Equal("Hello" & vbLf, objWindow.GetText())
            Assert.Equal(New String() {"Label"}, objWindow.GetClassList().Cast(Of String)())
            Assert.Empty(Window.GetClassList("No such window"))
            Assert.Equal("Query window one", WindowManager.Application.ActiveWindow.Title)
        End Using
    End Sub

    <Fact>
    Public Sub PositionOfNamedAndActiveWindow()
        Using objForm As Form = ShowForm("Position window")
            Dim objActive As New WindowPosition()
            For Each objMeasures In {New Integer() {WindowPosition.X("Position"), WindowPosition.Y("Position"), WindowPosition.Left("Position"),
                                                    WindowPosition.Top("Position"), WindowPosition.Width("Position"),
                                                    WindowPosition.Height("Position"), WindowPosition.Right("Position"),
                                                    WindowPosition.Bottom("Position")},
                                     New Integer() {objActive.X, objActive.Y, objActive.Left, objActive.Top, objActive.Width,
                                                    objActive.Height, objActive.Right, objActive.Bottom}}
                Assert.Equal(New Integer() {objForm.Left, objForm.Top, objForm.Left, objForm.Top, objForm.Width, objForm.Height,
                                            objForm.Right, objForm.Bottom}, objMeasures)
            Next
            WindowPosition.Move("Position", 150, 120)
            Assert.Equal(New Point(150, 120), objForm.Location)
            WindowPosition.Resize("Position", 350, 250)
            Assert.Equal(New Rectangle(150, 120, 350, 250), objForm.Bounds)
            objActive.Move(160, 130)
            Assert.Equal(New Point(160, 130), objForm.Location)
            objActive.Resize(300, 200)
            Assert.Equal(New Rectangle(160, 130, 300, 200), objForm.Bounds)
            Assert.Equal(-1, WindowPosition.Width("No such window"))
            Assert.Equal(-1, WindowPosition.X("No such window"))
            Assert.Equal(-1, WindowPosition.Right("No such window"))
            Assert.Equal(-1, WindowPosition.Bottom("No such window"))
            Assert.Equal(-1, New Window With {.Title = "No such window"}.Positioning.Right)
            Using objOther As Form = ShowForm("Other window")
                objOther.Bounds = New Rectangle(300, 250, 200, 100)
                Dim objPositioning As WindowPosition = New Window With {.Title = "Position"}.Positioning
                Assert.Equal(New Integer() {objForm.Left, objForm.Width, objForm.Bottom}, {objPositioning.X, objPositioning.Width, objPositioning.Bottom})
                objPositioning.Move(170, 140)
                Assert.Equal(New Point(170, 140), objForm.Location)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub WindowSettingsReachAutoItX()
        Dim objSettings As Settings.Window.Settings = WindowManager.Settings.WindowSettings
        Using objForm As Form = ShowForm("Settings window", New Label With {.Text = "Shown"}, New Label With {.Text = "Hidden", .Visible = False})
            objSettings.WindowsTitleMatchMode = TitleMatchMode.Exact
            Assert.False(Window.Exists("Settings"))
            Assert.True(Window.Exists("Settings window"))
            objSettings.WindowsTitleMatchMode = TitleMatchMode.SubString
            Assert.True(Window.Exists("window"))
            objSettings.DetectHiddenText = False
            Assert.Equal("Shown" & vbLf, Window.GetText("Settings window"))
            objSettings.DetectHiddenText = True
            Assert.Equal("Shown" & vbLf & "Hidden" & vbLf, Window.GetText("Settings window"))
        End Using
    End Sub
End Class
