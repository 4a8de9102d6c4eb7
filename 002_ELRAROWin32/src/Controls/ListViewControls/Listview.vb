Namespace Controls.ListViewControls

    ''' <summary>
    ''' Wraps a list view in another program, found by the parent window's title and the class name.
    ''' SelectedIndex is the single row cursor that every item, sub-item and selected-item accessor
    ''' reads, so indexing an item moves it.
    ''' </summary>
    Public Class Listview

#Region " Constructor"

        ''' <summary>
        ''' Without a class name and parent window, every call below fails inside its Try and does
        ''' nothing.
        ''' </summary>
        Sub New()
        End Sub
        Sub New(ByVal ClassName As String)
            mstrClassName = ClassName
        End Sub
        Sub New(ByVal ClassName As String, ByRef ParentWindow As ELRARO.Win32.Windows.Window)
            mstrClassName = ClassName
            mobjParentWindow = ParentWindow
        End Sub

#End Region

#Region " Enums"

        Public Enum Views
            List
            Details
            SmallIcons
            LargeIcons
            [Default]
        End Enum

#End Region

#Region " Private Member Variables"

        Private mstrClassName As String = ""
        Private mobjParentWindow As ELRARO.Win32.Windows.Window = Nothing

        Private mobjItems As ListViewItems = Nothing
        Private mobjSelectedItems As ListViewSelectedItems = Nothing
        Private mobjView As Views = Views.[Default]
        Private mintSelectedIndex As Integer = -1
        Private mobjColumns As ListViewColumns = Nothing

#End Region

#Region " Public Member Variables"

        Public Property ClassName() As String
            Get
                Return mstrClassName
            End Get
            Set(ByVal Value As String)
                mstrClassName = Value
            End Set
        End Property
        Public Property ParentWindow() As ELRARO.Win32.Windows.Window
            Get
                Return mobjParentWindow
            End Get
            Set(ByVal Value As ELRARO.Win32.Windows.Window)
                mobjParentWindow = Value
            End Set
        End Property
        Public Property SelectedIndex() As Integer
            Get
                Return mintSelectedIndex
            End Get
            Set(ByVal Value As Integer)
                mintSelectedIndex = Value
            End Set
        End Property
        Public ReadOnly Property Items() As ListViewItems
            Get
                If mobjItems Is Nothing Then mobjItems = New ListViewItems(Me)
                Return mobjItems
            End Get
        End Property
        Public ReadOnly Property SelectedItems() As ListViewSelectedItems
            Get
                ' A new wrapper is built on every read, unlike Items and Columns, which are
                ' created once and kept.
                mobjSelectedItems = New ListViewSelectedItems(Me)
                Return mobjSelectedItems
            End Get
        End Property
        Public Property View() As Views
            Get
                Return mobjView
            End Get
            Set(ByVal Value As Views)
                ' The enum name in lower case is the ViewChange argument, e.g. Views.SmallIcons
                ' gives "smallicons".
                Dim strView As String = Value.ToString.ToLower
                Try
                    Common.WindowManager.AutoItx.ControlListView(mobjParentWindow.Title, "", mstrClassName, "ViewChange", strView, "")
                    ' This is only reached when the call did not throw. The getter returns the
                    ' last view set here, never one read back from the control; Default means none
                    ' was set.
                    mobjView = Value
                Catch ex As Exception

                End Try
            End Set
        End Property
        Public ReadOnly Property Columns() As ListViewColumns
            Get
                If mobjColumns Is Nothing Then _
                    mobjColumns = New ListViewColumns(Me)
                Return mobjColumns
            End Get
        End Property

#End Region

#Region " Public Functions"

        Public Sub [Select](ByVal Index As Integer)
            Try
                ' The cursor moves before the call, so it changes even when selecting fails.
                mintSelectedIndex = Index
                Common.WindowManager.AutoItx.ControlListView(mobjParentWindow.Title, "", mstrClassName, "Select", Index.ToString, "")
            Catch ex As Exception

            End Try
        End Sub
        Public Sub DeSelect(ByVal Index As Integer)
            Try
                ' Unlike Select, this leaves SelectedIndex alone.
                Common.WindowManager.AutoItx.ControlListView(mobjParentWindow.Title, "", mstrClassName, "DeSelect", Index.ToString, "")
            Catch ex As Exception

            End Try
        End Sub
        Public Sub SelectAll()
            Try
                Common.WindowManager.AutoItx.ControlListView(mobjParentWindow.Title, "", mstrClassName, "SelectAll", "", "")
            Catch ex As Exception

            End Try
        End Sub
        Public Sub SendTextCommand(ByVal Value As String)
            Try
                ' Flag 0 makes AutoIt treat sequences such as {ENTER} as key names rather than
                ' literal text.
                Common.WindowManager.AutoItx.ControlSend(mobjParentWindow.Title, "", mstrClassName, Value, 0)
            Catch ex As Exception

            End Try
        End Sub
        Public Sub PressEnter()
            Try
                ' The control gets focus first so the keystroke goes to the list view.
                Common.WindowManager.AutoItx.ControlFocus(mobjParentWindow.Title, "", mstrClassName)
                Common.WindowManager.AutoItx.ControlSend(mobjParentWindow.Title, "", mstrClassName, "{ENTER}", 0)
            Catch ex As Exception

            End Try
        End Sub

#End Region

    End Class

End Namespace
