' A login screen that chooses a database connection, checks that the program has not expired, and
' opens Form2 for an authorised user. On load, the connection string is copied from FullEdition's
' storage into this program's settings. If that string is empty, or the connection fails, Apagar
' leaves only BtnConex visible. Otherwise MostrarEmpresa shows the active company, and Prender
' reveals the login controls. Picking another company switches the connection, reloads its
' configuration values and saves the settings. Acceder checks the user, then the permission,
' before showing Form2.
Imports System.Web
Imports System.Security.Cryptography
Imports Newtonsoft.Json
Imports System.Net
Imports System.Data
Imports System.Globalization

Public Class Form1

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Application.CurrentCulture = New CultureInfo("es-ES")
        ServicePointManager.Expect100Continue = False

        Conex.Txt_Conex = CadConexDLL()
        ' CadConexDLL saves the connection in FullEdition's settings; this program reads its own.
        My.Settings.ConxSQL = Conex.Txt_Conex

        Apagar()

        Dim emidate As Date = My.Settings.FechaVenc
        Dim currentdate As Date = Now.Date

        Dim dias As Integer
        ' The +1 makes the expiry date itself the last usable day. Expiring today gives 0+1 = 1
        ' and the program runs. Expiring yesterday gives -1+1 = 0 and it closes.
        dias = DateDiff(DateInterval.Day, currentdate, emidate) + 1

        If dias <= 0 Then
            MsgBox("Esta versión esta vencida contacte a su canal para actualizarla!!", MsgBoxStyle.Information)
            Me.Close()
            Exit Sub
        End If

        ' With no stored connection, the welcome dialog runs modally. Afterwards only BtnConex
        ' stays visible, so setup must continue in FullEdition.
        If My.Settings.ConxSQL = "" Then
            Bienvenida.ShowDialog()
            Bienvenida.Close()
            Apagar()
            Exit Sub
        End If

        If Conexion() = False Then
            Apagar()
            Exit Sub
        End If

        MostrarEmpresa()

    End Sub

    Public Sub MostrarEmpresa()
        ' The number of registered connections in dt decides between the combo and the label. The
        ' text shown in either comes from the first row of the active-connection result dt1.
        Dim dt1 = MostrarConeXActiva(New Propiedades With {.Cadena = ConxSQL})
        Dim dt = MostrarConexionesAPP()

        ' With no registered connections, the form stays in its reduced state, but focus still
        ' moves to the user box below.
        If dt.Rows.Count = 0 Then
            Apagar()
        ElseIf dt.Rows.Count > 1 Then
            Prender()
            Label4.Visible = False
            ComboBox1.Visible = True

            dt.Columns.Add()
            ComboBox1.DataSource = dt
            ComboBox1.ValueMember = "descrip"
            ComboBox1.DisplayMember = "descrip"

            ComboBox1.Text = dt1.Rows(0)("Descrip").ToString

        Else
            Prender()
            ComboBox1.Visible = False
            Label4.Visible = True

            Label4.Text = dt1.Rows(0)("Descrip").ToString

        End If

        TextBox1.Focus()
        TextBox1.SelectAll()

    End Sub

    Public Sub Apagar()
        ComboBox1.Visible = False
        Label4.Visible = False
        Btnacceder.Visible = False
        Button1.Visible = False
        Panel4.Visible = False
        Panel5.Visible = False
        Panel6.Visible = False
        BtnConex.Visible = True
    End Sub

    Public Sub Prender()

        Btnacceder.Visible = True
        Button1.Visible = True
        Panel4.Visible = True
        Panel5.Visible = True
        Panel6.Visible = True
        BtnConex.Visible = False
    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox1.SelectionChangeCommitted

        ' During data binding, SelectedValue can come back as the row object itself rather than
        ' the "descrip" value; such events are ignored.
        If ComboBox1.SelectedValue.ToString = "System.Data.DataRowView" Then Exit Sub

        Dim selectedRow As DataRowView = CType(ComboBox1.SelectedItem, DataRowView)

        Dim str As String = selectedRow("CadConex").ToString
        Dim str2 As String = selectedRow("Descrip").ToString
        Dim str3 As String = selectedRow("DesIstan").ToString
        Dim str4 As String = selectedRow("DesBD").ToString
        Dim str5 As String = selectedRow("Usuario").ToString
        Dim str6 As String = selectedRow("Pass").ToString
        Dim Pais As String = selectedRow("Pais").ToString

        ' The chosen connection is set first so that Conexion tests it. The settings assigned next
        ' are written to disk only on the success branch, through Save.
        Conex.ConxSQL = str

        My.Settings.PaisAct = Pais
        My.Settings.EmpAct = str2
        My.Settings.ConxSQL = str
        PaisAct = Pais

        If Conexion() Then
            Prender()
            Dim dt = MostrarSACONF()

            ' The version, serial and branch code are read from the first row of MostrarSACONF.
            ' IdVersion must convert to an integer.
            My.Settings.VerSaint = CInt(dt.Rows(0)("IdVersion").ToString)
            My.Settings.LicenSaintClient = dt.Rows(0)("NroSerial").ToString
            My.Settings.CodSucu = dt.Rows(0)("CodSucu").ToString

            My.Settings.Save()
            CambiarStatusConexActual(ConxSQL)
            TextBox1.Focus()
        Else
            ' After a failed connection, the combo and Panel6 stay visible so the user can pick
            ' another company.
            Apagar()
            ComboBox1.Visible = True
            Panel6.Visible = True
        End If
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter moves focus from user to password, then to Button1, and the key itself is
        ' suppressed.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            TextBox2.Focus()
        End If
    End Sub

    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            Button1.Focus()
        End If
    End Sub

    Public Sub Acceder()

       ' A result of 1 means valid, 0 means wrong password and 2 means unknown user. Any other
       ' value does nothing.
       Select Case CInt(ConsultarUsuario(TextBox1.Text, TextBox2.Text))
            Case 1
                ' The user also needs permission "1" for module 31. Form2 is shown and this form
                ' is hidden rather than closed.
                Dim Permiso = MostraPermisosMod(TextBox1.Text, 31)
                If Permiso = "1" Then
                    Form2.Show()
                    Me.Hide()
                Else
                    MsgBox("Permiso no autorizado a este modulo consulte a su Supervisor!!!", MsgBoxStyle.Exclamation)
                End If
            Case 0
                MsgBox("Contraseña Invalida", MsgBoxStyle.Critical)
                TextBox2.Text = ""
                TextBox2.Focus()
            Case 2
                MsgBox("Usuario No Existe", MsgBoxStyle.Critical)
                TextBox1.Text = ""
                TextBox2.Text = ""
                TextBox1.Focus()
        End Select
    End Sub
    Private Sub Btnacceder_Click(sender As Object, e As EventArgs) Handles Btnacceder.Click
        Acceder()
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs) Handles Button1.Click
        Acceder()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub BtnConex_Click(sender As Object, e As EventArgs) Handles BtnConex.Click
        ' Connection setup is done by FullEdition.exe in the startup folder. This form closes once
        ' that program is launched.
        Dim Ruta As String = System.IO.Path.Combine(Application.StartupPath, "FullEdition.exe")
        If System.IO.File.Exists(Ruta) Then
            Process.Start(Ruta)
            Me.Close()
        Else
            MsgBox("FullEdition no se encuentra instalado en la raiz!!!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
    End Sub


End Class
