Public Class Form63
    ' System correlatives (module 12): edits a SACORRELSIS row; the fields of the correlatives view
    ' are chosen in Form56.
    Private Sub Form63_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "12"
        Autorizado = "2"
        Correl.DataSource = MostrarSACORRELSIS("")
        TextBox6.Text = LongCorrel()
    End Sub

    Private Function Celda(Nombre As String) As String
        If Correl.CurrentRow Is Nothing OrElse Not Correl.Columns.Contains(Nombre) Then Return ""
        Return Convert.ToString(Correl.CurrentRow.Cells(Nombre).Value)
    End Function

    Private Sub Correl_SelectionChanged(sender As Object, e As EventArgs) Handles Correl.SelectionChanged
        TextBox1.Text = Celda("ValueInt")
        TextBox2.Text = Celda("Desde")
        TextBox3.Text = Celda("Hasta")
        TextBox4.Text = Celda("Prefijo")
        ' Shown day first, as the program's culture reads it back.
        Dim ValHasta As String = Celda("ValHasta")
        TextBox5.Text = If(IsDate(ValHasta), Format(CDate(ValHasta), "dd/MM/yyyy"), ValHasta)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Correl.CurrentRow Is Nothing Then Exit Sub
        Dim Resp As String = RespPreguntaOtros(1)
        If Resp = "Si" Then
            Autorizado = "2"
            Dim Campo As String = Celda("FieldName")
            ' yyyyMMdd is read the same way by SQL Server under any language or DATEFORMAT setting.
            Dim ValHasta As String = If(IsDate(TextBox5.Text), Format(CDate(TextBox5.Text), "yyyyMMdd"), TextBox5.Text)
            ModificarCorrelativos(TextBox1.Text, TextBox2.Text, TextBox3.Text, TextBox4.Text, Campo, ValHasta, TextBox6.Text)
            Correl.DataSource = MostrarSACORRELSIS("")
            PosicionarFilaDG_1("FieldName", Campo, Correl)
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para modificar correlativos", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BotonPres = ""
        Form56.ShowDialog()
        Form56.Close()
        If BotonPres = "SI" Then MsgBox("Vista de correlativos actualizada", MsgBoxStyle.Information)
        BotonPres = ""
    End Sub

    Private Sub Form63_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Form5.Show()
    End Sub
End Class
