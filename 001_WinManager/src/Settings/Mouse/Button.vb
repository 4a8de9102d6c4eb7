' Mouse buttons, with Left, Right and Middle fixed at 0, 1 and 2.
Namespace Settings.Mouse
Public Enum Button
    Left = 0
    Right = 1
    Middle = 2
End Enum
End Namespace
