Namespace Controls.ListViewControls

    ''' <summary>
    ''' Counts, clears and indexes the selected rows. Indexing moves the list view's SelectedIndex
    ''' to the matching row.
    ''' </summary>
    Public Class ListViewSelectedItems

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
                                                                    "GetSelectedCount", "", "")
                    ' Same rule as ListViewItems.Count: "1" counts only while the control exists,
                    ' a non-numeric reply gives -1, and an exception gives 0.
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
        Public Sub Clear()
            Try
                ' The cursor is reset before the call, so it is cleared even if clearing the
                ' selection fails.
                mobjListView.SelectedIndex = -1
                Common.WindowManager.AutoItx.ControlListView(mobjListView.ParentWindow.Title, "", _
                        mobjListView.ClassName, "SelectClear", "", "")
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Index is zero-based among selected rows only: with rows 1, 4 and 7 selected, Index 1
        ''' points the cursor at row 4. An out-of-range index or no match leaves the cursor at -1
        ''' and returns the same shared item.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal Index As Integer) As ListViewItem
            Get
                If mobjListViewItem Is Nothing Then mobjListViewItem = New ListViewItem(mobjListView)
                Dim intCount As Integer = Count
                If intCount < Index + 1 Then
                    mobjListView.SelectedIndex = -1
                    Return mobjListViewItem
                Else
                    Dim intCurrentCount As Integer = 0
                    ' Each Items(intRow) call moves SelectedIndex, and each Selected check is a
                    ' separate query, so the loop makes one query per row until it finds a match.
                    ' The upper bound is read once, when the loop starts.
                    For intRow As Integer = 0 To mobjListView.Items.Count - 1
                        If mobjListView.Items(intRow).Selected Then
                            intCurrentCount += 1
                            If intCurrentCount - 1 = Index Then
                                mobjListView.SelectedIndex = intRow
                                Return mobjListViewItem
                            End If
                        End If
                    Next
                    mobjListView.SelectedIndex = -1
                    Return mobjListViewItem
                End If
            End Get
        End Property

#End Region

    End Class

End Namespace
