Imports ELRARO.Win32.Windows

Public Class WindowTests

    <Fact>
    Public Sub GetInstanceGivesOneManager()
        Assert.Same(WindowsManager.GetInstance(), WindowsManager.GetInstance())
        Assert.Same(WindowsManager.GetInstance(), Common.WindowManager)
    End Sub

    <Fact>
    Public Sub QueriesFindTheWindow()
        Using objForm As Form = ShowForm("Query window one", New Label With {.Text = "Hello"})
            Dim objWindow As New Window With {.Title = "Query win"}
            Assert.Equal("Query window one", objWindow.FullTitle)
            Assert.Equal(objForm.Handle.ToInt64(), Convert.ToInt64(objWindow.Handle, 16))
            Assert.True(objWindow.Exists)
            Assert.False(Window.Exists("No such window"))
            Assert.True(objWindow.Active)
            Assert.Equal("Hello" & vbLf, objWindow.GetText())
            Assert.Equal(New String() {"Label", ""}, objWindow.GetClassList().Cast(Of String)())
            Assert.Empty(Window.GetClassList("No such window"))
        End Using
    End Sub
End Class
