Option Strict On

Namespace Controls.ListViewControls

    ''' <summary>
    ''' Holds no row number of its own. Every member uses the list view's current SelectedIndex, so
    ''' one instance stands for whichever row was indexed last.
    ''' </summary>
    Public Class ListViewItem

#Region " Constructor"

        Sub New(ByRef ListView As Listview)
            mobjListView = ListView
        End Sub

#End Region

#Region " Declarations"

        Private mobjListView As Listview = Nothing
        Private mobjListViewSubItems As ListViewSubItems = Nothing

#End Region

#Region " Public Member Variables"

        Public ReadOnly Property ListView() As Listview
            Get
                Return mobjListView
            End Get
        End Property
        Public ReadOnly Property SubItems() As ListViewSubItems
            Get
                ' Created once and shared. The sub-items also follow the list view's
                ' SelectedIndex.
                If mobjListViewSubItems Is Nothing Then _
                    mobjListViewSubItems = New ListViewSubItems(mobjListView)
                Return mobjListViewSubItems
            End Get
        End Property
        Public ReadOnly Property Text() As String
            Get
                Try
                    ' Sub-item "0" is the first column of the current row.
                    Return Common.WindowManager.AutoItx.ControlListView(mobjListView.ParentWindow.Title, "", mobjListView.ClassName, _
                                        "GetText", mobjListView.SelectedIndex.ToString, "0")
                Catch ex As Exception
                    Return ""
                End Try
            End Get
        End Property
        Public ReadOnly Property Selected() As Boolean
            Get
                Try
                    Dim strResult As String
                    strResult = Common.WindowManager.AutoItx.ControlListView(mobjListView.ParentWindow.Title, "", mobjListView.ClassName, _
                                        "IsSelected", mobjListView.SelectedIndex.ToString, "")
                    ' Only an exact "1" counts as selected; any other reply, or an exception,
                    ' gives False.
                    If strResult = "1" Then Return True Else Return False
                Catch ex As Exception
                    Return False
                End Try
            End Get
        End Property

#End Region

#Region " Public Functions"

        Public Sub [Select]()
            Try
                ' If SelectedIndex is -1, e.g. after an out-of-range SelectedItems lookup, -1 is
                ' what gets passed as the row.
                Common.WindowManager.AutoItx.ControlListView(mobjListView.ParentWindow.Title, "", mobjListView.ClassName, _
                                        "Select", mobjListView.SelectedIndex.ToString, "")
            Catch ex As Exception

            End Try
        End Sub
        Public Sub DeSelect()
            Try
                Common.WindowManager.AutoItx.ControlListView(mobjListView.ParentWindow.Title, "", mobjListView.ClassName, _
                                        "DeSelect", mobjListView.SelectedIndex.ToString, "")
            Catch ex As Exception

            End Try
        End Sub

#End Region

    End Class

End Namespace
