Public Class Form24

End Class
