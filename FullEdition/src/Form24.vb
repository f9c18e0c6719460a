Public Class Form24
    ' Bancos submenu; Form23 closes it on its way back to Form5.

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Permisologia.MostraPermisosMod(My.Settings.CodUsua, 16) = "1" Then
            Form5.Abrir(Form23, Me)
        Else
            MsgBox("Permiso no autorizado a este modulo consulte a su Supervisor", vbCritical)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
