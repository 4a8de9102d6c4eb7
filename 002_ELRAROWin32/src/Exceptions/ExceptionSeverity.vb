' Severity levels for exceptions: informative, warning, critical, or unspecified.
Namespace Exceptions
Public Enum ExceptionSeverity
    Informative
    Warning
    Critical
    Unspecified
End Enum

End Namespace
