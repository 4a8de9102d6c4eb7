' Provides one shared WindowsManager that hands out automation helpers. GetInstance builds it
' under a mutex the first time it is called and returns that same object after that. The instance
' then exposes its AutoItxExtended, SettingsManager, Application, Exception and CommonFunctions
' objects. AutoItx and CommonFunctions are built together with the instance, while the other three
' are built the first time they are read.
Imports ELRARO.Win32.Settings
Imports ELRARO.Win32.Windows

Public Class WindowsManager

    'This class is a Singleton.  Thus, the constructor is private.
    Private Sub New()

    End Sub

    'WindowManager should be a Singleton access object.
    Private Shared mobjMutex As New System.Threading.Mutex()
    Private Shared mobjWindowsManager As WindowsManager

    Public Shared Function GetInstance() As WindowsManager
        ' The mutex makes callers who arrive together wait their turn, so only one of them sees
        ' Nothing and builds the instance. The Finally releases the mutex even if the constructor
        ' throws, so later callers are not left blocked.
        mobjMutex.WaitOne()
        Try
            If (mobjWindowsManager Is Nothing) Then
                mobjWindowsManager = New WindowsManager
            End If
        Finally
            mobjMutex.ReleaseMutex()
        End Try
        Return mobjWindowsManager
    End Function

    Private mobjAutoItx As New AutoItxExtended

    Public ReadOnly Property AutoItx() As AutoItxExtended
        Get
            Return mobjAutoItx
        End Get
    End Property


    Private mobjSettings As ELRARO.Win32.Settings.SettingsManager = Nothing

    Public ReadOnly Property Settings() As ELRARO.Win32.Settings.SettingsManager
        Get
            ' Built on the first read, then the same object is returned on every later read.
            If mobjSettings Is Nothing Then
                mobjSettings = New ELRARO.Win32.Settings.SettingsManager
            End If
            Return mobjSettings
        End Get
    End Property

    Private mobjApplication As Application = Nothing

    Public ReadOnly Property Application() As Application
        Get
            If mobjApplication Is Nothing Then
                mobjApplication = New Application
            End If
            Return mobjApplication
        End Get
    End Property


    Private mobjExceptions As ELRARO.Win32.Exceptions.Exception = Nothing

    Public ReadOnly Property Exceptions() As ELRARO.Win32.Exceptions.Exception
        Get
            If mobjExceptions Is Nothing Then
                mobjExceptions = New ELRARO.Win32.Exceptions.Exception
            End If
            Return mobjExceptions
        End Get
    End Property


    Private mobjCommonFunctions As New CommonFunctions

    Public ReadOnly Property CommonFunctions() As CommonFunctions
        Get
            If (mobjCommonFunctions Is Nothing) Then
                mobjCommonFunctions = New CommonFunctions
            End If
            Return mobjCommonFunctions
        End Get
    End Property
End Class
