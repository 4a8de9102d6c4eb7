Namespace Settings.Exceptions.SeveritySettings
    ''' <summary>
    ''' Contains settings related to logging exceptions at various severity levels.
    ''' </summary>
    Public Class Settings
#Region " Properties "
        ''' <summary>
        ''' By default only LogCritical is True, so critical is the only severity selected for
        ''' logging until others are enabled.
        ''' </summary>
        Private mblnLogInformative As Boolean = False
        Public Property LogInformative() As Boolean
            Get
                Return Me.mblnLogInformative
            End Get
            Set(ByVal Value As Boolean)
                ' The setters only store the flag, and no engine call is made.
                Me.mblnLogInformative = Value
            End Set
        End Property

        Private mblnLogWarning As Boolean = False
        Public Property LogWarning() As Boolean
            Get
                Return Me.mblnLogWarning
            End Get
            Set(ByVal Value As Boolean)
                Me.mblnLogWarning = Value
            End Set
        End Property

        Private mblnLogCritical As Boolean = True
        Public Property LogCritical() As Boolean
            Get
                Return Me.mblnLogCritical
            End Get
            Set(ByVal Value As Boolean)
                Me.mblnLogCritical = Value
            End Set
        End Property

        Private mblnLogUnspecified As Boolean = False
        Public Property LogUnspecified() As Boolean
            Get
                Return Me.mblnLogUnspecified
            End Get
            Set(ByVal Value As Boolean)
                Me.mblnLogUnspecified = Value
            End Set
        End Property

#End Region
    End Class
End Namespace
