Namespace Settings.Application

    Public Class Settings

#Region " Constructors"

        ''' <summary>
        ''' Field initializers run before this body, so the option is always set from
        ''' StartModes.Normal. Changing StartMode afterwards does not reapply it.
        ''' </summary>
        Sub New()
            Common.WindowManager.AutoItx.Opt("MouseCoordMode", mobjStartMode)
        End Sub

#End Region

#Region " Private Member Variables"

        Private mobjStartMode As StartModes = StartModes.Normal

#End Region

#Region " Public Property Procedures"

        Public Property StartMode() As StartModes
            Get
                Return mobjStartMode
            End Get
            Set(ByVal Value As StartModes)
                mobjStartMode = Value
            End Set
        End Property

#End Region

    End Class

End Namespace
