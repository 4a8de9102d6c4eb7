Namespace Settings

    ''' <summary>
    ''' The mode in which coordinates are handled.
    ''' <remarks>
    ''' This enumeration should match the CoordMode constants used by AutoIt.
    ''' See the AutoIt documentation for more information.
    ''' </remarks>
    ''' </summary>
    Public Enum CoordinateModes
        ''' <summary>
        ''' Coordinates are relative to the active window.
        ''' </summary>
        ActiveWindow
        ''' <summary>
        ''' Coordinates are relative to the entire screen.
        ''' </summary>
        EntireScreen
    End Enum

End Namespace
