Public Class Form48

End Class
