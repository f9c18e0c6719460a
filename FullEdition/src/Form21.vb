Public Class Form21
    ' Levels whose users may authorize question Permisologia.CodPre of module CodModPer for level
    ' Usuarios.CodNivel; opened by Form20.
    Private Sub Form21_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        NivClaves.DataSource = MostrarNiveles("")
        If Not NivClaves.Columns.Contains("Sel") Then
            NivClaves.Columns.Insert(0, New DataGridViewCheckBoxColumn With {.Name = "Sel", .HeaderText = "Sel", .Width = 40})
        End If
        For Each Col As DataGridViewColumn In NivClaves.Columns
            Col.ReadOnly = Col.Name <> "Sel"
        Next
        Dim Asignados As DataTable = MostrarNivAsgClaves(CodNivel, CodModPer, CodPre, "")
        For Each Fila As DataGridViewRow In NivClaves.Rows
            Fila.Cells("Sel").Value = Asignados IsNot Nothing AndAlso
                Asignados.Select("CodNivAs = '" & Fila.Cells("CodNivl").Value.ToString & "'").Length > 0
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        NivClaves.EndEdit()
        Dim Pregunta As String = CodPre ' RespPreguntaOtros sets CodPre to the question it asks
        Dim Resp As String = RespPreguntaOtros(1)
        If Resp = "Si" Then
            Autorizado = "2"
            CodPre = Pregunta
            BorrarNivAsigClaves(CodNivel, CodModPer, CodPre)
            InsertarNivAsigClaves()
            Me.Close()
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para modificar roles", MsgBoxStyle.Critical)
        End If
    End Sub
End Class
