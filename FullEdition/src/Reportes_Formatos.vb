Imports System.Data.SqlClient
Imports System.IO

''' <summary>
''' Report formats of the company database: every template shipped in Reportes_RTM (beside the
''' program) is registered in SSFMTS under its file name, which is the name the reports print by.
''' </summary>
Module Reportes_Formatos
    Sub CrearReportesBaseDatos()
        Dim Carpeta As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reportes_RTM")
        If Not Directory.Exists(Carpeta) Then Exit Sub
        Conexion()
        Dim cmd As New SqlCommand("INSERT INTO SSFMTS (FmtNme, FmtTit) SELECT @FmtNme, @FmtNme
                                   WHERE NOT EXISTS (SELECT FmtNme FROM SSFMTS WHERE FmtNme=@FmtNme)", cnn)
        Try
            For Each Archivo As String In Directory.GetFiles(Carpeta, "*.rtm")
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@FmtNme", Path.GetFileNameWithoutExtension(Archivo))
                cmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Formatos de Reportes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
End Module
