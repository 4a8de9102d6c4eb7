' Keeps Window objects in an ArrayList and looks them up by index or by FullTitle, ignoring case.
' The string indexer calls IndexOf, which scans in order and returns the first match's position or
' -1. The indexer turns -1 into Nothing.
Namespace Windows
Public Class WindowsList
    Inherits ArrayList

    Public Sub New()
        Try
        Catch ex As Exception
        End Try
    End Sub

    Private Class Sorter
        Implements IComparer


        ''' <summary>
        ''' Orders windows by FullTitle using StrComp, which returns -1, 0 or 1. Both arguments must
        ''' be Window objects, or CType throws.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim l_objX As Window = CType(x, Window)
            Dim l_objY As Window = CType(y, Window)
            Return StrComp(l_objX.FullTitle, l_objY.FullTitle)
        End Function

    End Class

#Region "Public Properties"

#Region "Add"

    Public Overridable Overloads Sub Add(ByVal Window As Window)
        MyBase.Add(Window)
    End Sub

#End Region

#Region "Item"

    Default Public Overloads ReadOnly Property Item(ByVal Index As Integer) As Window
        Get
            Return (CType(MyBase.Item(Index), Window))
        End Get
    End Property

#End Region


    Public Overloads ReadOnly Property IndexOf(ByVal WindowTitle As String) As Integer
        Get
            Dim i As Integer
            Dim l_objWindow As Window

            For i = 0 To MyBase.Count - 1
                l_objWindow = CType(MyBase.Item(i), Window)
                ' ToLower on both sides makes "Notepad" match "notepad". A Nothing WindowTitle or
                ' FullTitle throws here.
                If l_objWindow.FullTitle.ToLower() = WindowTitle.ToLower() Then
                    Return i
                End If
            Next

            ' If the loop completes without finding a match, return a default (invalid) value.
            Return -1

        End Get
    End Property

    Default Public Overloads ReadOnly Property Item(ByVal WindowTitle As String) As Window
        Get
            Dim intIndex As Integer = IndexOf(WindowTitle)
            If intIndex = -1 Then
                Return Nothing
            Else
                Return Item(intIndex)
            End If

        End Get
    End Property

#End Region

End Class
End Namespace
