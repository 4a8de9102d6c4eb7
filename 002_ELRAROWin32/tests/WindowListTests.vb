Imports ELRARO.Win32.Windows

Public Class WindowListTests

    Private Function Titles(ByVal objWindows As WindowCollection) As IEnumerable(Of String)
        Return objWindows.Select(Function(w) w.Title)
    End Function

    <Fact>
    Public Sub WindowCollectionListsShownWindows()
        Using objFirst As Form = ShowForm("First listed"), objSecond As Form = ShowForm("Second listed"), objHidden As Form = ShowForm("Hidden listed")
            objHidden.Hide() : Pump()
            Dim objWindows As New WindowCollection()
            objWindows.LoadWindows()
            Assert.Contains("First listed", Titles(objWindows))
            Assert.Contains("Second listed", Titles(objWindows))
            Assert.DoesNotContain("Hidden listed", Titles(objWindows))
            objFirst.Close() : Pump()
            objWindows.Refresh()
            Assert.DoesNotContain("First listed", Titles(objWindows))
            Assert.Contains("Second listed", Titles(objWindows))

            Dim objList As New WindowsList()
            For Each objWindow In objWindows
                objList.Add(objWindow)
            Next
            Dim intIndex As Integer = objList.IndexOf("SECOND listed")
            Assert.Equal("Second listed", objList.Item(intIndex).Title)
            Assert.Same(objList.Item(intIndex), objList.Item("second LISTED"))
            Assert.Equal(-1, objList.IndexOf("Nothing listed"))
            Assert.Null(objList.Item("Nothing listed"))
        End Using
    End Sub
End Class
