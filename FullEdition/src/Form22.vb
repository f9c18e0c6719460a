Public Class Form22
    ' Usuarios submenu; Form4 and Form19 close it on their way back to Form5.

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Permisologia.MostraPermisosMod(My.Settings.CodUsua, 17) = "1" Then
            Form5.Abrir(Form4, Me)
        Else
            MsgBox("Permiso no autorizado a este modulo consulte a su Supervisor", vbCritical)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Permisologia.MostraPermisosMod(My.Settings.CodUsua, 18) = "1" Then
            Form5.Abrir(Form19, Me)
        Else
            MsgBox("Permiso no autorizado a este modulo consulte a su Supervisor", vbCritical)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
