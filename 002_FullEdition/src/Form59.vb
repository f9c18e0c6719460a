Public Class Form59

End Class
