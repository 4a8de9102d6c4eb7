Namespace Controls.ListViewControls

    ''' <summary>
    ''' One column of the list view's current row: the row comes from SelectedIndex and the column
    ''' from Index.
    ''' </summary>
    Public Class ListViewSubItem

#Region " Constructor"

        Sub New(ByRef ListView As Listview)
            mobjListView = ListView
        End Sub

#End Region

#Region " Private Member Variables"

        Private mobjListView As Listview = Nothing
        Private mintIndex As Integer = 0

#End Region

#Region " Public Member Variables"

        Public Property Index() As Integer
            Get
                Return mintIndex
            End Get
            Set(ByVal Value As Integer)
                ' Negative indexes clamp to the first column, e.g. -3 becomes 0.
                If Value < 0 Then Value = 0
                mintIndex = Value
            End Set
        End Property
        Public ReadOnly Property Text() As String
            Get
                Try
                    Dim strResult As String = Common.WindowManager.AutoItx.ControlListView(mobjListView.ParentWindow.Title, "", _
                                                        mobjListView.ClassName, "GetText", mobjListView.SelectedIndex.ToString, _
                                                        mintIndex.ToString)
                    ' A "1" is returned as text only while the control exists; otherwise the
                    ' result is "", the same as on an exception.
                    If strResult = "1" Then
                        If Not Control.Exists(mobjListView.ParentWindow.Title, mobjListView.ClassName) _
                                Then Return ""
                        Return "1"
                    Else
                        Return strResult
                    End If
                Catch ex As Exception
                    Return ""
                End Try
            End Get
        End Property

#End Region

    End Class

End Namespace
