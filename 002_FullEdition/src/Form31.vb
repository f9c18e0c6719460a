Public Class Form31

End Class
