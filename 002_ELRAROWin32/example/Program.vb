Imports ELRARO.Win32.Windows

''' <summary>
''' Shows a small form standing for the program to be driven, then reads and drives it through
''' ELRARO.Win32.
''' </summary>
Module Program

    Private Sub Pump()
        For intStep As Integer = 1 To 50
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(10)
        Next
    End Sub

    Sub Main()
        Dim objList As New ListView With {.View = View.Details, .Dock = DockStyle.Fill}
        objList.Columns.Add("Fruit") : objList.Columns.Add("Colour")
        For Each strRow In {"Apple|Red", "Banana|Yellow", "Plum|Purple"}
            objList.Items.Add(New ListViewItem(strRow.Split("|"c)))
        Next
        Dim objForm As New Form With {.Text = "Fruit list", .StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(100, 100, 300, 200)}
        objForm.Controls.Add(objList)
        objForm.Show()
        Pump()

        Dim objWindows As New WindowCollection()
        objWindows.LoadWindows()
        Console.WriteLine("Windows: " & String.Join(", ", objWindows.Select(Function(w) w.Title)))

        Console.WriteLine("Fruit list at {0},{1}, {2}x{3}", WindowPosition.X("Fruit list"), WindowPosition.Y("Fruit list"),
                          WindowPosition.Width("Fruit list"), WindowPosition.Height("Fruit list"))
        WindowPosition.Move("Fruit list", 250, 180)
        Console.WriteLine("Moved to {0},{1}", WindowPosition.X("Fruit list"), WindowPosition.Y("Fruit list"))

        Dim objView As New ELRARO.Win32.Controls.ListViewControls.Listview("ListView1", New Window With {.Title = "Fruit list"})
        For intRow As Integer = 0 To objView.Items.Count - 1
            Console.WriteLine("Row {0}: {1}, {2}", intRow, objView.Items(intRow).Text, objView.Items(intRow).SubItems(1).Text)
        Next
        objView.Select(1)
        Console.WriteLine("Selected: " & objView.SelectedItems(0).Text)
        objForm.Close()
    End Sub

End Module
