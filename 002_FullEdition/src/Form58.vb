Public Class Form58

End Class
