Public Class CommonFunctions
End Class
