Public Class Form64

End Class
