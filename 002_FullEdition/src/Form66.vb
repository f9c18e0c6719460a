Public Class Form66

End Class
