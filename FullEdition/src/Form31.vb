Public Class Form31
    ' Impuestos RD submenu; Form30 and Form35 close it on their way back to Form5.

    Private Sub Form31_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' As Form19 filters the module tree: 606/607 only for República Dominicana.
        Button1.Visible = PaisAct = "República Dominicana"
        Button2.Visible = PaisAct = "República Dominicana"
    End Sub

    Sub AbrirFormato(CodMod_F As Integer, Formato_F As String, Destino As Form)
        If Permisologia.MostraPermisosMod(My.Settings.CodUsua, CodMod_F) = "1" Then
            ImpuestosRD.Formato = Formato_F
            Form5.Abrir(Destino, Me)
        Else
            MsgBox("Permiso no autorizado a este modulo consulte a su Supervisor", vbCritical)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        AbrirFormato(22, "606", Form30)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        AbrirFormato(23, "607", Form30)
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        AbrirFormato(24, "608", Form30)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        AbrirFormato(25, "Cantidad NCF Emitidos", Form35)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        If Permisologia.MostraPermisosMod(My.Settings.CodUsua, 31) = "1" Then
            Form5.Abrir(Form55, Me)
        Else
            MsgBox("Permiso no autorizado a este modulo consulte a su Supervisor", vbCritical)
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Me.Close()
    End Sub
End Class
