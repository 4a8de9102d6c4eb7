Namespace Controls

    ''' <summary>
    ''' Reads and changes control geometry through AutoIt. Instance members act on whichever window
    ''' is active at the moment of each call, and the Shared overloads take a window title. Every
    ''' getter returns -1 when its call throws, so a real coordinate of -1 reads the same as a
    ''' failure.
    ''' </summary>
    Public Class ControlPosition

#Region " Direct Access - Properties"

        ''' <summary>
        ''' Get the width of a control given a control id
        ''' </summary>
        Public Overloads ReadOnly Property Width(ByVal Control As String) As Integer
            Get
                ' The active window is looked up on each read. Any exception, including one from
                ' that lookup, yields -1.
                Try
                    Return Common.WindowManager.AutoItx.ControlGetPosWidth(Common.WindowManager.Application.ActiveWindow.Title, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Get the width of a control given a control id
        ''' </summary>
        Public Overloads Shared ReadOnly Property Width(ByVal WindowTitle As String, ByVal Control As String) As Integer
            Get
                ' Same read as above, but against a named window instead of the active one.
                Try
                    Return Common.WindowManager.AutoItx.ControlGetPosWidth(WindowTitle, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Get the height of a Control given a control id
        ''' </summary>
        Public Overloads ReadOnly Property Height(ByVal Control As String) As Integer
            Get
                Try
                    Return Common.WindowManager.AutoItx.ControlGetPosHeight(Common.WindowManager.Application.ActiveWindow.Title, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Get the height of a Control given a control id
        ''' </summary>
        Public Overloads Shared ReadOnly Property Height(ByVal WindowTitle As String, ByVal Control As String) As Integer
            Get
                Try
                    Return Common.WindowManager.AutoItx.ControlGetPosHeight(WindowTitle, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Get the Y position of a Control given a control id
        ''' </summary>
        Public Overloads ReadOnly Property Top(ByVal Control As String) As Integer
            Get
                Try
                    Return Common.WindowManager.AutoItx.ControlGetPosY(Common.WindowManager.Application.ActiveWindow.Title, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Get the Y position of a Control given a control id
        ''' </summary>
        Public Overloads Shared ReadOnly Property Top(ByVal WindowTitle As String, ByVal Control As String) As Integer
            Get
                Try
                    Return Common.WindowManager.AutoItx.ControlGetPosY(WindowTitle, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Get the X position of a Control given a control id
        ''' </summary>
        Public Overloads ReadOnly Property Left(ByVal Control As String) As Integer
            Get
                Try
                    Return Common.WindowManager.AutoItx.ControlGetPosX(Common.WindowManager.Application.ActiveWindow.Title, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Get the X position of a Control given a control id
        ''' </summary>
        Public Overloads Shared ReadOnly Property Left(ByVal WindowTitle As String, ByVal Control As String) As Integer
            Get
                Try
                    Return Common.WindowManager.AutoItx.ControlGetPosX(WindowTitle, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Get the bottom pixel/coordinate of the given control
        ''' </summary>
        Public Overloads ReadOnly Property Bottom(ByVal Control As String) As Integer
            Get
                Try
                    ' The active window's title is read once, so both reads hit the same window.
                    Return Bottom(Common.WindowManager.Application.ActiveWindow.Title, Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Get the bottom pixel/coordinate of the given control
        ''' </summary>
        Public Overloads Shared ReadOnly Property Bottom(ByVal WindowTitle As String, ByVal Control As String) As Integer
            Get
                Try
                    ' Top 10 plus Height 20 gives 30. A failed read reaches this Catch.
                    Return Common.WindowManager.AutoItx.ControlGetPosY(WindowTitle, "", Control) + Common.WindowManager.AutoItx.ControlGetPosHeight(WindowTitle, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Get the right pixel/coordinate of the given control
        ''' </summary>
        Public Overloads ReadOnly Property Right(ByVal Control As String) As Integer
            Get
                Try
                    ' Left 5 plus Width 100 gives 105, both read from the same window.
                    Return Right(Common.WindowManager.Application.ActiveWindow.Title, Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Get the right pixel/coordinate of the given control
        ''' </summary>
        Public Overloads Shared ReadOnly Property Right(ByVal WindowTitle As String, ByVal Control As String) As Integer
            Get
                Try
                    ' Left 5 plus Width 100 gives 105. A failed read reaches this Catch.
                    Return Common.WindowManager.AutoItx.ControlGetPosX(WindowTitle, "", Control) + Common.WindowManager.AutoItx.ControlGetPosWidth(WindowTitle, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Get the X Position of a given control 
        ''' </summary>
        ''' <returns>Integer</returns>
        Public Overloads ReadOnly Property X(ByVal Control As String) As Integer
            Get
                Try
                    ' Same call as Left(Control), so the two names always return identical values.
                    Return Common.WindowManager.AutoItx.ControlGetPosX(Common.WindowManager.Application.ActiveWindow.Title, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Get the X Position of a given control 
        ''' </summary>
        ''' <returns>Integer</returns>
        Public Overloads Shared ReadOnly Property X(ByVal WindowTitle As String, ByVal Control As String) As Integer
            Get
                Try
                    ' Same call as the Shared Left.
                    Return Common.WindowManager.AutoItx.ControlGetPosX(WindowTitle, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property

        ''' <summary>
        ''' Get the Y Position of a given control 
        ''' </summary>
        ''' <returns>Integer</returns>
        Public Overloads ReadOnly Property Y(ByVal Control As String) As Integer
            Get
                Try
                    ' Same call as Top(Control).
                    Return Common.WindowManager.AutoItx.ControlGetPosY(Common.WindowManager.Application.ActiveWindow.Title, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property
        ''' <summary>
        ''' Get the Y Position of a given control 
        ''' </summary>
        ''' <returns>Integer</returns>
        Public Overloads Shared ReadOnly Property Y(ByVal WindowTitle As String, ByVal Control As String) As Integer
            Get
                Try
                    Return Common.WindowManager.AutoItx.ControlGetPosY(WindowTitle, "", Control)
                Catch ex As Exception
                    Return -1
                End Try
            End Get
        End Property

#End Region

#Region " Set Properties / Move / Resize"

        ''' <summary>
        ''' Move the control to a new location at specific X,Y coordinates
        ''' </summary>
        Public Overloads Sub Move(ByVal Control As String, ByVal X As Integer, ByVal Y As Integer)
            Try
                ' Passing -1 for width and height keeps the current size, so only the position
                ' changes.
                Common.WindowManager.AutoItx.ControlMove(Common.WindowManager.Application.ActiveWindow.Title, "", _
                                                    Control, X, Y, -1, -1)
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Move the control to a new location at specific X,Y coordinates
        ''' </summary>
        Public Overloads Shared Sub Move(ByVal WindowTitle As String, ByVal Control As String, ByVal X As Integer, ByVal Y As Integer)
            Try
                ' As above, -1 for width and height leaves the size unchanged.
                Common.WindowManager.AutoItx.ControlMove(WindowTitle, "", Control, X, Y, -1, -1)
            Catch ex As Exception

            End Try
        End Sub

        ''' <summary>
        ''' Resize the control to a new width/height
        ''' </summary>
        Public Overloads Sub Resize(ByVal Control As String, ByVal Width As Integer, ByVal Height As Integer)
            Try
                ' The current X and Y are read first so that only the size changes. If either read
                ' fails, -1 is passed as that coordinate.
                Common.WindowManager.AutoItx.ControlMove(Common.WindowManager.Application.ActiveWindow.Title, "", _
                                                    Control, X(Control), Y(Control), Width, Height)
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' Resize the control to a new width/height
        ''' </summary>
        Public Overloads Shared Sub Resize(ByVal WindowTitle As String, ByVal Control As String, ByVal Width As Integer, ByVal Height As Integer)
            Try
                ' X and Y are read from the named window before resizing. A failed read passes -1
                ' as the position.
                Common.WindowManager.AutoItx.ControlMove(WindowTitle, "", Control, X(WindowTitle, _
                                                    Control), Y(WindowTitle, Control), Width, Height)
            Catch ex As Exception

            End Try
        End Sub

#End Region

    End Class

End Namespace
