''' <summary>
''' Formas de pago de las facturas de venta (module 11). FormasPagos.ModificarSafactInstr and Form11 read
''' Fact, Label9/10/13 and TextBox2-5. Questions of module 11: 1 Guardar, 2 Instrumentos de pago.
''' </summary>
Public Class Form10
    Private Sub Form10_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Form11 reads TextBox3 with a comma as the decimal mark, so the amounts are shown in es-ES.
        Application.CurrentCulture = New System.Globalization.CultureInfo("es-ES")
        CodMod = "11"
        Autorizado = "2"
        DateTimePicker1.Value = DateSerial(Now.Year, Now.Month, 1)
    End Sub

    Sub CargarFact()
        ' MostrarSafactPago sets DATEFORMAT YMD, so the dates go as yyyy-MM-dd.
        Fact.DataSource = MostrarSafactPago(Trim(TextBox1.Text), DateTimePicker1.Value.ToString("yyyy-MM-dd"), DateTimePicker2.Value.ToString("yyyy-MM-dd"))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        CargarFact()
    End Sub

    Private Sub Fact_SelectionChanged(sender As Object, e As EventArgs) Handles Fact.SelectionChanged
        Dim Fila As DataGridViewRow = Fact.CurrentRow
        If Fila Is Nothing Then Exit Sub
        Label9.Text = Convert.ToString(Fila.Cells("NumeroD").Value)
        Label10.Text = Convert.ToString(Fila.Cells("TipoFac").Value)
        Label13.Text = Monto(Fila.Cells("Contado").Value)
        TextBox2.Text = Monto(Fila.Cells("Credito").Value)
        TextBox3.Text = Monto(Fila.Cells("CancelT").Value)
        TextBox4.Text = Monto(Fila.Cells("CancelC").Value)
        TextBox5.Text = Monto(Fila.Cells("CancelE").Value)
    End Sub

    Function Monto(Valor As Object) As String
        If IsNumeric(Valor) Then Return Format(CDec(Valor), "0.00") Else Return "0.00"
    End Function

    ' Contado is what the instruments pay; the rest of the invoice total stays as credit.
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged, TextBox4.TextChanged, TextBox5.TextChanged
        Dim T, C, E2 As Decimal
        If Fact.CurrentRow Is Nothing OrElse Not (Decimal.TryParse(TextBox3.Text, T) And Decimal.TryParse(TextBox4.Text, C) And Decimal.TryParse(TextBox5.Text, E2)) Then Exit Sub
        Label13.Text = Format(T + C + E2, "0.00")
        TextBox2.Text = Format(CDec(Fact.CurrentRow.Cells("MtoTotal").Value) - T - C - E2, "0.00")
    End Sub

    Function Permiso(CodPre As Integer) As Boolean
        Dim Resp As String = RespPreguntaOtros(CodPre)
        If Resp = "Si" Then
            Autorizado = "2"
            Return True
        ElseIf Resp = "No" And Autorizado = "0" Then
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para modificar formas de pago", MsgBoxStyle.Critical)
        End If
        Autorizado = "2"
        Return False
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Fact.CurrentRow Is Nothing Then Exit Sub
        If Permiso(1) Then
            ModificarSafactInstr()
            CargarFact()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Fact.CurrentRow Is Nothing Then Exit Sub
        If Permiso(2) Then
            Form11.ShowDialog()
            Form11.Close()
            CargarFact()
        End If
    End Sub

    Private Sub Form10_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Form5.Show()
    End Sub
End Class
