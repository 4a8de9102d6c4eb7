' Wraps AutoIt window commands around a stored title, reaching AutoIt through
' WindowManager.AutoItx. Most operations come in pairs: the instance member uses Title, and a
' Shared overload takes the title as a parameter. Title is passed as the match pattern and the
' window-text argument is always "". Most members catch every exception and report failure only as
' "", False or no effect; GetText is the exception. Positioning and Control are created on first
' use and kept for the life of the Window.
Imports ELRARO.Win32.Common
Imports System.Collections.Specialized

Namespace Windows
Public Class Window

    Private mstrTitle As String = ""
    Private mobjPositioning As WindowPosition = Nothing
    Private mobjControl As Controls.Control = Nothing

    Public Property Title() As String
        Get
            Return mstrTitle
        End Get
        Set(ByVal Value As String)
            mstrTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' Looks up a window with the stored title as the pattern and returns the title AutoIt reports
    ''' for it. Any exception gives "".
    ''' </summary>
    Public ReadOnly Property FullTitle() As String
        Get
            Try
                Return WindowManager.AutoItx.WinGetTitle(mstrTitle, "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property FullTitle(ByVal WindowTitle As String) As String
        Get
            Try
                Return WindowManager.AutoItx.WinGetTitle(WindowTitle, "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

#Region "Properties"
    Public ReadOnly Property Control() As Controls.Control
        Get
            If mobjControl Is Nothing Then
                ' Built with no arguments, so it is not tied to this Window's title; it is reused
                ' on later reads.
                mobjControl = New Controls.Control()
            End If
            Return mobjControl
        End Get
    End Property

    Public ReadOnly Property Positioning() As WindowPosition
        Get
            If mobjPositioning Is Nothing Then
                ' Its instance members read this Window's Title.
                mobjPositioning = New WindowPosition(Me)
            End If
            Return mobjPositioning
        End Get
    End Property

    ''' <summary>
    ''' Returns the handle as the string AutoIt gives, or "" if the call throws.
    ''' </summary>
    Public ReadOnly Property Handle() As String
        Get
            Try
                Return WindowManager.AutoItx.WinGetHandle(mstrTitle, "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property Handle(ByVal WindowTitle As String) As String
        Get
            Try
                Return WindowManager.AutoItx.WinGetHandle(WindowTitle, "")
            Catch ex As Exception
                Return ""
            End Try
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' Errors are swallowed, so a caller that must know the window closed should check Exists
    ''' afterwards.
    ''' </summary>
    Public Sub Close()
        Try
            WindowManager.AutoItx.WinClose(mstrTitle, "")
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub Close(ByVal WindowTitle As String)
        Try
            WindowManager.AutoItx.WinClose(WindowTitle, "")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Uses WinKill, which forces the window shut, where Close sends the window a close request.
    ''' Failures are swallowed.
    ''' </summary>
    Public Sub Kill()
        Try
            WindowManager.AutoItx.WinKill(mstrTitle, "")
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub Kill(ByVal WindowTitle As String)
        Try
            WindowManager.AutoItx.WinKill(WindowTitle, "")
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Minimize()
        Try
            ' The state constants are read from the AutoItx object on each call. Minimize,
            ' Maximize, Enable, Disable, Restore, Show and Hide differ only in the constant they
            ' pass.
            WindowManager.AutoItx.WinSetState(mstrTitle, "", WindowManager.AutoItx.SW_MINIMIZE)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub Minimize(ByVal WindowTitle As String)
        Try
            WindowManager.AutoItx.WinSetState(WindowTitle, "", WindowManager.AutoItx.SW_MINIMIZE)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Maximize()
        Try
            WindowManager.AutoItx.WinSetState(mstrTitle, "", WindowManager.AutoItx.SW_MAXIMIZE)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub Maximize(ByVal WindowTitle As String)
        Try
            WindowManager.AutoItx.WinSetState(WindowTitle, "", WindowManager.AutoItx.SW_MAXIMIZE)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Enable()
        Try
            WindowManager.AutoItx.WinSetState(mstrTitle, "", WindowManager.AutoItx.SW_ENABLE)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub Enable(ByVal WindowTitle As String)
        Try
            WindowManager.AutoItx.WinSetState(WindowTitle, "", WindowManager.AutoItx.SW_ENABLE)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Disable()
        Try
            WindowManager.AutoItx.WinSetState(mstrTitle, "", WindowManager.AutoItx.SW_DISABLE)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub Disable(ByVal WindowTitle As String)
        Try
            WindowManager.AutoItx.WinSetState(WindowTitle, "", WindowManager.AutoItx.SW_DISABLE)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Activates the window so that it comes to the foreground; errors are swallowed.
    ''' </summary>
    Public Sub SetFocus()
        Try
            WindowManager.AutoItx.WinActivate(mstrTitle, "")
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub SetFocus(ByVal WindowTitle As String)
        Try
            WindowManager.AutoItx.WinActivate(WindowTitle, "")
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Restore()
        Try
            WindowManager.AutoItx.WinSetState(mstrTitle, "", WindowManager.AutoItx.SW_RESTORE)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub Restore(ByVal WindowTitle As String)
        Try
            WindowManager.AutoItx.WinSetState(WindowTitle, "", WindowManager.AutoItx.SW_RESTORE)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Show()
        Try
            WindowManager.AutoItx.WinSetState(mstrTitle, "", WindowManager.AutoItx.SW_SHOW)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub Show(ByVal WindowTitle As String)
        Try
            WindowManager.AutoItx.WinSetState(WindowTitle, "", WindowManager.AutoItx.SW_SHOW)
        Catch ex As Exception

        End Try
    End Sub

    Public Sub Hide()
        Try
            WindowManager.AutoItx.WinSetState(mstrTitle, "", WindowManager.AutoItx.SW_HIDE)
        Catch ex As Exception

        End Try
    End Sub

    Public Shared Sub Hide(ByVal WindowTitle As String)
        Try
            WindowManager.AutoItx.WinSetState(WindowTitle, "", WindowManager.AutoItx.SW_HIDE)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A thrown exception gives False, the same answer as a window that does not exist.
    ''' </summary>
    Public ReadOnly Property Exists() As Boolean
        Get
            Try
                Return WindowManager.AutoItx.WinExists(mstrTitle, "")
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property Exists(ByVal WindowTitle As String) As Boolean
        Get
            Try
                Return WindowManager.AutoItx.WinExists(WindowTitle, "")
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' True only when AutoIt reports the matched window as the active one; a thrown exception gives
    ''' False.
    ''' </summary>
    Public ReadOnly Property Active() As Boolean
        Get
            Try
                Return WindowManager.AutoItx.WinActive(mstrTitle, "")
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property Active(ByVal WindowTitle As String) As Boolean
        Get
            Try
                Return WindowManager.AutoItx.WinActive(WindowTitle, "")
            Catch ex As Exception
                Return False
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other members, this has no Try, so an exception from AutoIt reaches the caller.
    ''' </summary>
    Public Function GetText() As String
        Return WindowManager.AutoItx.WinGetText(mstrTitle, "")
    End Function

    Public Shared Function GetText(ByVal WindowTitle As String) As String
        Return WindowManager.AutoItx.WinGetText(WindowTitle, "")
    End Function

    ''' <summary>
    ''' Activates the window, then clicks the left button at X, Y, which the Mouse settings'
    ''' CoordinateMode reads as relative to the window or to the screen.
    ''' </summary>
    Public Sub Click(ByVal X As Integer, ByVal Y As Integer)
        ' Delegates to the Shared overload with the stored title, so both overloads behave the
        ' same way.
        Click(mstrTitle, X, Y)
    End Sub

    Public Shared Sub Click(ByVal WindowTitle As String, ByVal X As Integer, ByVal Y As Integer)
        Try
            ' Activation comes first so that the click lands on this window. If activation does
            ' not throw but also does not succeed, the click still happens at X, Y.
            WindowManager.AutoItx.WinActivate(WindowTitle, "")
            ' Clicks the left button once at X, Y. Any exception from this call or from the
            ' activation is swallowed.
            WindowManager.AutoItx.MouseClick("LEFT", X, Y, 1, -1)
        Catch ex As Exception

        End Try
    End Sub

    Public Function GetClassList() As StringCollection
        ' Passes the stored title to the Shared overload below.
        Return GetClassList(mstrTitle)
    End Function

    Public Shared Function GetClassList(ByVal WindowTitle As String) As StringCollection

        ' Created before the Try, so every path returns a collection and never Nothing. If an
        ' exception occurs partway through the loop, the classes added so far are kept.
        Dim objClasses As New StringCollection()

        Try
            Dim strClasses As String = WindowManager.AutoItx.WinGetClassList(WindowTitle, "")

            ' A result of exactly "1" is treated as no classes, and the empty collection is
            ' returned.
            If strClasses = "1" Then
                Return objClasses
            End If

            ' Split keeps empty pieces, so "A" & LF & "B" & LF yields "A", "B" and ""; the empty
            ' ones are left out.
            For Each strClass As String In Split(strClasses, Chr(10))
                If strClass <> "" Then objClasses.Add(strClass)
            Next

            Return objClasses
        Catch ex As Exception
            Return objClasses
        End Try
    End Function


#End Region

End Class
End Namespace
