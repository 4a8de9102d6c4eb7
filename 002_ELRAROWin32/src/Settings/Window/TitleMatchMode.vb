' Title match modes with fixed values 2 and 3; a default-valued field (0) is neither.
Namespace Settings.Window
Public Enum TitleMatchMode
    SubString = 2
    Exact = 3
End Enum
End Namespace
