Public Class Form27
    Private Sub Form27_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Form25 reads ConexNom after the dialog closes; it stays False unless the connection opens.
        ConexNom = False
        Dim DT As DataTable = MostrarConeXActivaNOM()
        If DT IsNot Nothing AndAlso DT.Rows.Count > 0 Then
            TextBox1.Text = DT.Rows(0)("DesIstan").ToString
            TextBox2.Text = DT.Rows(0)("DesBD").ToString
            TextBox3.Text = DT.Rows(0)("Usuario").ToString
            TextBox4.Text = DT.Rows(0)("Pass").ToString
            TextBox5.Text = DT.Rows(0)("Descrip").ToString
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If Trim(TextBox1.Text) = "" Or Trim(TextBox2.Text) = "" Or Trim(TextBox3.Text) = "" Then
            MsgBox("Indique servidor, base de datos y usuario de la nómina", vbExclamation)
            Exit Sub
        End If
        Dim CadNom As String = "Data Source=" + TextBox1.Text + "; initial catalog = " + TextBox2.Text + "; user id =" + TextBox3.Text + "; password =" + TextBox4.Text
        If ConexionNom(CadNom) Then
            EmpresaN = TextBox5.Text
            VincularBaseDatos()
            InsertarRegConexNOM()
            Instancia = TextBox1.Text
            My.Settings.InstAct = TextBox1.Text
            My.Settings.Save()
            ConexNom = True
            Me.Close()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ModificarEmpConexNOM()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
