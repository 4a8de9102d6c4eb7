Imports WinManager.Common

Namespace Windows
''' <summary>
''' Instance members read the window named by WindowManager.Application.ActiveWindow.Title. The
''' Shared overloads use the title passed in.
''' </summary>
Public Class WindowPosition

    ''' <summary>
    ''' The title is read from WindowManager.Application.ActiveWindow.Title on every call. The width
    ''' therefore follows whichever window that title matches now, not a window fixed when this
    ''' object was made.
    ''' </summary>
    Public ReadOnly Property Width() As Integer
        Get
            ' Reading the title also sits inside the Try, so a failure to reach ActiveWindow gives
            ' -1 just as a failed AutoItX call does.
            Try
                Return WindowManager.AutoItx.WinGetPosWidth(WindowManager.Application.ActiveWindow.Title, "")
            Catch ex As Exception
                ' -1 marks any failure. For Left, Top, X and Y it can also be a real off-screen
                ' position.
                Return -1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Passing "" as the window text leaves the title as the only thing matched, and every Shared
    ''' overload in this class does the same.
    ''' </summary>
    Public Shared ReadOnly Property Width(ByVal WindowTitle As String) As Integer
        Get
            Try
                Return WindowManager.AutoItx.WinGetPosWidth(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public ReadOnly Property Height() As Integer
        Get
            Try
                Return WindowManager.AutoItx.WinGetPosHeight(WindowManager.Application.ActiveWindow.Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property Height(ByVal WindowTitle As String) As Integer
        Get
            Try
                Return WindowManager.AutoItx.WinGetPosHeight(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Top is the window's Y coordinate, read through WinGetPosY, so Top and Y return the same
    ''' value.
    ''' </summary>
    Public ReadOnly Property Top() As Integer
        Get
            Try
                Return WindowManager.AutoItx.WinGetPosY(WindowManager.Application.ActiveWindow.Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public Shared ReadOnly Property Top(ByVal WindowTitle As String) As Integer
        Get
            Try
                Return WindowManager.AutoItx.WinGetPosY(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public ReadOnly Property Left() As Integer
        Get
            Try
                Return WindowManager.AutoItx.WinGetPosX(WindowManager.Application.ActiveWindow.Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Shared twin of Left, reading WinGetPosX for the title given rather than the active window's
    ''' title.
    ''' </summary>
    Public Shared ReadOnly Property Left(ByVal WindowTitle As String) As Integer
        Get
            Try
                Return WindowManager.AutoItx.WinGetPosX(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public ReadOnly Property Bottom() As Integer
        Get
            Try
                ' Delegates to the Shared Bottom, which catches its own errors, so this Catch only
                ' sees a failure while reading the title.
                Return Bottom(WindowManager.Application.ActiveWindow.Title)
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Bottom is Top plus Height, taken from two separate AutoItX calls on the same title. Example:
    ''' Top 100 and Height 300 give 400.
    ''' </summary>
    Public Shared ReadOnly Property Bottom(ByVal WindowTitle As String) As Integer
        Get
            Try
                ' A failed Top or Height lookup reaches the Catch, so the result is -1.
                Return WindowManager.AutoItx.WinGetPosY(WindowTitle, "") + WindowManager.AutoItx.WinGetPosHeight(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public ReadOnly Property Right() As Integer
        Get
            Try
                ' Delegates to the Shared Right in the same way Bottom does, so the outer Catch
                ' covers only a failure to read the title.
                Return Right(WindowManager.Application.ActiveWindow.Title)
            Catch ex As Exception

                Return -1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Right is Left plus Width, each read by its own call. Example: Left 50 and Width 200 give
    ''' 250.
    ''' </summary>
    Public Shared ReadOnly Property Right(ByVal WindowTitle As String) As Integer
        Get
            Try
                ' Same rule as Bottom: a failed Left or Width lookup gives -1.
                Return WindowManager.AutoItx.WinGetPosX(WindowTitle, "") + WindowManager.AutoItx.WinGetPosWidth(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    Public ReadOnly Property X() As Integer
        Get
            Try
                ' Same reading as Left. X and Left always return the same value.
                Return WindowManager.AutoItx.WinGetPosX(WindowManager.Application.ActiveWindow.Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Reads WinGetPosX just like Left(WindowTitle), so the two overloads always agree.
    ''' </summary>
    Public Shared ReadOnly Property X(ByVal WindowTitle As String) As Integer
        Get
            Try
                Return WindowManager.AutoItx.WinGetPosX(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Same reading as Top, through WinGetPosY on the active window's title.
    ''' </summary>
    Public ReadOnly Property Y() As Integer
        Get
            Try
                Return WindowManager.AutoItx.WinGetPosY(WindowManager.Application.ActiveWindow.Title, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Reads WinGetPosY just like Top(WindowTitle).
    ''' </summary>
    Public Shared ReadOnly Property Y(ByVal WindowTitle As String) As Integer
        Get
            Try
                Return WindowManager.AutoItx.WinGetPosY(WindowTitle, "")
            Catch ex As Exception
                Return -1
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Any exception is swallowed, so a missing window passes without a sign. Read Left and Top
    ''' afterwards if the outcome matters.
    ''' </summary>
    Public Sub Move(ByVal X As Integer, ByVal Y As Integer)
        Try
            ' Passing -1 for width and height moves the window without changing its size.
            WindowManager.AutoItx.WinMove(WindowManager.Application.ActiveWindow.Title, "", X, Y, -1, -1)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Works like the instance Move but matches WindowTitle, and the window keeps its current size.
    ''' </summary>
    Public Shared Sub Move(ByVal WindowTitle As String, ByVal X As Integer, ByVal Y As Integer)
        Try
            WindowManager.AutoItx.WinMove(WindowTitle, "", X, Y, -1, -1)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The size comes from the arguments, while the position is read again, so the title is matched
    ''' three times: by X, by Y and by WinMove.
    ''' </summary>
    Public Sub Resize(ByVal Width As Integer, ByVal Height As Integer)
        Try
            ' X and Y are read first so the window keeps its place. If they fail, -1 goes to
            ' WinMove as the position.
            WindowManager.AutoItx.WinMove(WindowManager.Application.ActiveWindow.Title, "", Me.X, Me.Y, Width, Height)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' X and Y here are the Shared properties of this class, not parameters. Example: a window at
    ''' 10, 20 resized to 800 by 600 becomes WinMove(WindowTitle, "", 10, 20, 800, 600).
    ''' </summary>
    Public Shared Sub Resize(ByVal WindowTitle As String, ByVal Width As Integer, ByVal Height As Integer)
        Try
            WindowManager.AutoItx.WinMove(WindowTitle, "", X(WindowTitle), Y(WindowTitle), Width, Height)
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
