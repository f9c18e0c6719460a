Public Class Form55
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        CrearCarpetaDGII(RutaArchRNC)
        Apagar(False)
        Descargar_RNC_DGII_WEB(ProgressBar1, Label1)
        Apagar(True)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        CrearCarpetaDGII(RutaArchNCF)
        Apagar(False)
        Descargar_NCF_DGII_SFTP(ProgressBar1, Label1)
        Apagar(True)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Trim(TextBox1.Text) = "" Then
            MsgBox("Indique la llave del servicio de consulta RNC", vbExclamation)
            Exit Sub
        End If
        ModificarDatosLlaveRNC(Trim(TextBox1.Text))
        TextBox1.Text = ""
        MsgBox("Llave RNC guardada", vbInformation)
    End Sub

    Sub Apagar(Estado As Boolean)
        Button1.Enabled = Estado
        Button2.Enabled = Estado
        Button3.Enabled = Estado
    End Sub

    Sub CrearCarpetaDGII(Archivo As String)
        ' The downloads write into the folder of the DGII files (C:\DMX), which must exist.
        Dim Carpeta As String = IO.Path.GetDirectoryName(Archivo)
        If Carpeta <> "" Then IO.Directory.CreateDirectory(Carpeta)
    End Sub
End Class
