Public Class Form65
    ' Company images kept in SACONF (module 32): Imagen (logo) and ImgFirma (signature).
    Private Sub Form65_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "32"
        Autorizado = "2"
        Dim Conf As DataTable = MostrarSACONF()
        If Conf IsNot Nothing AndAlso Conf.Rows.Count > 0 Then
            PictureBox1.Image = MostrarImagenesSQL(Conf.Rows(0)("Imagen"))
            PictureBox2.Image = MostrarImagenesSQL(Conf.Rows(0)("ImgFirma"))
        End If
    End Sub

    Private Sub Cargar(Destino As PictureBox)
        Using Dialogo As New OpenFileDialog With {.Filter = "Imágenes|*.png;*.jpg;*.jpeg;*.bmp;*.gif"}
            If Dialogo.ShowDialog() = DialogResult.OK Then
                Dim ImagenAnt As System.Drawing.Image = Destino.Image
                Destino.Image = System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(Dialogo.FileName)))
                If ImagenAnt IsNot Nothing Then ImagenAnt.Dispose()
            End If
        End Using
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Cargar(PictureBox1)
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        PictureBox1.Image = Nothing
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Cargar(PictureBox2)
    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        PictureBox2.Image = Nothing
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim Resp As String = RespPreguntaOtros(1)
        If Resp = "Si" Then
            Autorizado = "2"
            GuardarImagenesSaconf(PictureBox1.Image, "Imagen")
            GuardarImagenesSaconf(PictureBox2.Image, "ImgFirma")
            MostrarImagenEmpresa()
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para cambiar las imágenes", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Form65_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Form5.Show()
    End Sub
End Class
