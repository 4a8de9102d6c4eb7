Namespace Settings.Exceptions
    Public Class DatabaseSettings
        Public Property ConnectionString() As String = ""
    End Class

    Public Class XmlFileSettings
        ''' <summary>
        ''' Has no default, so FullFilePath is Nothing until assigned.
        ''' </summary>
        Public Property FullFilePath() As String
    End Class

    ''' <summary>
    ''' Provides settings for the ExceptionManager
    ''' </summary>
    Public Class Settings
#Region " Properties "
        ''' <summary>
        ''' These values are only stored. Unlike the mouse and window settings, nothing here is
        ''' passed to AutoItX.
        ''' </summary>
        Public Property LogMode() As LoggingMode = LoggingMode.EventLog

        Private mobjDatabase As DatabaseSettings
        Public ReadOnly Property Database() As DatabaseSettings
            Get
                ' Created on first read, so Database never returns Nothing.
                If Me.mobjDatabase Is Nothing Then Me.mobjDatabase = New DatabaseSettings
                Return Me.mobjDatabase
            End Get
        End Property

        Private mobjXmlFile As XmlFileSettings = Nothing
        Public ReadOnly Property XmlFile() As XmlFileSettings
            Get
                If Me.mobjXmlFile Is Nothing Then Me.mobjXmlFile = New XmlFileSettings
                Return Me.mobjXmlFile
            End Get
        End Property

        Private mobjSeveritySettings As New SeveritySettings.Settings
        Public ReadOnly Property SeveritySettings() As SeveritySettings.Settings
            Get
                If Me.mobjSeveritySettings Is Nothing Then Me.mobjSeveritySettings = New SeveritySettings.Settings
                Return Me.mobjSeveritySettings
            End Get
        End Property
#End Region

    End Class

End Namespace
