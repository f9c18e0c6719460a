' Loads one month of DGII tax records for the format held in the shared Formato variable (606, 607
' or 608) into the TransRet grid. It totals the amounts, checks each row's RNC and NCF on
' background workers, and exports the grid as a pipe-delimited TXT or an Excel workbook. It also
' prints, saves as PDF or emails a report for the selected row. Every load goes through
' FiltrarPeriodo, which binds the grid first and then runs the matching Gridg_* and MontoPagar_*
' pair, because those address columns that only exist after binding. Formato, the report
' parameters and the CodProv/CodClie/RNC_MOD values are shared with code outside this class.
Imports System.ComponentModel
Public Class Form30
    ''' <summary>
    ''' Company RNC read from the first SACONF row in CargarFormDGII. It is used in export file
    ''' names and as the issuer RNC for 607/608 NCF checks.
    ''' </summary>
    Dim RNC As String
    ''' <summary>
    ''' Month being worked, as "yyyyMM" (for example "202403"). FiltrarPeriodo rewrites it from
    ''' DateTimePicker1 on every load, so exports always carry the last filtered period.
    ''' </summary>
    Dim Periodo As String
    ''' <summary>
    ''' TipoReg and ResulAudi are assigned after a TXT export, next to the audit call.
    ''' </summary>
    Dim TipoReg As String
    Dim ResulAudi As String
    ''' <summary>
    ''' Path of the last Excel export chosen in Button3_Click; Button1_Click and Btn_Pdf_Click use
    ''' their own local Ruta instead.
    ''' </summary>
    Dim Ruta As String
    ''' <summary>
    ''' Current height of Texto3, kept by Texto3_SizeChanged and read by CentrarPanel to grow the
    ''' progress panel when an error message wraps.
    ''' </summary>
    Dim NH As Integer
    ''' <summary>
    ''' Cursor offset inside Label18 when a drag starts, subtracted during the move so the form does
    ''' not jump to the cursor.
    ''' </summary>
    Dim ex, ey As Integer
    ''' <summary>
    ''' True between MouseDown and MouseUp on Label18; only then does MouseMove reposition the form.
    ''' </summary>
    Dim Arrastre As Boolean
    ''' <summary>
    ''' Set by ReportCorreo on the worker thread and read in BackgroundWorker1_RunWorkerCompleted to
    ''' decide whether the email dialog opens.
    ''' </summary>
    Dim ErrorCorreo As Boolean

    ''' <summary>
    ''' Sets culture and the visible panels, loads the company and the starting period, then filters
    ''' once with the first-load flag so an empty month shows no message.
    ''' </summary>
    Private Sub Form30_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Under es-ES the decimal separator is a comma, which is why the TXT writers replace ","
        ' with "." in every amount.
        Application.CurrentCulture = New System.Globalization.CultureInfo("es-ES")
        Utilitarios.Configuracion_Regional_Personalizado()
        ' Lets Verificar_RNC_DGV and Verificar_NCF_DGV, which run inside BackgroundWorker DoWork
        ' handlers, set grid cells, labels and the progress bar directly without the cross-thread
        ' check raising an exception.
        CheckForIllegalCrossThreadCalls = False
        Panel1.Visible = False
        Panel3.Visible = False
        PanelMail.Visible = False
        PanelReportes.Visible = False
        ComboBox1.Visible = False
        Me.Text = "Formato " & Formato & " DGII"
        Permisologia.Autorizado = "2"
        Label4.Text = "Formato " & Formato & " DGII"
        Label18.Text = Me.Text
        ' Must run before FiltrarPeriodo: it sets DateTimePicker1 from the saved month, and
        ' FiltrarPeriodo derives Periodo from that picker.
        CargarFormDGII()
        FiltrarPeriodo(True)
        ' Centres the progress panel in the form; the division result is converted back to Integer
        ' pixels.
        Panel1.Left = (Me.Width - Panel1.Width) / 2
        Panel1.Top = (Me.Height - Panel1.Height) / 2
    End Sub

    ''' <summary>
    ''' Sets the period picker from the saved month and sets up the controls for the active format.
    ''' It also puts the company RNC and name into Label1 and Label2, and Label1 later feeds the TXT
    ''' header.
    ''' </summary>
    Public Sub CargarFormDGII()
        Periodo = My.Settings.MesCurso
        ' Builds a day/month/year string for the es-ES culture. For MesCurso "202403", Mid(…,5,6)
        ' gives "03" (only two characters remain) and Mid(…,1,4) gives "2024", so the picker gets
        ' "01/03/2024".
        DateTimePicker1.Value = "01/" & Mid(Periodo, 5, 6) & "/" & Mid(Periodo, 1, 4)
        ' Each format sets its own module code. Only 606 and 607 show the report panel. Only 607
        ' shows the type combo, defaulting it and the shared Tipo607Adm to "Comprobantes
        ' Fiscales". 608 hides the RNC and NCF check buttons.
        If Formato = "606" Then
            Permisologia.CodMod = "22"
            PanelReportes.Visible = True
        ElseIf Formato = "607" Then
            Permisologia.CodMod = "23"
            ComboBox1.Visible = True
            ComboBox1.Text = "Comprobantes Fiscales"
            Tipo607Adm = "Comprobantes Fiscales"
            PanelReportes.Visible = True
        ElseIf Formato = "608" Then
            Permisologia.CodMod = "24"
            Button4.Visible = False
            Button5.Visible = False
        End If
        ' Only the first row is read. With no rows the labels are blanked and the RNC field keeps
        ' whatever value it already had.
        Dim DT As DataTable = MostrarSACONF()
        If DT.Rows.Count > 0 Then
            Dim Empresa As String = DT.Rows(0)("Descrip").ToString
            RNC = DT.Rows(0)("RIF").ToString
            Label1.Text = RNC
            Label2.Text = Empresa
        Else
            Label1.Text = ""
            Label2.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' The flag is True only on the first load. It then suppresses the empty-period message (and
    ''' asks 607 for an empty table). Later calls pass 0, which converts to False.
    ''' </summary>
    Public Sub FiltrarPeriodo(ByRef DGV_VACIO As Boolean)
        ' Apagar shows the busy panel and disables input before the query, and Prender at the end
        ' reverses it, so every filter path leaves the controls enabled again.
        Apagar()
        ' The period always comes from the picker, formatted "yyyyMM" (March 2024 gives "202403").
        Periodo = Format(DateTimePicker1.Value, "yyyyMM")
        Tipo607Adm = ComboBox1.Text
        ' The grid is bound before Gridg_* runs because the captions and hidden columns refer to
        ' columns supplied by the data source. MontoPagar_* runs last so it totals the freshly
        ' bound rows.
        If Formato = "606" Then
            TransRet.DataSource = MostrarVista_606(Periodo)
            Gridg_606()
            MontoPagar_606()
        ElseIf Formato = "607" Then
            TransRet.DataSource = MostrarVista_607(Periodo, Tipo607Adm, DGV_VACIO)
            Gridg_607()
            MontoPagar_607()
        ElseIf Formato = "608" Then
            ' For 608 this helper call on ImpuestosRD runs before every load of the annulment
            ' view.
            ImpuestosRD.InsertarTipoAnulCampoErrorIF()
            TransRet.DataSource = MostrarVista_608(Periodo)
            Gridg_608()
            MontoPagar_608()
        End If
        ' An empty result is reported only when the caller passed False (or 0); the first load
        ' passes True and stays silent.
        If TransRet.RowCount = 0 And DGV_VACIO = False Then
            MsgBox("No hay informacion para este periodo", vbInformation)
        End If
        ' Grid row count, later copied into the header line of every TXT export as the record
        ' count.
        Label11.Text = TransRet.Rows.Count
        Prender()
    End Sub
    ''' <summary>
    ''' Shows the busy overlay and disables buttons, combos, pickers and the report panel while a
    ''' load runs; also hides the progress panel.
    ''' </summary>
    Public Sub Apagar()
        Panel3.Visible = True
        ' Refresh paints the overlay immediately, since the load that follows blocks the UI thread
        ' until it returns.
        Panel3.Refresh()
        ApagPrendButton(Me, False)
        ApagPrendComboBox(Me, False)
        ApagPrendDateTimePicker(Me, False)
        PanelReportes.Enabled = False
        Panel1.Visible = False
    End Sub
    ''' <summary>
    ''' Undoes Apagar: hides the overlay and re-enables input and the report panel.
    ''' </summary>
    Public Sub Prender()
        Panel3.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendComboBox(Me, True)
        ApagPrendDateTimePicker(Me, True)
        PanelReportes.Enabled = True
        Panel1.Visible = False
    End Sub
    ''' <summary>
    ''' Choosing another 607 type reloads the same period; passing 0 converts to False, so an empty
    ''' result is announced.
    ''' </summary>
    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox1.SelectionChangeCommitted
        FiltrarPeriodo(0)
    End Sub
    ''' <summary>
    ''' Sets 606 captions by column name, gives amounts a display format, hides internal columns and
    ''' centres all headers. Columns missing from the bound table would throw here.
    ''' </summary>
    Public Sub Gridg_606()
        TransRet.Columns("RNC").HeaderText = "RNC o Cédula"
        TransRet.Columns("TipoProv").HeaderText = "Tipo Id"
        TransRet.Columns("TipoCompra").HeaderText = "Tipo Bienes y Servicios Comprados"
        TransRet.Columns("NCF").HeaderText = "NFC"
        TransRet.Columns("NFC_Modificado").HeaderText = "NCF ó Documento Modificado"
        TransRet.Columns("PeriodoFechaF").HeaderText = "Fecha Comprobante"
        TransRet.Columns("DiaFechaF").HeaderText = "Dia Comprobante"
        TransRet.Columns("PeriodoFechaP").HeaderText = "Fecha Pago"
        TransRet.Columns("DiaFechaP").HeaderText = "Dia Pago"
        TransRet.Columns("Total_Servicios").HeaderText = "Monto Facturado en Servicios"
        TransRet.Columns("Total_Productos").HeaderText = "Monto Facturado en Bienes"
        TransRet.Columns("Total_Compra").HeaderText = "Total Monto Facturado"
        TransRet.Columns("Total_ITBIS").HeaderText = "ITBIS Facturado"
        TransRet.Columns("Ret_ITBIS").HeaderText = "ITBIS Retenido"
        TransRet.Columns("RetItbis_349").HeaderText = "ITBIS sujeto a Proporcionalidad (Art. 349)"
        TransRet.Columns("Itbis_Costo").HeaderText = "ITBIS llevado al Costo"
        TransRet.Columns("Itbis_Adelantado").HeaderText = "ITBIS por Adelantar"
        TransRet.Columns("Itbis_Percibido").HeaderText = "ITBIS percibido en compras"
        TransRet.Columns("TipoISR").HeaderText = "Tipo de Retención en ISR"
        TransRet.Columns("Retencion_Renta").HeaderText = "Monto Retención Renta"
        TransRet.Columns("ISLRPercibido").HeaderText = "ISR Percibido en compras"
        TransRet.Columns("Monto_ISC").HeaderText = "Impuesto Selectivo al Consumo"
        TransRet.Columns("Monto_CDT").HeaderText = "Otros Impuesto/Tasas"
        TransRet.Columns("Propina").HeaderText = "Monto Propina Legal"
        TransRet.Columns("Forma_Pago").HeaderText = "Forma de Pago"
        ' "###0.00##" shows two to four decimals without grouping: 12.5 appears as 12,50 and
        ' 1.23456 as 1,2346 under a comma-decimal culture.
        TransRet.Columns("Total_Servicios").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("Total_Productos").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("Total_Compra").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("Total_ITBIS").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("Ret_ITBIS").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("RetItbis_349").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("Itbis_Costo").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("Itbis_Adelantado").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("Retencion_Renta").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("Monto_ISC").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("Monto_CDT").DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns("Propina").DefaultCellStyle.Format = "###0.00##"
        ' The hidden columns stay in the grid: Signo feeds the totals, FechaE the NCF check,
        ' CodProv and NumeroD the reports, and EsValido* the red marking.
        TransRet.Columns("FechaE").Visible = False
        TransRet.Columns("FechaISR").Visible = False
        TransRet.Columns("FechaITBIS").Visible = False
        TransRet.Columns("Periodo").Visible = False
        TransRet.Columns("Signo").Visible = False
        TransRet.Columns("NroUnico").Visible = False
        TransRet.Columns("FEC_Sync").Visible = False
        TransRet.Columns("NumeroD").Visible = False
        TransRet.Columns("TipoCom").Visible = False
        TransRet.Columns("CodProv").Visible = False

        TransRet.Columns("Email").Visible = False
        TransRet.Columns("EsValidoRNC").Visible = False
        TransRet.Columns("EsValidoNCF").Visible = False
        ' Applied to every column, visible or not, after the captions are set.
        For i = 0 To TransRet.ColumnCount - 1
            TransRet.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next

    End Sub
    ''' <summary>
    ''' Unlike 606, the 607 grid is addressed by position, so the 607 view must return its columns
    ''' in exactly this order; a reordered query would mislabel and misformat them.
    ''' </summary>
    Public Sub Gridg_607()
        TransRet.Columns(0).HeaderText = "RNC/Cédula o Pasaporte"
        TransRet.Columns(1).HeaderText = "Tipo Identificación"
        TransRet.Columns(2).HeaderText = "Número Comprobante Fiscal"
        TransRet.Columns(3).HeaderText = "Número Comprobante Fiscal Modificado"
        TransRet.Columns(4).HeaderText = "Tipo de Ingreso"
        TransRet.Columns(5).HeaderText = "Fecha Comprobante"
        TransRet.Columns(6).HeaderText = "Fecha de Retención"
        TransRet.Columns(7).HeaderText = "Monto Facturado"
        TransRet.Columns(8).HeaderText = "ITBIS Facturado"
        TransRet.Columns(9).HeaderText = "ITBIS Retenido por Terceros"
        TransRet.Columns(10).HeaderText = "ITBIS percibido"
        TransRet.Columns(11).HeaderText = "Retención Renta por Terceros"
        TransRet.Columns(12).HeaderText = "ISR Percibido"
        TransRet.Columns(13).HeaderText = "Impuesto Selectivo al Consumo"
        TransRet.Columns(14).HeaderText = "Otros Impuestos/Tasas"
        TransRet.Columns(15).HeaderText = "Monto Propina Legal"
        TransRet.Columns(16).HeaderText = "Efectivo"
        TransRet.Columns(17).HeaderText = "Cheque/ Transferencia/ Depósito"
        TransRet.Columns(18).HeaderText = "Tarjeta Débito/Crédito"
        TransRet.Columns(19).HeaderText = "Venta a Crédito"
        TransRet.Columns(20).HeaderText = "Bonos o Certificados de Regalo"
        TransRet.Columns(21).HeaderText = "Permuta"
        TransRet.Columns(22).HeaderText = "Otras Formas de Ventas"
        ' Columns 10, 12, 20 and 22 get no display format and show their raw value.
        TransRet.Columns(7).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(8).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(9).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(11).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(13).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(14).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(15).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(16).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(17).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(18).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(19).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(21).DefaultCellStyle.Format = "###0.00##"
        ' Columns 23–26 and 30–39 are hidden; 27–29 remain visible with the names the query gives
        ' them.
        TransRet.Columns(23).Visible = False
        TransRet.Columns(24).Visible = False
        TransRet.Columns(25).Visible = False
        TransRet.Columns(26).Visible = False
        TransRet.Columns(30).Visible = False
        TransRet.Columns(31).Visible = False
        TransRet.Columns(32).Visible = False
        TransRet.Columns(33).Visible = False
        TransRet.Columns(34).Visible = False
        TransRet.Columns(35).Visible = False
        TransRet.Columns(36).Visible = False
        TransRet.Columns(37).Visible = False
        TransRet.Columns(38).Visible = False
        TransRet.Columns(39).Visible = False
        For i = 0 To TransRet.ColumnCount - 1
            TransRet.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
    End Sub
    ''' <summary>
    ''' Shows the NCF, its date and the annulment type; columns 3–6 exist but are hidden.
    ''' </summary>
    Public Sub Gridg_608()
        TransRet.Columns(0).HeaderText = "Número Comprobante Fiscal"
        TransRet.Columns(1).HeaderText = "Fecha de Comprobante"
        TransRet.Columns(2).HeaderText = "Tipo de Anulación"

        TransRet.Columns(3).Visible = False
        TransRet.Columns(4).Visible = False
        TransRet.Columns(5).Visible = False
        TransRet.Columns(6).Visible = False
        For i = 0 To TransRet.ColumnCount - 1
            TransRet.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next
    End Sub
    ''' <summary>
    ''' Sums four 606 amounts over all grid rows, each multiplied by the row's Signo. The results go
    ''' to Label5–Label8, which RegistroAudi later reads for the audit text.
    ''' </summary>
    Public Sub MontoPagar_606()
        Dim MontoFacturado As Decimal
        Dim MontoITBIS As Decimal
        Dim MontoRetItbis As Decimal
        Dim MontoRetISR As Decimal
        For i = 0 To Me.TransRet.Rows.Count - 1
            Dim fila As DataGridViewRow = Me.TransRet.Rows(i)

            ' Signo sets direction: rows of 1000 (Signo 1) and 200 (Signo -1) give a billed total
            ' of 800. An empty or non-numeric Signo makes CInt throw.
            Dim Signo = CInt(fila.Cells("Signo").Value)

            MontoITBIS += fila.Cells("Total_ITBIS").Value * Signo
            MontoRetItbis += fila.Cells("Ret_ITBIS").Value * Signo
            MontoFacturado += fila.Cells("Total_Compra").Value * Signo
            MontoRetISR += fila.Cells("Retencion_Renta").Value * Signo

        Next
        ' "##,##0.#0" groups thousands and always shows two decimals; 1234567.5 displays as
        ' 1.234.567,50 under es-ES separators.
        Label5.Text = Format(MontoFacturado, "##,##0.#0")
        Label6.Text = Format(MontoITBIS, "##,##0.#0")
        Label7.Text = Format(MontoRetItbis, "##,##0.#0")
        Label8.Text = Format(MontoRetISR, "##,##0.#0")
    End Sub
    ''' <summary>
    ''' 607 only totals billed amount and ITBIS, so the retention labels and their captions are
    ''' hidden.
    ''' </summary>
    Public Sub MontoPagar_607()
        Label7.Visible = False
        Label8.Visible = False
        Label14.Visible = False
        Label16.Visible = False
        Dim MontoFacturado As Decimal
        Dim MontoITBIS As Decimal
        For i = 0 To Me.TransRet.Rows.Count - 1
            Dim fila As DataGridViewRow = Me.TransRet.Rows(i)

            Dim Signo = CInt(fila.Cells("Signo").Value)

            ' Positions 7 and 8 are "Monto Facturado" and "ITBIS Facturado" as labelled in
            ' Gridg_607.
            MontoFacturado += fila.Cells(7).Value * Signo
            MontoITBIS += fila.Cells(8).Value * Signo

        Next
        Label5.Text = Format(MontoFacturado, "##,##0.#0")
        Label6.Text = Format(MontoITBIS, "##,##0.#0")
    End Sub
    ''' <summary>
    ''' 608 has no amounts: the totals group and retention labels are hidden and only the record
    ''' count (Label11/Label13) stays visible.
    ''' </summary>
    Public Sub MontoPagar_608()
        Label7.Visible = False
        Label8.Visible = False
        Label14.Visible = False
        Label16.Visible = False
        GroupBox1.Visible = False
        Label11.Visible = True
        Label13.Visible = True
    End Sub
    ''' <summary>
    ''' Writes the TXT file for the active format after a confirmation whose answer decides the
    ''' path, then records an audit entry.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If TransRet.RowCount = 0 Then
            MsgBox("No tiene registros para generar un archivo!", vbExclamation)
            Exit Sub
        End If

        ' A "Si" answer opens the save dialog. A "No" answer combined with Autorizado "0" gives
        ' the user-level message and resets Autorizado to "2". Any other outcome gives the
        ' no-permission message.
        Dim Res As String = RespPreguntaOtros(1)
        If Res = "Si" Then
            Permisologia.Autorizado = "2"
            With SaveFileDialog1
                ' The default name joins format, RNC without dashes and period, for example
                ' "DGII_F_606_123456789_202403.TXT".
                .FileName = "DGII_F_" & Formato & "_" & Replace(RNC, "-", "") & "_" & Periodo & ".TXT"
                .Filter = "All files (*.TXT*)|*.TXT*"
            End With
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                ' Local variable, so the form's Ruta field (used by the Excel export) is left
                ' unchanged.
                Dim Ruta As String = SaveFileDialog1.FileName
                If Formato = "606" Then
                    FORMATO_606_TXT_DGV(TransRet, Ruta)
                ElseIf Formato = "607" Then
                    FORMATO_607_TXT_DGV(TransRet, Ruta)
                ElseIf Formato = "608" Then
                    FORMATO_608_TXT_DGV(TransRet, Ruta)
                End If
                ' Runs only when the dialog was accepted and the writer returned normally; an
                ' exception in a writer skips the audit.
                TipoReg = "Crear TXT"
                ResulAudi = "Formato " & Formato & " de Periodo  " & Periodo & "  Creado"
                RegistroAudi()
            End If
        ElseIf Res = "No" And Permisologia.Autorizado = "0" Then
            Permisologia.Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", vbCritical)
        Else
            MsgBox("No tiene permiso para generar Archivos", vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Reloads the chosen period; 0 converts to False so an empty month is announced.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        FiltrarPeriodo(0)
    End Sub

    ''' <summary>
    ''' Starts the RNC check on BackgroundWorker2. Nothing happens with an empty grid or a check
    ''' already running.
    ''' </summary>
    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)

        If TransRet.RowCount > 0 Then
            If Not BackgroundWorker2.IsBusy Then
                ' The grid stays disabled until BackgroundWorker2_RunWorkerCompleted re-enables
                ' it, so rows cannot be edited while the loop writes into them.
                TransRet.Enabled = False
                BackgroundWorker2.WorkerSupportsCancellation = True
                BackgroundWorker2.RunWorkerAsync()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same as the RNC button but starts the NCF check on BackgroundWorker3.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)

        If TransRet.RowCount > 0 Then
            If Not BackgroundWorker3.IsBusy Then
                TransRet.Enabled = False
                BackgroundWorker3.WorkerSupportsCancellation = True
                BackgroundWorker3.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on BackgroundWorker2. It checks each row's RNC with ConsultaMasiva_RNC, writes the
    ''' answer to Observaciones and a 1/0 flag to EsValidoRNC, advances the progress panel, and
    ''' finally repaints invalid cells red through ActStyleDataG.
    ''' </summary>
    Public Sub Verificar_RNC_DGV()
        Dim ResulRNC As String = ""
        If TransRet.Rows.Count > 0 Then
            Dim rows As Integer = TransRet.RowCount
            Dim x As Integer = 0
            ApagPrendButton(Me, False)
            ApagPrendComboBox(Me, False)
            ApagPrendDateTimePicker(Me, False)

            rows = TransRet.RowCount
            x = 0

            ' The progress bar range equals the row count, so ProgressBar1.Value = i + 1 reaches
            ' Maximum exactly on the last row.
            Panel1.Size = New Size(385, 100)
            Panel1.Visible = True
            ProgressBar1.Refresh()
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = rows
            ProgressBar1.Value = 0
            Texto1.Text = ""
            Texto2.Text = "0%"
            Texto3.Text = "Cargando Información espere por favor . . ."
            Panel1.Left = (Me.Width - Panel1.Width) / 2
            Panel1.Top = (Me.Height - Panel1.Height) / 2
            Panel1.Refresh()

            ' Without the local RNC file nothing is checked; the controls are enabled again and
            ' RunWorkerCompleted hides the panel.
            If IO.File.Exists(RutaArchRNC) Then
                For i = 0 To TransRet.Rows.Count - 1
                    Dim fila As DataGridViewRow = Me.TransRet.Rows(i)
                    ' Cancellation is requested by BtnAcep1_Click and is seen only between rows.
                    ' Leaving here skips ActStyleDataG, so rows already checked keep their flags
                    ' but are not recoloured.
                    If BackgroundWorker2.CancellationPending Then
                        BackgroundWorker2.Dispose()
                        Exit Sub
                    End If
                    Panel1.Refresh()
                    ProgressBar1.Refresh()
                    ProgressBar1.Value = i + 1
                    ' Only the exact text "RNC Valido..." counts as valid; any other answer,
                    ' including an error text, flags the row 0 and later turns its RNC cell red.
                    ResulRNC = ConsultaMasiva_RNC(fila.Cells("RNC").FormattedValue)

                    fila.Cells("Observaciones").Value = ResulRNC
                    If ResulRNC = "RNC Valido..." Then
                        fila.Cells("EsValidoRNC").Value = 1
                    Else
                        fila.Cells("EsValidoRNC").Value = 0
                    End If

                    Texto1.Refresh()
                    Texto2.Refresh()
                    ' x is an Integer, so the percentage is rounded: with 3 rows the steps are
                    ' 33.33→33, 66.67→67 and 100.
                    x = (100 / rows) * (i + 1)


                    Texto1.Text = fila.Cells("Descrip").Value & " ***CARGADO***"
                    Texto2.Text = x & "%  Completado"
                Next
                ' Recolours only after the whole loop, from the EsValido flags just written.
                ActStyleDataG()
                Texto3.Refresh()
                Texto3.Text = rows & " registros cargados "
                Texto3.Refresh()
                Panel1.Visible = False
                BtnAcep1.Visible = True
                ApagPrendButton(Me, True)
                ApagPrendComboBox(Me, True)
                ApagPrendDateTimePicker(Me, True)
            Else
                ApagPrendButton(Me, True)
                ApagPrendComboBox(Me, True)
                ApagPrendDateTimePicker(Me, True)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs on BackgroundWorker3. It uses the same flow as Verificar_RNC_DGV but calls
    ''' ConsultaMasiva_NCF with an RNC, the NCF and its date, and stores the result in EsValidoNCF.
    ''' </summary>
    Public Sub Verificar_NCF_DGV()
        Dim ResulNCF As String = ""
        If TransRet.Rows.Count > 0 Then
            Dim rows As Integer = TransRet.RowCount
            Dim x As Integer = 0
            ApagPrendButton(Me, False)
            ApagPrendComboBox(Me, False)
            ApagPrendDateTimePicker(Me, False)

            rows = TransRet.RowCount
            x = 0

            Panel1.Size = New Size(385, 100)
            Panel1.Visible = True
            ProgressBar1.Refresh()
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = rows
            ProgressBar1.Value = 0
            Texto1.Text = ""
            Texto2.Text = "0%"
            Texto3.Text = "Cargando Información espere por favor . . ."
            Panel1.Left = (Me.Width - Panel1.Width) / 2
            Panel1.Top = (Me.Height - Panel1.Height) / 2
            Panel1.Refresh()

            If IO.File.Exists(RutaArchNCF) Then
                For i = 0 To TransRet.Rows.Count - 1
                    Dim fila As DataGridViewRow = Me.TransRet.Rows(i)
                    If BackgroundWorker3.CancellationPending Then
                        BackgroundWorker3.Dispose()
                        Exit Sub
                    End If
                    Panel1.Refresh()
                    ProgressBar1.Refresh()
                    ProgressBar1.Value = i + 1
                    Dim RNC_NCF As String
                    ' In 606 the NCF belongs to the supplier, so the row's RNC is sent; in every
                    ' other format the company RNC loaded by CargarFormDGII is sent.
                    If Formato = "606" Then
                        RNC_NCF = fila.Cells("RNC").FormattedValue
                    Else
                        RNC_NCF = RNC
                    End If

                    Dim NCF As String = fila.Cells("NCF").FormattedValue
                    ' FechaE is hidden in the grid but supplies the comprobante date, for example
                    ' 15 March 2024 becomes "20240315".
                    Dim FechaNCF As String = Format(fila.Cells("FechaE").Value, "yyyyMMdd")
                    ResulNCF = ConsultaMasiva_NCF(RNC_NCF, NCF, FechaNCF)
                    fila.Cells("Observaciones").Value = ResulNCF
                    If ResulNCF = "NCF Valido..." Then
                        fila.Cells("EsValidoNCF").Value = 1
                    Else
                        fila.Cells("EsValidoNCF").Value = 0
                    End If

                    Texto1.Refresh()
                    Texto2.Refresh()
                    x = (100 / rows) * (i + 1)

                    Texto1.Text = fila.Cells("Descrip").Value & " ***CARGADO***"
                    Texto2.Text = x & "%  Completado"
                Next
                ActStyleDataG()
                Texto3.Refresh()
                Texto3.Text = rows & " registros cargados "
                Texto3.Refresh()
                Panel1.Visible = False
                BtnAcep1.Visible = True
                ApagPrendButton(Me, True)
                ApagPrendComboBox(Me, True)
                ApagPrendDateTimePicker(Me, True)
            Else
                ApagPrendButton(Me, True)
                ApagPrendComboBox(Me, True)
                ApagPrendDateTimePicker(Me, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the 606 TXT: a header line, then one pipe-delimited line per grid row, each field cut
    ''' to a maximum length. Cells are read by column name, so a null cell value makes ToString
    ''' throw and ends the export.
    ''' </summary>
    Private Sub FORMATO_606_TXT_DGV(DGV As DataGridView, Ruta As String)
        ' Creating the writer overwrites any existing file at Ruta; the Finally block closes it
        ' even when a row fails.
        Dim escribir As New System.IO.StreamWriter(Ruta)
        Try
        Dim LineaCab As String
        Dim LineaDet As String
        Dim Delimit As String = "|"
        Dim Campo1 As String = Formato
        ' Header fields: the format code, the company RNC from Label1 without dashes (11
        ' characters at most), the period (6) and the row count from Label11 (12 at most).
        Dim Campo2 As String = Mid(Replace(Me.Label1.Text, "-", ""), 1, 11)
        Dim Campo3 As String = Mid(Periodo, 1, 6)
        Dim Campo4 As String = Mid(Me.Label11.Text, 1, 12)

        ' Example header: "606|123456789|202403|25".
        LineaCab = Campo1 & Delimit &
                    Campo2 & Delimit &
                    Campo3 & Delimit &
                    Campo4
        escribir.WriteLine(LineaCab)

        For i = 0 To DGV.Rows.Count - 1
            Dim fila As DataGridViewRow = DGV.Rows(i)

            ' Mid keeps at most the stated number of characters (RNC 11, ID type 1, purchase type
            ' 2, NCF 13, modified NCF 19); longer values are cut, not rejected.
            Dim CampD1 As String = Mid(fila.Cells("RNC").Value.ToString, 1, 11) & Delimit
            Dim CampD2 As String = Mid(fila.Cells("TipoProv").Value.ToString, 1, 1) & Delimit
            Dim CampD3 As String = Mid(fila.Cells("TipoCompra").Value.ToString, 1, 2) & Delimit
            Dim CampD4 As String = Mid(fila.Cells("NCF").Value.ToString, 1, 13) & Delimit
            Dim CampD5 As String = Mid(fila.Cells("NFC_Modificado").Value.ToString, 1, 19) & Delimit
            ' Period and day are joined without a delimiter so the two fields form one yyyyMMdd
            ' date: "202403" and "15" give "20240315". The payment date is built the same way.
            Dim CampD6 As String = Mid(fila.Cells("PeriodoFechaF").Value.ToString, 1, 6)
            Dim CampD7 As String = Mid(fila.Cells("DiaFechaF").Value.ToString, 1, 2) & Delimit
            Dim CampD8 As String = Mid(fila.Cells("PeriodoFechaP").Value.ToString, 1, 6)
            Dim CampD9 As String = Mid(fila.Cells("DiaFechaP").Value.ToString, 1, 2) & Delimit
            ' Amounts are formatted with up to four decimals, cut to 12 characters, and any
            ' decimal comma becomes a point: 1234.5 becomes "1234,5" and is written as "1234.5";
            ' zero is written as "0".
            Dim CampD10 As String = Replace(Mid(Format(CDec(fila.Cells("Total_Servicios").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD11 As String = Replace(Mid(Format(CDec(fila.Cells("Total_Productos").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD12 As String = Replace(Mid(Format(CDec(fila.Cells("Total_Compra").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD13 As String = Replace(Mid(Format(CDec(fila.Cells("Total_ITBIS").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD14 As String = Replace(Mid(Format(CDec(fila.Cells("Ret_ITBIS").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD15 As String = Replace(Mid(Format(CDec(fila.Cells("RetItbis_349").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD16 As String = Replace(Mid(Format(CDec(fila.Cells("Itbis_Costo").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD17 As String = Replace(Mid(Format(CDec(fila.Cells("Itbis_Adelantado").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            ' Itbis_Percibido (and ISLRPercibido below) are written from the cell's plain text
            ' with no CDec/Format step; only the 12-character cut and comma replacement apply.
            Dim CampD18 As String = Replace(Mid(fila.Cells("Itbis_Percibido").Value.ToString, 1, 12), ",", ".") & Delimit
            Dim CampD19 As String = Mid(fila.Cells("TipoISR").Value.ToString, 1, 2) & Delimit
            Dim CampD20 As String = Replace(Mid(Format(CDec(fila.Cells("Retencion_Renta").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD21 As String = Replace(Mid(fila.Cells("ISLRPercibido").Value.ToString, 1, 12), ",", ".") & Delimit
            Dim CampD22 As String = Replace(Mid(Format(CDec(fila.Cells("Monto_ISC").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD23 As String = Replace(Mid(Format(CDec(fila.Cells("Monto_CDT").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD24 As String = Replace(Mid(Format(CDec(fila.Cells("Propina").Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            ' The last field has no trailing delimiter. Since the two date pairs are joined, each
            ' line holds 23 pipe-separated fields.
            Dim CampD25 As String = Mid(fila.Cells("Forma_Pago").Value.ToString, 1, 2)

            LineaDet = CampD1 & CampD2 & CampD3 & CampD4 & CampD5 & CampD6 & CampD7 & CampD8 & CampD9 & CampD10 & CampD11 & CampD12 & CampD13 & CampD14 & CampD15 & CampD16 & CampD17 & CampD18 & CampD19 & CampD20 & CampD21 & CampD22 & CampD23 & CampD24 & CampD25

            escribir.WriteLine(LineaDet)
        Next
        Finally
            ' The file is closed before the success message, so it is complete on disk when the
            ' user sees it.
            escribir.Close()
        End Try
        ' Reached only if every row was written; an exception skips the message and passes to the
        ' caller.
        MsgBox("Formato  " & Formato & "  Creado con exito", vbInformation)
    End Sub
    ''' <summary>
    ''' Writes the 607 TXT with the same header as 606. Detail fields are read by position 0–22,
    ''' matching the order Gridg_607 labels.
    ''' </summary>
    Private Sub FORMATO_607_TXT_DGV(DGV As DataGridView, Ruta As String)
        Dim escribir As New System.IO.StreamWriter(Ruta)
        Try
        Dim LineaCab As String
        Dim LineaDet As String
        Dim Delimit As String = "|"
        Dim Campo1 As String = Formato
        Dim Campo2 As String = Mid(Replace(Me.Label1.Text, "-", ""), 1, 11)
        Dim Campo3 As String = Mid(Periodo, 1, 6)
        Dim Campo4 As String = Mid(Me.Label11.Text, 1, 12)

        LineaCab = Campo1 & Delimit &
                    Campo2 & Delimit &
                    Campo3 & Delimit &
                    Campo4
        escribir.WriteLine(LineaCab)

        For i = 0 To DGV.Rows.Count - 1
            Dim fila As DataGridViewRow = DGV.Rows(i)

            Dim CampD1 As String = Mid(fila.Cells(0).Value.ToString, 1, 11) & Delimit
            Dim CampD2 As String = Mid(fila.Cells(1).Value.ToString, 1, 1) & Delimit
            Dim CampD3 As String = Mid(fila.Cells(2).Value.ToString, 1, 13) & Delimit
            Dim CampD4 As String = Mid(fila.Cells(3).Value.ToString, 1, 19) & Delimit
            ' Takes only the second character of the income type, so "01" is written as "1".
            Dim CampD5 As String = Mid(fila.Cells(4).Value.ToString, 2, 1) & Delimit
            Dim CampD6 As String = Mid(fila.Cells(5).Value.ToString, 1, 8) & Delimit
            Dim CampD7 As String = Mid(fila.Cells(6).Value.ToString, 1, 8) & Delimit
            Dim CampD8 As String = Replace(Mid(Format(CDec(fila.Cells(7).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD9 As String = Replace(Mid(Format(CDec(fila.Cells(8).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD10 As String = Replace(Mid(Format(CDec(fila.Cells(9).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            ' Columns 10 and 12 are written from their raw text, like the percibido fields in 606.
            Dim CampD11 As String = Replace(Mid(fila.Cells(10).Value.ToString, 1, 12), ",", ".") & Delimit
            Dim CampD12 As String = Replace(Mid(Format(CDec(fila.Cells(11).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD13 As String = Replace(Mid(fila.Cells(12).Value.ToString, 1, 12), ",", ".") & Delimit
            Dim CampD14 As String = Replace(Mid(Format(CDec(fila.Cells(13).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD15 As String = Replace(Mid(Format(CDec(fila.Cells(14).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD16 As String = Replace(Mid(Format(CDec(fila.Cells(15).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD17 As String = Replace(Mid(Format(CDec(fila.Cells(16).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD18 As String = Replace(Mid(Format(CDec(fila.Cells(17).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD19 As String = Replace(Mid(Format(CDec(fila.Cells(18).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD20 As String = Replace(Mid(Format(CDec(fila.Cells(19).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD21 As String = Replace(Mid(Format(CDec(fila.Cells(20).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            Dim CampD22 As String = Replace(Mid(Format(CDec(fila.Cells(21).Value), "###0.####").ToString, 1, 12), ",", ".") & Delimit
            ' The final field (Otras Formas de Ventas) ends the line without a delimiter.
            Dim CampD23 As String = Replace(Mid(Format(CDec(fila.Cells(22).Value), "###0.####").ToString, 1, 12), ",", ".")

            LineaDet = CampD1 & CampD2 & CampD3 & CampD4 & CampD5 & CampD6 & CampD7 & CampD8 & CampD9 & CampD10 & CampD11 & CampD12 & CampD13 & CampD14 & CampD15 & CampD16 & CampD17 & CampD18 & CampD19 & CampD20 & CampD21 & CampD22 & CampD23
            escribir.WriteLine(LineaDet)
        Next
        Finally
            escribir.Close()
        End Try
        MsgBox("Formato  " & Formato & "  Creado con exito", vbInformation)
    End Sub

    ''' <summary>
    ''' Writes the 608 TXT: the shared header, then NCF (13 characters), date (8) and annulment type
    ''' for each row.
    ''' </summary>
    Private Sub FORMATO_608_TXT_DGV(DGV As DataGridView, Ruta As String)
        Dim escribir As New System.IO.StreamWriter(Ruta)
        Try
        Dim LineaCab As String
        Dim LineaDet As String
        Dim Delimit As String = "|"
        Dim Campo1 As String = Formato
        Dim Campo2 As String = Mid(Replace(Me.Label1.Text, "-", ""), 1, 11)
        Dim Campo3 As String = Mid(Periodo, 1, 6)
        Dim Campo4 As String = Mid(Me.Label11.Text, 1, 12)

        LineaCab = Campo1 & Delimit &
                    Campo2 & Delimit &
                    Campo3 & Delimit &
                    Campo4
        escribir.WriteLine(LineaCab)

        For i = 0 To DGV.Rows.Count - 1
            Dim fila As DataGridViewRow = DGV.Rows(i)

            Dim CampD1 As String = Mid(fila.Cells(0).Value.ToString, 1, 13) & Delimit
            Dim CampD2 As String = Mid(fila.Cells(1).Value.ToString, 1, 8) & Delimit
            ' Assigning the first two characters to an Integer drops leading zeros, so "04" is
            ' written as "4"; a non-numeric value throws and ends the export.
            Dim CampD3 As Integer = Mid(fila.Cells(2).Value.ToString, 1, 2)

            LineaDet = CampD1 & CampD2 & CampD3

            escribir.WriteLine(LineaDet)
        Next
        Finally
            escribir.Close()
        End Try
        MsgBox("Formato  " & Formato & "  Creado con exito", vbInformation)
    End Sub
    ''' <summary>
    ''' Copies the grid's visible columns into a new Excel workbook through Office Interop, with a
    ''' styled header row and one sheet row per grid row. It then saves to Rut, reopens the file
    ''' visibly in Excel, and reports progress or errors on the given panel and labels.
    ''' </summary>
    Sub LlenarExcel(ByVal DGV As DataGridView, ByVal Rut As String, ByVal Panel As Panel, ByVal Label1 As Label, ByVal Label2 As Label, ByVal Label3 As Label, ByVal ProgresBar As ProgressBar, ByVal Boton1 As Button)
        ApagPrendButton(Me, False)
        ApagPrendComboBox(Me, False)
        ApagPrendDateTimePicker(Me, False)

        Dim Filas As Integer = DGV.RowCount
        Dim x As Integer = 0

        Panel1.Size = New Size(385, 100)
        Boton1.Visible = False
        Panel.Visible = True

        ProgresBar.Refresh()
        ProgresBar.Minimum = 0
        ProgresBar.Maximum = Filas
        ProgresBar.Value = 0
        Label1.Text = ""
        Label2.Text = "0%"
        Label3.Text = "Cargando Información espere por favor . . ."
        Panel1.Left = (Me.Width - Panel1.Width) / 2
        Panel1.Top = (Me.Height - Panel1.Height) / 2
        Panel.Refresh()
        ' Starting the Excel application requires Excel to be installed; that failure happens
        ' before the Try and is not caught here.
        Dim MiExcel As New Microsoft.Office.Interop.Excel.Application
        Dim libro As Microsoft.Office.Interop.Excel.Worksheet
        Dim i As Integer
        Try
            libro = MiExcel.Workbooks.Add.Worksheets("Hoja1")
            i = 1
            ' i counts only visible columns, so hidden grid columns leave no gaps: grid columns A
            ' (visible), B (hidden), C (visible) land in sheet columns 1 and 2.
            For Each fila As DataGridViewColumn In DGV.Columns
                If fila.Visible Then
                    libro.Cells(1, i) = fila.HeaderText.ToString
                    libro.Cells(1, i).Interior.Color = Color.DarkGreen
                    libro.Cells(1, i).Font.Color = Color.White
                    libro.Cells(1, i).Font.Bold = 1
                    libro.Cells(1, i).Font.Size = 9
                    libro.Cells(1, i).Font.Name = "Tahoma"
                    libro.Cells(1, i).HorizontalAlignment = 3
                    i += 1
                End If
            Next
            ' The loop bound comes from TransRet rather than DGV; the only caller passes TransRet,
            ' so both counts agree.
            For j = 0 To TransRet.Rows.Count - 1
                Dim fila As DataGridViewRow = DGV.Rows(j)

                Panel.Refresh()
                ProgresBar.Refresh()
                ProgresBar.Value = j + 1
                i = 1
                For Each Column As DataGridViewColumn In DGV.Columns
                    If Column.Visible Then
                        Dim Index As Integer = Column.Index
                        ' Cells(1) is A1 and (j + 2) steps down that column, so column A of each
                        ' data row becomes text-formatted before the values are written.
                        libro.Cells(1)(j + 2).NumberFormat = "@"
                        ' Sheet row j + 2 because row 1 holds the headers: grid row 0 goes to
                        ' sheet row 2.
                        libro.Cells(j + 2, i) = DGV.Item(Index, j).Value
                        i += 1
                    End If
                Next
                Label1.Refresh()
                Label2.Refresh()
                x = (100 / Filas) * (j + 1)

                Label1.Text = fila.Cells("Descrip").Value & " ***CARGADO***"
                Label2.Text = x & "%  Completado"
            Next
            libro.Columns.AutoFit()
            libro.Cells(1)(2).Activate()
            ' Deleting an existing file first means SaveAs never meets a file already at that
            ' path.
            If IO.File.Exists(Rut) Then
                IO.File.Delete(Rut)
            End If
            libro.SaveAs(Rut)
            ' The saved file is reopened in the same Excel instance and the instance is shown,
            ' leaving the user in Excel with the workbook open.
            MiExcel.Workbooks.Open(Rut)

            MiExcel.Visible = True
            libro = Nothing
            MiExcel = Nothing

            Label3.Refresh()
            Label3.Text = Filas & " registros cargados "
            Label3.Refresh()
            Panel.Visible = False
            Boton1.Visible = True
            ApagPrendButton(Me, True)
            ApagPrendComboBox(Me, True)
            ApagPrendDateTimePicker(Me, True)
        Catch ex As Exception
            Dim Mensage As String = ""
            Boton1.Visible = True
            If MiExcel IsNot Nothing Then
                MiExcel.DisplayAlerts = False
                MiExcel.Quit()
            End If
            Mensage = "Error" & vbCrLf & ex.Message
            Label3.Text = Mensage
            Label3.Refresh()
            CentrarPanel()
        End Try
    End Sub

    ''' <summary>
    ''' Exports to Excel only when the grid has rows. The default name follows the TXT pattern with
    ''' ".xlsx".
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If TransRet.Rows.Count > 0 Then
            With SaveFileDialog1
                .FileName = "DGII_F_" & Formato & "_" & Replace(RNC, "-", "") & "_" & Periodo & ".xlsx"
                .Filter = "Excel|*.xlsx;*.xlsx|xlsx|*.xlsx|xls|*.xls"
            End With
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                Ruta = SaveFileDialog1.FileName
                LlenarExcel(TransRet, Ruta, Panel1, Texto1, Texto2, Texto3, ProgressBar1, BtnAcep1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds an audit text from the totals shown in Label5–Label8 and records it with the period
    ''' and format through InsertarRegAudi.
    ''' </summary>
    Public Sub RegistroAudi()
        Dim MontoITBIS As String
        Dim MontoRetItbis As String
        Dim MontoFacturado As String
        Dim MontoRetISR As String
        Dim Mensage As String = ""

        MontoFacturado = Label5.Text
        MontoITBIS = Label6.Text
        MontoRetItbis = Label7.Text
        MontoRetISR = Label8.Text

        Mensage = " Monto facturado: " & MontoFacturado & vbCrLf &
                      " Monto ITBIS facturado: " & MontoITBIS & vbCrLf &
                      " Monto ITBIS retenido: " & MontoRetItbis & vbCrLf &
                      " Monto ISLR retenido: " & MontoRetISR & vbCrLf
        ' Caso is assigned here before being passed on, so it holds this text after the call as
        ' well.
        Caso = "Formato  " & Formato & " de periodo " & Periodo & " Creado" & vbCrLf & Mensage
        InsertarRegAudi(Caso, Periodo, "", "", Formato)

    End Sub
    ''' <summary>
    ''' Keeps NH equal to Texto3's height whenever it changes, for example when a long error message
    ''' wraps.
    ''' </summary>
    Private Sub Texto3_SizeChanged(sender As Object, e As EventArgs) Handles Texto3.SizeChanged
        NH = Texto3.Size.Height
    End Sub

    ''' <summary>
    ''' Grows the progress panel by however much Texto3 is taller than 18 pixels and re-centres it.
    ''' With a 100-pixel panel and Texto3 grown to 60, the panel becomes 142 high.
    ''' </summary>
    Public Sub CentrarPanel()
        Dim AnchoP, AltP, AltL As Integer
        AnchoP = Panel1.Size.Width
        AltP = Panel1.Size.Height
        AltL = NH - 18
        Panel1.Size = New Size(AnchoP, AltP + AltL)
        Panel1.Left = (Me.Width - Panel1.Width) / 2
        Panel1.Top = (Me.Height - Panel1.Height) / 2
    End Sub
    ''' <summary>
    ''' Asks every running worker to cancel, then hides both panels and re-enables input straight
    ''' away. The RNC/NCF loops stop at their next row check; ReportCorreo does not check for
    ''' cancellation.
    ''' </summary>
    Private Sub BtnAcep1_Click(sender As Object, e As EventArgs) Handles BtnAcep1.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)

        If BackgroundWorker1.IsBusy AndAlso BackgroundWorker1.WorkerSupportsCancellation Then
            BackgroundWorker1.CancelAsync()
        End If
        If BackgroundWorker2.IsBusy AndAlso BackgroundWorker2.WorkerSupportsCancellation Then
            BackgroundWorker2.CancelAsync()
        End If
        If BackgroundWorker3.IsBusy AndAlso BackgroundWorker3.WorkerSupportsCancellation Then
            BackgroundWorker3.CancelAsync()
        End If
        Panel1.Visible = False
        Panel3.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendComboBox(Me, True)
        ApagPrendDateTimePicker(Me, True)
    End Sub

    'BOTON CERRAR MAXIMIZAR MINIZAR ***********************************************************************************
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        ' Shows Form5, closes this form and then closes Form31.
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        Form5.Show()
        Close()
        Form31.Close()
    End Sub
    ''' <summary>
    ''' Toggles between maximized and normal.
    ''' </summary>
    Private Sub BtnMax_Click(sender As Object, e As EventArgs) Handles BtnMax.Click
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        Else
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub
    Private Sub BtnMin_Click(sender As Object, e As EventArgs) Handles BtnMin.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub


    ''' <summary>
    ''' Reapplies the red/white marking after a header click, the action that sorts the grid.
    ''' </summary>
    Private Sub TransRet_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles TransRet.ColumnHeaderMouseClick
        ActStyleDataG()
    End Sub

    ''' <summary>
    ''' Lets the user correct an RNC flagged invalid. Double-clicking a red RNC cell opens the
    ''' supplier (606) or customer (607) editor, reads the stored RNC back, re-checks it against the
    ''' local RNC file and writes it into the row.
    ''' </summary>
    Private Sub TransRet_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles TransRet.CellDoubleClick
        Dim RowInd As Integer = e.RowIndex
        Dim ColumInd As Integer = e.ColumnIndex
        Dim NombreColumn As String = TransRet.Columns(ColumInd).Name.ToString
        Dim fila As DataGridViewRow = Me.TransRet.CurrentRow
        Dim RNC As String ' The customer's/supplier's; the form's RNC stays the company's.

        ' Header double-clicks have RowIndex -1 and are ignored.
        If Not fila Is Nothing And RowInd >= 0 Then
            If NombreColumn = "RNC" Then
                ' Only cells painted red by ActStyleDataG, meaning EsValidoRNC is 0, respond.
                If fila.Cells("RNC").Style.BackColor = Color.Red Then
                    RNC = ""
                    If Formato = "606" Then
                        ' Module 27 permission is required for 606 and module 26 for 607; only the
                        ' value "1" allows the edit.
                        Dim PermisoModulo As String = Permisologia.MostraPermisosMod(My.Settings.CodUsua, 27)
                        If PermisoModulo = "1" Then
                            My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
                            CodProv = fila.Cells("CodProv").FormattedValue
                            RNC = fila.Cells("RNC").FormattedValue
                            ' The current RNC and supplier code are handed to the editor through
                            ' shared variables; RNC_MOD is cleared once the dialog returns.
                            RNC_MOD = RNC
                            Form42.ShowDialog()
                            Form42.Close()
                            RNC_MOD = ""
                            CodProv = fila.Cells("CodProv").FormattedValue
                            ' The RNC is read back from the supplier record (field "ID3") rather
                            ' than from the dialog, so it reflects what was saved.
                            RNC = VerCampoProveedor(CodProv, "ID3")
                        Else
                            MsgBox("Permiso no autorizado a este modulo consulte a su Supervisor", vbCritical)
                        End If
                    ElseIf Formato = "607" Then
                        Dim PermisoModulo As String = Permisologia.MostraPermisosMod(My.Settings.CodUsua, 26)
                        If PermisoModulo = "1" Then
                            My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
                            CodClie = fila.Cells("CodClie").FormattedValue
                            RNC = fila.Cells("RNC").FormattedValue
                            RNC_MOD = RNC
                            Form40.ShowDialog()
                            Form40.Close()
                            RNC_MOD = ""
                            CodClie = fila.Cells("CodClie").FormattedValue
                            RNC = VerCampoClientes(CodClie, "ID3")
                        Else
                            MsgBox("Permiso no autorizado a este modulo consulte a su Supervisor", vbCritical)
                        End If
                    End If

                    ' An empty RNC (608, no permission, or an empty stored value) leaves the row
                    ' unchanged.
                    If Not RNC = "" Then
                        ' ConsultarArchivo_RNC's answer is split on spaces; a first word of
                        ' "Error" flags the row invalid, any other answer flags it valid.
                        Dim Resul() As String = Split(ConsultarArchivo_RNC(RNC), " ")
                        If Resul(0) = "Error" Then
                            fila.Cells("EsValidoRNC").Value = 0
                        Else
                            fila.Cells("EsValidoRNC").Value = 1
                        End If
                        fila.Cells("RNC").Value = RNC
                        ActStyleDataG()
                    End If
                    ' Both shared codes are cleared whichever branch ran, so a later dialog does
                    ' not pick up this row's supplier or customer.
                    CodProv = ""
                    CodClie = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colours the RNC and NCF cells of every row from the hidden EsValidoRNC/EsValidoNCF flags.
    ''' Only 606 and 607 have those columns.
    ''' </summary>
    Public Sub ActStyleDataG()
        If TransRet.Rows.Count > 0 Then
            If Formato = "606" Or Formato = "607" Then
                For Each fila As DataGridViewRow In TransRet.Rows

                    Dim EsVRNC As String = fila.Cells("EsValidoRNC").FormattedValue
                    Dim EsVNCF As String = fila.Cells("EsValidoNCF").FormattedValue

                    ' Only a formatted value of exactly "0" turns the cell red; 1, empty or null
                    ' leave it white.
                    If EsVRNC = "0" Then
                        fila.Cells("RNC").Style.BackColor = Color.Red
                    Else
                        fila.Cells("RNC").Style.BackColor = Color.White
                    End If

                    If EsVNCF = "0" Then
                        fila.Cells("NCF").Style.BackColor = Color.Red
                    Else
                        fila.Cells("NCF").Style.BackColor = Color.White
                    End If

                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the current row's report keys into shared Rep* variables that the print, PDF and
    ''' email routines pass to ImprimirRPT. 606 fills the supplier keys and clears the customer
    ''' ones; 607 does the reverse. For 608, or with no current row, the values from any earlier
    ''' call stay in place.
    ''' </summary>
    Public Sub ActulizaParamReporte()
        If TransRet.RowCount > 0 Then
            Dim fila As DataGridViewRow = Me.TransRet.CurrentRow
            If Not fila Is Nothing Then
                If Formato = "606" Then
                    FiltroBusq2 = "Proveedores"
                    RepNombre = ReportName("Compra")
                    RepEmail = fila.Cells("Email").FormattedValue
                    RepNumeroD = fila.Cells("NumeroD").FormattedValue
                    RepTipoCom = fila.Cells("TipoCom").FormattedValue
                    RepCodProv = fila.Cells("CodProv").FormattedValue
                    CodProvClie = fila.Cells("CodProv").FormattedValue
                    RepTipoFac = ""
                    RepCodClie = ""
                ElseIf Formato = "607" Then
                    FiltroBusq2 = "Clientes"
                    RepNombre = ReportName("Factura")
                    RepEmail = fila.Cells("Email").FormattedValue
                    RepNumeroD = fila.Cells("NumeroD").FormattedValue
                    RepTipoFac = fila.Cells("TipoFac").FormattedValue
                    RepCodClie = fila.Cells("CodClie").FormattedValue
                    CodProvClie = fila.Cells("CodClie").FormattedValue
                    RepTipoCom = ""
                    RepCodProv = ""
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the current row's report on screen.
    ''' </summary>
    Private Sub Btn_Pantalla_Click(sender As Object, e As EventArgs) Handles Btn_Pantalla.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)

        If TransRet.RowCount > 0 Then
            ActulizaParamReporte()
            ' The three strings are matched by position: five field names, five quoted values and
            ' five "=" operators, so NumeroD is compared with the quoted RepNumeroD, and so on.
            ' Keys cleared for the other format are passed as ''.
            Call ImprimirRPT("0", RepNombre, "Pantalla", "1", "NumeroD,TipoCom,TipoFac,CodProv,CodClie", "'" & RepNumeroD & "','" & RepTipoCom & "','" & RepTipoFac & "','" & RepCodProv & "','" & RepCodClie & "'", "=,=,=,=,=", "Screen")
        End If
    End Sub

    ''' <summary>
    ''' Saves the current row's report as a PDF at a chosen path, named like "&lt;report&gt; Nro
    ''' &lt;number&gt;.pdf", and offers to open it.
    ''' </summary>
    Private Sub Btn_Pdf_Click(sender As Object, e As EventArgs) Handles Btn_Pdf.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)

        If TransRet.RowCount > 0 Then
            ActulizaParamReporte()
            With SaveFileDialog1
                .FileName = RepNombre & " Nro " & RepNumeroD & ".pdf"
                .Filter = "All files (*.PDF*)|*.PDF*"
            End With
            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                Dim Ruta As String = SaveFileDialog1.FileName
                ' ImprimirRPT's reply is split on spaces; only a first word other than "Error"
                ' counts as success and leads to the open prompt.
                Dim Respuesta() As String = Split(ImprimirRPT("0", RepNombre, Ruta, "1", "NumeroD,TipoCom,TipoFac,CodProv,CodClie", "'" & RepNumeroD & "','" & RepTipoCom & "','" & RepTipoFac & "','" & RepCodProv & "','" & RepCodClie & "'", "=,=,=,=,=", "PDF"), " ")
                If Not Respuesta(0) = "Error" Then
                    Beep()
                    If MsgBox("Documento Creado Satisfactoriamente ! ! !" & vbCrLf & "Desea abrir el archivo ?", vbQuestion + vbYesNo) = vbYes Then
                        Process.Start(Ruta)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints the current row's report to the printer and number of copies chosen in the print
    ''' dialog; Copies is converted to a string for ImprimirRPT.
    ''' </summary>
    Private Sub Btn_Imprimir_Click(sender As Object, e As EventArgs) Handles Btn_Imprimir.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        If TransRet.RowCount > 0 Then
            ActulizaParamReporte()
            Dim Printer As String = ""
            Dim Copy As String = ""
            With PrintDialog1
                .AllowSomePages = True
                .PrintToFile = True
            End With
            If PrintDialog1.ShowDialog() = DialogResult.OK Then
                Printer = (PrintDialog1.PrinterSettings.PrinterName)
                Copy = (PrintDialog1.PrinterSettings.Copies)
                Call ImprimirRPT("0", RepNombre, Printer, Copy, "NumeroD,TipoCom,TipoFac,CodProv,CodClie", "'" & RepNumeroD & "','" & RepTipoCom & "','" & RepTipoFac & "','" & RepCodProv & "','" & RepCodClie & "'", "=,=,=,=,=", "Printer")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts report generation for email on BackgroundWorker1 unless one is already running; the
    ''' dialog itself opens when the worker completes.
    ''' </summary>
    Private Sub Btn_Email_Click(sender As Object, e As EventArgs) Handles Btn_Email.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        If TransRet.RowCount > 0 Then
            If Not BackgroundWorker1.IsBusy Then
                BackgroundWorker1.WorkerSupportsCancellation = True
                BackgroundWorker1.RunWorkerAsync()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread; ReportCorreo marshals its own control access through Invoke.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ReportCorreo()
    End Sub
    ''' <summary>
    ''' RNC checks run for 606, and for 607 only while the type combo reads "Comprobantes Fiscales";
    ''' otherwise the worker ends at once and its completion handler re-enables the grid.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        If Formato = "607" And Me.ComboBox1.Text = "Comprobantes Fiscales" Then
            Verificar_RNC_DGV()
        ElseIf Formato = "606" Then
            Verificar_RNC_DGV()
        End If
    End Sub
    ''' <summary>
    ''' NCF checks run for 606 and 607; 608 hides the button that starts this worker.
    ''' </summary>
    Private Sub BackgroundWorker3_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker3.DoWork
        If Formato = "607" Then
            Verificar_NCF_DGV()
        ElseIf Formato = "606" Then
            Verificar_NCF_DGV()
        End If
    End Sub

    ''' <summary>
    ''' Runs after ReportCorreo. The email dialog opens only if ReportCorreo raised no exception.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        PanelMail.Visible = False
        If Not ErrorCorreo Then
            Report_Email.ShowDialog()
            Report_Email.Close()
        End If
        BotonPres = ""
    End Sub
    ''' <summary>
    ''' Hides the progress panel and re-enables the grid disabled by Button4_Click, whether the
    ''' check finished, was cancelled or did nothing.
    ''' </summary>
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Panel1.Visible = False
        TransRet.Enabled = True
        BotonPres = ""
    End Sub
    ''' <summary>
    ''' Same clean-up for the NCF check started by Button5_Click.
    ''' </summary>
    Private Sub BackgroundWorker3_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker3.RunWorkerCompleted
        Panel1.Visible = False
        TransRet.Enabled = True
        BotonPres = ""
    End Sub

    ''' <summary>
    ''' Runs on BackgroundWorker1. It prepares the email attachment: it reads the current row's
    ''' report keys, empties the report folder of PDFs, and renders the report as a PDF there. Any
    ''' exception sets ErrorCorreo so the email dialog is skipped.
    ''' </summary>
    Sub ReportCorreo()
        Try
            ErrorCorreo = False
            ' Control access goes through Invoke so it runs on the UI thread, unlike the RNC/NCF
            ' loops.
            Me.Invoke(New MethodInvoker(Sub() PanelMail.Visible = True))
            If CInt(Me.Invoke(New Func(Of Integer)(Function() TransRet.RowCount))) > 0 Then
                Me.Invoke(New MethodInvoker(Sub() ActulizaParamReporte()))
                ' CreateDirectory does nothing when the folder exists, so the delete loop below
                ' always has a folder to scan.
                My.Computer.FileSystem.CreateDirectory(RutReportEmail)
                Dim PDFile() As String
                ' Deleting every PDF first leaves the newly rendered report as the only PDF in the
                ' folder.
                PDFile = System.IO.Directory.GetFiles(RutReportEmail, "*.pdf")
                For Each ArchivoPDF As String In PDFile
                    System.IO.File.Delete(ArchivoPDF)
                Next
                ' RutaPrimerDoc is shared and holds the attachment path for the email dialog; the
                ' folder path is joined directly to "<report> Nro <number>.pdf".
                RutaPrimerDoc = RutReportEmail & RepNombre & " Nro " & RepNumeroD & ".pdf"

                Call ImprimirRPT("0", RepNombre, RutaPrimerDoc, "1", "NumeroD,TipoCom,TipoFac,CodProv,CodClie", "'" & RepNumeroD & "','" & RepTipoCom & "','" & RepTipoFac & "','" & RepCodProv & "','" & RepCodClie & "'", "=,=,=,=,=", "PDF")
            End If
        Catch ex As Exception
            ' The flag stops BackgroundWorker1_RunWorkerCompleted from opening the email dialog
            ' after a failure.
            ErrorCorreo = True
            MessageBox.Show(ex.Message, "Error report correo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    'Btn Para mover el form a traves del panel banner
    Private Sub Label18_MouseDown(sender As Object, e As MouseEventArgs) Handles Label18.MouseDown
        ' Records where inside Label18 the button went down, so the form keeps that offset under
        ' the cursor while dragging.
        ex = e.X
        ey = e.Y
        Arrastre = True
    End Sub

    Private Sub Label18_MouseUp(sender As Object, e As MouseEventArgs) Handles Label18.MouseUp
        Arrastre = False
    End Sub

    Private Sub Label18_MouseMove(sender As Object, e As MouseEventArgs) Handles Label18.MouseMove
        If Arrastre Then
            ' Computes a client point from the cursor's screen position minus the form's location
            ' and the grab offset, then converts it to screen coordinates with PointToScreen to
            ' get the new form location.
            Me.Location = Me.PointToScreen(New Point(MousePosition.X - (Me.Location.X) - ex, MousePosition.Y - (Me.Location.Y) - ey))
        End If
    End Sub

End Class
