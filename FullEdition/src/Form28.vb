Public Class Form28
    ' Supervisor prompt of Permisologia.RespPreguntaOtros / RespPreguntaMesCurso: sets Autorizado to
    ' "1" (the supervisor's level may authorize CodMod/CodPre) or "0"; Cancelar leaves "2".

    Private Sub Form28_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.AcceptButton = Button1
        Me.CancelButton = Button2
        TextBox1.Text = ""
        TextBox2.Text = ""
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Select Case ConsultarUsuario(TextBox1.Text, TextBox2.Text)
            Case 1
                Dim dt As DataTable = MostrarUsuarios(TextBox1.Text, "")
                If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Sub
                Dim Nivel As String = dt.Rows(0)("CodNivl").ToString
                If MostrarNivelPreMod(My.Settings.CodUsua, Val(CodMod), Val(CodPre), Nivel, TextBox1.Text) <> "" Then
                    Autorizado = "1"
                Else
                    Autorizado = "0"
                End If
                Me.Close()
            Case 0
                MsgBox("Contraseña Invalida", MsgBoxStyle.Critical)
                TextBox2.Text = ""
                TextBox2.Focus()
            Case 2
                MsgBox("Usuario No Existe", MsgBoxStyle.Critical)
                TextBox1.Focus()
            Case 3
                MsgBox("Usuario inactivo, consulte a su Supervisor", MsgBoxStyle.Critical)
        End Select
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
