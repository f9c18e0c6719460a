Public Class Cargos
    ' Positions master and picker opened by Form4 (BotonPres "Cargos"); the pick goes back in
    ' Seleccion as "CodCargo|Descrip". Changes use Form4's questions (module 17): 2 modify, 3 delete.
    Private Sub Cargos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Seleccion = ""
        DataCargos.DataSource = MostrarCargos("")
        PosicionarFilaDG_0(FiltroBusq, DataCargos)
    End Sub

    Private Function Permitido(Pre As Integer, Texto As String) As Boolean
        Dim Resp As String = RespPreguntaOtros(Pre)
        If Resp = "Si" Then Autorizado = "2" : Return True
        If Resp = "No" And Autorizado = "0" Then Autorizado = "2" : MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical) : Return False
        MsgBox(Texto, MsgBoxStyle.Critical)
        Return False
    End Function

    Private Sub DataCargos_SelectionChanged(sender As Object, e As EventArgs) Handles DataCargos.SelectionChanged
        If DataCargos.CurrentRow IsNot Nothing Then
            TextBox1.Text = DataCargos.CurrentRow.Cells("CodCargo").Value.ToString
            TextBox2.Text = DataCargos.CurrentRow.Cells("Descrip").Value.ToString
        End If
    End Sub

    Private Sub TextBox1_Leave(sender As Object, e As EventArgs) Handles TextBox1.Leave
        Dim Descrip As String = VerCampoCargo(TextBox1.Text)
        If Descrip <> "" Then TextBox2.Text = Descrip
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If DataCargos.CurrentRow Is Nothing Then Exit Sub
        Seleccion = DataCargos.CurrentRow.Cells("CodCargo").Value.ToString & "|" & DataCargos.CurrentRow.Cells("Descrip").Value.ToString
        BotonPres = ""
        Me.Close()
    End Sub

    Private Sub DataCargos_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataCargos.CellDoubleClick
        If e.RowIndex >= 0 Then Button1.PerformClick()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Trim(TextBox1.Text) = "" Or Trim(TextBox2.Text) = "" Then
            MsgBox("Debe indicar el código y la descripción del cargo", MsgBoxStyle.Exclamation)
        ElseIf Permitido(2, "No tiene permiso para modificar cargos") Then
            CrearModCargo(Trim(TextBox1.Text), Trim(TextBox2.Text))
            DataCargos.DataSource = MostrarCargos("")
            PosicionarFilaDG_0(Trim(TextBox1.Text), DataCargos)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If TextBox1.Text = "" Then Exit Sub
        If MsgBox("¿Borrar el cargo " & TextBox1.Text & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes AndAlso
           Permitido(3, "No tiene permiso para borrar cargos") Then
            BorrarCargos(TextBox1.Text)
            DataCargos.DataSource = MostrarCargos("")
        End If
    End Sub
End Class
