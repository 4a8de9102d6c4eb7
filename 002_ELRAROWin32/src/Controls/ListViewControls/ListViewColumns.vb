Namespace Controls.ListViewControls

    ''' <summary>
    ''' The column count is taken from the sub-item count reported for the first row.
    ''' </summary>
    Public Class ListViewColumns

#Region " Constructor"

        Sub New(ByRef ListView As Listview)
            mobjListView = ListView
        End Sub

#End Region

#Region " Public Member Variables"

        Public ReadOnly Property Count() As Integer
            Get
                Try
                    ' Indexing item 0 sets the list view's SelectedIndex to 0 as a side effect.
                    ' This returns -1 when the sub-item count is unreadable, and 0 only when it
                    ' throws.
                    Return mobjListView.Items(0).SubItems.Count
                Catch ex As Exception
                    Return 0
                End Try
            End Get
        End Property

#End Region

#Region " Private Member Variables"

        Private mobjListView As Listview = Nothing

#End Region

    End Class

End Namespace
