Public Class Form14
    Private Sub Form14_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "13"
        Autorizado = "2"
        MostrarMesCurso()
        Dim MC As String = My.Settings.MesCurso
        If Len(MC) = 6 AndAlso IsNumeric(MC) Then DateTimePicker1.Value = New Date(CInt(Mid(MC, 1, 4)), CInt(Mid(MC, 5, 2)), 1)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Resp As String = RespPreguntaOtros(1)
        If Resp = "Si" Then
            Autorizado = "2"
            ModMesCurso()
            MostrarMesCurso()
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para cambiar el mes de trabajo", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub Form14_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        Form5.Show()
    End Sub
End Class
