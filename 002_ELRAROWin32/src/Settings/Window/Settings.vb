Namespace Settings.Window
    ''' <summary>
    ''' Provides (default) setting values for window-related routines.
    ''' </summary>
    Public Class Settings

#Region " Properties "
        Private mblnDetectHiddenText As Boolean = True
        Public Property DetectHiddenText() As Boolean
            Get
                Return Me.mblnDetectHiddenText
            End Get
            Set(ByVal value As Boolean)
                Me.mblnDetectHiddenText = value
                ' CInt on a Boolean gives -1 for True and 0 for False in Visual Basic, so AutoItX
                ' receives -1 or 0, not 1.
                Common.WindowManager.AutoItx.Opt("WinDetectHiddenText", CInt(value))
            End Set
        End Property

        ''' <summary>
        ''' SendKeyDelay and SendKeyDownDelay default to 5 and 1 ms. As with every setter here, the
        ''' field is updated before the Opt call.
        ''' </summary>
        Private mintSendKeyDelay As Integer = 5
        Public Property SendKeyDelay() As Integer
            Get
                Return Me.mintSendKeyDelay
            End Get
            Set(ByVal value As Integer)
                Me.mintSendKeyDelay = value
                Common.WindowManager.AutoItx.Opt("SendKeyDelay", value)
            End Set
        End Property


        Private mintSendKeyDownDelay As Integer = 1
        Public Property SendKeyDownDelay() As Integer
            Get
                Return Me.mintSendKeyDownDelay
            End Get
            Set(ByVal value As Integer)
                Me.mintSendKeyDownDelay = value
                Common.WindowManager.AutoItx.Opt("SendKeyDownDelay", value)
            End Set
        End Property


        Private mobjWindowsTitleMatchMode As TitleMatchMode = TitleMatchMode.SubString
        Public Property WindowsTitleMatchMode() As TitleMatchMode
            Get
                Return Me.mobjWindowsTitleMatchMode
            End Get
            Set(ByVal value As TitleMatchMode)
                Me.mobjWindowsTitleMatchMode = value
                ' The enum's numeric value is what AutoItX sees, so TitleMatchMode numbering must
                ' match the engine's title match modes.
                Common.WindowManager.AutoItx.Opt("WinTitleMatchMode", CInt(value))
            End Set
        End Property

        Private mobjPixelCoordinateMode As CoordinateModes = CoordinateModes.ActiveWindow
        Public Property PixelCoordinateMode() As CoordinateModes
            Get
                Return Me.mobjPixelCoordinateMode
            End Get
            Set(ByVal value As CoordinateModes)
                Me.mobjPixelCoordinateMode = value
                Common.WindowManager.AutoItx.Opt("PixelCoordMode", CInt(value))
            End Set
        End Property

        ''' <summary>
        ''' Sent to AutoItX as WinWaitDelay despite the property name. The default of 250 is in
        ''' milliseconds, as with the other delays.
        ''' </summary>
        Private mintPostActionDelay As Integer = 250
        Public Property PostActionDelay() As Integer
            Get
                Return Me.mintPostActionDelay
            End Get
            Set(ByVal value As Integer)
                Me.mintPostActionDelay = value
                Common.WindowManager.AutoItx.Opt("WinWaitDelay", value)
            End Set
        End Property
#End Region

    End Class
End Namespace
