Public Class Form2

    ' Form1 stays hidden after sign-in; closing it (the main form) ends the program.
    Private Sub Form2_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Form1.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Id As String = TextBox1.Text
        Dim Resultado As String = Consultar_RNC(Id, If(CheckBox1.Checked, 1, 0))

        LblNombre.Text = "" : LblEstado.Text = "" : LblStatus.Text = "" : LblCuota.Text = "" : LblMensaje.Text = ""

        ' ApiDGII returns its failures (blank id, too few digits, not found, key, quota) as text.
        If Resultado.StartsWith("Error") Then
            LblMensaje.Text = Resultado
            Exit Sub
        End If

        TextBox1.Text = Id
        LblNombre.Text = API_RNC_DET.NOMBRE_SOCIAL
        LblEstado.Text = API_RNC_DET.ESTADO
        LblStatus.Text = API_RNC_DET.STATUS
        LblCuota.Text = API_RNC_DET.RESP_ASIG
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Dt As DataTable = MostrarRNC_DGII()
        If Dt Is Nothing Then
            MsgBox("No se encontro archivo: " & RutaArchRNC, MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        DataGridView1.DataSource = Dt
        TextBox2.Text = ""
    End Sub

    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        Dim Dt As DataTable = TryCast(DataGridView1.DataSource, DataTable)
        If Dt Is Nothing Then Exit Sub
        Dim Texto As String = TextBox2.Text.Replace("'", "''").Replace("[", "").Replace("]", "").Replace("*", "").Replace("%", "")
        Dt.DefaultView.RowFilter = "Descrip1 LIKE '%" & Texto & "%' OR RNC LIKE '%" & Texto & "%'"
    End Sub

End Class
