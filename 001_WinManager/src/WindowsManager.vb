' Keeps one shared WindowsManager, created by the first GetInstance call, and hands out the
' objects it owns. The AutoIt wrapper and CommonFunctions are built along with the instance. The
' settings, application and exception objects are built on their first property read and then
' reused. Every caller of GetInstance therefore shares the same objects.
Imports AutoItX3Lib
Imports WinManager.Exceptions
Imports WinManager.Settings
Imports WinManager.Settings.Application
Imports System.Threading

Public Class WindowsManager

#Region "Private Class Members"


    Private mobjAutoItx As New AutoItxExtended
    Private mobjSettings As Settings.SettingsManager = Nothing
    Private mobjApplication As Application = Nothing
    Private mobjExceptions As Exceptions.Exception = Nothing
    Private mobjCommonFunctions As New CommonFunctions()

    ''' <summary>
    ''' Stays Nothing until the first GetInstance call assigns it, and is not reassigned after that.
    ''' </summary>
    Private Shared mobjWindowsManager As WindowsManager
    Private Shared mobjMutex As New Mutex()

#End Region

#Region "Singleton instance"
    ''' <summary>
    ''' Being private, this constructor makes GetInstance the only way to get an instance from
    ''' outside the class.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Shared Function GetInstance() As WindowsManager
        ' Only one thread at a time passes the Nothing check and the creation, so two threads
        ' cannot each build an instance. Finally releases the mutex even if the constructor
        ' throws.
        mobjMutex.WaitOne()
        Try
            If mobjWindowsManager Is Nothing Then
                mobjWindowsManager = New WindowsManager
            End If
        Finally
            mobjMutex.ReleaseMutex()
        End Try

        Return mobjWindowsManager
    End Function
#End Region

#Region "Class Properties"
    Public ReadOnly Property AutoItx() As AutoItxExtended
        Get
            Return mobjAutoItx
        End Get
    End Property

    Public ReadOnly Property Settings() As Settings.SettingsManager
        Get
            ' Built on the first read and reused afterwards; the Application and Exceptions
            ' properties below follow the same pattern.
            If mobjSettings Is Nothing Then
                mobjSettings = New Settings.SettingsManager
            End If
            Return mobjSettings
        End Get
    End Property

    Public ReadOnly Property Application() As Application
        Get
            If mobjApplication Is Nothing Then
                mobjApplication = New Application
            End If
            Return mobjApplication
        End Get
    End Property

    Public ReadOnly Property Exceptions() As Exceptions.Exception
        Get
            If mobjExceptions Is Nothing Then
                mobjExceptions = New WinManager.Exceptions.Exception
            End If
            Return mobjExceptions

        End Get
    End Property

    Public ReadOnly Property CommonFunctions() As CommonFunctions
        Get
            If mobjCommonFunctions Is Nothing Then
                mobjCommonFunctions = New CommonFunctions
            End If
            Return mobjCommonFunctions
        End Get
    End Property
#End Region

End Class
