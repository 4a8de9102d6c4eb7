' Fills the list with the top-level windows a user would see as application windows, using the
' user32 EnumWindows call. LoadWindows clears the list and starts the enumeration. Windows calls
' GetAllWindowTitles once for each top-level window, synchronously, before EnumWindows returns.
' The callback adds a Window with the trimmed title only when ProcessIsActiveWindow accepts the
' handle. Refresh simply repeats this full reload.
Imports System.Text

Namespace Windows
    Public Class WindowCollection
        Inherits List(Of Window)
        ''' <summary>
        ''' The callback signature that EnumWindows requires, with the window handle and the lParam
        ''' value passed to EnumWindows.
        ''' </summary>
        Private Delegate Function EnumWindowsCallback(ByVal hWnd As Integer, ByVal lParam As Integer) As Boolean

        Private Declare Function GetWindow Lib "user32.dll" (ByVal hwnd As Integer, ByVal wCmd As Integer) As Integer
        Private Declare Function GetWindowLong Lib "user32.dll" Alias "GetWindowLongA" (ByVal hwnd As Integer, ByVal nIndex As Integer) As Integer
        Private Declare Sub GetWindowText Lib "user32.dll" Alias "GetWindowTextA" (ByVal hWnd As Integer, ByVal lpString As StringBuilder, ByVal nMaxCount As Integer)
        Private Declare Function GetParent Lib "user32.dll" (ByVal hwnd As Integer) As Integer
        Private Declare Function EnumWindowsDllImport Lib "user32.dll" Alias "EnumWindows" (ByVal callback As EnumWindowsCallback, ByVal lParam As Int32) As Integer
        Private Declare Function IsWindowVisible Lib "user32.dll" (ByVal hwnd As Integer) As Boolean


        Private Const GWL_EXSTYLE As Integer = (-20)
        Private Const GW_OWNER As Integer = 4
        Private Const WS_EX_TOOLWINDOW As Integer = &H80
        Private Const WS_EX_APPWINDOW As Integer = &H40000


        Public Sub LoadWindows()
            Me.Clear()
            EnumWindowsDllImport(AddressOf GetAllWindowTitles, 0)
        End Sub
        Public Sub Refresh()
            LoadWindows()
        End Sub

        Private Function GetAllWindowTitles(ByVal hWnd As Integer, ByVal lParam As Integer) As Boolean
            ' Titles longer than the 255-character buffer are cut off.
            Dim RawTitle As New StringBuilder(255)
            Dim NewWindow As Window

            'This is the safe way to get a windows title
            GetWindowText(hWnd, RawTitle, 255)
            If ProcessIsActiveWindow(hWnd) Then
                NewWindow = New Window
                NewWindow.Title = RawTitle.ToString.Trim
                Me.Add(NewWindow)
            End If
            ' Returning True tells EnumWindows to continue with the next window.
            Return True
        End Function

        Private Function ProcessIsActiveWindow(ByVal hWnd As Integer) As Boolean
            Dim WindowTitle As New StringBuilder(255)
            Dim ExtendedWindowStyle As Integer = 0
            Dim HasParent As Boolean = False


            GetWindowText(hWnd, WindowTitle, 255)

            ' This tests for an owner window rather than a parent, so HasParent really means the
            ' window is owned.
            HasParent = GetWindow(hWnd, GW_OWNER) <> 0

            ExtendedWindowStyle = GetWindowLong(hWnd, GWL_EXSTYLE)

            If Not IsWindowVisible(hWnd) Then
                Return False
            End If

            If WindowTitle.ToString.Length = 0 Then
                Return False
            End If

            ' A handle with a parent is rejected.
            If GetParent(hWnd) <> 0 Then
                Return False
            End If

            ' An unowned tool window, such as a floating palette, is rejected.
            If ((ExtendedWindowStyle And WS_EX_TOOLWINDOW) <> 0) And Not HasParent Then
                Return False
            End If

            ' An owned window, such as a dialog, is kept only when it has the app-window style,
            ' which puts it on the taskbar.
            If ((ExtendedWindowStyle And WS_EX_APPWINDOW) = 0) And HasParent Then
                Return False
            End If

            Return True
        End Function
    End Class
End Namespace
