Public Class Form62

End Class
