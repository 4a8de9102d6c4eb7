' Targets for exception logging; Disabled comes last, with the implicit value 3.
Namespace Settings.Exceptions
Public Enum LoggingMode
    EventLog = 0
    Database
    XmlFile
    Disabled
End Enum
End Namespace
