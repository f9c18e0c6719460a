Public Class Form67
    ' Shifts of the third-party point-of-sale apps (module 36): 1 open, 2 close, 3 assign user.
    Private Sub Form67_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "36"
        Autorizado = "2"
        DateTimePicker1.Value = New Date(Now.Year, Now.Month, 1)
        DateTimePicker2.Value = Now
        If ExisteVistaApp() = "1" Then Buscar() Else MsgBox("No hay aplicaciones de terceros instaladas", MsgBoxStyle.Information)
    End Sub

    Sub Buscar()
        Dim Desde As New Propiedades With {.Fdesde = Format(DateTimePicker1.Value, "yyyyMMdd")}
        Dim Hasta As New Propiedades With {.Fhasta = Format(DateTimePicker2.Value, "yyyyMMdd")}
        Turnos.DataSource = MostrarVista_TurnosTerceros(Desde, Hasta)
    End Sub

    Private Function Permitido(Pre As Integer) As Boolean
        If Turnos.CurrentRow Is Nothing Then Return False
        Dim Resp As String = RespPreguntaOtros(Pre)
        If Resp = "Si" Then Autorizado = "2" : Return True
        If Resp = "No" And Autorizado = "0" Then Autorizado = "2" : MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical) : Return False
        MsgBox("No tiene permiso para esta operación", MsgBoxStyle.Critical)
        Return False
    End Function

    Private Sub Turnos_SelectionChanged(sender As Object, e As EventArgs) Handles Turnos.SelectionChanged
        If Turnos.CurrentRow Is Nothing Then Exit Sub
        AppTerc = Turnos.CurrentRow.Cells("App").Value.ToString
        NroTurno = Turnos.CurrentRow.Cells("NroTurno").Value.ToString
        TextBox1.Text = Turnos.CurrentRow.Cells("CodUsua").Value.ToString
        TextBox3.Text = Turnos.CurrentRow.Cells("CodEsta").Value.ToString
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Buscar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Permitido(1) Then AbrirTurno(AppTerc, NroTurno) : Buscar()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Permitido(2) Then ModificarCierre(AppTerc, NroTurno) : Buscar()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Permitido(3) Then
            Dim Mens As String = AsignarUsuarioEstacionTurno(AppTerc, NroTurno, TextBox1.Text, TextBox2.Text, TextBox3.Text)
            If Mens <> "" Then MsgBox(Mens, MsgBoxStyle.Exclamation)
            Buscar()
        End If
    End Sub

    Private Sub Form67_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Form5.Show()
    End Sub
End Class
