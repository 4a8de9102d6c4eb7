' Title match modes, declared with the explicit values 2 and 3.
Namespace Settings.Window
Public Enum TitleMatchMode
    SubString = 2
    Exact = 3
End Enum
End Namespace
