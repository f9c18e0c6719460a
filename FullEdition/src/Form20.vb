Public Class Form20
    ' Questions of one level (Usuarios.CodNivel) in one module (Permisologia.DesMod), opened by Form19.
    ' Saving uses Form19's question (module 18, question 1).
    Private Sub Form20_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodModPer = MostrarFullMod(DesMod).Rows(0)("CodMod").ToString
        Label1.Text = "Nivel: " & CodNivel & " " & DesNivel & "    Módulo: " & DesMod
        CargarPreguntas()
    End Sub

    Sub CargarPreguntas()
        Preguntas.DataSource = MostrarPreguntasMod(CodNivel, CodModPer, "")
        If Not Preguntas.Columns.Contains("SI/NO") Then
            Preguntas.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "SI/NO", .HeaderText = "SI/NO"})
        End If
        For Each Col As DataGridViewColumn In Preguntas.Columns
            Col.ReadOnly = Col.Name <> "SI/NO"
            Col.Visible = Col.Name = "SI/NO" Or Col.Name = "CodPre" Or Col.Name = "Clave"
        Next
        For Each Fila As DataGridViewRow In Preguntas.Rows
            Fila.Cells("SI/NO").Value = (Convert.ToString(Fila.Cells("Resp").Value) = "1" Or Convert.ToString(Fila.Cells("Resp").Value) = "True")
        Next
    End Sub

    Private Function Permitido() As Boolean
        Dim Resp As String = RespPreguntaOtros(1)
        If Resp = "Si" Then Autorizado = "2" : Return True
        If Resp = "No" And Autorizado = "0" Then Autorizado = "2" : MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical) : Return False
        MsgBox("No tiene permiso para modificar roles", MsgBoxStyle.Critical)
        Return False
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Preguntas.EndEdit()
        If Permitido() Then
            InsertarRespuestas(Preguntas)
            CargarPreguntas()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Preguntas.CurrentRow Is Nothing Then Exit Sub
        CodPre = Preguntas.CurrentRow.Cells("CodPre").Value.ToString
        Form21.ShowDialog()
        Form21.Close()
        CargarPreguntas()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Preguntas.CurrentRow Is Nothing Then Exit Sub
        If Permitido() Then
            BorrarNivAsigClaves(CodNivel, CodModPer, Preguntas.CurrentRow.Cells("CodPre").Value.ToString)
            CargarPreguntas()
        End If
    End Sub
End Class
