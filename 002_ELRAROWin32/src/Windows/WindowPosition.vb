' Reads and changes a window's screen position and size by passing its title to the shared AutoItx
' helper. X, Y, Width and Height are read directly from AutoIt. Left and Top make the same calls
' as X and Y, while Right and Bottom add width and height to them. Move and Resize both go through
' WinMove, and neither reports failure, because any exception is caught and dropped.
Namespace Windows
''' <summary>
''' Each measure has a Shared overload that takes a window title and an instance overload that uses
''' the title of the Window given at construction, or with none the active window's title at call
''' time. Any failure returns -1.
''' </summary>
Public Class WindowPosition

    Private mobjWindow As Window

    Public Sub New(Optional ByVal Window As Window = Nothing)
        mobjWindow = Window
    End Sub

    ''' <summary>
    ''' The title the instance members act on: the given Window's, else the active window's now.
    ''' </summary>
    Private ReadOnly Property Title() As String
        Get
            ' If() reads the active window only when no Window was given, so an instance built
            ' with a Window always uses that Window's title and ignores which window has focus.
            Return If(mobjWindow, Common.WindowManager.Application.ActiveWindow).Title
        End Get
    End Property

#Region "Public Properties"

#Region "Width"

    Public Shared Shadows ReadOnly Property Width(ByVal WindowTitle As String) As Integer
        Get
            Try
                ' The empty second argument applies no window-text filter, so AutoIt picks the
                ' window by its title alone, under its current match mode.
                Return Common.WindowManager.AutoItx.WinGetPosWidth(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public Shadows ReadOnly Property Width() As Integer
        Get
            Try
                ' The title is read fresh on each call, so without a Window the result follows
                ' whichever window is active now.
                Return Common.WindowManager.AutoItx.WinGetPosWidth(Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

#End Region

#Region "Height"

    Public Shared Shadows ReadOnly Property Height(ByVal WindowTitle As String) As Integer
        Get
            Try
                Return Common.WindowManager.AutoItx.WinGetPosHeight(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public Shadows ReadOnly Property Height() As Integer
        Get
            Try
                Return Common.WindowManager.AutoItx.WinGetPosHeight(Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

#End Region

#Region "X"

    Public Shared Shadows ReadOnly Property X(ByVal WindowTitle As String) As Integer
        Get
            Try
                ' Left(WindowTitle) makes this exact call, so X and Left always agree for the same
                ' title.
                Return Common.WindowManager.AutoItx.WinGetPosX(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public Shadows ReadOnly Property X() As Integer
        Get
            Try
                Return Common.WindowManager.AutoItx.WinGetPosX(Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

#End Region

#Region "Y"

    Public Shared Shadows ReadOnly Property Y(ByVal WindowTitle As String) As Integer
        Get
            Try
                ' Top(WindowTitle) makes this same call, so Y and Top always agree.
                Return Common.WindowManager.AutoItx.WinGetPosY(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public Shadows ReadOnly Property Y() As Integer
        Get
            Try
                Return Common.WindowManager.AutoItx.WinGetPosY(Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

#End Region

#Region "Left"

    Public Shared Shadows ReadOnly Property Left(ByVal WindowTitle As String) As Integer
        Get
            Try
                Return Common.WindowManager.AutoItx.WinGetPosX(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public Shadows ReadOnly Property Left() As Integer
        Get
            Try
                Return Common.WindowManager.AutoItx.WinGetPosX(Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

#End Region

#Region "Top"

    Public Shared Shadows ReadOnly Property Top(ByVal WindowTitle As String) As Integer
        Get
            Try
                Return Common.WindowManager.AutoItx.WinGetPosY(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public Shadows ReadOnly Property Top() As Integer
        Get
            Try
                Return Common.WindowManager.AutoItx.WinGetPosY(Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

#End Region

#Region "Right"

    Public Shared ReadOnly Property Right(ByVal WindowTitle As String) As Integer
        Get
            Try
                ' Right is X plus Width, the first column past the window's right edge: a window
                ' at X 100 that is 300 wide gives 400. If either call fails, the result is -1.
                Return Common.WindowManager.AutoItx.WinGetPosX(WindowTitle, "") + Common.WindowManager.AutoItx.WinGetPosWidth(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public ReadOnly Property Right() As Integer
        Get
            Try
                ' Right(Title) resolves to the Shared overload, which catches its own failures, so
                ' this Try only catches errors from reading Title. Title is read once, and both
                ' AutoIt calls use that string.
                Return Right(Title)
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

#End Region

#Region "Bottom"

    Public Shared ReadOnly Property Bottom(ByVal WindowTitle As String) As Integer
        Get
            Try
                ' Bottom is Y plus Height: a window at Y 50 that is 200 tall gives 250.
                Return Common.WindowManager.AutoItx.WinGetPosY(WindowTitle, "") + Common.WindowManager.AutoItx.WinGetPosHeight(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public ReadOnly Property Bottom() As Integer
        Get
            Try
                ' As with Right, the Shared overload does the work for the current Title.
                Return Bottom(Title)
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

#End Region

    Public Shared Overloads Sub Move(ByVal WindowTitle As String, ByVal X As Integer, ByVal Y As Integer)
        Try
            ' Width and height are passed as -1, AutoIt's value for keeping the current size, so
            ' only the position changes. An exception here is swallowed.
            Common.WindowManager.AutoItx.WinMove(WindowTitle, "", X, Y, -1, -1)
        Catch ex As Exception

        End Try
    End Sub

    Public Overloads Sub Move(ByVal X As Integer, ByVal Y As Integer)

        Try
            Common.WindowManager.AutoItx.WinMove(Title, "", X, Y, -1, -1)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Inside this method, Width and Height name the parameters and hide the properties of the same
    ''' names, while X and Y still name this instance's properties.
    ''' </summary>
    Public Overloads Sub Resize(ByVal Width As Integer, ByVal Height As Integer)

        Try
            ' X and Y here are this instance's properties, so the window keeps its current
            ' position while only its size changes.
            Common.WindowManager.AutoItx.WinMove(Title, "", X, Y, Width, Height)
        Catch ex As Exception

        End Try

    End Sub

    Public Shared Overloads Sub Resize(ByVal WindowTitle As String, ByVal Width As Integer, ByVal Height As Integer)

        Try
            ' X(WindowTitle) and Y(WindowTitle) read the current position first. For example, a
            ' window at 100,50 resized to 800 by 600 is sent WinMove(title, "", 100, 50, 800,
            ' 600).
            Common.WindowManager.AutoItx.WinMove(WindowTitle, "", X(WindowTitle), Y(WindowTitle), Width, Height)
        Catch ex As Exception

        End Try

    End Sub

#End Region

End Class
End Namespace
