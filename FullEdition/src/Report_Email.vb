Imports System.IO

''' <summary>
''' Envía por correo el PDF del reporte (Reportes.RutaPrimerDoc). Los llamadores lo abren con
''' ShowDialog también cuando el PDF no se creó; entonces el correo sale sin adjunto.
''' </summary>
Public Class Report_Email

    ReadOnly TiposCorreo() As String = {"Mixto", "Saint", "User"}

    Private Sub Report_Email_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Email_Installer.MostrarConfEmailSaint("Mixto")
        TextBox1.Text = Reportes.RepEmail
        TextBox2.Text = "" : TextBox3.Text = ""
        TextBox4.Text = Reportes.RepNombre & If(Reportes.RepNumeroD <> "", " Nro " & Reportes.RepNumeroD, "")
        TextBox5.Text = If(Email_Installer.EmailSaint.MailBody <> "", Email_Installer.EmailSaint.MailBody, Email_Installer.BodyDefault())
        If Email_Installer.CodProvClie <> "" And (FiltroBusq2 = "Clientes" Or FiltroBusq2 = "Proveedores") Then
            Me.Text = "Enviar por correo - " & FiltroBusq2 & " " & Email_Installer.CodProvClie
        End If
        Label7.Text = If(File.Exists(Reportes.RutaPrimerDoc), Path.GetFileName(Reportes.RutaPrimerDoc), "(sin adjunto: no se creó el documento)")
        ComboBox1.SelectedIndex = 0
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            For Each Correo As String In Split(TextBox1.Text & ";" & TextBox2.Text & ";" & TextBox3.Text, ";")
                If Trim(Correo) <> "" AndAlso Email_Installer.ValidarCampo_Mail(Trim(Correo)) <> "1" Then
                    MsgBox(Email_Installer.ValidarCampo_Mail(Trim(Correo)) & vbCrLf & Trim(Correo), MsgBoxStyle.Exclamation)
                    Exit Sub
                End If
            Next
            If Trim(TextBox1.Text) = "" Then
                MsgBox("Indique el correo del destinatario", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Email_Installer.MostrarConfEmailSaint(TiposCorreo(ComboBox1.SelectedIndex))
            If Email_Installer.EmailSaint.Email = "" Or Email_Installer.EmailSaint.Host = "" Or Email_Installer.EmailSaint.Puerto = "" Then
                Throw New ArgumentException("Correo de envío no configurado")
            End If

            Email_Installer.Destinatario = Replace(TextBox1.Text, " ", "")
            Email_Installer.CCopia = Replace(TextBox2.Text, " ", "")
            Email_Installer.CopiaO = Replace(TextBox3.Text, " ", "")
            Email_Installer.Asunto = TextBox4.Text
            Email_Installer.Cuerpo = TextBox5.Text
            Dim Adjunto As String = If(File.Exists(Reportes.RutaPrimerDoc), Reportes.RutaPrimerDoc, "")

            Me.Cursor = Cursors.WaitCursor
            Email_Installer.Enviar_Correo(Email_Installer.Destinatario, Email_Installer.CCopia, Email_Installer.CopiaO, Email_Installer.Asunto, Email_Installer.Cuerpo, Adjunto)
            Me.Cursor = Cursors.Default

            If Email_Installer.RespCorreo = "1" Then
                MsgBox("Correo enviado satisfactoriamente", MsgBoxStyle.Information)
                Me.Close()
            Else
                MsgBox(Email_Installer.RespCorreo, MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, "Error al enviar correo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
