Public Class Report_Email

End Class
