Public Class Form3

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "6"
        Autorizado = "2"
        Cargar()
    End Sub

    Sub Cargar()
        If Not IO.File.Exists(Dir_ConexApp) Then
            Conexiones.DataSource = Nothing
            Exit Sub
        End If
        Conexiones.DataSource = MostrarConexionesAPP()
        For Each Col As String In {"Pass", "CadConex", "App"}
            If Conexiones.Columns.Contains(Col) Then Conexiones.Columns(Col).Visible = False
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Conexiones.CurrentRow Is Nothing Then
            MsgBox("Debe seleccionar una conexión", MsgBoxStyle.Exclamation, "Seleccione")
            Exit Sub
        End If
        CambiarStatusConexActual(CStr(Conexiones.CurrentRow.Cells("CadConex").Value))
        Conex.Txt_Conex = CadConexDLL()
        If Conex.Txt_Conex = "" Then
            Cargar()
            Exit Sub
        End If
        ' The user signs in again on the chosen company.
        Me.Close()
        Form5.Hide()
        Form1.MostrarEmpresa()
        Form1.Show()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Conexiones.SelectedRows.Count = 0 Then Exit Sub
        If MsgBox("Esta Seguro que desea eliminar esta conexión", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ALERTA") = MsgBoxResult.Yes Then
            BorrarConexion()
            Cargar()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Form2.ShowDialog()
        Form2.Close()
        Cargar()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
End Class
