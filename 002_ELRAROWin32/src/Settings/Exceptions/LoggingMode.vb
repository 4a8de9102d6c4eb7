' Where exceptions get logged: event log, database, XML file, or nowhere.
Namespace Settings.Exceptions
Public Enum LoggingMode
    EventLog
    Database
    XmlFile
    Disabled
End Enum
End Namespace
