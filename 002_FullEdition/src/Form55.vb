Public Class Form55

End Class
