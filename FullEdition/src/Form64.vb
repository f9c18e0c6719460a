Public Class Form64
    ' Company mail server kept in SACONF (module 28); the password is stored in base 64 as
    ' MostrarConfEmailSaint reads it.
    Private Sub Form64_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "28"
        Autorizado = "2"
        MostrarConfEmailSaint("Saint")
        TextBox1.Text = EmailSaint.Host
        TextBox2.Text = EmailSaint.Puerto
        TextBox3.Text = EmailSaint.Email
        TextBox4.Text = EmailSaint.Password
        TextBox5.Text = EmailSaint.Titulo
        CheckBox1.Checked = EmailSaint.Protocolo = "1"
        CheckBox2.Checked = EmailSaint.EsBody = "1"
        TextBox6.Text = EmailSaint.MailBody
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Resp As String = RespPreguntaOtros(1)
        If Resp = "Si" Then
            Autorizado = "2"
            ModificarEmailSaint(TextBox1.Text, Val(TextBox2.Text).ToString, If(CheckBox1.Checked, "1", "0"), TextBox3.Text, EncTo64(TextBox4.Text),
                                TextBox5.Text, TextBox6.Text, If(CheckBox2.Checked, 1, 0))
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para modificar el correo", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ValidarCampo_Mail(TextBox7.Text) <> "1" Then
            MsgBox("Indique un correo de prueba válido", MsgBoxStyle.Exclamation)
        ElseIf ProbarCorreo(TextBox1.Text, Val(TextBox2.Text).ToString, TextBox3.Text, TextBox4.Text, TextBox5.Text, TextBox7.Text) Then
            MsgBox("Correo de prueba enviado", MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Form64_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Form5.Show()
    End Sub
End Class
