Public Class Form29

End Class
