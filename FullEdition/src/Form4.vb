Public Class Form4
    Dim TipoReg As String
    Private CodUsua_R As String
    Private DesUsua_R As String
    Private Clave_R As String
    Private PinR_R As String
    Private PinP_R As String
    Private Preg_R As String
    Private Resp_R As String
    Private CodNivl_R As String
    Private Telef_R As String
    Private Email_R As String
    Private CodVend_R As String
    Private Cargo_R As String
    Dim Activo As String
    Dim Clave As String
    Dim ex, ey As Integer
    Dim Arrastre As Boolean
    Dim Comprobar As Boolean
    Dim FuenteCelda As Font
    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        CodMod = "17"
        Autorizado = "2"

        CargarCombNiveles()
        CargarCombVendedores()
        FiltrarUsuarios()
    End Sub
    Sub FiltrarUsuarios()
        Dim Filtro As String
        Filtro = Replace(TextBox1.Text, "*", "%")
        DataUser.DataSource = Usuarios.MostrarUsuarios("", Filtro)
        CargarDataUser()
        TextBox1.Focus()
        TextBox1.SelectAll()
    End Sub
    Public Sub CargarDataUser()
        Dim Columnas As DataGridViewColumn
        DataUser.ColumnHeadersHeight = 22

        DataUser.Columns("CodUsua").HeaderText = "Usuarios"
        DataUser.Columns("Descrip").HeaderText = "Descripciòn"

        For Each Columnas In DataUser.Columns
            If Columnas.Index > 1 Then
                Columnas.Visible = False
            End If
        Next

        DataUser.Columns("CodUsua").Width = 120
        DataUser.Columns("Descrip").Width = 225
    End Sub

    Private Sub DataUser_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataUser.CellFormatting
        If FuenteCelda Is Nothing Then
            FuenteCelda = New Font(e.CellStyle.Font.Name, 7, FontStyle.Regular)
        End If
        e.CellStyle.Font = FuenteCelda
    End Sub

    Sub CargarCombNiveles()
        Dim Nivel As DataTable
        Nivel = Usuarios.MostrarNiveles("")
        Nivel.Columns.Add()
        ComboBox1.DataSource = Nivel
        ComboBox1.ValueMember = "CodNivl"
        ComboBox1.DisplayMember = "Descrip"
    End Sub
    Sub CargarCombVendedores()
        Dim Vend As DataTable
        Vend = Usuarios.MostrarVendedores("")
        Vend.Columns.Add()
        ComboBox2.DataSource = Vend
        ComboBox2.ValueMember = "CodVend"
        ComboBox2.DisplayMember = "Descrip"
        CType(ComboBox2.DataSource, DataTable).Rows.Add(0, "Seleccione")
        ComboBox2.Text = "Seleccione"
    End Sub
    Sub Apagar()
        ApagPrendComboBox(Me, False)
        ApagPrendCheckBox(Me, False)
        ApagPrendTextBox(Me, False)
        TextBox1.Enabled = True
        Button1.Visible = True
        Button2.Visible = True
        Button3.Visible = True
        Button4.Visible = False
        Button5.Enabled = False
        Button6.Visible = False
        Button7.Visible = False
        Button8.Visible = False
        Button9.Visible = False
        Button10.Enabled = False
        Label22.Enabled = False
        PictureBox5.Visible = False
    End Sub
    Sub Prender()
        ApagPrendComboBox(Me, True)
        ApagPrendCheckBox(Me, True)
        ApagPrendTextBox(Me, True)
        Button1.Visible = False
        Button2.Visible = False
        Button3.Visible = False
        Button4.Visible = True
        Button5.Enabled = True
        Button6.Visible = True
        Button7.Visible = True
        Button8.Visible = True
        Button9.Visible = True
        Button10.Enabled = True
        Label22.Enabled = True
    End Sub
    Private Sub DatosUsuarios_CurrentCellChanged(sender As Object, e As EventArgs) Handles DataUser.CurrentCellChanged
        If DataUser.Rows.Count > 0 Then
            If DataUser.CurrentRow IsNot Nothing Then
                With DataUser.CurrentRow
                    Activo = CStr(.Cells("SData3").FormattedValue).ToString.Substring(156, 1)
                    Dim SelPreg As String
                    SelPreg = CStr(.Cells("SData3").FormattedValue).ToString.Substring(174, 1)

                    Dim SelClav As String
                    SelClav = CStr(.Cells("SData1").FormattedValue).ToString.Substring(32, 1)
                    Dim SelResp As String
                    SelResp = CStr(.Cells("SData2").FormattedValue).ToString.Substring(89, 1)
                    Dim SelNivl As String
                    SelNivl = CStr(.Cells("SData3").FormattedValue).ToString.Substring(13, 1)
                    Dim SelCargo As String
                    SelCargo = CStr(.Cells("SData1").FormattedValue).ToString.Substring(206, 1)
                    Dim SelCtaBco As String
                    SelCtaBco = CStr(.Cells("SData3").FormattedValue).ToString.Substring(110, 1)
                    Dim SelExentBco As String
                    SelExentBco = CStr(.Cells("SData3").FormattedValue).ToString.Substring(144, 1)
                    Dim SelDigMid As String
                    SelDigMid = CStr(.Cells("SData2").FormattedValue).ToString.Substring(179, 1)
                    Dim SelNomCred As String
                    SelNomCred = CStr(.Cells("SData2").FormattedValue).ToString.Substring(8, 1)
                    Dim SelFecCobrCred As String
                    SelFecCobrCred = CStr(.Cells("SData3").FormattedValue).ToString.Substring(52, 1)

                    Clave = Replace(SelPreg & SelClav & SelResp & SelNivl & SelCargo & SelCtaBco & SelExentBco & SelDigMid & SelNomCred & SelFecCobrCred, " ", "")

                    Dim SelPreg1_2 As String
                    SelPreg1_2 = CStr(.Cells("SData1").FormattedValue).ToString.Substring(12, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(1, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(2, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(70, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(72, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(73, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(74, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(75, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(76, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(77, 1) & CStr(.Cells("SData2").FormattedValue).ToString.Substring(78, 1) & CStr(.Cells("SData2").FormattedValue).ToString.Substring(79, 1) & CStr(.Cells("SData2").FormattedValue).ToString.Substring(99, 1) & CStr(.Cells("SData2").FormattedValue).ToString.Substring(100, 1) & CStr(.Cells("SData2").FormattedValue).ToString.Substring(101, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(102, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(104, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(107, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(108, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(109, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(199, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(200, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(201, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(202, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(203, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(204, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(205, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(210, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(207, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(208, 1)
                    Dim SelPreg2_2 As String
                    SelPreg2_2 = CStr(.Cells("SData1").FormattedValue).ToString.Substring(10, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(14, 1) & CStr(.Cells("SData2").FormattedValue).ToString.Substring(200, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(219, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(234, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(189, 1) & CStr(.Cells("SData3").FormattedValue).ToString.Substring(166, 1) & CStr(.Cells("SData2").FormattedValue).ToString.Substring(249, 1) & CStr(.Cells("SData2").FormattedValue).ToString.Substring(10, 1) & CStr(.Cells("SData1").FormattedValue).ToString.Substring(13, 1)

                    TextB_User.Text = CStr(.Cells("CodUsua").FormattedValue)
                    TextB_Nomb.Text = CStr(.Cells("Descrip").FormattedValue)
                    TextB_Clav1.Text = Clave
                    TextB_Clav2.Text = Clave
                    TextB_ClavR.Text = DesTo64(CStr(.Cells("PinRes").FormattedValue))
                    TextB_ClavP.Text = DesTo64(CStr(.Cells("PinPos").FormattedValue))
                    If CDbl(CStr(.Cells("EsRes").FormattedValue)) = 1 Then TextB_ClavR.Visible = True Else TextB_ClavR.Visible = False
                    If CDbl(CStr(.Cells("EsPos").FormattedValue)) = 1 Then TextB_ClavP.Visible = True Else TextB_ClavP.Visible = False
                    If CDbl(CStr(.Cells("EsRes").FormattedValue)) = 1 Then Label15.Visible = True Else Label15.Visible = False
                    If CDbl(CStr(.Cells("EsPos").FormattedValue)) = 1 Then Label16.Visible = True Else Label16.Visible = False
                    TextB_Preg1.Text = Trim(SelPreg1_2)
                    TextB_Preg2.Text = Trim(SelPreg2_2)
                    TextB_Telf.Text = CStr(.Cells("Movil").FormattedValue)
                    TextB_Email.Text = CStr(.Cells("Email").FormattedValue)
                    TextB_Email_Pass.Text = DesTo64(CStr(.Cells("EmailPwd").FormattedValue))
                    TextB_Email_Host.Text = CStr(.Cells("EmailHost").FormattedValue)
                    TextB_Email_Port.Text = CStr(.Cells("EmailPort").FormattedValue)
                    TextB_Cargo.Text = CStr(.Cells("CodCargo").FormattedValue)
                    Label22.Text = CStr(.Cells("DesCargo").FormattedValue)

                    If Activo = "1" Then Activo = "0" Else Activo = "1"

                    If CStr(.Cells("CodVend").FormattedValue) = "" Then
                        CheckBox2.Checked = False
                    Else
                        CheckBox2.Checked = True
                    End If
                    If CStr(.Cells("DesServ").FormattedValue) = "" Then
                        CheckBox3.Checked = False
                    Else
                        CheckBox3.Checked = True
                    End If

                    CheckBox1.Checked = CBool(Activo)
                    ComboBox1.SelectedValue = CStr(.Cells("CodNivl").FormattedValue)
                    ComboBox2.SelectedValue = If(CStr(.Cells("CodVend").FormattedValue) = "", "0", CStr(.Cells("CodVend").FormattedValue))
                    PictureBox3.Image = MostrarImagenesSQL(.DataBoundItem("ImgFirma"))
                    PictureBox4.Image = MostrarImagenesSQL(.DataBoundItem("ImgUsua"))
                    Apagar()
                End With
            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Resp As String
        Resp = RespPreguntaOtros(1)
        If Resp = "Si" Then
            Autorizado = "2"
            Prender()
            CheckBox1.Checked = True
            ComboBox1.SelectedValue = "2"
            ComboBox2.Text = "Seleccione"
            TextB_User.Text = ""
            TextB_Nomb.Text = ""
            TextB_Clav1.Text = ""
            TextB_Clav2.Text = ""
            TextB_ClavR.Text = ""
            TextB_ClavP.Text = ""
            TextB_Preg1.Text = ""
            TextB_Preg2.Text = ""
            TextB_Telf.Text = ""
            TextB_Email.Text = ""
            TextB_Email_Pass.Text = ""
            TextB_Email_Host.Text = ""
            TextB_Email_Port.Text = ""
            TextB_Cargo.Text = ""
            Label22.Text = ""
            CheckBox2.Checked = False
            CheckBox3.Checked = False
            CheckBox2.Enabled = True
            CheckBox3.Enabled = True
            PictureBox3.Image = Nothing
            PictureBox4.Image = Nothing
            TextB_User.Focus()
        ElseIf Resp = "No" And Autorizado = "0" Then
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
            Autorizado = "2"
        Else
            MsgBox("No tiene permiso para agregar Usuarios", MsgBoxStyle.Critical)
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Resp As String
        Resp = RespPreguntaOtros(3)
        If Resp = "Si" Then
            Autorizado = "2"
            If TextB_User.Text = "" Then
                MsgBox("Debe seleccionar un Usuario", MsgBoxStyle.Exclamation, "Seleccione")
            Else
                If TextB_User.Text <> "001" Then
                    Dim Veces As String = Usuarios.ConsultarVentasComprasUsua(TextB_User.Text)
                    Dim CantUltRegt As String() = Strings.Split(Veces, " ")
                    If CantUltRegt(0) = "Error" Then
                        MsgBox(Veces, MsgBoxStyle.Critical)
                    ElseIf CantUltRegt(0) <> "0" Or CantUltRegt(1) <> "0" Then
                        MsgBox("El Usuario posee: " & vbCrLf & "(" & CantUltRegt(0) & ") Ventas y (" & CantUltRegt(1) & ") Compras" & vbCrLf & "en sus movimientos no se puede eliminar!", MsgBoxStyle.Exclamation)
                    Else
                        Beep()
                        If MsgBox("Esta Seguro que decea eliminar este Usuario", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "ALERTA") = MsgBoxResult.Yes Then
                            Usuarios.EliminarRegUser(TextB_User.Text)
                            TipoReg = "Delete"
                            RegistroAudi()
                            FiltrarUsuarios()
                            Apagar()
                        End If
                    End If
                Else
                    MsgBox("Este usuario no puede ser eliminado", MsgBoxStyle.Exclamation, "Alerta")
                End If
            End If
        ElseIf Resp = "No" And Autorizado = "0" Then
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
            Autorizado = "2"
        Else
            MsgBox("No tiene permiso para eliminar Usuarios", MsgBoxStyle.Critical)
        End If

    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Resp As String
        Resp = RespPreguntaOtros(2)
        If Resp = "Si" Then
            Autorizado = "2"
            If TextB_User.Text = "" Then
                MsgBox("Debe seleccionar un Usuario", MsgBoxStyle.Exclamation, "Seleccione")
            Else
                Prender()
                TextB_User.Enabled = False
            End If
        ElseIf Resp = "No" And Autorizado = "0" Then
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
            Autorizado = "2"
        Else
            MsgBox("No tiene permiso para modificar Usuarios", MsgBoxStyle.Critical)
        End If

    End Sub
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If TextB_Nomb.Enabled = False Then
            MsgBox("Debe Elegir una Opción", MsgBoxStyle.Exclamation, "Alerta")
            Exit Sub
        End If

        Dim UserAnt As String = TextB_User.Text
        If TextB_User.Enabled = True Then
            If TextB_User.Text = "" Or TextB_Nomb.Text = "" Or TextB_Clav1.Text = "" Or TextB_Clav2.Text = "" Then
                MsgBox("Debe completar Formulario", MsgBoxStyle.Exclamation, "Alerta")
                ObtenerBlanco()
                Exit Sub
            Else
                If TextB_Clav1.Text = TextB_Clav2.Text Then
                    GuardarVendedor()
                    GuardarServidor()
                    Usuarios.ModificarInsertRegUser()
                    EnviarCorreoUserMod("Nuevo")
                    TipoReg = "Insert"
                    RegistroAudi()
                    FiltrarUsuarios()
                    PosicionarFilaDG_0(UserAnt, DataUser)
                    Apagar()
                    Exit Sub
                Else
                    MsgBox("Contraseña no Coincide", MsgBoxStyle.Exclamation, "Alerta")
                    TextB_Clav1.Text = ""
                    TextB_Clav2.Text = ""
                    TextB_Clav1.Focus()
                    Exit Sub
                End If
            End If
        End If
        If TextB_User.Enabled = False Then
            If TextB_Nomb.Text = "" Or TextB_Clav1.Text = "" Or TextB_Clav2.Text = "" Then
                MsgBox("Debe completar Formulario", MsgBoxStyle.Exclamation, "Alerta")
                Exit Sub
            Else
                If TextB_Clav1.Text = TextB_Clav2.Text Then
                    GuardarVendedor()
                    GuardarServidor()
                    Usuarios.ModificarInsertRegUser()
                    EnviarCorreoUserMod("Mod")
                    TipoReg = "Update"
                    RegistroAudi()
                    FiltrarUsuarios()
                    PosicionarFilaDG_0(UserAnt, DataUser)
                    Apagar()
                Else
                    MsgBox("Contraseña no Coincide", MsgBoxStyle.Exclamation, "Alerta")
                    TextB_Clav1.Text = ""
                    TextB_Clav2.Text = ""
                    TextB_Clav1.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        BotonPres = "Cargos"
        FiltroBusq = TextB_Cargo.Text
        Cargos.ShowDialog()
        Cargos.Close()
        If Seleccion <> "" Then
            Dim Cliente() As String = Strings.Split(Seleccion, "|")
            TextB_Cargo.Text = Cliente(0)
            Label22.Text = Cliente(1)
        End If
        Seleccion = ""
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        PictureBox3.Image = Nothing
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        With OpenFileDialog1
            .FileName = "Seleccione un Archivo"
            .Filter = "Imagenes|*.jpg;*.jpeg;*.png;*.bmp|BMP|*.bmp|JPG|*.jpg|JPEG|*.jpeg|PNG|*.png"

            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                Dim ruta As String = OpenFileDialog1.FileName
                Dim ImagenAnt As System.Drawing.Image = PictureBox4.Image
                PictureBox4.Image = System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(ruta)))
                If ImagenAnt IsNot Nothing Then ImagenAnt.Dispose()
            End If
        End With
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        PictureBox4.Image = Nothing
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        With OpenFileDialog1
            .FileName = "Seleccione un Archivo"
            .Filter = "Imagenes|*.jpg;*.jpeg;*.png;*.bmp|BMP|*.bmp|JPG|*.jpg|JPEG|*.jpeg|PNG|*.png"

            If OpenFileDialog1.ShowDialog = DialogResult.OK Then
                Dim ruta As String = OpenFileDialog1.FileName
                Dim ImagenAnt As System.Drawing.Image = PictureBox3.Image
                PictureBox3.Image = System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(ruta)))
                If ImagenAnt IsNot Nothing Then ImagenAnt.Dispose()
            End If
        End With
    End Sub

    Sub ObtenerBlanco()
        If TextB_User.Text = "" Then
            TextB_User.Focus()
        ElseIf TextB_Nomb.Text = "" Then
            TextB_Nomb.Focus()
        ElseIf TextB_Clav1.Text = "" Then
            TextB_Clav1.Focus()
        ElseIf TextB_Clav2.Text = "" Then
            TextB_Clav2.Focus()
        ElseIf ComboBox1.Text = "" Then
            ComboBox1.Focus()
        End If
    End Sub

    Private Sub TextB_User_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_User.KeyPress
        KeyPres(TextB_User, e, TextB_Nomb, 0)
    End Sub
    Private Sub TextB_Nomb_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Nomb.KeyPress
        KeyPres(TextB_Nomb, e, TextB_Clav1, 0)
    End Sub
    Private Sub TextB_Clav1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Clav1.KeyPress
        KeyPres(TextB_Clav1, e, TextB_Clav2, 0)
    End Sub
    Private Sub TextB_Clav2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Clav2.KeyPress
        KeyPres(TextB_Clav2, e, TextB_Preg1, 0)
    End Sub
    Private Sub TextB_Preg1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Preg1.KeyPress
        KeyPres(TextB_Preg1, e, TextB_Preg2, 0)
    End Sub
    Private Sub TextB_Preg2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Preg2.KeyPress
        KeyPres(TextB_Preg2, e, ComboBox1, 0)
    End Sub
    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        KeyPres(ComboBox1, e, TextB_Telf, 0)
    End Sub
    Private Sub TextB_Telf_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Telf.KeyPress
        KeyPres(TextB_Telf, e, TextB_Email, 0)
    End Sub
    Private Sub TextB_Email_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Email.KeyPress
        KeyPres(TextB_Email, e, TextB_Email_Pass, 0)
    End Sub
    Private Sub TextB_Email_Pass_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Email_Pass.KeyPress
        KeyPres(TextB_Email_Pass, e, TextB_Email_Host, 0)
    End Sub
    Private Sub TextB_Email_Host_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Email_Host.KeyPress
        KeyPres(TextB_Email_Host, e, TextB_Email_Port, 0)
    End Sub
    Private Sub TextB_Email_Port_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Email_Port.KeyPress
        KeyPres(TextB_Email_Port, e, ComboBox2, 2)
    End Sub
    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        KeyPres(ComboBox2, e, TextB_Cargo, 0)
    End Sub
    Private Sub TextB_Cargo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_Cargo.KeyPress
        KeyPres(TextB_Cargo, e, CheckBox1, 0)
    End Sub
    Private Sub CheckBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckBox1.KeyPress
        KeyPres(CheckBox1, e, Button4, 0)
    End Sub

    Private Sub TextB_ClavR_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_ClavR.KeyPress
        KeyPres(TextB_ClavR, e, TextB_Preg1, 2)
    End Sub

    Private Sub TextB_ClavP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextB_ClavP.KeyPress
        KeyPres(TextB_ClavP, e, TextB_Preg1, 2)
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress

        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            FiltrarUsuarios()
        End If
    End Sub

    Private Sub TextB_User_LostFocus(sender As Object, e As EventArgs) Handles TextB_User.LostFocus
        Dim Code As String
        Code = TextB_User.Text
        For Each r As DataGridViewRow In DataUser.Rows
            If CStr(r.Cells(0).Value) = Code Then
                MsgBox("Usuario ya existe", MsgBoxStyle.Exclamation)
                TextB_User.Focus()
                TextB_User.Text = ""
            End If
        Next
    End Sub
    Private Sub TextB_ClavR_LostFocus(sender As Object, e As EventArgs) Handles TextB_ClavR.LostFocus
        Dim UserAct As String = Trim(TextB_User.Text)
        Dim UserArm As String = ""
        Dim ClavP As String = TextB_ClavR.Text
        Dim ClavPAr As String = ""
        If ClavP <> "" Then
            For Each r As DataGridViewRow In DataUser.Rows
                UserArm = CStr(r.Cells("CodUsua").FormattedValue)
                ClavPAr = DesTo64(CStr(r.Cells("PinRes").FormattedValue))

                If UserAct <> UserArm Then
                    If ClavP = ClavPAr Then
                        MsgBox("Pin ya existe", MsgBoxStyle.Exclamation)
                        TextB_ClavR.Focus()
                        TextB_ClavR.Text = ""
                    End If
                End If
            Next
        End If
    End Sub
    Private Sub TextB_ClavP_LostFocus(sender As Object, e As EventArgs) Handles TextB_ClavP.LostFocus
        Dim UserAct As String = Trim(TextB_User.Text)
        Dim UserArm As String = ""
        Dim ClavP As String = TextB_ClavP.Text
        Dim ClavPAr As String = ""
        If ClavP <> "" Then
            For Each r As DataGridViewRow In DataUser.Rows
                UserArm = CStr(r.Cells("CodUsua").FormattedValue)
                ClavPAr = DesTo64(CStr(r.Cells("PinPos").FormattedValue))

                If UserAct <> UserArm Then
                    If ClavP = ClavPAr Then
                        MsgBox("Pin ya existe", MsgBoxStyle.Exclamation)
                        TextB_ClavP.Focus()
                        TextB_ClavP.Text = ""
                    End If
                End If
            Next
        End If
    End Sub
    Private Sub TextB_Clav1_LostFocus(sender As Object, e As EventArgs) Handles TextB_Clav1.LostFocus
        Dim Clave As String = TextB_Clav1.Text
        Dim Longitud As Integer = Len(Clave)
        If Longitud <= 3 Then
            Label11.Visible = True
            TextB_Clav1.Focus()
            TextB_Clav1.Text = ""
        Else
            Label11.Visible = False
        End If
    End Sub
    Private Sub TextB_Cargo_LostFocus(sender As Object, e As EventArgs) Handles TextB_Cargo.LostFocus

        Dim Filtro As String
        Filtro = Replace(TextB_Cargo.Text, "*", "%")
        If TextB_Cargo.Text <> "" Then
            Dim Buscar2 As DataTable = Maestro_Cargos.MostrarCargos(Filtro)
            If Buscar2.Rows.Count > 0 Then
                TextB_Cargo.Text = Buscar2.Rows(0)("CodCargo").ToString
                Label22.Text = Buscar2.Rows(0)("Descrip").ToString
            Else
                TextB_Cargo.Text = ""
                Label22.Text = ""
            End If
        Else
            TextB_Cargo.Text = ""
            Label22.Text = ""
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim Resp As String
        Resp = Email_Installer.ValidarCampo_Mail(LCase(TextB_Email.Text))
        If Resp <> "1" Then
            MsgBox(Resp, MsgBoxStyle.Exclamation)
            TextB_Email.Focus()
            TextB_Email.SelectAll()
            Exit Sub
        End If
        EnviarEmail()
    End Sub
    Sub EnviarEmail()
        PictureBox6.Visible = True
        PictureBox6.Refresh()
        If TextB_Email.Text = "" Or TextB_Email_Pass.Text = "" Or TextB_Email_Host.Text = "" Or TextB_Email_Port.Text = "" Then
            MsgBox("Debe completar los parametros de correo, no pueden estar en blanco!!!", MsgBoxStyle.Exclamation)
        Else
            Comprobar = Email_Installer.ProbarCorreo(TextB_Email_Host.Text, TextB_Email_Port.Text, TextB_Email.Text, TextB_Email_Pass.Text, "Prueba", TextB_Email.Text)
        End If

        If Comprobar = True Then
            PictureBox5.Visible = True
            PictureBox5.Image = My.Resources.CheckP
        Else
            PictureBox5.Visible = True
            PictureBox5.Image = My.Resources.XP
        End If
        PictureBox6.Visible = False
    End Sub
    Sub GuardarVendedor()
        If CheckBox2.Checked = True And CheckBox2.Enabled = True Then
            Usuarios.CrearModVendedor()
        End If
    End Sub
    Sub GuardarServidor()
        If CheckBox3.Checked = True And CheckBox3.Enabled = True Then
            Usuarios.CrearModServidor()
        End If
    End Sub
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If TextB_User.Text <> "" And TextB_Nomb.Text <> "" Then
            GuardarVendedor()
            If CheckBox2.Checked = True And CheckBox2.Enabled = True Then
                CargarCombVendedores()
                ComboBox2.SelectedValue = TextB_User.Text
            End If
        Else
            CheckBox2.Checked = False
        End If


    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If TextB_User.Text <> "" And TextB_Nomb.Text <> "" Then
            GuardarServidor()
        Else
            CheckBox3.Checked = False
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        Form22.Close()
        Form5.Show()
        Me.Close()
    End Sub

    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        FiltrarUsuarios()
    End Sub

    Sub EnviarCorreoUserMod(ByRef Tipo As String)
        Try
            If TextB_Email.Text <> "" Then
                Email_Installer.MostrarConfEmailSaint("Saint")
                If Email_Installer.EmailSaint.Email = "" Or Email_Installer.EmailSaint.Password = "" Or Email_Installer.EmailSaint.Puerto = "" Or Email_Installer.EmailSaint.Host = "" Or Email_Installer.EmailSaint.Titulo = "" Then
                    Throw New ArgumentException("Correo principal no configurado")
                End If

                Beep()
                If MsgBox("Enviar Email de Notificación?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
                    Email_Installer.Destinatario = Email_Installer.ValidarCampo_Mail(Trim(TextB_Email.Text))
                    If Email_Installer.Destinatario = "1" Then
                        Email_Installer.Destinatario = Trim(TextB_Email.Text)
                        Dim ClaveRes As String = ""
                        Dim ClavePos As String = ""
                        If TextB_ClavR.Visible Then ClaveRes = "Pin AnualRes: " & TextB_ClavR.Text & vbCrLf
                        If TextB_ClavP.Visible Then ClavePos = "Pin AnualPos: " & TextB_ClavP.Text & vbCrLf
                        If Tipo = "Mod" Then
                            Email_Installer.Asunto = "Notificación de modificación de usuario"
                            Email_Installer.Cuerpo = "Un placer en saludarle  " & vbCrLf & "Su usuario para el sistema Saint fue Modificado satisfactoriamente quedando con las siguientes caracteristicas: " & vbCrLf & "Usuario: " & TextB_User.Text & vbCrLf & "Nombres y apellidos: " & TextB_Nomb.Text & vbCrLf & "Contraseña: " & TextB_Clav1.Text & vbCrLf & "Pregunta de seguridad: " & TextB_Preg1.Text & vbCrLf & "Respuesta: " & TextB_Preg2.Text & vbCrLf & ClaveRes & ClavePos & "Email: " & TextB_Email.Text & vbCrLf & "Telefono/Movil: " & TextB_Telf.Text & vbCrLf & "Nivel: " & ComboBox1.Text & vbCrLf & "Posición: " & Label22.Text & vbCrLf & "Codigo de vendedor: " & ComboBox2.SelectedValue.ToString & vbCrLf & vbCrLf & "Desde este momento podra ingresar a los modulos segun su posición dentro de la empresa " & vbCrLf & "Cualquier duda debera dirigirse al departamento de " & My.Settings.DesNivl & " para recibir información necesaria " & vbCrLf & vbCrLf & "Saludos cordiales" & vbCrLf & My.Settings.DesUsua & vbCrLf & My.Settings.DesNivl & vbCrLf & My.Settings.DesEmail
                        ElseIf Tipo = "Nuevo" Then
                            Email_Installer.Asunto = "Notificación de Creación de usuario"
                            Email_Installer.Cuerpo = "Un placer en saludarle  " & vbCrLf & "Su usuario para el sistema Saint fue creado satisfactoriamente con las siguientes caracteristicas: " & vbCrLf & "Usuario: " & TextB_User.Text & vbCrLf & "Nombres y apellidos: " & TextB_Nomb.Text & vbCrLf & "Contraseña: " & TextB_Clav1.Text & vbCrLf & "Pregunta de seguridad: " & TextB_Preg1.Text & vbCrLf & "Respuesta: " & TextB_Preg2.Text & vbCrLf & "Email: " & TextB_Email.Text & vbCrLf & "Telefono/Movil: " & TextB_Telf.Text & vbCrLf & "Nivel: " & ComboBox1.Text & vbCrLf & "Posición: " & Label22.Text & vbCrLf & "Codigo de vendedor: " & ComboBox2.SelectedValue.ToString & vbCrLf & vbCrLf & "Desde este momento podra ingresar a los modulos segun su posición dentro de la empresa " & vbCrLf & "Cualquier duda debera dirigirse al departamento de " & My.Settings.DesNivl & " para recibir información necesaria " & vbCrLf & vbCrLf & "Saludos cordiales" & vbCrLf & My.Settings.DesUsua & vbCrLf & My.Settings.DesNivl & vbCrLf & My.Settings.DesEmail
                        End If
                        Email_Installer.Enviar_Correo(Email_Installer.Destinatario, "", "", Email_Installer.Asunto, Email_Installer.Cuerpo, "")
                        If Email_Installer.RespCorreo <> "1" Then
                            MsgBox(Email_Installer.RespCorreo, MsgBoxStyle.Exclamation)
                            Email_Installer.Destinatario = ""
                        End If
                    Else
                        MsgBox(Email_Installer.Destinatario, MsgBoxStyle.Exclamation)
                        Email_Installer.Destinatario = ""
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al enviar correo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Sub RegistroAudi()
        Dim Caso As String = ""
        Dim Nivl_R As String = ComboBox1.Text
        Dim CodUsua_R As String = TextB_User.Text
        Dim DesUsua_R As String = TextB_Nomb.Text
        Dim Clave_R As String = TextB_Clav1.Text
        Dim Telef_R As String = TextB_Telf.Text
        Dim Email_R As String = TextB_Email.Text
        Dim CodVend_R As String = ComboBox2.Text
        Dim Cargo_R As String = Label22.Text
        Dim PinR_R As String = TextB_ClavR.Text
        Dim PinP_R As String = TextB_ClavP.Text

        Auditoria.Modulo = "USUARIOS"
        Caso = " Codigo: " & CodUsua_R & vbCrLf & " Nombre: " & DesUsua_R & vbCrLf & " Nivel: " & Nivl_R & vbCrLf &
"" & " Telefono: " & Telef_R & vbCrLf & " Correo " & Email_R & vbCrLf & " Vendedor Asig: " & CodVend_R & vbCrLf & " Cargo " & Cargo_R & vbCrLf

        If TipoReg = "Insert" Then
            Auditoria.Caso = "Nuevo usuario Creado con estas caracteristicas: " & vbCrLf & Caso
        ElseIf TipoReg = "Update" Then

            If DataUser.RowCount > 0 Then
                With DataUser.CurrentRow
                    Dim NivlAnt As String = CStr(.Cells("DesNivl").FormattedValue)
                    Dim CodUsuaAnt As String = CStr(.Cells("CodUsua").FormattedValue)
                    Dim DesUsuaAnt As String = CStr(.Cells("Descrip").FormattedValue)
                    Dim Clave_Ant As String = Clave
                    Dim PinResAnt As String = DesTo64(CStr(.Cells("PinRes").FormattedValue))
                    Dim PinPosAnt As String = DesTo64(CStr(.Cells("PinPos").FormattedValue))
                    Dim TelefAnt As String = CStr(.Cells("Movil").FormattedValue)
                    Dim EmailAnt As String = CStr(.Cells("Email").FormattedValue)
                    Dim VendAnt As String = CStr(.Cells("DesVend").FormattedValue)
                    Dim CargoAnt As String = CStr(.Cells("DesCargo").FormattedValue)
                    If Nivl_R = NivlAnt Then
                        CodNivl_R = ""
                    Else
                        CodNivl_R = " Nivel Ant: " & NivlAnt & " Nuevo: " & Nivl_R & vbCrLf
                    End If
                    If CodUsua_R = CodUsuaAnt Then
                        CodUsua_R = ""
                    Else
                        CodUsua_R = " Codigo Ant: " & CodUsuaAnt & " Nuevo: " & CodUsua_R & vbCrLf
                    End If
                    If DesUsua_R = DesUsuaAnt Then
                        DesUsua_R = ""
                    Else
                        DesUsua_R = " Nombre Ant: " & DesUsuaAnt & " Nuevo: " & DesUsua_R & vbCrLf
                    End If
                    If Clave_R = Clave_Ant Then
                        Clave_R = ""
                    Else
                        Clave_R = " Contraseña Modificada"
                    End If
                    If PinR_R = PinResAnt Then
                        PinR_R = ""
                    Else
                        PinR_R = " Pin AnualRes Modificado"
                    End If
                    If PinP_R = PinPosAnt Then
                        PinP_R = ""
                    Else
                        PinP_R = " Pin AnualPos Modificado"
                    End If
                    If Telef_R = TelefAnt Then
                        Telef_R = ""
                    Else
                        Telef_R = " Telef Ant: " & TelefAnt & " Nuevo: " & Telef_R & vbCrLf
                    End If
                    If Email_R = EmailAnt Then
                        Email_R = ""
                    Else
                        Email_R = " Correo Ant: " & EmailAnt & " Nuevo: " & Email_R & vbCrLf
                    End If
                    If CodVend_R = VendAnt Then
                        CodVend_R = ""
                    Else
                        CodVend_R = " Vendedor Ant: " & VendAnt & " Nuevo: " & CodVend_R & vbCrLf
                    End If
                    If Cargo_R = CargoAnt Then
                        Cargo_R = ""
                    Else
                        Cargo_R = " Cargo Ant: " & CargoAnt & " Nuevo: " & Cargo_R & vbCrLf
                    End If

                    Caso = CodNivl_R & CodUsua_R & DesUsua_R & Clave_R & PinR_R & PinP_R & Cargo_R & Telef_R & Email_R & CodVend_R
                    Auditoria.Caso = "Se modifico un usuario con estas caracteristicas: " & vbCrLf & Caso
                End With
            End If

        ElseIf TipoReg = "Delete" Then
            Auditoria.Caso = "Se elimino usuario con estas caracteristicas: " & vbCrLf & Caso
        End If

        If Caso <> "" Then Auditoria.InsertarRegAudi(Auditoria.Caso, "", "", "", Auditoria.Modulo)


    End Sub

    Private Sub Panel1_MouseMove(sender As Object, e As MouseEventArgs) Handles Panel1.MouseMove
        If Arrastre = True Then
            Me.Location = Me.PointToScreen(New Point(MousePosition.X - Me.Location.X - ex, MousePosition.Y - Me.Location.Y - ey))
        End If
    End Sub
    Private Sub Panel1_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel1.MouseDown
        ex = e.X
        ey = e.Y
        Arrastre = True
    End Sub
    Private Sub Panel1_MouseUp(sender As Object, e As MouseEventArgs) Handles Panel1.MouseUp
        Arrastre = False
    End Sub

End Class
