Namespace Controls.ListViewControls

    ''' <summary>
    ''' Indexes rows of the list view by moving its SelectedIndex.
    ''' </summary>
    Public Class ListViewItems

#Region " Constructor"

        Sub New(ByRef ListView As Listview)
            mobjListView = ListView
        End Sub

#End Region

#Region " Protected Member Variables"

        Protected mobjListView As Listview = Nothing

#End Region

#Region " Private Member Variables"

        Private mobjListViewItem As ListViewItem = Nothing

#End Region

#Region " Public Member Variables"

        Public ReadOnly Property Count() As Integer
            Get
                Try
                    Dim strResult As String = _
                            Common.WindowManager.AutoItx.ControlListView(mobjListView.ParentWindow.Title, "", mobjListView.ClassName, _
                                                                    "GetItemCount", "", "")
                    ' A reply of "1" counts as one row only while the control still exists;
                    ' otherwise the count is 0. A non-numeric reply gives -1, and an exception
                    ' gives 0.
                    If strResult = "1" Then
                        If Not Control.Exists(mobjListView.ParentWindow.Title, _
                                                                        mobjListView.ClassName) Then _
                                    Return 0
                        Return 1
                    ElseIf IsNumeric(strResult) Then
                        Return CInt(strResult)
                    Else
                        Return -1
                    End If
                Catch ex As Exception
                    Return 0
                End Try
            End Get
        End Property
        Default Public ReadOnly Property Item(ByVal Index As Integer) As ListViewItem
            Get
                ' One ListViewItem is created and reused, so Items(2) and Items(5) return the same
                ' object, which then refers to row 5.
                If mobjListViewItem Is Nothing Then mobjListViewItem = New ListViewItem(mobjListView)
                ' There is no range check, so any index, including a negative one, becomes the
                ' cursor.
                mobjListView.SelectedIndex = Index
                Return mobjListViewItem
            End Get
        End Property

#End Region

    End Class

End Namespace
