' Window states an application can start in, including hidden.
Namespace Settings.Application
Public Enum StartModes
    Hidden
    Maximized
    Minimized
    Normal
End Enum
End Namespace
