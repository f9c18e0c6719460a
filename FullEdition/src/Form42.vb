Imports System.ComponentModel
''' <summary>
''' Supplier master (module 27), the twin of Form40 for customers. The grid lists search results
''' and the fields show the selected supplier; they can be edited only between Nuevo/Modificar and
''' Guardar. Module Proveedores reads these fields. Form30 opens it with RNC_MOD set to mend an RNC.
''' </summary>
Public Class Form42
    ''' <summary>1 when TextBox2 was changed to an available code during a modify; Guardar renames.</summary>
    Dim CambProv As Integer
    ''' <summary>"Nuevo", "Modificar", or "" when not editing.</summary>
    Dim BotonP As String
    ''' <summary>Code of the selected supplier as loaded.</summary>
    Dim CodAnt As String

    Private Sub Form42_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "27"
        Autorizado = "2"
        CambProv = 0
        BotonP = ""
        If PaisAct = "República Dominicana" Then Button5.Visible = True
        ' RNC_MOD, when set by Form30, becomes the initial search; cleared so the next opening starts unfiltered.
        TextBox1.Text = RNC_MOD
        FiltrarProveedores()
        RNC_MOD = ""
    End Sub

    Sub FiltrarProveedores()
        DatosProv.DataSource = MostrarProveedores("", Replace(TextBox1.Text, "*", "%"))
        ' Only code and name are shown; the other columns stay for SelecionarProv.
        For Each Columna As DataGridViewColumn In DatosProv.Columns
            Columna.Visible = (Columna.Name = "CodProv" Or Columna.Name = "Descrip")
        Next
        If DatosProv.Rows.Count = 0 Then Limpiar()
        Apagar()
    End Sub

    Private Sub DatosProv_CurrentCellChanged(sender As Object, e As EventArgs) Handles DatosProv.CurrentCellChanged
        SelecionarProv()
    End Sub

    Sub SelecionarProv()
        Dim Fila As DataGridViewRow = DatosProv.CurrentRow
        If Fila Is Nothing Then Exit Sub
        ' The picture is read from the bound row: a grid may make no column of a binary field.
        PictureBox2.Image = MostrarImagenesSQL(CType(Fila.DataBoundItem, DataRowView)("Imagen"))
        TextBox2.Text = CStr(Fila.Cells("CodProv").FormattedValue)
        TextBox3.Text = CStr(Fila.Cells("Descrip").FormattedValue)
        TextBox4.Text = CStr(Fila.Cells("ID3").FormattedValue)
        TextBox5.Text = CStr(Fila.Cells("Clase").FormattedValue)
        TextBox6.Text = CStr(Fila.Cells("PorctRet").FormattedValue)
        TextBox7.Text = CStr(Fila.Cells("DiasCred").FormattedValue)
        TextBox8.Text = CStr(Fila.Cells("Direc1").FormattedValue)
        TextBox9.Text = CStr(Fila.Cells("Direc2").FormattedValue)
        TextBox10.Text = CStr(Fila.Cells("Telef").FormattedValue)
        TextBox11.Text = CStr(Fila.Cells("Movil").FormattedValue)
        TextBox12.Text = CStr(Fila.Cells("Email").FormattedValue)
        TextBox13.Text = CStr(Fila.Cells("ZipCode").FormattedValue)
        TextBox14.Text = CStr(Fila.Cells("Observa").FormattedValue)
        TextBox15.Text = CStr(Fila.Cells("Represent").FormattedValue)
        ' EsReten and TipoPrv hold the combo index; an index out of the lists selects nothing.
        Dim EsReten As Integer = CInt(Val(Fila.Cells("EsReten").FormattedValue))
        Dim TipoPrv As Integer = CInt(Val(Fila.Cells("TipoPrv").FormattedValue))
        ComboBox1.SelectedIndex = If(EsReten < ComboBox1.Items.Count, EsReten, -1)
        ComboBox2.SelectedIndex = If(TipoPrv < ComboBox2.Items.Count, TipoPrv, -1)
        CheckBox1.Checked = (Val(Fila.Cells("Activo").FormattedValue) = 1)
        CheckBox2.Checked = (Val(Fila.Cells("RetenISLR").FormattedValue) = 1)
        CheckBox3.Checked = (Val(Fila.Cells("EsMoneda").FormattedValue) = 1)
        If IsDate(Fila.Cells("FechaE").Value) Then DateTimePicker1.Value = CDate(Fila.Cells("FechaE").Value)
        CodAnt = TextBox2.Text
        ' Selecting a row ends any pending rename and any edit.
        CambProv = 0
        BotonP = ""
        Apagar()
    End Sub

    ''' <summary>Read-only state: only the search box stays usable.</summary>
    Sub Apagar()
        ApagPrendTextBox(Me, False)
        ApagPrendCheckBox(Me, False)
        TextBox1.Enabled = True
        ComboBox1.Enabled = False
        ComboBox2.Enabled = False
        DateTimePicker1.Enabled = False
        Button7.Visible = True : Button8.Visible = True : Button9.Visible = True
        Button6.Visible = False : Button10.Visible = False : Button11.Visible = False
    End Sub

    Sub Prender()
        ApagPrendTextBox(Me, True)
        ApagPrendCheckBox(Me, True)
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        DateTimePicker1.Enabled = True
        Button7.Visible = False : Button8.Visible = False : Button9.Visible = False
        Button6.Visible = True : Button10.Visible = True : Button11.Visible = True
    End Sub

    Sub Limpiar()
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox AndAlso ctrl.Name <> "TextBox1" Then ctrl.Text = ""
        Next
        CheckBox1.Checked = True
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        PictureBox2.Image = Nothing
        DateTimePicker1.Value = Now
        TextBox6.Text = "0"
        TextBox7.Text = "0"
    End Sub

    ''' <summary>Asks question n of module 27; "Si" goes on, as Form40 does.</summary>
    Function Permitido(ByVal Pregunta As Integer, ByVal Accion As String) As Boolean
        Dim Resp As String = RespPreguntaOtros(Pregunta)
        If Resp = "Si" Then
            Autorizado = "2"
            Return True
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para " & Accion, MsgBoxStyle.Critical)
        End If
        Return False
    End Function

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        If Permitido(3, "crear nuevos proveedores") Then
            BotonP = "Nuevo"
            Limpiar()
            Prender()
            TextBox1.Text = ""
            TextBox2.Focus()
        End If
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        If DatosProv.Rows.Count > 0 AndAlso Permitido(1, "modificar datos de proveedores") Then
            Prender()
            TextBox3.Focus()
            BotonP = "Modificar"
        End If
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        If DatosProv.CurrentRow Is Nothing OrElse Not Permitido(2, "eliminar proveedores") Then Exit Sub
        ' VerEdoCtasProv answers the number of statement documents, or text starting with "Error".
        Dim msn As String = VerEdoCtasProv(CStr(DatosProv.CurrentRow.Cells("CodProv").FormattedValue))
        If Split(msn, " ")(0) = "Error" Then
            MsgBox(msn, MsgBoxStyle.Critical)
        ElseIf msn <> "0" Then
            MsgBox("El proveedor posee " & msn & " documentos en su estado de cuenta no se puede eliminar", MsgBoxStyle.Critical)
        ElseIf MsgBox("Esta seguro de eliminar a " & TextBox3.Text, MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then
            BorrarProveedor()
            InsertarRegAudi("Se elimino el proveedor " & TextBox2.Text & " " & TextBox3.Text, TextBox2.Text, "", "", "Proveedores")
            FiltrarProveedores()
        End If
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        If TextBox2.Text = "" Or TextBox3.Text = "" Or TextBox4.Text = "" Then
            MsgBox("Debe indicar codigo, nombre e identificador fiscal del proveedor", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If TextBox12.Text <> "" Then
            Dim BoolVal As String = ValidarCampo_Mail(LCase(TextBox12.Text))
            If BoolVal <> "1" Then
                MsgBox(BoolVal, MsgBoxStyle.Exclamation)
                TextBox12.Focus()
                Exit Sub
            End If
        End If
        If Not IsNumeric(TextBox7.Text) Then TextBox7.Text = "0"
        ' Edit mode ends before saving, so a message box taking the focus from TextBox2 does not
        ' check the code again.
        Dim Boton As String = BotonP
        BotonP = ""
        If Boton = "Nuevo" Then
            CrearProveedorNuevo()
            InsertarRegAudi("Nuevo proveedor creado " & TextBox2.Text & " " & TextBox3.Text, TextBox2.Text, "", "", "Proveedores")
        ElseIf Boton = "Modificar" AndAlso DatosProv.CurrentRow IsNot Nothing Then
            ' The update is keyed by the loaded code; the rename to TextBox2's code runs after it.
            Dim ValProv As String = CStr(DatosProv.CurrentRow.Cells("CodProv").FormattedValue)
            ModificarProveedor(ValProv, PictureBox2.Image)
            If CambProv = 1 Then CambiarCodigoProveedor(ValProv, TextBox2.Text)
            InsertarRegAudi("Se modifico el proveedor " & ValProv & " " & TextBox3.Text, TextBox2.Text, "", "", "Proveedores")
        End If
        Dim PosAct As String = TextBox2.Text
        FiltrarProveedores()
        PosicionarFilaDG_1("CodProv", PosAct, DatosProv)
        CambProv = 0
    End Sub

    Private Sub TextBox2_LostFocus(sender As Object, e As EventArgs) Handles TextBox2.LostFocus
        If TextBox2.Text = "" Then
            If BotonP = "Modificar" Then TextBox2.Text = CodAnt
            Exit Sub
        End If
        If BotonP = "Nuevo" Or (BotonP = "Modificar" And TextBox2.Text <> CodAnt) Then
            Dim msn As String = ComprobarCodProv(TextBox2.Text)
            If msn <> "DISPONIBLE" Then
                MsgBox(msn, MsgBoxStyle.Information)
                TextBox2.Text = If(BotonP = "Modificar", CodAnt, "")
                CambProv = 0
            ElseIf BotonP = "Modificar" Then
                CambProv = 1
            End If
        End If
    End Sub

    Private Sub TextBox7_LostFocus(sender As Object, e As EventArgs) Handles TextBox7.LostFocus
        If TextBox7.Text = "" Then TextBox7.Text = "0"
    End Sub

    ''' <summary>RNC check with the DGII (RD only), as Form40's Button5; the choice comes from Form38.</summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim msn As String = Consultar_RNC(Trim(TextBox4.Text), 1)
        If Split(msn, " ")(0) = "Error" Then
            MsgBox(msn, MsgBoxStyle.Critical)
        Else
            Seleccion = ""
            Form38.ShowDialog()
            Form38.Close()
            If Seleccion <> "" Then
                TextBox3.Text = API_RNC_DET.NOMBRE_SOCIAL
                TextBox4.Text = API_RNC_DET.RNC
            End If
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        PictureBox2.Image = Nothing
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Using OPF As New OpenFileDialog With {.Filter = "Imagenes|*.jpg;*.png;*.bmp"}
            If OPF.ShowDialog() = DialogResult.OK Then
                Dim ImagenAnt As System.Drawing.Image = PictureBox2.Image
                PictureBox2.Image = System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(OPF.FileName)))
                If ImagenAnt IsNot Nothing Then ImagenAnt.Dispose()
            End If
        End Using
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        FiltrarProveedores()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            FiltrarProveedores()
        End If
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Me.Close()
    End Sub

    Private Sub Form42_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        ' Form5 comes back unless Form30 opened this form.
        If FormActivo(Form30) <> "Activo" Then Form5.Show()
    End Sub
End Class
