Public Class Form14

End Class
