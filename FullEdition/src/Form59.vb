Public Class Form59
    ' Bank operations posted by Form57 (module 37); reversing asks question 3.
    Private Sub Form59_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Tabla As DataTable = MostrarBancos("", False)
        Dim Fila As DataRow = Tabla.NewRow
        Fila("CodBanc") = ""
        Fila("Descrip") = "Todos"
        Tabla.Rows.InsertAt(Fila, 0)
        ComboBox1.DisplayMember = "Descrip"
        ComboBox1.ValueMember = "CodBanc"
        ComboBox1.DataSource = Tabla
        DateTimePicker1.Value = New Date(Now.Year, Now.Month, 1)
        DateTimePicker2.Value = Now
        Buscar()
    End Sub

    Sub Buscar()
        Transacciones.DataSource = MostrarTransaccionesBanco(Convert.ToString(ComboBox1.SelectedValue), TextBox1.Text,
                                   Format(DateTimePicker1.Value, "yyyyMMdd"), Format(DateTimePicker2.Value, "yyyyMMdd"))
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Buscar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Transacciones.SelectedRows.Count = 0 Then Exit Sub
        Dim Resp As String = RespPreguntaOtros(3)
        If Resp = "Si" Then
            Autorizado = "2"
            Dim Mens As String = BorrarTransaccionesBancosFE(Transacciones)
            If Mens = "" Then MsgBox("Operaciones reversadas:" & vbCrLf & ResultOPe, MsgBoxStyle.Information) Else MsgBox(Mens, MsgBoxStyle.Exclamation)
            Buscar()
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para reversar operaciones", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Form59_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Form57.Show()
    End Sub
End Class
