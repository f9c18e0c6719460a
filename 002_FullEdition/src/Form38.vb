Public Class Form38

End Class
