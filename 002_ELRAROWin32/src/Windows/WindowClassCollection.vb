' Builds the list of window classes that AutoItX reports for one window title, then gives each
' entry a numbered name. The constructor splits the raw list into entries and adds them. Only
' after every entry is added does it call AssignNumberedClassNames, which sorts the list and
' numbers repeated class names in order.
Namespace Windows
    Public Class WindowClassCollection
        Inherits List(Of WindowClass)
        Private Class Sorter
            Implements IComparer(Of WindowClass)


            Public Function Compare(ByVal x As WindowClass, ByVal y As WindowClass) As Integer Implements IComparer(Of WindowClass).Compare
                ' Null class names sort as empty strings, and the ordinal comparison puts
                ' identical names next to each other, which the numbering depends on.
                Return String.CompareOrdinal(If(x.ClassName, ""), If(y.ClassName, ""))
            End Function
        End Class
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal WindowTitle As String)
            Try
                Dim ClassListRaw As String = Common.WindowManager.AutoItx.WinGetClassList(WindowTitle, "")
                Dim Classes() As String
                Dim ThisClass As WindowClass

                ' A result of "1" is taken to mean there is no class list, so the collection stays
                ' empty and nothing is numbered.
                If ClassListRaw = "1" Then
                    Exit Sub
                End If

                ' Entries are separated by line feeds, and blank or whitespace-only entries are
                ' skipped below.
                Classes = Split(ClassListRaw, vbLf)
                For Each Item As String In Classes
                    If Item.Trim.Length > 0 Then
                        ThisClass = New WindowClass(WindowTitle)
                        ThisClass.ClassName = Item
                        Me.Add(ThisClass)
                    End If
                Next

                AssignNumberedClassNames()
            Catch ex As Exception
                ' AutoIt will throw an exception if no class list can be found
                AssignNumberedClassNames()
            End Try


        End Sub

        Private Sub AssignNumberedClassNames()
            Me.Sort(New Sorter)
            Dim ClassNumberingName As String = ""
            Dim Counter As Integer = 1
            For Each ThisClass As WindowClass In Me
                ' The counter restarts whenever the name changes, so a sorted Button, Button, Edit
                ' becomes Button1, Button2, Edit1.
                If ThisClass.ClassName = ClassNumberingName Then
                    Counter += 1
                Else
                    Counter = 1
                End If
                ' this is what the status bar will show us as the window class because of AutoItX's class scheme
                ThisClass.NumberedClassName = ThisClass.ClassName & Counter.ToString
                ClassNumberingName = ThisClass.ClassName
            Next
        End Sub
    End Class
End Namespace
