' Start modes for an application window; their implicit values run 0 to 3 in declaration order.
Namespace Settings.Application
Public Enum StartModes
    Hidden
    Maximized
    Minimized
    Normal
End Enum
End Namespace
