Public Class Form68

End Class
