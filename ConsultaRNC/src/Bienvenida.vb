Public Class Bienvenida

End Class
