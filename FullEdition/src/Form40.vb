' Maintains customer records through a searchable grid and a detail form that switches between
' read-only and edit modes. FiltrarClientes loads the grid. Moving the current row fills every
' detail control through SelecionarClient. Button7 and Button8 first ask RespPreguntaOtros for
' permission, then set BotonP and enable editing. Button6 validates the input and calls Guardar,
' which saves, writes an audit entry and reloads the grid. The form-level fields BotonP, CambClie
' and TipoReg carry the edit mode, a pending code change and the audit type from one handler to
' the next.
Imports System.ComponentModel
Imports System.Globalization
Public Class Form40
    ''' <summary>
    ''' Set to 1 only by TextBox2_LostFocus in "Modificar" mode, after a new, available code is
    ''' typed. Guardar then renames the customer. Every row change, save or failed check resets it
    ''' to 0.
    ''' </summary>
    Dim CambClie As Integer
    ''' <summary>
    ''' Edit mode of the form: "" (read-only), "Nuevo" or "Modificar". It decides what Guardar does
    ''' and how TextBox2_LostFocus checks the code.
    ''' </summary>
    Dim BotonP As String
    ''' <summary>
    ''' Kind of audit entry RegistroAudi writes: "Insert", "Update" or "Delete". It is set just
    ''' before each RegistroAudi call.
    ''' </summary>
    Dim TipoReg As String
    Dim Resultado As String
    Dim ClientAudit As String
    ''' <summary>
    ''' Code/description pairs that back ComboBox2. It is filled once by MostrarComboTipoCli and
    ''' read back by VerTipoClie to turn a stored code into its display text.
    ''' </summary>
    Dim TipoCli As New DataTable

    Private Sub Form40_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The Spanish culture sets how the program formats and parses numbers and dates. This
        ' affects FormattedValue conversions such as the DateTimePicker assignment in
        ' SelecionarClient.
        Application.CurrentCulture = New CultureInfo("es-ES")
        CodMod = "26"
        Autorizado = "2"
        CambClie = 0
        BotonP = ""

        ' The RNC lookup button is shown only when the current country is República Dominicana.
        If PaisAct = "República Dominicana" Then
            Button5.Visible = True
        End If

        ' The type combo must be bound before the grid loads. Selecting the first row sets
        ' ComboBox2.SelectedValue, which needs the TipoCli table already in place.
        MostrarComboTipoCli()
        ' RNC_MOD can preload the search text, so the form opens on a given customer. It is
        ' cleared after the first filter, so it applies only to this opening.
        TextBox1.Text = RNC_MOD
        FiltrarClientes()
        RNC_MOD = ""
    End Sub

    ''' <summary>
    ''' Reloads the grid with customers matching the search box, then leaves the form in read-only
    ''' mode with the search text selected, ready for the next query.
    ''' </summary>
    Sub FiltrarClientes()
        Dim CodClie As String = ""
        ' Users type '*' as a wildcard; it is turned into '%' before the search. For example,
        ' "GAR*" becomes "GAR%".
        Dim Exp As String = Replace(TextBox1.Text, "*", "%")
        ' Changing the DataSource fires CurrentCellChanged, so SelecionarClient fills the detail
        ' controls from the first row before VerClieFE runs.
        DatosClie.DataSource = MostrarClientesFE(CodClie, Exp)
        VerClieFE()

        ' With no matches, no row fills the controls, so they are reset to defaults instead of
        ' keeping the previous customer.
        If DatosClie.Rows.Count = 0 Then
            Limpiar()
        End If
        TextBox1.Focus()
        TextBox1.SelectAll()
        Apagar()
    End Sub

    ''' <summary>
    ''' Only the code and name columns are shown. The other columns stay in the grid, hidden,
    ''' because SelecionarClient and RegistroAudi read their cells by name.
    ''' </summary>
    Sub VerClieFE()
        DatosClie.Columns("CodClie").HeaderText = "Codigo"
        DatosClie.Columns("Descrip").HeaderText = "Descripción"

        For Each CamposD As DataGridViewColumn In DatosClie.Columns
            Dim NomCol As String = CamposD.Name.ToString

            If NomCol = "CodClie" Or NomCol = "Descrip" Then
                CamposD.Visible = True
            Else
                CamposD.Visible = False
            End If
        Next
        DatosClie.Columns("CodClie").Width = 80
        DatosClie.Columns("Descrip").Width = 250
    End Sub

    ''' <summary>
    ''' Adds the two columns to the form-level TipoCli table. DataTable.Columns.Add throws on a
    ''' duplicate name, so this must run only once per form instance.
    ''' </summary>
    Sub MostrarComboTipoCli()
        TipoCli.Columns.Add("TipoCli")
        TipoCli.Columns.Add("Descrip")
        Dim nuevaFila As DataRow

        ' Venezuela uses codes 0, 1, 2, 3, 4 and 6; other countries use 0, 1, 4, 5 and 6. Code 4
        ' means "Contribuyente Especial" in Venezuela and "Gobierno" elsewhere, so the same stored
        ' code can show different text.
        If PaisAct = "Venezuela" Then
            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "0"
            nuevaFila("Descrip") = "Contribuyente"
            TipoCli.Rows.Add(nuevaFila)

            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "1"
            nuevaFila("Descrip") = "Consumidor Final"
            TipoCli.Rows.Add(nuevaFila)

            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "2"
            nuevaFila("Descrip") = "Exportación"
            TipoCli.Rows.Add(nuevaFila)

            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "3"
            nuevaFila("Descrip") = "Interno no Gravable"
            TipoCli.Rows.Add(nuevaFila)

            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "4"
            nuevaFila("Descrip") = "Contribuyente Especial"
            TipoCli.Rows.Add(nuevaFila)

            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "6"
            nuevaFila("Descrip") = "Inhabilitado para facturar"
            TipoCli.Rows.Add(nuevaFila)
        Else
            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "0"
            nuevaFila("Descrip") = "Contribuyente"
            TipoCli.Rows.Add(nuevaFila)

            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "1"
            nuevaFila("Descrip") = "Consumidor Final"
            TipoCli.Rows.Add(nuevaFila)

            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "4"
            nuevaFila("Descrip") = "Gobierno"
            TipoCli.Rows.Add(nuevaFila)

            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "5"
            nuevaFila("Descrip") = "Regimen Especial"
            TipoCli.Rows.Add(nuevaFila)

            nuevaFila = TipoCli.NewRow()
            nuevaFila("TipoCli") = "6"
            nuevaFila("Descrip") = "Inhabilitado para facturar"
            TipoCli.Rows.Add(nuevaFila)
        End If
        ' ValueMember is the stored code, so ComboBox2.SelectedValue takes and returns the code
        ' string. ComboBox2.Text returns the description, which RegistroAudi uses.
        ComboBox2.DataSource = TipoCli
        ComboBox2.ValueMember = "TipoCli"
        ComboBox2.DisplayMember = "Descrip"
    End Sub

    ''' <summary>
    ''' This also fires when FiltrarClientes replaces the DataSource, not only on user navigation.
    ''' </summary>
    Private Sub DatosClie_CurrentCellChanged(sender As Object, e As EventArgs) Handles DatosClie.CurrentCellChanged
        SelecionarClient()
    End Sub

    ''' <summary>
    ''' Copies the current grid row into the detail controls. It also drops any edit in progress:
    ''' BotonP and CambClie are reset and the form returns to read-only, so moving to another row
    ''' loses unsaved changes.
    ''' </summary>
    Sub SelecionarClient()
        Dim currentRow As DataGridViewRow = DatosClie.CurrentRow

        If currentRow IsNot Nothing Then
            PictureBox2.Image = MostrarImagenesSQL(currentRow.DataBoundItem("Imagen"))
            TextBox2.Text = currentRow.Cells("CodClie").FormattedValue
            TextBox3.Text = currentRow.Cells("Descrip").FormattedValue
            TextBox4.Text = currentRow.Cells("ID3").FormattedValue
            TextBox5.Text = currentRow.Cells("Clase").FormattedValue
            TextBox6.Text = currentRow.Cells("LimiteCred").FormattedValue
            TextBox7.Text = currentRow.Cells("DiasCred").FormattedValue
            TextBox8.Text = currentRow.Cells("DiasTole").FormattedValue
            TextBox9.Text = currentRow.Cells("Descto").FormattedValue
            TextBox10.Text = currentRow.Cells("Direc1").FormattedValue
            TextBox11.Text = currentRow.Cells("Direc2").FormattedValue
            TextBox12.Text = currentRow.Cells("Telef").FormattedValue
            TextBox13.Text = currentRow.Cells("Movil").FormattedValue
            TextBox14.Text = currentRow.Cells("Email").FormattedValue
            TextBox15.Text = currentRow.Cells("ZipCode").FormattedValue
            TextBox16.Text = currentRow.Cells("CodZona").FormattedValue
            TextBox16.Text = currentRow.Cells("CodZona").FormattedValue
            TextBox17.Text = currentRow.Cells("CodConv").FormattedValue
            TextBox18.Text = currentRow.Cells("CodVend").FormattedValue
            TextBox19.Text = currentRow.Cells("CodAlte").FormattedValue
            TextBox20.Text = currentRow.Cells("Observa").FormattedValue
            TextBox21.Text = currentRow.Cells("Represent").FormattedValue
            ' The stored price type is used directly as the combo index. A value of 2 selects the
            ' third item, so the stored values must stay within ComboBox1's item count.
            ComboBox1.SelectedIndex = CInt(CStr(currentRow.Cells("TipoPVP").FormattedValue))
            ' Matches one of the TipoCli codes added in MostrarComboTipoCli, for example "1" for
            ' "Consumidor Final".
            ComboBox2.SelectedValue = CStr(currentRow.Cells("TipoCli").FormattedValue)
            ' Setting these checkboxes fires their CheckedChanged handlers, which can enable
            ' credit fields. The Apagar call at the end of this method disables them again, so it
            ' must stay last.
            CheckBox1.Checked = CStr(currentRow.Cells("Activo").FormattedValue)
            CheckBox2.Checked = CStr(currentRow.Cells("EsCredito").FormattedValue)
            CheckBox3.Checked = CStr(currentRow.Cells("EsToleran").FormattedValue)
            CheckBox4.Checked = CStr(currentRow.Cells("EsMoneda").FormattedValue)
            Label6.Text = currentRow.Cells("FechaAct").FormattedValue
            Label20.Text = currentRow.Cells("DesZona").FormattedValue
            Label21.Text = currentRow.Cells("DesConv").FormattedValue
            Label22.Text = currentRow.Cells("DesVend").FormattedValue
            Label23.Text = currentRow.Cells("DesCxC").FormattedValue
            DateTimePicker1.Value = CStr(currentRow.Cells("FechaE").FormattedValue)
            ' Keeps the code of the selected row. In "Modificar" mode, TextBox2_LostFocus restores
            ' it or compares the new code against it.
            CodClie = currentRow.Cells("CodClie").FormattedValue
            ClientAudit = currentRow.Cells("CodClie").FormattedValue
            CambClie = 0
            BotonP = ""
            Apagar()
        End If
    End Sub

    ''' <summary>
    ''' Read-only mode. Inputs, lookup buttons and combos are disabled, and the save and image
    ''' buttons are hidden. Panel1 is shown, so the navigation and action buttons are available
    ''' again.
    ''' </summary>
    Sub Apagar()
        ApagPrendTextBox(Me, False)
        ApagPrendCheckBox(Me, False)
        ' Re-enabled after the bulk toggle, so searching still works in read-only mode.
        TextBox1.Enabled = True
        Button1.Enabled = False
        Button2.Enabled = False
        Button3.Enabled = False
        Button4.Enabled = False
        ComboBox1.Enabled = False
        ComboBox2.Enabled = False
        DateTimePicker1.Enabled = False
        Panel1.Visible = True
        Button6.Visible = False
        Button10.Visible = False
        Button11.Visible = False
    End Sub

    ''' <summary>
    ''' Edit mode. It enables inputs and shows the save and image buttons, then applies the same
    ''' credit rules as the CheckBox2 and CheckBox3 handlers.
    ''' </summary>
    Sub Prender()
        ApagPrendTextBox(Me, True)
        ApagPrendCheckBox(Me, True)
        Button1.Enabled = True
        Button2.Enabled = True
        Button3.Enabled = True
        Button4.Enabled = True
        ComboBox1.Enabled = True
        ComboBox2.Enabled = True
        DateTimePicker1.Enabled = True
        Panel1.Visible = False
        Button6.Visible = True
        Button10.Visible = True
        Button11.Visible = True

        ' The credit fields depend on the checkboxes. With credit off, limit, days, tolerance flag
        ' and tolerance days are all locked. With credit on but tolerance off, only the tolerance
        ' days box (TextBox8) is locked.
        If CheckBox2.Checked = False Then
            TextBox6.Enabled = False
            TextBox7.Enabled = False
            TextBox8.Enabled = False
            CheckBox3.Enabled = False
        ElseIf CheckBox3.Checked = False Then
            TextBox8.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Resets the detail controls to the defaults for a new customer. TextBox1 is skipped, so the
    ''' search text survives. Only TextBoxes placed directly on the form are reached by the loop.
    ''' </summary>
    Sub Limpiar()
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is TextBox Then
                If ctrl.Name <> "TextBox1" Then
                    ctrl.Text = ""
                End If
            End If
        Next
        Label20.Text = ""
        Label21.Text = ""
        Label22.Text = ""
        Label23.Text = ""
        CheckBox1.Checked = True
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        ' Defaults to the first price type and the type code "0". The numeric boxes below get "0"
        ' instead of empty, which matches the LostFocus defaults.
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedValue = 0
        PictureBox2.Image = Nothing
        DateTimePicker1.Value = Now
        TextBox6.Text = "0"
        TextBox7.Text = "0"
        TextBox8.Text = "0"
        TextBox9.Text = "0"
        TextBox2.Focus()
    End Sub

    ''' <summary>
    ''' Saves according to BotonP, audits, reloads and reselects the saved customer. The order
    ''' matters. RegistroAudi must run before FiltrarClientes, because in "Update" it reads the old
    ''' values from the grid's current row, which still holds the data from before the save.
    ''' </summary>
    Sub Guardar()
        Dim PosAct As String

        If BotonP = "Nuevo" Then
            CrearClienteNuevo()
            TipoReg = "Insert"
        ElseIf BotonP = "Modificar" Then
            Dim currentRow As DataGridViewRow = DatosClie.CurrentRow

            If currentRow IsNot Nothing Then
                ' The update is keyed by the code the row had before editing, not by TextBox2,
                ' which may already hold a new code.
                Dim ValClie As String = currentRow.Cells("CodClie").FormattedValue
                ModificarCliente(ValClie)
                TipoReg = "Update"

                ' A code change is applied after the other fields are updated, still keyed by the
                ' old code. CambiarCodigoCliente receives the old and the new code.
                If CambClie = 1 Then
                    CambiarCodigoCliente(ValClie, TextBox2.Text)
                End If
            End If
        End If
        RegistroAudi()
        ' Captured before the reload. Refreshing the grid fires SelecionarClient, which overwrites
        ' TextBox2 with the first row's code.
        PosAct = TextBox2.Text
        FiltrarClientes()
        PosicionarFilaDG_1("CodClie", PosAct, DatosClie)
        Apagar()
        BotonP = ""
        CambClie = 0
    End Sub

    ''' <summary>
    ''' Turning credit off locks limit, days and tolerance. Turning it on unlocks limit, days and
    ''' the tolerance flag. Tolerance days then follow CheckBox3.
    ''' </summary>
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If CheckBox2.Checked = False Then
            TextBox6.Enabled = False
            TextBox7.Enabled = False
            TextBox8.Enabled = False
            CheckBox3.Enabled = False
        Else
            CheckBox3.Enabled = True
            TextBox6.Enabled = True
            TextBox7.Enabled = True

            If CheckBox3.Checked = False Then
                TextBox8.Enabled = False
            Else
                TextBox8.Enabled = True
            End If
        End If
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = False Then
            TextBox8.Enabled = False
        Else
            TextBox8.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The four lookup buttons share one picker form, chosen by BotonPres. They read Seleccion as
    ''' "code|description": the part before '|' goes to the code box and the part after to the
    ''' description label. For example, "03|Centro" fills TextBox16 with "03" and Label20 with
    ''' "Centro".
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BotonPres = "Zonas"
        Form41.ShowDialog()
        Form41.Close()

        If Seleccion <> "" Then
            Dim Datos As String()
            Datos = Split(Seleccion, "|")
            TextBox16.Text = Datos(0)
            Label20.Text = Datos(1)

        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BotonPres = "Convenios"
        Form41.ShowDialog()
        Form41.Close()

        If Seleccion <> "" Then
            Dim Datos As String()
            Datos = Split(Seleccion, "|")
            TextBox17.Text = Datos(0)
            Label21.Text = Datos(1)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        BotonPres = "Vendedores"
        Form41.ShowDialog()
        Form41.Close()

        If Seleccion <> "" Then
            Dim Datos As String()
            Datos = Split(Seleccion, "|")
            TextBox18.Text = Datos(0)
            Label22.Text = Datos(1)
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        BotonPres = "Clientes"
        Form41.ShowDialog()
        Form41.Close()

        If Seleccion <> "" Then
            Dim Datos As String()
            Datos = Split(Seleccion, "|")
            TextBox19.Text = Datos(0)
            Label23.Text = Datos(1)
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim Descrip As String
        Dim msn As String
        Dim ResultadoSplit() As String

        Descrip = Trim(TextBox4.Text)
        ' The result is a message string. If its first space-separated word is "Error", the whole
        ' text is shown as a failure.
        msn = Consultar_RNC(Descrip, 1)
        ResultadoSplit = Split(msn, " ")

        If ResultadoSplit(0) = "Error" Then
            MsgBox(msn, MsgBoxStyle.Critical)
        Else
            ' Seleccion is cleared before the dialog, so a value left from an earlier pick is not
            ' taken as a new choice.
            Seleccion = ""
            Form38.ShowDialog()
            Form38.Close()

            If Seleccion <> "" Then
                ' When a choice is made, the name and RNC come from API_RNC_DET rather than from
                ' Seleccion.
                TextBox3.Text = API_RNC_DET.NOMBRE_SOCIAL
                TextBox4.Text = API_RNC_DET.RNC
            End If
        End If
    End Sub

    ''' <summary>
    ''' Save button. Code, name and fiscal ID are required, in that order, with focus moved to the
    ''' first empty one. Email is optional, but if present it must pass ValidarCampo_Mail.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Dim BoolVal As String

        If TextBox2.Text = "" Then
            MsgBox("Debe indicar un codigo de cliente valido", MsgBoxStyle.Critical)
            TextBox2.Focus()
            Exit Sub
        End If

        If TextBox3.Text = "" Then
            MsgBox("Debe indicar un nombre de cliente valido", MsgBoxStyle.Critical)
            TextBox3.Focus()
            Exit Sub
        End If

        If TextBox4.Text = "" Then
            MsgBox("Debe indicar un identificador fiscal valido", MsgBoxStyle.Critical)
            TextBox4.Focus()
            Exit Sub
        End If

        If TextBox14.Text = "" Then
            Guardar()
            Exit Sub
        Else
            ' ValidarCampo_Mail returns "1" when the address is accepted. Any other value is shown
            ' to the user as the reason for rejection.
            BoolVal = ValidarCampo_Mail(LCase(TextBox14.Text))

            If BoolVal <> "1" Then
                MsgBox(BoolVal, MsgBoxStyle.Exclamation)
                TextBox14.Focus()
                TextBox14.SelectAll()
                Exit Sub
            End If
        End If
        Guardar()
    End Sub

    ''' <summary>
    ''' New customer, behind a permission check. "Si" opens a blank form in "Nuevo" mode. "No" while
    ''' Autorizado is "0" gets the user-level message. Any other answer gets the no-permission
    ''' message. Autorizado goes back to "2" after each check.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Dim Resp As String
        Dim Nivel As Integer = 3
        Resp = RespPreguntaOtros(Nivel)

        If Resp = "Si" Then
            Autorizado = "2"
            BotonP = "Nuevo"
            Limpiar()
            Prender()
            ' The search text is cleared because Limpiar keeps TextBox1.
            TextBox1.Text = ""
            TextBox2.Focus()
            Panel1.Visible = False
            Button6.Visible = True
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para crear nuevos clientes", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Modify the selected customer. It only runs when the grid has rows, and uses the same
    ''' permission pattern as Button7 with a different level.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim Resp As String

        If DatosClie.Rows.Count > 0 Then
            Dim Nivel As Integer = 1
            Resp = RespPreguntaOtros(Nivel)

            If Resp = "Si" Then
                Autorizado = "2"
                Prender()
                TextBox3.Focus()
                ' BotonP is set last, so TextBox2_LostFocus compares any new code against CodClie,
                ' which SelecionarClient saved for this row.
                BotonP = "Modificar"
            ElseIf Resp = "No" And Autorizado = "0" Then
                Autorizado = "2"
                MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
            Else
                MsgBox("No tiene permiso para modificar datos de clientes", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' Delete, also permission-gated. VerEdoCtasClie returns a count of account-statement documents
    ''' or an "Error ..." text. Only a first word of "0" allows deletion. For example, "3" blocks it
    ''' with a message that includes the count.
    ''' </summary>
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim Resp As String

        If DatosClie.Rows.Count > 0 Then
            Dim Nivel As Integer = 2
            Resp = RespPreguntaOtros(Nivel)

            If Resp = "Si" Then
                Autorizado = "2"
                Dim currentRow As DataGridViewRow = DatosClie.CurrentRow
                If currentRow IsNot Nothing Then
                    Dim ValClie As String = currentRow.Cells("CodClie").FormattedValue
                    Dim msn As String = VerEdoCtasClie(ValClie)
                    Dim ResultadoSplit() As String = Split(msn, " ")

                    If ResultadoSplit(0) = "Error" Then
                        MsgBox(msn, MsgBoxStyle.Critical)
                        Exit Sub
                    ElseIf ResultadoSplit(0) <> "0" And ResultadoSplit(0) <> "Error" Then
                        MsgBox("El cliente posee " & msn & " documentos en su estado de cuenta no se puede eliminar", MsgBoxStyle.Critical)
                        Exit Sub
                    ElseIf ResultadoSplit(0) = "0" Then
                        Beep()

                        If MsgBox("Esta seguro de eliminar a " & TextBox3.Text, MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then
                            ' The audit entry is built from the detail controls, which still show
                            ' the deleted customer. The reload comes after it so those values are
                            ' not replaced first.
                            BorrarCliente()
                            TipoReg = "Delete"
                            RegistroAudi()
                            FiltrarClientes()
                        End If
                    End If
                End If
            ElseIf Resp = "No" And Autorizado = "0" Then
                Autorizado = "2"
                MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
            Else
                MsgBox("No tiene permiso para eliminar clientes", MsgBoxStyle.Critical)
            End If
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        PictureBox2.Image = Nothing
    End Sub

    ''' <summary>
    ''' Loads a new customer image. The file is read fully into memory, so the image does not depend
    ''' on the file staying open. The previous image is disposed only after the new one is assigned,
    ''' so the PictureBox never points at a disposed image.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim OPF As OpenFileDialog = OpenFileDialog1

        OPF.FileName = "Seleccione un Archivo"
        OPF.Filter = "Imagenes|*.jpg;*.png;*.bmp|BMP|*.bmp|JPG|*.jpg|PNG|*.png"

        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim selectedFile As String = OpenFileDialog1.FileName
            Dim ImagenAnt As System.Drawing.Image = PictureBox2.Image
            PictureBox2.Image = System.Drawing.Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(selectedFile)))
            If ImagenAnt IsNot Nothing Then ImagenAnt.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Double-click switches the image between filling the box and normal docking.
    ''' </summary>
    Private Sub PictureBox2_DoubleClick(sender As Object, e As EventArgs) Handles PictureBox2.DoubleClick
        If PictureBox2.Image IsNot Nothing Then 'verificar que tenga una imagen'
            If PictureBox2.Dock = DockStyle.Fill Then
                PictureBox2.Dock = DockStyle.None 'tamaño normal'
            Else
                PictureBox2.Dock = DockStyle.Fill 'que ocupe todo el espacio del PictureBox'
            End If
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        FiltrarClientes()
    End Sub

    ''' <summary>
    ''' Enter (character 13) runs the search. Marking it handled keeps the key from reaching the
    ''' TextBox.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            FiltrarClientes()
        End If
    End Sub

#Region "Tabulaciones"
    ''' <summary>
    ''' Each handler passes the control to move to next, giving the entry order 2, 3, 4, 21,
    ''' ComboBox2, ComboBox1, 5 through 20, and finally the save button. The last argument is 1 for
    ''' TextBox6 and TextBox9, 2 for TextBox7 and TextBox8, and 0 everywhere else.
    ''' </summary>
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        KeyPres(TextBox2, e, TextBox3, 0)
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        KeyPres(TextBox3, e, TextBox4, 0)
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        KeyPres(TextBox4, e, TextBox21, 0)
    End Sub

    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        KeyPres(ComboBox2, e, ComboBox1, 0)
    End Sub

    Private Sub ComboBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox1.KeyPress
        KeyPres(ComboBox1, e, TextBox5, 0)
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        KeyPres(TextBox5, e, TextBox6, 0)
    End Sub

    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        KeyPres(TextBox6, e, TextBox7, 1)
    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        KeyPres(TextBox7, e, TextBox8, 2)
    End Sub

    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        KeyPres(TextBox8, e, TextBox9, 2)
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        KeyPres(TextBox9, e, TextBox10, 1)
    End Sub

    Private Sub TextBox10_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox10.KeyPress
        KeyPres(TextBox10, e, TextBox11, 0)
    End Sub

    Private Sub TextBox11_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox11.KeyPress
        KeyPres(TextBox11, e, TextBox12, 0)
    End Sub

    Private Sub TextBox12_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox12.KeyPress
        KeyPres(TextBox12, e, TextBox13, 0)
    End Sub

    Private Sub TextBox13_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox13.KeyPress
        KeyPres(TextBox13, e, TextBox14, 0)
    End Sub

    Private Sub TextBox14_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox14.KeyPress
        KeyPres(TextBox14, e, TextBox15, 0)
    End Sub

    Private Sub TextBox15_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox15.KeyPress
        KeyPres(TextBox15, e, TextBox16, 0)
    End Sub

    Private Sub TextBox16_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox16.KeyPress
        KeyPres(TextBox16, e, TextBox17, 0)
    End Sub

    Private Sub TextBox17_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox17.KeyPress
        KeyPres(TextBox17, e, TextBox18, 0)
    End Sub

    Private Sub TextBox18_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox18.KeyPress
        KeyPres(TextBox18, e, TextBox19, 0)
    End Sub

    Private Sub TextBox19_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox19.KeyPress
        KeyPres(TextBox19, e, TextBox20, 0)
    End Sub

    Private Sub TextBox20_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox20.KeyPress
        KeyPres(TextBox20, e, Button6, 0)
    End Sub

    Private Sub TextBox21_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox21.KeyPress
        KeyPres(TextBox21, e, ComboBox2, 0)
    End Sub
#End Region

#Region "LostFocus"
    ''' <summary>
    ''' Checks the customer code when leaving the box. In "Nuevo" mode, any answer other than
    ''' "DISPONIBLE" is shown and the box is cleared. In "Modificar" mode, an empty box gets back
    ''' the original code. A different code must be available, otherwise it is reverted; if it is
    ''' available, CambClie is set to 1 so Guardar renames the customer.
    ''' </summary>
    Private Sub TextBox2_LostFocus(sender As Object, e As EventArgs) Handles TextBox2.LostFocus
        If BotonP = "Nuevo" Then
            If TextBox2.Text <> "" Then
                Dim msn As String = ComprobarCodClie(TextBox2.Text)

                If msn <> "DISPONIBLE" Then
                    MsgBox(msn, MsgBoxStyle.Information)
                    TextBox2.Text = ""
                    CambClie = 0
                    Exit Sub
                End If
            End If
        ElseIf BotonP = "Modificar" Then
            If TextBox2.Text = "" Then
                TextBox2.Text = CodClie
                Exit Sub
            End If

            If TextBox2.Text <> CodClie Then
                Dim msn As String = ComprobarCodClie(TextBox2.Text)

                If msn <> "DISPONIBLE" Then
                    MsgBox(msn, MsgBoxStyle.Information)
                    TextBox2.Text = CodClie
                    CambClie = 0
                    Exit Sub
                Else
                    CambClie = 1
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Empty amount fields get "0.00" and empty day fields get "0", so the save and audit never see
    ''' a blank number.
    ''' </summary>
    Private Sub TextBox6_LostFocus(sender As Object, e As EventArgs) Handles TextBox6.LostFocus
        If TextBox6.Text = "" Then
            TextBox6.Text = "0.00"
        End If
    End Sub

    Private Sub TextBox7_LostFocus(sender As Object, e As EventArgs) Handles TextBox7.LostFocus
        If TextBox7.Text = "" Then
            TextBox7.Text = "0"
        End If
    End Sub

    Private Sub TextBox8_LostFocus(sender As Object, e As EventArgs) Handles TextBox8.LostFocus
        If TextBox8.Text = "" Then
            TextBox8.Text = "0"
        End If
    End Sub

    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs) Handles TextBox9.LostFocus
        If TextBox9.Text = "" Then
            TextBox9.Text = "0.00"
        End If
    End Sub

    ''' <summary>
    ''' Checks the zone code on leaving the box. '*' becomes '%', and the first matching row's
    ''' description fills Label20. With no match, both are cleared. A wildcard keeps the typed
    ''' pattern but shows the first match's name. The three handlers below work the same way for
    ''' agreements, sellers and the CxC customer.
    ''' </summary>
    Private Sub TextBox16_LostFocus(sender As Object, e As EventArgs) Handles TextBox16.LostFocus
        If TextBox16.Text = "" Then
            Label20.Text = ""
            Exit Sub
        End If
        Dim Exp As String = Replace(TextBox16.Text, "*", "%")
        Dim dt As DataTable = MostrarZonas(Exp)

        If dt.Rows.Count > 0 Then
            Label20.Text = dt.Rows(0)("Descrip").ToString()
        Else
            TextBox16.Text = ""
            Label20.Text = ""
        End If
    End Sub

    Private Sub TextBox17_LostFocus(sender As Object, e As EventArgs) Handles TextBox17.LostFocus
        If TextBox17.Text = "" Then
            Label21.Text = ""
            Exit Sub
        End If
        Dim Exp As String = Replace(TextBox17.Text, "*", "%")
        Dim dt As DataTable = FiltrarConvenios(Exp)

        If dt.Rows.Count > 0 Then
            Label21.Text = dt.Rows(0)("Descrip").ToString()
        Else
            TextBox17.Text = ""
            Label21.Text = ""
        End If
    End Sub

    Private Sub TextBox18_LostFocus(sender As Object, e As EventArgs) Handles TextBox18.LostFocus
        If TextBox18.Text = "" Then
            Label22.Text = ""
            Exit Sub
        End If
        Dim Exp As String = Replace(TextBox18.Text, "*", "%")
        Dim dt As DataTable = FiltrarVendedores(Exp)

        If dt.Rows.Count > 0 Then
            Label22.Text = dt.Rows(0)("Descrip").ToString()
        Else
            TextBox18.Text = ""
            Label22.Text = ""
        End If
    End Sub

    Private Sub TextBox19_LostFocus(sender As Object, e As EventArgs) Handles TextBox19.LostFocus
        If TextBox19.Text = "" Then
            Label23.Text = ""
            Exit Sub
        End If
        Dim CodClie As String = ""
        Dim Exp As String = Replace(TextBox19.Text, "*", "%")
        ' The same customer search as the grid, with an empty first argument, here used to check
        ' the CxC customer code.
        Dim dt As DataTable = MostrarClientesFE(CodClie, Exp)

        If dt.Rows.Count > 0 Then
            Label23.Text = dt.Rows(0)("Descrip").ToString()
        Else
            TextBox19.Text = ""
            Label23.Text = ""
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' If the fiscal ID is empty when entered, it defaults to the customer code.
    ''' </summary>
    Private Sub TextBox4_GotFocus(sender As Object, e As EventArgs) Handles TextBox4.GotFocus
        If TextBox4.Text = "" Then
            TextBox4.Text = TextBox2.Text
        End If
    End Sub
#End Region

    ''' <summary>
    ''' When the form closes, Form5 is shown unless FormActivo reports Form30 as "Activo".
    ''' </summary>
    Private Sub Form40_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        If FormActivo(Form30) <> "Activo" Then
            Form5.Show()
        End If
    End Sub

    ''' <summary>
    ''' Writes one audit entry for the last save or delete. "Insert" and "Delete" record a full
    ''' snapshot of the controls. "Update" records only the fields that differ from the grid's
    ''' current row, as "Ant: old Nuevo: new" lines. If nothing changed, Detalle ends up empty and
    ''' no entry is written.
    ''' </summary>
    Sub RegistroAudi()
        Modulo = "Clientes"
        Dim Detalle As String = ""
        Dim CodClie As String = TextBox2.Text
        Dim AntCodClie As String
        Dim Descrip As String = TextBox3.Text
        Dim AntDescrip As String
        Dim Id3 As String = TextBox4.Text
        Dim AntId3 As String
        ' This local TipoCli string hides the form-level table inside this method. VerTipoClie
        ' still uses the table. The value is the combo's display text, not the code.
        Dim TipoCli As String = ComboBox2.Text
        Dim AntTipoCli As String
        Dim TipoPVP As String = ComboBox1.SelectedIndex
        Dim AntTipoPVP As String
        Dim Clase As String = TextBox5.Text
        Dim AntClase As String
        Dim EsCredito As String = If(CheckBox2.Checked, "Si", "No")
        Dim AntEsCredito As String
        Dim LimiteCred As String = TextBox6.Text
        Dim AntLimiteCred As String
        Dim DiasCred As String = TextBox7.Text
        Dim AntDiasCred As String
        Dim EsToleran As String = If(CheckBox3.Checked, "Si", "No")
        Dim AntEsToleran As String
        Dim DiasTole As String = TextBox8.Text
        Dim AntDiasTole As String
        Dim Descto As String = TextBox9.Text
        Dim AntDescto As String
        ' The two address lines and the two phone boxes are each joined with a space. The old
        ' values are joined the same way below, so the comparisons match.
        Dim Direc1 As String = TextBox10.Text & " " & TextBox11.Text
        Dim AntDirec1 As String
        Dim Telef As String = TextBox12.Text & " " & TextBox13.Text
        Dim AntTelef As String
        Dim Email As String = TextBox14.Text
        Dim AntEmail As String
        Dim ZipCode As String = TextBox15.Text
        Dim AntZipCode As String
        Dim DesZona As String = Label20.Text
        Dim AntDesZona As String
        Dim DesConv As String = Label21.Text
        Dim AntDesConv As String
        Dim DesVend As String = Label22.Text
        Dim AntDesVend As String
        Dim DesCxC As String = Label23.Text
        Dim AntDesCxC As String
        Dim Observa As String = TextBox20.Text
        Dim AntObserva As String
        Dim Activo As String = If(CheckBox1.Checked, "Si", "No")
        Dim AntActivo As String

        Detalle = " Codigo: " & CodClie & ControlChars.NewLine & " Nombre: " & Descrip & ControlChars.NewLine & " Id Fiscal: " & Id3 & ControlChars.NewLine & " Tipo de cliente: " & TipoCli & ControlChars.NewLine &
        " Tipo de precio: " & TipoPVP & ControlChars.NewLine &
        " Clase: " & Clase & ControlChars.NewLine & " Posee credito: " & EsCredito & ControlChars.NewLine &
        " Monto credito: " & LimiteCred & ControlChars.NewLine & " Dias de credito: " & DiasCred & ControlChars.NewLine &
        " Tiene tolerancia: " & EsToleran & ControlChars.NewLine & " Dias de tolerancia: " & DiasTole & ControlChars.NewLine &
        " Monto Descuento: " & Descto & ControlChars.NewLine &
        " Dirección: " & Direc1 & ControlChars.NewLine & " Telefonos: " & Telef & ControlChars.NewLine &
        " Email: " & Email & ControlChars.NewLine &
        " Zona postal: " & ZipCode & ControlChars.NewLine & " Zona: " & DesZona & ControlChars.NewLine &
        " Convenio: " & DesConv & ControlChars.NewLine & " Vendedor: " & DesVend & ControlChars.NewLine &
        " Cliente CxC: " & DesCxC & ControlChars.NewLine & " Observaciones: " & Observa & ControlChars.NewLine &
        " Activo: " & Activo & ControlChars.NewLine

        If TipoReg = "Insert" Then
            Caso = "Nuevo cliente creado con estas caracteristicas: " & ControlChars.NewLine & Detalle
        ElseIf TipoReg = "Update" Then
            If DatosClie.RowCount > 0 Then
                Dim selectedRow As DataGridViewRow = DatosClie.CurrentRow
                AntCodClie = selectedRow.Cells("CodClie").FormattedValue
                AntDescrip = selectedRow.Cells("Descrip").FormattedValue
                AntId3 = selectedRow.Cells("ID3").FormattedValue
                Dim AntCodTipoCli As String = selectedRow.Cells("TipoCli").FormattedValue
                ' The stored code is turned into its description, so both sides compare as text.
                ' For example, old code "1" becomes "Consumidor Final" and is compared to
                ' ComboBox2.Text.
                AntTipoCli = VerTipoClie(AntCodTipoCli)
                AntTipoPVP = selectedRow.Cells("TipoPVP").FormattedValue
                AntClase = selectedRow.Cells("Clase").FormattedValue
                ' Stored flags are turned into "Si"/"No", the same form as the checkbox values
                ' above. A value of "1" gives "Si"; anything else gives "No".
                AntEsCredito = If(CStr(selectedRow.Cells("EsCredito").FormattedValue) = "1", "Si", "No")
                AntLimiteCred = selectedRow.Cells("LimiteCred").FormattedValue
                AntDiasCred = selectedRow.Cells("DiasCred").FormattedValue
                AntEsToleran = If(CStr(selectedRow.Cells("EsToleran").FormattedValue) = "1", "Si", "No")
                AntDiasTole = selectedRow.Cells("DiasTole").FormattedValue
                AntDescto = selectedRow.Cells("Descto").FormattedValue
                AntDirec1 = CStr(selectedRow.Cells("Direc1").FormattedValue) & " " & CStr(selectedRow.Cells("Direc2").FormattedValue)
                AntTelef = CStr(selectedRow.Cells("Telef").FormattedValue) & " " & CStr(selectedRow.Cells("Movil").FormattedValue)
                AntEmail = selectedRow.Cells("Email").FormattedValue
                AntZipCode = selectedRow.Cells("ZipCode").FormattedValue
                AntDesZona = selectedRow.Cells("DesZona").FormattedValue
                AntDesConv = selectedRow.Cells("DesConv").FormattedValue
                AntDesVend = selectedRow.Cells("DesVend").FormattedValue
                AntDesCxC = selectedRow.Cells("DesCxC").FormattedValue
                AntObserva = selectedRow.Cells("Observa").FormattedValue
                AntActivo = If(CStr(selectedRow.Cells("Activo").FormattedValue) = "1", "Si", "No")

                ' Each pair below becomes an empty string when unchanged, or a labelled old/new
                ' line when changed. For example, an email change from a@x to b@x yields " Email
                ' Ant: a@x Nuevo: b@x" followed by a new line.
                If AntCodClie = CodClie Then
                    AntCodClie = ""
                Else
                    AntCodClie = " CodClie Ant: " & AntCodClie & " Nuevo: " & CodClie & ControlChars.NewLine
                End If

                If AntDescrip = Descrip Then
                    AntDescrip = ""
                Else
                    AntDescrip = " Descrip Ant: " & AntDescrip & " Nuevo: " & Descrip & ControlChars.NewLine
                End If

                If AntId3 = Id3 Then
                    AntId3 = ""
                Else
                    AntId3 = " Id Fiscal Ant: " & AntId3 & " Nuevo: " & Id3 & ControlChars.NewLine
                End If

                If AntTipoCli = TipoCli Then
                    AntTipoCli = ""
                Else
                    AntTipoCli = " Tipo Cliente Ant: " & AntTipoCli & " Nuevo: " & TipoCli & ControlChars.NewLine
                End If

                If AntTipoPVP = TipoPVP Then
                    AntTipoPVP = ""
                Else
                    AntTipoPVP = " Precio Ant: " & AntTipoPVP & " Nuevo: " & TipoPVP & ControlChars.NewLine
                End If

                If AntClase = Clase Then
                    AntClase = ""
                Else
                    AntClase = " Clase Ant: " & AntClase & " Nuevo: " & Clase & ControlChars.NewLine
                End If

                If AntEsCredito = EsCredito Then
                    AntEsCredito = ""
                Else
                    AntEsCredito = " Tiene Credito Ant: " & AntEsCredito & " Nuevo: " & EsCredito & ControlChars.NewLine
                End If

                If AntLimiteCred = LimiteCred Then
                    AntLimiteCred = ""
                Else
                    AntLimiteCred = " Mto Credito Ant: " & AntLimiteCred & " Nuevo: " & LimiteCred & ControlChars.NewLine
                End If

                If AntDiasCred = DiasCred Then
                    AntDiasCred = ""
                Else
                    AntDiasCred = " Dias Credito Ant: " & AntDiasCred & " Nuevo: " & DiasCred & ControlChars.NewLine
                End If

                If AntEsToleran = EsToleran Then
                    AntEsToleran = ""
                Else
                    AntEsToleran = " Tolerancia Ant: " & AntEsToleran & " Nuevo: " & EsToleran & ControlChars.NewLine
                End If

                If AntDiasTole = DiasTole Then
                    AntDiasTole = ""
                Else
                    AntDiasTole = " Dias Tolerancia Ant: " & AntDiasTole & " Nuevo: " & DiasTole & ControlChars.NewLine
                End If

                If AntDescto = Descto Then
                    AntDescto = ""
                Else
                    AntDescto = " Monto Descuento Ant: " & AntDescto & " Nuevo: " & Descto & ControlChars.NewLine
                End If

                If AntDirec1 = Direc1 Then
                    AntDirec1 = ""
                Else
                    AntDirec1 = " Dirección Ant: " & AntDirec1 & " Nuevo: " & Direc1 & ControlChars.NewLine
                End If

                If AntTelef = Telef Then
                    AntTelef = ""
                Else
                    AntTelef = " Telefono Ant: " & AntTelef & " Nuevo: " & Telef & ControlChars.NewLine
                End If

                If AntEmail = Email Then
                    AntEmail = ""
                Else
                    AntEmail = " Email Ant: " & AntEmail & " Nuevo: " & Email & ControlChars.NewLine
                End If

                If AntZipCode = ZipCode Then
                    AntZipCode = ""
                Else
                    AntZipCode = " Zona Postal Ant: " & AntZipCode & " Nuevo: " & ZipCode & ControlChars.NewLine
                End If

                If AntDesZona = DesZona Then
                    AntDesZona = ""
                Else
                    AntDesZona = " Zona Ant: " & AntDesZona & " Nuevo: " & DesZona & ControlChars.NewLine
                End If

                If AntDesConv = DesConv Then
                    AntDesConv = ""
                Else
                    AntDesConv = " Convenio Ant: " & AntDesConv & " Nuevo: " & DesConv & ControlChars.NewLine
                End If

                If AntDesVend = DesVend Then
                    AntDesVend = ""
                Else
                    AntDesVend = " Vendedor Ant: " & AntDesVend & " Nuevo: " & DesVend & ControlChars.NewLine
                End If

                If AntDesCxC = DesCxC Then
                    AntDesCxC = ""
                Else
                    AntDesCxC = " Cliente CxC Ant: " & AntDesCxC & " Nuevo: " & DesCxC & ControlChars.NewLine
                End If

                If AntObserva = Observa Then
                    AntObserva = ""
                Else
                    AntObserva = " Observaciones Ant: " & AntObserva & " Nuevo: " & Observa & ControlChars.NewLine
                End If

                If AntActivo = Activo Then
                    AntActivo = ""
                Else
                    AntActivo = " Activo Ant: " & AntActivo & " Nuevo: " & Activo & ControlChars.NewLine
                End If

                ' Joins only the changed lines. If no field differs, this is empty, and the check
                ' at the end skips the insert.
                Detalle = AntCodClie & AntDescrip & AntId3 & AntTipoCli & AntTipoPVP & AntClase & AntEsCredito & AntLimiteCred & AntDiasCred & AntEsToleran & AntDiasTole & AntDescto & AntDirec1 & AntTelef & AntEmail & AntZipCode & AntDesZona & AntDesConv & AntDesVend & AntDesCxC & AntObserva & AntActivo
                Caso = "Se modifico un cliente con estas caracteristicas: " & ControlChars.NewLine & Detalle
            End If
        ElseIf TipoReg = "Delete" Then
            Caso = "Se elimino un cliente con estas caracteristicas: " & ControlChars.NewLine & Detalle
        End If

        ' The audit entry uses the code in TextBox2, which after a code change is the new code.
        If Detalle <> "" Then InsertarRegAudi(Caso, CodClie, "", "", Modulo)
    End Sub

    ''' <summary>
    ''' Looks up a type code in the TipoCli table and returns its description, or "" when no row
    ''' matches. With several matches, the last one wins. For example, "4" gives "Gobierno" outside
    ''' Venezuela.
    ''' </summary>
    Private Function VerTipoClie(ByRef TipoCli_F As String) As String
        VerTipoClie = ""

        Dim Filas() As DataRow = TipoCli.Select("TipoCli='" & TipoCli_F & "'")

        For i As Integer = 0 To Filas.Length - 1
            VerTipoClie = Filas(i)("Descrip").ToString()
        Next

    End Function

End Class
