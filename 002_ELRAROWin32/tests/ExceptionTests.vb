Imports System.Data.Odbc
Imports ELRARO.Win32.Exceptions
Imports ELRARO.Win32.Settings.Exceptions

Public Class ExceptionTests

    Private ReadOnly mobjSettings As Settings.Exceptions.Settings = WindowManager.Settings.ExceptionSettings
    Private ReadOnly mstrClass As String = "Class" & Guid.NewGuid().ToString("N")

    Private mobjSeverity As ExceptionSeverity

    Private Sub LogNow()
        WindowManager.Exceptions.LogException(mstrClass, New InvalidOperationException("Went wrong"), mobjSeverity)
    End Sub

    Private Sub Log(ByVal objMode As LoggingMode, ByVal objSeverity As ExceptionSeverity)
        mobjSettings.LogMode = objMode
        mobjSeverity = objSeverity
        Try
            ClosingDialogs(AddressOf LogNow)
        Finally
            mobjSettings.LogMode = LoggingMode.EventLog
        End Try
    End Sub

    Private Function EventEntries() As List(Of EventLogEntry)
        Using objLog As New EventLog("Application")
            Return objLog.Entries.Cast(Of EventLogEntry).Where(Function(e) e.Message.Contains(mstrClass)).ToList()
        End Using
    End Function

    <Fact>
    Public Sub EventLogGetsAnEntryOfTheSeverity()
        Log(LoggingMode.EventLog, ExceptionSeverity.Critical)
        Dim objEntry As EventLogEntry = EventEntries().Single()
        Assert.Equal(EventLogEntryType.Error, objEntry.EntryType)
        Assert.Equal("ELRARO.Win32", objEntry.Source)
        Assert.StartsWith(mstrClass & ".LogNow: System.InvalidOperationException: Went wrong", objEntry.Message)
        mobjSettings.SeveritySettings.LogWarning = True
        Try
            Log(LoggingMode.EventLog, ExceptionSeverity.Warning)
        Finally
            mobjSettings.SeveritySettings.LogWarning = False
        End Try
        Assert.Equal(EventLogEntryType.Warning, EventEntries().Last().EntryType)
        Log(LoggingMode.EventLog, ExceptionSeverity.Informative)
        Log(LoggingMode.Disabled, ExceptionSeverity.Critical)
        Assert.Equal(2, EventEntries().Count)
    End Sub

    <Fact>
    Public Sub DatabaseGetsARow()
        mobjSettings.Database.ConnectionString = "Driver={MariaDB Unicode};Server=localhost;Database=elraro;Uid=elraro;Pwd=elraro"
        Log(LoggingMode.Database, ExceptionSeverity.Critical)
        Log(LoggingMode.Database, ExceptionSeverity.Unspecified)
        Using objConnection As New OdbcConnection(mobjSettings.Database.ConnectionString)
            Dim objCommand As New OdbcCommand("SELECT Severity, MethodName, Message FROM ExceptionLog WHERE ClassName = ?", objConnection)
            objCommand.Parameters.AddWithValue("ClassName", mstrClass)
            objConnection.Open()
            Using objReader As OdbcDataReader = objCommand.ExecuteReader()
                Assert.True(objReader.Read())
                Assert.Equal({"Critical", "LogNow"}, {objReader.GetString(0), objReader.GetString(1)})
                Assert.StartsWith("System.InvalidOperationException: Went wrong", objReader.GetString(2))
                Assert.False(objReader.Read())
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub XmlFileGetsAnElement()
        Dim strPath As String = IO.Path.Combine(IO.Path.GetTempPath(), mstrClass & ".xml")
        mobjSettings.XmlFile.FullFilePath = strPath
        Log(LoggingMode.XmlFile, ExceptionSeverity.Critical)
        Log(LoggingMode.XmlFile, ExceptionSeverity.Critical)
        Log(LoggingMode.XmlFile, ExceptionSeverity.Warning)
        Dim objElements = XDocument.Load(strPath).Root.Elements("Exception").ToList()
        IO.File.Delete(strPath)
        Assert.Equal(2, objElements.Count)
        Assert.Equal({"Critical", mstrClass, "LogNow"}, {objElements(1).@Severity, objElements(1).@ClassName, objElements(1).@MethodName})
        Assert.StartsWith("System.InvalidOperationException: Went wrong", objElements(1).Value)
    End Sub
End Class
