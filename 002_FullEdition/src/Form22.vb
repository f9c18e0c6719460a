Public Class Form22

End Class
