Public Class Form66
    ' Report paths of this station (FullConfReport, module 33).
    Private Sub Form66_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "33"
        Autorizado = "2"
        Rutas.DataSource = MostrarRutasReportes(Estacion, "")
    End Sub

    Private Sub Rutas_SelectionChanged(sender As Object, e As EventArgs) Handles Rutas.SelectionChanged
        If Rutas.CurrentRow Is Nothing Then Exit Sub
        With Rutas.CurrentRow
            TextBox1.Text = .Cells("Modulo").Value.ToString
            TextBox2.Text = .Cells("Descrip").Value.ToString
            TextBox3.Text = .Cells("Ruta").Value.ToString
            CheckBox1.Checked = .Cells("EsSQL").Value.ToString = "1"
            TextBox4.Text = .Cells("TipoRep").Value.ToString
        End With
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Using Dialogo As New OpenFileDialog With {.Filter = "Reportes|*.rpt;*.rdlc;*.frx|Todos|*.*"}
            If Dialogo.ShowDialog() = DialogResult.OK Then TextBox3.Text = Dialogo.FileName
        End Using
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Then
            MsgBox("Debe indicar módulo, descripción y ruta", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        Dim Resp As String = RespPreguntaOtros(1)
        If Resp = "Si" Then
            Autorizado = "2"
            CrearModfRutasReport(Estacion, TextBox1.Text, TextBox2.Text, TextBox3.Text, If(CheckBox1.Checked, "1", "0"), Val(TextBox4.Text).ToString)
            Rutas.DataSource = MostrarRutasReportes(Estacion, "")
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para configurar reportes", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Form66_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Form5.Show()
    End Sub
End Class
