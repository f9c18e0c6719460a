Module Reportes_Formatos
    Sub CrearReportesBaseDatos()
    End Sub
End Module
