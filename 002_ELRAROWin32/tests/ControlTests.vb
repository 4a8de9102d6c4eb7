Imports ELRARO.Win32.Windows

Public Class ControlTests

    Private Const T As String = "Control window"

    Private Function ShowControls(ByRef objList As ListView) As Form
        objList = New ListView With {.View = View.Details, .Bounds = New Rectangle(10, 60, 200, 120)}
        objList.Columns.Add("Name") : objList.Columns.Add("Size")
        For Each strRow In {"alpha", "beta", "gamma"}
            objList.Items.Add(New ListViewItem({strRow, strRow.Length.ToString()}))
        Next
        Return ShowForm(T, New Button With {.Text = "One", .Bounds = New Rectangle(10, 10, 80, 30)},
                        New Button With {.Text = "Two", .Location = New Point(100, 10)},
                        objList, New TextBox With {.Location = New Point(220, 10)})
    End Function

    <Fact>
    Public Sub ControlPositionOfNamedAndActiveWindow()
        Dim objList As ListView = Nothing
        Using objForm As Form = ShowControls(objList)
            Dim objActive As New Controls.ControlPosition()
            For Each objMeasures In {New Integer() {Controls.ControlPosition.X(T, "ListView1"), Controls.ControlPosition.Y(T, "ListView1"),
                                                    Controls.ControlPosition.Left(T, "ListView1"), Controls.ControlPosition.Top(T, "ListView1"),
                                                    Controls.ControlPosition.Width(T, "ListView1"), Controls.ControlPosition.Height(T, "ListView1"),
                                                    Controls.ControlPosition.Right(T, "ListView1"), Controls.ControlPosition.Bottom(T, "ListView1")},
                                     New Integer() {objActive.X("ListView1"), objActive.Y("ListView1"), objActive.Left("ListView1"),
                                                    objActive.Top("ListView1"), objActive.Width("ListView1"), objActive.Height("ListView1"),
                                                    objActive.Right("ListView1"), objActive.Bottom("ListView1")}}
                Assert.Equal(New Integer() {10, 60, 10, 60, 200, 120, 210, 180}, objMeasures)
            Next
            Controls.ControlPosition.Move(T, "Button2", 30, 200)
            Controls.ControlPosition.Resize(T, "Button2", 90, 40)
            Assert.Equal(New Rectangle(30, 200, 90, 40), objForm.Controls(1).Bounds)
            objActive.Move("Button1", 20, 240)
            objActive.Resize("Button1", 70, 20)
            Assert.Equal(New Rectangle(20, 240, 70, 20), objForm.Controls(0).Bounds)
            Assert.Equal(-1, Controls.ControlPosition.Width(T, "Button3"))
            Assert.Equal(-1, objActive.X("Edit9"))
            Assert.Equal(-1, objActive.Right("Edit9"))
            Assert.Equal(-1, Controls.ControlPosition.Bottom("No such window", "ListView1"))
            Assert.True(Controls.Control.Exists(T, "TextBox1"))
            Assert.False(Controls.Control.Exists(T, "TextBox2"))
            Assert.False(Controls.Control.Exists("No such window", "TextBox1"))
        End Using
    End Sub

    <Fact>
    Public Sub ListviewReadsAndSelectsRows()
        Dim objList As ListView = Nothing
        Using objForm As Form = ShowControls(objList)
            Dim objView As New Controls.ListViewControls.Listview("ListView1", New Window With {.Title = T})
            Assert.Equal(3, objView.Items.Count)
            Assert.Equal("beta", objView.Items(1).Text)
            Assert.Equal("5", objView.Items(2).SubItems(1).Text)
            Assert.Equal(2, objView.Columns.Count)
            objView.Select(1)
            Assert.True(objList.Items(1).Selected)
            Assert.True(objView.Items(1).Selected)
            objView.DeSelect(1)
            Assert.False(objList.Items(1).Selected)
            objView.SelectAll()
            Assert.Equal(3, objView.SelectedItems.Count)
            objView.SelectedItems.Clear()
            Assert.Equal(0, objView.SelectedItems.Count)
            objView.Items(0).Select() : objView.Items(2).Select()
            Assert.Equal("gamma", objView.SelectedItems(1).Text)
            Assert.Equal(2, objView.SelectedIndex)
            objView.SelectedItems(2).ToString()
            Assert.Equal(-1, objView.SelectedIndex)
            objView.Items(2).DeSelect()
            Assert.Equal(1, objView.SelectedItems.Count)
            objView.View = Controls.ListViewControls.Listview.Views.List
            Assert.Equal(View.List, objList.View)
            Assert.Equal(Controls.ListViewControls.Listview.Views.List, objView.View)
            objView.View = Controls.ListViewControls.Listview.Views.Default
            Assert.Equal(Controls.ListViewControls.Listview.Views.List, objView.View)
            objForm.Controls.Remove(objList)
            Assert.Equal(0, objView.Items.Count)
            Assert.Equal(0, objView.SelectedItems.Count)
            Assert.Equal(0, objView.Columns.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ListviewSendsKeys()
        Dim objList As ListView = Nothing
        Using objForm As Form = ShowControls(objList)
            Dim strKeys As String = ""
            AddHandler objList.KeyPress, Sub(s, e) strKeys &= e.KeyChar
            AddHandler objList.KeyDown, Sub(s, e) If e.KeyCode = Keys.Enter Then strKeys &= "<enter>"
            Dim objView As New Controls.ListViewControls.Listview("ListView1", New Window With {.Title = T})
            objView.SendTextCommand("ab")
            objView.PressEnter()
            Pump()
            Assert.Equal("ab<enter>", strKeys.Replace(vbCr, ""))
        End Using
    End Sub

    <Fact>
    Public Sub WindowClassCollectionNumbersClasses()
        Dim objList As ListView = Nothing
        Using objForm As Form = ShowControls(objList)
            Dim objClasses As New WindowClassCollection(T)
            Assert.Equal({"Button1", "Button2", "ListView1", "TextBox1"}, objClasses.Select(Function(c) c.NumberedClassName))
            Assert.Empty(New WindowClassCollection("No such window"))
        End Using
    End Sub
End Class
