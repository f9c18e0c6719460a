Public Class Form17

End Class
