' Severity levels for exceptions; their implicit values run 0 to 3 in declaration order.
Namespace Exceptions
Public Enum ExceptionSeverity
    Informative
    Warning
    Critical
    Unspecified
End Enum
End Namespace
