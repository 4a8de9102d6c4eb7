' Coordinate modes, with ActiveWindow fixed at 0 and EntireScreen at 1.
Namespace Settings
Public Enum CoordinateModes
    ActiveWindow = 0
    EntireScreen = 1
End Enum
End Namespace
