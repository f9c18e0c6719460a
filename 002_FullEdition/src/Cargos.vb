Public Class Cargos

End Class
