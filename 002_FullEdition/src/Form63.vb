Public Class Form63

End Class
