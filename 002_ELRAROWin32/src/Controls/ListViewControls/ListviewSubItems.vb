Namespace Controls.ListViewControls

    ''' <summary>
    ''' Sub-items of the list view's current row, reached through ListViewItem.SubItems.
    ''' </summary>
    Public Class ListViewSubItems

#Region " Constructor"

        Sub New(ByRef ListView As Listview)
            mobjListView = ListView
        End Sub

#End Region

#Region " Private Member Variables"

        Private mobjListView As Listview = Nothing
        Private mobjListViewSubItem As ListViewSubItem = Nothing

#End Region

#Region " Public Member Variables"

        Public ReadOnly Property Count() As Integer
            Get
                Try
                    Dim strResult As String = Common.WindowManager.AutoItx.ControlListView( _
                                mobjListView.ParentWindow.Title, "", mobjListView.ClassName, _
                                "GetSubItemCount", "", "")
                    ' Same "1" rule as the other Count properties, but here an exception gives -1
                    ' rather than 0. The query names no row.
                    If strResult = "1" Then
                        If Not Control.Exists(mobjListView.ParentWindow.Title, mobjListView.ClassName) _
                            Then Return 0
                        Return 1
                    ElseIf IsNumeric(strResult) Then
                        Return CInt(strResult)
                    Else
                        Return -1
                    End If
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As ListViewSubItem
            Get
                ' One ListViewSubItem is reused, so SubItems(0) and SubItems(2) return the same
                ' object, which then reads column 2.
                If mobjListViewSubItem Is Nothing Then _
                    mobjListViewSubItem = New ListViewSubItem(mobjListView)
                mobjListViewSubItem.Index = Index
                Return mobjListViewSubItem
            End Get
        End Property

#End Region

    End Class

End Namespace
