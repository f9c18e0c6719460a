Public Class Form7

End Class
