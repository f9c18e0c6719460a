Public Class Form2

    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ComboBox1.Items.AddRange({"Venezuela", "República Dominicana", "Colombia", "Perú", "Panamá", "Nicaragua", "Costa Rica", "Ecuador", "Internacional"})
        If ComboBox1.Text = "" Then ComboBox1.SelectedIndex = 0
        Label12.Text = ""
        Label20.Text = ""
    End Sub

    ''' <summary>The channel must exist in the cloud (DMXCLIENT, EsCanal=1) before installing.</summary>
    Sub ValidarCanal()
        Label12.Text = ""
        Label20.Text = ""
        If TextBox6.Text = "" Then Exit Sub
        Dim dt As DataTable = MostrarClieNube(New Propiedades With {.Filtro = TextBox6.Text})
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            MsgBox("ID de Canal no válido o sin conexión a la nube", MsgBoxStyle.Exclamation)
        Else
            Label12.Text = dt.Rows(0)("Descrip").ToString
            Label20.Text = dt.Rows(0)("Represent").ToString
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ValidarCanal()
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            ValidarCanal()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox5.Text = "" Then
            MsgBox("Debe completar Formulario", MsgBoxStyle.Exclamation, "Alerta")
            Exit Sub
        End If
        If Label12.Text = "" Then
            MsgBox("Debe validar el ID del Canal Integrador", MsgBoxStyle.Exclamation, "Alerta")
            Exit Sub
        End If

        ' Same text as Conex.InsertarRegConex writes, so the saved row is found again by it.
        Dim Cadena As String = "Data Source=" & TextBox1.Text & "; initial catalog = " & TextBox2.Text & "; user id =" & TextBox3.Text & "; password =" & TextBox4.Text
        Conex.ConxSQL = Cadena
        Conex.PaisAct = ComboBox1.Text
        If Not Conexion() Then Exit Sub
        cnn.Close()
        Dim dt As DataTable = MostrarSACONF()
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            MsgBox("La base de datos no tiene datos de empresa (SACONF)", MsgBoxStyle.Exclamation, "Alerta")
            Exit Sub
        End If
        My.Settings.ConxSQL = Cadena
        My.Settings.PaisAct = ComboBox1.Text
        My.Settings.LicenSaintClient = dt.Rows(0)("NroSerial").ToString

        Button2.Enabled = False
        Programar(ProgressBar1, Label1, Panel1)
        Button2.Enabled = True

        Conex.Txt_Conex = CadConexDLL()
        If Conex.Txt_Conex <> "" Then
            MsgBox("Conexión guardada: " & TextBox5.Text, MsgBoxStyle.Information)
            Me.Close()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
End Class
