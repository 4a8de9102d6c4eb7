' Mouse buttons that can be named: left, right or middle.
Namespace Settings.Mouse
Public Enum Button
    Left
    Right
    Middle
End Enum
End Namespace
