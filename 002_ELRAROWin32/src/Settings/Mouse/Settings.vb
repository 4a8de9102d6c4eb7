Namespace Settings.Mouse
    ''' <summary>
    ''' Contains (default) setting values for mouse-related routines.
    ''' </summary>
    ''' <remarks>IMPORTANT: Changing settings values will change them for the entire program, not just the project within which the module is running.</remarks>
    Public Class Settings
#Region " Common Settings "
#Region " Properties "
        ''' <summary>
        ''' Initializes the class.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Backs MouseClickDelay. MouseClickDownDelay uses mintMouseClickDownDelay further down.
        ''' Defaults are only stored here; they reach AutoItX only when a setter runs, since New
        ''' does nothing.
        ''' </summary>
        Private mintMouseClickDelay As Integer = 10
        Public Property MouseClickDownDelay() As Integer
            Get
                Return Me.mintMouseClickDownDelay
            End Get
            Set(ByVal value As Integer)
                ' The field is stored before the AutoItX call, so if Opt throws, the getter
                ' already reports the new value.
                Me.mintMouseClickDownDelay = value
                Common.WindowManager.AutoItx.Opt("MouseClickDownDelay", value)
            End Set
        End Property

        Private mobjCoordinateMode As CoordinateModes = CoordinateModes.ActiveWindow
#End Region

#Region " Mouse Functions "
        Public Property MouseClickDelay() As Integer
            Get
                Return Me.mintMouseClickDelay
            End Get
            Set(ByVal value As Integer)
                Me.mintMouseClickDelay = value
                Common.WindowManager.AutoItx.Opt("MouseClickDelay", value)
            End Set
        End Property

        Private mintMouseClickDragDelay As Integer = 250
        Public Property MouseClickDragDelay() As Integer
            Get
                Return Me.mintMouseClickDragDelay
            End Get
            Set(ByVal value As Integer)
                Me.mintMouseClickDragDelay = value
                Common.WindowManager.AutoItx.Opt("MouseClickDragDelay", value)
            End Set
        End Property

        Private mintMouseClickDownDelay As Integer = 10
        Public Property CoordinateMode() As CoordinateModes
            Get
                Return Me.mobjCoordinateMode
            End Get
            Set(ByVal value As CoordinateModes)
                Me.mobjCoordinateMode = value
                ' AutoItX receives the enum's numeric value, so CoordinateModes numbering must
                ' match the engine's mouse coordinate modes.
                Common.WindowManager.AutoItx.Opt("MouseCoordMode", CInt(value))
            End Set
        End Property
#End Region
#End Region

    End Class
End Namespace
