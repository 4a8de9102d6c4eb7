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
                    Dim objType As EventLogEntryType = EventLogEntryType.Information
                    If ExceptionSeverity = ExceptionSeverity.Critical Then objType = EventLogEntryType.Error
                    If ExceptionSeverity = ExceptionSeverity.Warning Then objType = EventLogEntryType.Warning
                    If Not EventLog.SourceExists(EventSource) Then EventLog.CreateEventSource(EventSource, "Application")
                    EventLog.WriteEntry(EventSource, ClassName & "." & strName & ": " & ex.ToString, objType)

                Case Settings.Exceptions.LoggingMode.Database
                    ' The table is in ExceptionLog.sql beside this file.
                    Using objConnection As New Odbc.OdbcConnection(Common.WindowManager.Settings.ExceptionSettings.Database.ConnectionString)
                        Dim objCommand As New Odbc.OdbcCommand("INSERT INTO ExceptionLog (LoggedAt, Severity, ClassName, MethodName, Message) VALUES (?, ?, ?, ?, ?)", objConnection)
                        objCommand.Parameters.AddWithValue("LoggedAt", Now)
                        objCommand.Parameters.AddWithValue("Severity", ExceptionSeverity.ToString)
                        objCommand.Parameters.AddWithValue("ClassName", ClassName)
                        objCommand.Parameters.AddWithValue("MethodName", strName)
                        objCommand.Parameters.AddWithValue("Message", ex.ToString)
                        objConnection.Open()
                        objCommand.ExecuteNonQuery()
                    End Using

                Case Settings.Exceptions.LoggingMode.XmlFile
                    Dim strPath As String = Common.WindowManager.Settings.ExceptionSettings.XmlFile.FullFilePath
                    Dim objDocument As New Xml.XmlDocument
                    If IO.File.Exists(strPath) Then
                        objDocument.Load(strPath)
                    Else
                        objDocument.AppendChild(objDocument.CreateElement("Exceptions"))
                    End If
                    Dim objElement As Xml.XmlElement = objDocument.CreateElement("Exception")
                    objElement.SetAttribute("LoggedAt", Now.ToString("s"))
                    objElement.SetAttribute("Severity", ExceptionSeverity.ToString)
                    objElement.SetAttribute("ClassName", ClassName)
                    objElement.SetAttribute("MethodName", strName)
                    objElement.InnerText = ex.ToString
                    objDocument.DocumentElement.AppendChild(objElement)
                    objDocument.Save(strPath)

            End Select
        End Sub

        Private Const EventSource As String = "ELRARO.Win32"

    End Class

End Namespace
