Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' "1.3.0" style, as the installer and DMXPARAM use it (dots removed: 130).
        Dim V As Version = GetType(Form1).Assembly.GetName().Version
        Conex.IdVersion = V.Major & "." & V.Minor & "." & V.Build

        ' First run: no connection saved for this program yet.
        If Not IO.File.Exists(Dir_ConexApp) OrElse MostrarConexionesAPP().Rows.Count = 0 Then
            Form2.ShowDialog()
            Form2.Close()
        End If
        Conex.Txt_Conex = CadConexDLL()
        MostrarEmpresa()
    End Sub

    ''' <summary>Lists the companies of the connections file; one shows as text, several as a choice.</summary>
    Public Sub MostrarEmpresa()
        Dim dt As DataTable = Nothing
        If IO.File.Exists(Dir_ConexApp) Then dt = MostrarConexionesAPP()
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            Apagar()
            Exit Sub
        End If
        Prender(Conex.Txt_Conex <> "")
        ' With no active connection (the active one deleted in Form3) the company is picked as among several.
        Label4.Visible = dt.Rows.Count = 1 And Conex.Txt_Conex <> ""
        ComboBox1.Visible = dt.Rows.Count > 1 Or Conex.Txt_Conex = ""
        Label4.Text = dt.Rows(0)("Descrip").ToString
        ComboBox1.DataSource = dt
        ComboBox1.DisplayMember = "Descrip"
        ComboBox1.ValueMember = "CadConex"
        If Conex.Txt_Conex <> "" Then ComboBox1.SelectedValue = Conex.Txt_Conex Else ComboBox1.SelectedIndex = -1
        TextBox1.Focus()
        TextBox1.SelectAll()
    End Sub

    Public Sub Apagar()
        ComboBox1.Visible = False
        Label4.Visible = False
        Prender(False)
        BtnConex.Visible = True
    End Sub

    Public Sub Prender(Conectado As Boolean)
        TextBox1.Enabled = Conectado
        TextBox2.Enabled = Conectado
        Button1.Enabled = Conectado
        BtnConex.Visible = False
    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox1.SelectionChangeCommitted
        Dim Fila As DataRowView = CType(ComboBox1.SelectedItem, DataRowView)
        CambiarStatusConexActual(Fila("CadConex").ToString)
        Conex.Txt_Conex = CadConexDLL()
        MostrarEmpresa()
    End Sub

    ''' <summary>Signs the user in: 1 ok, 0 wrong password, 2 unknown user, 3 inactive user.</summary>
    Public Sub Acceder()
        Select Case ConsultarUsuario(TextBox1.Text, TextBox2.Text)
            Case 1
                RevisarVersion()
                Dim dt As DataTable = MostrarUsuarios(TextBox1.Text, "")
                If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Sub
                With dt.Rows(0)
                    My.Settings.CodUsua = .Item("CodUsua").ToString
                    My.Settings.DesUsua = .Item("Descrip").ToString
                    My.Settings.TlfUsua = .Item("Movil").ToString
                    My.Settings.DesEmail = .Item("Email").ToString
                    My.Settings.DesCargo = .Item("DesCargo").ToString
                    My.Settings.DesNivl = .Item("DesNivl").ToString
                End With
                Respaldos.DesBD_ADM = New SqlClient.SqlConnectionStringBuilder(ConxSQL).InitialCatalog
                My.Settings.Save()
                Try
                    Correlativos.MostrarMesCurso()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error al mostrar Mes en Curso", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Finally
                    If cnn.State = ConnectionState.Open Then cnn.Close()
                End Try
                Conex.MostrarImagenEmpresa()
                TextBox2.Text = ""
                Form5.Show()
                Me.Hide()
            Case 0
                MsgBox("Contraseña Invalida", MsgBoxStyle.Critical)
                TextBox2.Text = ""
                TextBox2.Focus()
            Case 2
                MsgBox("Usuario No Existe", MsgBoxStyle.Critical)
                TextBox1.Text = ""
                TextBox2.Text = ""
                TextBox1.Focus()
            Case 3
                MsgBox("Usuario inactivo, consulte a su Supervisor", MsgBoxStyle.Critical)
        End Select
    End Sub

    ''' <summary>Runs the update (Programar without Form2) when the database is older than the program.</summary>
    Sub RevisarVersion()
        Dim VersionInt As Integer = CInt(Replace(Conex.IdVersion, ".", ""))
        Dim VerBD As String = VerCampoDMXPARAM("IdVersion", ConxSQL)
        If VerBD = "" Then
            Dim dt As DataTable = MostrarParamInstal()
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then VerBD = dt.Rows(0)("IdVersion").ToString
        End If
        If VerBD <> "" AndAlso Val(VerBD) < VersionInt Then
            Programar(ProgressBar1, Label5, Panel1)
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Acceder()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub BtnConex_Click(sender As Object, e As EventArgs) Handles BtnConex.Click
        Form2.ShowDialog()
        Form2.Close()
        Conex.Txt_Conex = CadConexDLL()
        MostrarEmpresa()
    End Sub

End Class
