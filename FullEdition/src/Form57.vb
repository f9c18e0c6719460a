''' <summary>
''' Lists the payments made with one payment instrument over a date range, for either sales with
''' receivables or purchases with payables, and posts the listed rows to a bank. Load binds both
''' combos, runs the filter and only then formats the grid, because the filter reads both combos and
''' the column setup needs the columns that binding creates. Users trim the result with the Delete
''' key, a button or a right-click menu, and every removal re-totals the labels. Posting copies the
''' chosen instrument's bank data into shared module objects and asks for authorization and a
''' confirmation dialog. It then runs a grouped or detailed routine chosen by instrument type and
''' writes an audit entry built from that same shared state.
''' </summary>
Public Class Form57
    Private Sub Form57_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Application.CurrentCulture = New System.Globalization.CultureInfo("es-ES")
        Configuracion_Regional_Personalizado()

        CheckForIllegalCrossThreadCalls = False
        ' These shared permission values are set before any prompt; both action buttons put
        ' Autorizado back to "2" after their check.
        Permisologia.CodMod = "37"
        Permisologia.Autorizado = "2"
        Panel1.Visible = False

        ' Formatting today with a literal 01 as the day gives the first day of the current month,
        ' so the range starts at the month's beginning and DateTimePicker2 keeps its own value.
        DateTimePicker1.Value = Format(Now(), "01/MM/yyyy")

        ' Both combos must be bound before filtering, because FiltroDataFact calls ToString on
        ' their SelectedValue, which would fail if nothing were bound.
        VerComboTiposDocumentos()
        VerComboInstrumentos()
        '
        FiltroDataFact()
        ' Column captions, formats and widths can only be set after the first filter has given the
        ' grid its columns.
        VerDataFac()
    End Sub
    Sub FiltroDataFact()
        Dim Data As DataTable
        ' User asterisks become percent signs, so typing 12* passes 12% to the query; with no
        ' asterisk the text goes through unchanged.
        Dim NumFact As String = Replace(TextBox1.Text, "*", "%")
        ' Both dates are passed as yyyyMMdd strings, and the times of day are dropped.
        Dim fechaD As String = Format(DateTimePicker1.Value, "yyyyMMdd")
        Dim fechaH As String = Format(DateTimePicker2.Value, "yyyyMMdd")
        Dim Tabla As String = ComboBox1.SelectedValue.ToString
        Dim CodInstrumento As String = ComboBox2.SelectedValue.ToString
        Data = MostrarTransDetalladasInstPag(NumFact, "", CodInstrumento, fechaD, fechaH, Tabla)
        MultiData.DataSource = Data
        TextBox1.SelectAll()
        ' The totals are rebuilt on every refilter so the labels match the new rows.
        TotalizarDGV()
    End Sub
    Sub VerComboTiposDocumentos()
        Dim Fp As New DataTable
        Fp.Columns.Add("Tabla")
        Fp.Columns.Add("Descrip")
        ' The Tabla value, not the caption, is what FiltroDataFact sends and what
        ' EjecutarRegistros later compares with "VENTAS".
        Fp.Rows.Add("VENTAS", "VENTAS Y CxC")
        Fp.Rows.Add("COMPRAS", "COMPRAS Y CxP")
        ComboBox1.DataSource = Fp
        ComboBox1.DisplayMember = "Descrip"
        ComboBox1.ValueMember = "Tabla"
        ComboBox1.SelectedValue = "VENTAS"
        '
    End Sub
    Sub VerComboInstrumentos()
        Dim Data As DataTable
        Dim NumTarj As String = ""
        Data = MostrarSATARJ(NumTarj, "", "")
        ' The bound rows must also carry the bank and account columns that EjecutarRegistros reads
        ' from the selected item.
        ComboBox2.DataSource = Data
        ComboBox2.DisplayMember = "Descrip"
        ComboBox2.ValueMember = "CodTarj"
        ComboBox2.SelectedValue = "-EFE-"
    End Sub
    Sub VerDataFac()
        MultiData.Columns("TipoDoc").HeaderText = "Tipo"
        MultiData.Columns("Codigo").HeaderText = "Codigo"
        MultiData.Columns("Nombre").HeaderText = "Descripción"
        MultiData.Columns("NumeroD").HeaderText = "Documento"
        MultiData.Columns("Monto").HeaderText = "Pago"
        MultiData.Columns("MtoFac").HeaderText = "Mto Factura"
        MultiData.Columns("FechaE").HeaderText = "Fecha Pago"

        MultiData.Columns("FechaE").DefaultCellStyle.Format = "dd/MM/yyyy"
        MultiData.Columns("Monto").DefaultCellStyle.Format = "##,##0.00##"
        MultiData.Columns("MtoFac").DefaultCellStyle.Format = "##,##0.00##"
        ' Only the seven named columns stay visible, and any other column the query returns is
        ' hidden, though its data stays in the grid.
        For Each Column As DataGridViewColumn In MultiData.Columns
            Select Case Column.Name.ToString
                Case "TipoDoc", "Codigo", "Nombre", "NumeroD", "Monto", "MtoFac", "FechaE"
                    Column.Visible = True
                Case Else
                    Column.Visible = False
            End Select
        Next
        MultiData.Columns("TipoDoc").Width = 40
        MultiData.Columns("Codigo").Width = 100
        MultiData.Columns("Nombre").Width = 300
        MultiData.Columns("NumeroD").Width = 100
        MultiData.Columns("Monto").Width = 100
        MultiData.Columns("MtoFac").Width = 100
        MultiData.Columns("FechaE").Width = 80

    End Sub
    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox1.SelectionChangeCommitted
        FiltroDataFact()
    End Sub
    Private Sub ComboBox2_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox2.SelectionChangeCommitted
        FiltroDataFact()
    End Sub
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Character 13 is Enter; marking it handled stops the text box from acting on the key, and
        ' the filter runs only on Enter.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            FiltroDataFact()
        End If
    End Sub
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        FiltroDataFact()
    End Sub
    Private Sub DateTimePicker1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        ' The filter runs after every key pressed in the picker, not only Enter.
        KeyPres(DateTimePicker1, e, DateTimePicker2, 0)
        FiltroDataFact()
    End Sub
    Private Sub DateTimePicker2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        KeyPres(DateTimePicker2, e, TextBox1, 0)
        FiltroDataFact()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Result As String
        Dim Tppreg As Integer = 1
        ' "Si" proceeds. "No" while Autorizado is "0" gets the user-level message, and every other
        ' answer gets the generic refusal.
        Result = RespPreguntaOtros(Tppreg)
        If Result = "Si" Then
            Permisologia.Autorizado = "2"
            EjecutarRegistros()
        ElseIf Result = "No" And Permisologia.Autorizado = "0" Then
            Permisologia.Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para totalizar operación", MsgBoxStyle.Critical)
        End If
    End Sub
    Sub EjecutarRegistros()
        Dim Resp As String = ""
        If MultiData.Rows.Count > 0 Then
            ' Because ComboBox2 is bound to a DataTable, its selected item is a DataRowView, and
            ' the instrument's bank codes and account pairs are read by column name from it.
            Dim Var As DataRowView = ComboBox2.SelectedItem
            Bancos.CodBanc = Var("CodBanc").ToString
            Bancos.DesBanc = Var("DesBanc").ToString
            Bancos.CodCtaCr = Var("CtaCr").ToString
            Bancos.DesCtaCr = Var("DesCtaCr").ToString
            Bancos.CodCtaDb = Var("CtaDb").ToString
            Bancos.DesCtaDb = Var("DesCtaDb").ToString
            Maestro_SATARJ.TipoIns = Var("TipoIns").ToString
            Maestro_SATARJ.CodTarj = Var("CodTarj").ToString

            ' The document type is stored before the dialog opens, and later branching reads this
            ' stored value rather than the combo.
            FormasPagos.TipoTabla = ComboBox1.SelectedValue.ToString
            Form58.ShowDialog()
            Form58.Close()
            ' Nothing is posted unless BotonPres holds "SI" when the dialog returns.
            If BotonPres = "SI" Then
                ' The progress panel is shown and input controls are disabled for the whole run;
                ' Prender below must follow every branch so the form becomes usable again.
                Apagar()
                If FormasPagos.TipoTabla = "VENTAS" Then
                    ' TipoIns is text compared with numeric cases. Types 0 to 2 go to the grouped
                    ' routine and types 3 to 6 and 8 to 10 to the detailed one; sales post against
                    ' the credit account and purchases against the debit account.
                    Select Case Maestro_SATARJ.TipoIns
                        Case 0, 1, 2
                            Resp = Ejecutar_SP_Bancos_Ventas_Agrupados(MultiData, Ventas.FechaE, Maestro_SATARJ.CodTarj, Maestro_SAOPER.CodOper, Bancos.CodBanc, Bancos.CodCtaCr,
                                                                       Panel1, ProgressBar1, Texto1, Texto2, Texto3, BtnAcep1, BtnAcep2)
                        Case 3, 4, 5, 6, 8, 9, 10
                            Resp = Ejecutar_SP_Bancos_Ventas_Detallado(MultiData, Ventas.FechaE, Maestro_SATARJ.CodTarj, Maestro_SAOPER.CodOper, Bancos.CodBanc, Bancos.CodCtaCr,
                                                                       Panel1, ProgressBar1, Texto1, Texto2, Texto3, BtnAcep1, BtnAcep2)
                    End Select
                Else
                    Select Case Maestro_SATARJ.TipoIns
                        Case 0, 1, 2
                            Resp = Ejecutar_SP_Bancos_Compras_Agrupados(MultiData, Ventas.FechaE, Maestro_SATARJ.CodTarj, Maestro_SAOPER.CodOper, Bancos.CodBanc, Bancos.CodCtaDb,
                                                                       Panel1, ProgressBar1, Texto1, Texto2, Texto3, BtnAcep1, BtnAcep2)
                        Case 3, 4, 5, 6, 8, 9, 10
                            Resp = Ejecutar_SP_Bancos_Compras_Detallado(MultiData, Ventas.FechaE, Maestro_SATARJ.CodTarj, Maestro_SAOPER.CodOper, Bancos.CodBanc, Bancos.CodCtaDb,
                                                                       Panel1, ProgressBar1, Texto1, Texto2, Texto3, BtnAcep1, BtnAcep2)
                    End Select
                End If
                Prender()
                ' An empty result means success, which shows Compras.NumeroD and then writes the
                ' audit entry; any other text is shown as the warning.
                If Resp = "" Then
                    MsgBox("Ultima transacción exitosa en el Banco:. " + vbCrLf +
                           Bancos.DesBanc + vbCrLf + "Con el numero:. " + Compras.NumeroD + " . . .", MsgBoxStyle.Information)
                    RegistroAudi()
                Else
                    MsgBox(Resp, MsgBoxStyle.Exclamation)
                End If
            End If
        End If
    End Sub

    Sub Apagar()
        Panel1.Visible = True
        ApagPrendButton(Me, False)
        ApagPrendComboBox(Me, False)
        ApagPrendTextBox(Me, False)
        PictureBox2.Enabled = False
        DateTimePicker1.Enabled = False
        DateTimePicker2.Enabled = False
    End Sub
    Sub Prender()
        Panel1.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendComboBox(Me, True)
        ApagPrendTextBox(Me, True)
        PictureBox2.Enabled = True
        DateTimePicker1.Enabled = True
        DateTimePicker2.Enabled = True

    End Sub

    Sub TotalizarDGV()
        If MultiData.Rows.Count > 0 Then
            Dim mtoTotal As Decimal = 0
            ' Each row's Monto cell is added; rows of 10.5, 20 and 4.25 give 34.75 before
            ' formatting.
            For Each row As DataGridViewRow In MultiData.Rows
                mtoTotal = mtoTotal + row.Cells("Monto").Value
            Next
            ' The labels change only when rows exist, and RegistroAudi later copies their text
            ' into the audit summary.
            Label3.Text = "Registros: " & MultiData.Rows.Count
            Label4.Text = "Monto Total: " & Format(mtoTotal, "#,##0.00")
        End If
    End Sub

    Private Sub Form57_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing this form brings Form5 back into view.
        Form5.Show()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BorrarFilaSeleccionadas(MultiData)
        TotalizarDGV()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Result As String
        Dim Tppreg As Integer = 2
        Result = RespPreguntaOtros(Tppreg)
        If Result = "Si" Then
            Permisologia.Autorizado = "2"
            Dim NumBan As String = ""
            ' Form59 opens, and this form is hidden, only when at least one bank is returned.
            Dim banco As DataTable = MostrarBancos(NumBan, False)
            If banco.Rows.Count > 0 Then
                Form59.Show()
                Me.Hide()
            Else
                MsgBox("No tiene bancos configurados para utilizar esta opción ! ! !", MsgBoxStyle.Exclamation)
            End If
        ElseIf Result = "No" And Permisologia.Autorizado = "0" Then
            Permisologia.Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para ver estas operaciones!!!", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Right-click handling applies only to data rows, since header cells have a negative row
    ''' index.
    ''' </summary>
    Private Sub MultiData_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles MultiData.CellMouseDown
        Dim rowIndex As Integer = e.RowIndex ' Int32
        Dim cIndex As Integer = e.ColumnIndex
        If rowIndex >= 0 Then
            If e.Button.ToString = "Right" Then
                ' Moving the current cell to the clicked row makes it the reference point for the
                ' two directional deletes.
                MultiData.CurrentCell = MultiData(cIndex, rowIndex)
                ' A new menu with fresh handlers is built on each right-click, and the three
                ' ImageList1 images at indexes 0 to 2 must exist.
                Dim Menu As New ContextMenuStrip
                Dim RTodos As New ToolStripMenuItem 'tools para el menu
                Dim RAbajo As New ToolStripMenuItem
                Dim RArrib As New ToolStripMenuItem
                RTodos.Text = "Borrar Selección"
                RAbajo.Text = "Borrar Hacia Abajo"
                RArrib.Text = "Borrar Hacia Arriba"
                Menu.Items.Add(RTodos)
                Menu.Items.Add(RAbajo)
                Menu.Items.Add(RArrib)
                RTodos.Image = ImageList1.Images(0)
                RAbajo.Image = ImageList1.Images(1)
                RArrib.Image = ImageList1.Images(2)
                MultiData.ContextMenuStrip = Menu
                AddHandler RTodos.Click, AddressOf RTodos_Click 'Asignandole Eventos a los tools
                AddHandler RAbajo.Click, AddressOf RAbajo_Click
                AddHandler RArrib.Click, AddressOf RArrib_Click
            End If
        End If
    End Sub

    Private Sub RTodos_Click(sender As Object, e As EventArgs)
        BorrarFilaSeleccionadas(MultiData)
        TotalizarDGV()
    End Sub
    Private Sub RAbajo_Click(sender As Object, e As EventArgs)
        If MultiData.Rows.Count > 0 Then
            ' Rows below the current one are added to the selection, and any rows already selected
            ' stay selected and are deleted too; with five rows and the current at index 1, rows
            ' 2, 3 and 4 go.
            Dim pos As Integer = MultiData.CurrentRow.Index
            For Each row As DataGridViewRow In MultiData.Rows
                Dim fila As Integer = row.Index
                If fila > pos Then
                    MultiData.Rows(fila).Selected = True
                End If
            Next
            BorrarFilaSeleccionadas(MultiData)
            TotalizarDGV()
        End If
    End Sub
    Private Sub RArrib_Click(sender As Object, e As EventArgs)
        If MultiData.Rows.Count > 0 Then
            ' This mirrors the downward delete. With the current row at index 3, rows 0, 1 and 2
            ' are selected, and the current row itself is kept.
            Dim pos As Integer = MultiData.CurrentRow.Index
            For Each row As DataGridViewRow In MultiData.Rows
                Dim fila As Integer = row.Index
                If fila < pos Then
                    MultiData.Rows(fila).Selected = True
                End If
            Next
            BorrarFilaSeleccionadas(MultiData)
            TotalizarDGV()
        End If
    End Sub
    Private Sub MultiData_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MultiData.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' SuppressKeyPress also marks the key handled, so the grid's own row deletion does not
            ' run as well as the shared helper.
            e.SuppressKeyPress = True
            BorrarFilaSeleccionadas(MultiData)
            TotalizarDGV()
        End If
    End Sub
    Sub RegistroAudi()
        Auditoria.Modulo = "Bancos"
        Dim Resumen As String = ""
        ' The summary mixes shared bank and instrument values, the combo's display text and both
        ' total labels, so the labels must still describe the rows just posted.
        Resumen = "Operaciones de bancos " & Compras.NumeroD & vbCrLf & " CodBanc: " & Bancos.CodBanc & vbCrLf &
            " Banco: " & Bancos.DesBanc & vbCrLf & " CtaCr: " & Bancos.CodCtaCr & vbCrLf & " DesCtaCr: " & Bancos.DesCtaCr & vbCrLf &
            " CtaDb: " & Bancos.CodCtaDb & vbCrLf & " DesCtaDb: " & Bancos.DesCtaDb & vbCrLf & " CodTarj: " & Maestro_SATARJ.CodTarj & vbCrLf &
            " DesTarj: " & ComboBox2.Text & vbCrLf & " CodOper: " & Maestro_SAOPER.CodOper & vbCrLf & " DesOper: " & Maestro_SAOPER.DesOper & vbCrLf &
            " " & Label3.Text & vbCrLf & " " & Label4.Text & vbCrLf & " Fecha " & Ventas.FechaE & vbCrLf
        If Not Resumen = "" Then
            Auditoria.Caso = "Carga de transacciones bancarias con las siguientes caracteristicas:" & vbCrLf & Resumen
            ' The same document number fills both number fields of the audit record, dated today
            ' as yyyyMMdd.
            InsertarRegAudi(Auditoria.Caso, Compras.NumeroD, Compras.NumeroD, Format(Now(), "yyyyMMdd"), Auditoria.Modulo)
        End If
    End Sub
End Class
