Namespace Settings
    ''' <summary>
    ''' Provide access to settings
    ''' </summary>
    Public Class SettingsManager
#Region " Properties "
        ''' <summary>
        ''' Each settings object is created on first access and the same instance is returned
        ''' afterwards, so changes made through it stay on this manager.
        ''' </summary>
        Public ReadOnly Property MouseSettings() As Mouse.Settings
            Get
                If Me.mobjMouseSettings Is Nothing Then Me.mobjMouseSettings = New Mouse.Settings
                Return Me.mobjMouseSettings
            End Get
        End Property

        Public ReadOnly Property WindowSettings() As Window.Settings
            Get
                If Me.mobjWindowSettings Is Nothing Then Me.mobjWindowSettings = New Window.Settings
                Return Me.mobjWindowSettings
            End Get
        End Property

        Public ReadOnly Property ExceptionSettings() As Exceptions.Settings
            Get
                If Me.mobjExceptionSettings Is Nothing Then Me.mobjExceptionSettings = New Exceptions.Settings
                Return Me.mobjExceptionSettings
            End Get
        End Property

        Public ReadOnly Property ApplicationSettings() As Application.Settings
            Get
                If Me.mobjApplicationSettings Is Nothing Then Me.mobjApplicationSettings = New Application.Settings
                Return Me.mobjApplicationSettings
            End Get
        End Property
#End Region

#Region " Private Members "
        ''' <summary>
        ''' Stays Nothing until MouseSettings is read, and creating it sends nothing to AutoItX.
        ''' Separate managers hold separate instances.
        ''' </summary>
        Private mobjMouseSettings As Mouse.Settings = Nothing
        Private mobjWindowSettings As Window.Settings = Nothing
        Private mobjExceptionSettings As Exceptions.Settings = Nothing
        Private mobjApplicationSettings As Application.Settings = Nothing
#End Region
    End Class
End Namespace
