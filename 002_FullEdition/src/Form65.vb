Public Class Form65

End Class
