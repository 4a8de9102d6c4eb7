Namespace Exceptions

    Public Class Exception

        Public Sub LogException(ByVal ClassName As String, ByVal ex As System.Exception, ByVal ExceptionSeverity As ExceptionSeverity)
            ' The message box appears on every call, before any setting is checked, so a dialog
            ' shows even with logging disabled.
            MsgBox("Error: " & ex.ToString)

            If Common.WindowManager.Settings.ExceptionSettings.LogMode = Settings.Exceptions.LoggingMode.Disabled Then Exit Sub

            'Get Severity Settings

            Dim SeverityValue As Boolean = False
            ' Each severity is logged only when its own flag is set. A value with no matching case
            ' stays False and returns at the next check.
            Select Case ExceptionSeverity
                Case ExceptionSeverity.Critical : SeverityValue = Common.WindowManager.Settings.ExceptionSettings.SeveritySettings.LogCritical
                Case ExceptionSeverity.Informative : SeverityValue = Common.WindowManager.Settings.ExceptionSettings.SeveritySettings.LogInformative
                Case ExceptionSeverity.Unspecified : SeverityValue = Common.WindowManager.Settings.ExceptionSettings.SeveritySettings.LogUnspecified
                Case ExceptionSeverity.Warning : SeverityValue = Common.WindowManager.Settings.ExceptionSettings.SeveritySettings.LogWarning
            End Select
            If Not SeverityValue Then Exit Sub

            Dim strName As String = "Unknown"

            Dim objStack As StackTrace
            Dim objFrame As StackFrame
            Dim objMethod As Reflection.MethodBase

            Try
                objStack = New StackTrace
                ' Frame 0 is this method, so frame 1 is its caller. strName stays "Unknown" if
                ' that lookup fails.
                objFrame = objStack.GetFrame(1)
                objMethod = objFrame.GetMethod
                strName = objMethod.Name
            Catch exStack As System.Exception

            End Try

            'Logging Mode
            Select Case Common.WindowManager.Settings.ExceptionSettings.LogMode
                Case Settings.Exceptions.LoggingMode.EventLog

                Case Settings.Exceptions.LoggingMode.Database

                Case Settings.Exceptions.LoggingMode.XmlFile

            End Select

            Throw New ArgumentException("TODO: Exception Handling")
        End Sub

    End Class

End Namespace
