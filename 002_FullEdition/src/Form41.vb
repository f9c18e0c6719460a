Public Class Form41

End Class
