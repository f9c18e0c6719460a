' Lists IVA withholding records for a chosen date range in the TransRet grid, shows their signed
' totals, and exports them as a tab-separated text file or an Excel workbook, or renders the
' selected row's report to screen, PDF, printer or e-mail. On load, company data puts the RIF into
' Label1, the range is set to the current month, FiltrarRetenciones binds and totals the grid, and
' GrigRetenciones formats its columns; Button2 repeats that pair after each new range. The text
' export reads the RIF back from Label1. For e-mail, BackgroundWorker1 runs ReportCorreo, which
' writes the PDF and sets ErrorCorreo, and RunWorkerCompleted reads that flag before opening
' Report_Email.
Imports FullEdition.Conex
Imports Excel = Microsoft.Office.Interop.Excel
Imports FullEdition.Utilitarios
Public Class Form34
    Dim Usuario As New Propiedades
    Dim NumeroD As New Propiedades
    Dim NumeroN As New Propiedades
    Dim Estacion As New Propiedades
    Dim Caso As New Propiedades
    Dim Modulo As New Propiedades
    ''' <summary>
    ''' RetDesde and RetHasta carry the range bounds as yyyyMMdd strings into MostrarVista_RETIVA.
    ''' </summary>
    Dim RetDesde As New Propiedades
    Dim RetHasta As New Propiedades
    Dim TipoReg As String
    Dim ResulAudi As String
    Dim RIF As String
    ''' <summary>
    ''' Holds the Excel target path chosen in Button3_Click; the Ruta parameter of RETENIVA_TXT_DGV
    ''' hides this field inside that method.
    ''' </summary>
    Dim Ruta As String
    ''' <summary>
    ''' Last height of Texto3, recorded by its SizeChanged handler and used by CentrarPanel to
    ''' resize Panel1.
    ''' </summary>
    Dim NH As Integer
    ''' <summary>
    ''' Drag state for moving the form by Label18: ex and ey are the grab offset and Arrastre is
    ''' true while the button is held.
    ''' </summary>
    Dim ex As Integer, ey As Integer, Arrastre As Boolean
    ''' <summary>
    ''' Set by ReportCorreo on the worker thread and read by RunWorkerCompleted to decide whether
    ''' the e-mail dialog opens.
    ''' </summary>
    Dim ErrorCorreo As Boolean
    Private Sub Form34_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' With es-ES the decimal separator is a comma, which is why the text export swaps "," for
        ' "." in every amount.
        Application.CurrentCulture = New System.Globalization.CultureInfo("es-ES")
        Configuracion_Regional_Personalizado()
        ' ReportCorreo runs on the BackgroundWorker thread and reaches TransRet and PanelMail
        ' through Invoke. This setting turns off the cross-thread check for the form's controls.
        Control.CheckForIllegalCrossThreadCalls = False
        PanelMail.Visible = False
        Permisologia.CodMod = "20"
        Permisologia.Autorizado = "2"
        CargarDatosEmpresa()
        ' The current date is formatted with the day forced to 01 and the string is assigned back,
        ' so under es-ES day/month order the picker lands on the first of the month.
        DateTimePicker1.Value = Format(DateTimePicker1.Value, "01/MM/yyyy")
        ' Day 0 of the next month is the last day of this one; in December Month+1 is 13, which
        ' rolls into January of next year, and day 0 gives 31 December.
        DateTimePicker2.Value = DateSerial(Year(Now), Month(Now) + 1, 0)
        FiltrarRetenciones()
        GrigRetenciones()
        Label18.Text = Me.Text
        ' Panel1 is resized by NH - 18 here as well, so its height depends on whether Texto3 has
        ' already reported a size.
        CentrarPanel()
    End Sub
    Sub FiltrarRetenciones()
        RetDesde.Fdesde = Format(DateTimePicker1.Value, "yyyyMMdd")
        RetHasta.Fhasta = Format(DateTimePicker2.Value, "yyyyMMdd")
        ' Binding replaces the grid's rows and columns, so totals must be recomputed afterwards
        ' and GrigRetenciones must be called again.
        TransRet.DataSource = MostrarVista_RETIVA(RetDesde, RetHasta)
        MontoPagar_RetenIVA()
    End Sub
    Sub CargarDatosEmpresa()
        Dim myDatos As DataTable = MostrarSACONF()
        ' With no configuration row, RIF stays empty and Label1 keeps its designer text, which the
        ' text export then writes as the withholding agent's RIF.
        If myDatos.Rows.Count > 0 Then
            Dim Nombre As String = myDatos.Rows(0)("Descrip").ToString
            RIF = myDatos.Rows(0)("RIF").ToString
            Label1.Text = RIF
            Label2.Text = Nombre
        End If
    End Sub
    ''' <summary>
    ''' Columns are addressed by position, so the view must return at least 21 columns in this
    ''' order; 15 to 20 stay in the grid hidden, because named cells such as Signo and Periodo are
    ''' still read from it.
    ''' </summary>
    Sub GrigRetenciones()
        TransRet.Columns(0).HeaderText = "Fecha Ret"
        TransRet.Columns(1).HeaderText = "Rif"
        TransRet.Columns(2).HeaderText = "Descripción"
        TransRet.Columns(3).HeaderText = "Nro Retención"
        TransRet.Columns(4).HeaderText = "Mto Retención"
        TransRet.Columns(5).HeaderText = "% Retenido IVA"
        TransRet.Columns(6).HeaderText = "Tipo Doc"
        TransRet.Columns(7).HeaderText = "Nro Documento"
        TransRet.Columns(8).HeaderText = "Documento Afectado"
        TransRet.Columns(9).HeaderText = "Nro de Control"
        TransRet.Columns(10).HeaderText = "Base Imponible"
        TransRet.Columns(11).HeaderText = "Impuesto"
        TransRet.Columns(12).HeaderText = "Mto Exento"
        TransRet.Columns(13).HeaderText = "Mto Total"
        TransRet.Columns(14).HeaderText = "Alicuota Doc"
        ' "###0.00##" shows two to four decimals: 12.5 displays as 12,50 and 1.23456 as 1,2346
        ' under es-ES.
        TransRet.Columns(4).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(5).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(10).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(11).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(12).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(13).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(14).DefaultCellStyle.Format = "###0.00##"
        TransRet.Columns(15).Visible = False
        TransRet.Columns(16).Visible = False
        TransRet.Columns(17).Visible = False
        TransRet.Columns(18).Visible = False
        TransRet.Columns(19).Visible = False
        TransRet.Columns(20).Visible = False
        TransRet.Columns(0).DefaultCellStyle.Format = "dd/MM/yyyy"
    End Sub
    ''' <summary>
    ''' Sums four amount columns over every grid row and writes them, plus the row count, to Label5
    ''' through Label11.
    ''' </summary>
    Sub MontoPagar_RetenIVA()
        Dim MTotalVenFact As Decimal, MImpuesto As Decimal, MExento As Decimal, MTotalRet As Decimal
        For Cont As Integer = 0 To TransRet.Rows.Count - 1 Step 1
            Dim FilaActual As DataGridViewRow = TransRet.Rows(Cont)
            ' Each amount is multiplied by the row's Signo, so a row with Mto Total 100 and Signo
            ' -1 lowers the total by 100 instead of raising it.
            Dim Signo As Integer = CInt(FilaActual.Cells("Signo").Value)
            MTotalVenFact += FilaActual.Cells(13).Value * Signo ' Ventas Facturadas Con Impuesto
            MImpuesto += FilaActual.Cells(11).Value * Signo ' Monto Impuestos Facturado
            MExento += FilaActual.Cells(12).Value * Signo ' Monto Exento
            MTotalRet += FilaActual.Cells(4).Value * Signo ' Monto Retenido
        Next
        ' "##,##0.#0" groups thousands, so 1234.5 displays as 1.234,50 under es-ES.
        Label5.Text = Format(MTotalVenFact, "##,##0.#0")
        Label6.Text = Format(MImpuesto, "##,##0.#0")
        Label7.Text = Format(MExento, "##,##0.#0")
        Label8.Text = Format(MTotalRet, "##,##0.#0")
        Label11.Text = TransRet.Rows.Count
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        FiltrarRetenciones()
        GrigRetenciones()
    End Sub
    ''' <summary>
    ''' Writes one line per grid row with 16 tab-separated fields, each cut to a fixed maximum
    ''' length with Mid, the last field always "0"; the Using block closes the file before the
    ''' success message.
    ''' </summary>
    Private Sub RETENIVA_TXT_DGV(DGV As DataGridView, Ruta As String)
        Using Escribir As New System.IO.StreamWriter(Ruta)
        Dim Linea As String
        Dim Tab As String = vbTab
        ' Hyphens are stripped from the RIF and the result is cut to 10 characters, so
        ' "J-12345678-9" becomes "J123456789".
        Dim RetenRif As String = Mid(Replace(Label1.Text, "-", "", 1, -1, CompareMethod.Binary), 1, 10) + Tab
        For Cont As Integer = 0 To DGV.Rows.Count - 1 Step 1
            Dim FilaActual As DataGridViewRow = DGV.Rows(Cont)
            Dim Periodo As String = Mid(FilaActual.Cells("Periodo").Value.ToString, 1, 6) + Tab
            Dim FechaRet As String = Mid(Format(FilaActual.Cells("FechaR").Value, "yyyy-MM-dd").ToString, 1, 10) + Tab
            ' The transaction type is the fixed value "C" on every line.
            Dim TransAdq As String = "C" + Tab
            Dim TipoDoc As String = Mid(FilaActual.Cells("TipoDoc").Value.ToString, 1, 2) + Tab
            Dim NumProvCli As String = Mid(Replace(FilaActual.Cells("ID3").Value.ToString, "-", "", 1, -1, CompareMethod.Binary), 1, 10) + Tab
            Dim NumDoc As String = Mid(FilaActual.Cells("Doc").Value.ToString, 1, 20) + Tab
            Dim NumCtrol As String = Mid(FilaActual.Cells("NroCtrol").Value.ToString, 1, 20) + Tab
            ' Amounts are formatted with two decimals and no grouping, cut to 15 characters, and
            ' the comma is swapped for a point: 1234.5 becomes "1234,50" and then "1234.50".
            Dim TotFactAdq As String = Replace(Mid(Format(CDec(FilaActual.Cells("MtoTotal").Value), "###0.00").ToString, 1, 15), ",", ".", 1, -1, CompareMethod.Binary) + Tab
            Dim BaseImp As String = Replace(Mid(Format(CDec(FilaActual.Cells("BaseImpo").Value), "###0.00").ToString, 1, 15), ",", ".", 1, -1, CompareMethod.Binary) + Tab
            Dim MontoRet As String = Replace(Mid(Format(CDec(FilaActual.Cells("MtoReten").Value), "###0.00").ToString, 1, 15), ",", ".", 1, -1, CompareMethod.Binary) + Tab 'MtoRet
            Dim DocAfec As String = Mid(FilaActual.Cells("DocAfect").Value.ToString, 1, 20) + Tab
            Dim ComprRet As String = Mid(FilaActual.Cells("NroReten").Value.ToString, 1, 14) + Tab
            Dim MtoExento As String = Replace(Mid(Format(CDec(FilaActual.Cells("Exento").Value), "###0.00").ToString, 1, 15), ",", ".", 1, -1, CompareMethod.Binary) + Tab
            ' The rate is cut to 5 characters before the swap, so 16 becomes "16.00" while 100
            ' becomes "100.0".
            Dim AlicIVA As String = Replace(Mid(Format(CDec(FilaActual.Cells("AlicIVA").Value), "###0.00").ToString, 1, 5), ",", ".", 1, -1, CompareMethod.Binary) + Tab
            Linea = RetenRif + Periodo + FechaRet + TransAdq + TipoDoc + NumProvCli + NumDoc + NumCtrol + TotFactAdq + BaseImp + MontoRet + DocAfec + ComprRet + MtoExento + AlicIVA + "0"
            Escribir.WriteLine(Linea)
        Next
        End Using
        MsgBox("Formato Creado con exito", MsgBoxStyle.Information)
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' An empty grid ends here before any permission prompt.
        If TransRet.RowCount = 0 Then
            MsgBox("No tiene registros para generar un archivo!", MsgBoxStyle.Exclamation)
            Exit Sub
        End If
        ' Only "Si" reaches the save dialog; "No" with Autorizado "0" gets the user-level message,
        ' and every other answer gets the no-permission message.
        Dim Resp As String = RespPreguntaOtros(1)
        If Resp = "Si" Then
            Permisologia.Autorizado = "2"
            Dim RutaGuardar As String
            Dim Desde As String = Format(DateTimePicker1.Value, "dd-MM-yy")
            Dim Hasta As String = Format(DateTimePicker2.Value, "dd-MM-yy")
            Dim Filename As String = "RetecionIVA_del_" + Desde + "_al_" + Hasta + ".txt"
            With SaveFileDialog1
                .FileName = Filename
                .Filter = "All files (*.TXT*)|*.TXT*"
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    RutaGuardar = SaveFileDialog1.FileName
                    RETENIVA_TXT_DGV(TransRet, RutaGuardar)
                    ' If the save dialog is cancelled, no file is written and no message is shown.
                    Exit Sub
                End If
            End With
        ElseIf Resp = "No" And Permisologia.Autorizado = "0" Then
            Permisologia.Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", vbCritical)
            Exit Sub
        Else
            MsgBox("No tiene permiso para generar Archivos TXT", vbCritical)
        End If
    End Sub
    Private Sub DateTimePicker1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        ' Enter moves focus from the start date to the end date, and from there to Button2, so the
        ' range can be keyed in and filtered without the mouse.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            DateTimePicker2.Focus()
        End If
    End Sub

    Private Sub DateTimePicker2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            Button2.Focus()
        End If
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If TransRet.Rows.Count > 0 Then
            Dim Desde As String = Format(DateTimePicker1.Value, "dd-MM-yy")
            Dim Hasta As String = Format(DateTimePicker2.Value, "dd-MM-yy")
            With SaveFileDialog1
                .FileName = "RetecionIVA_del_" + Desde + "_al_" + Hasta + ".xlsx"
                .Filter = "Excel|*.xlsx;*.xlsx|xlsx|*.xlsx|xls|*.xls"
            End With
            If SaveFileDialog1.ShowDialog = DialogResult.OK Then
                Ruta = SaveFileDialog1.FileName()
                LlenarExcel(TransRet, Ruta, Panel1, Texto1, Texto2, Texto3, ProgressBar1, BtnAcep1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' The Label1 and Label2 parameters hide the form's own labels here, so these lines update the
    ''' progress labels passed in, not the RIF and company name.
    ''' </summary>
    Sub LlenarExcel(DGV As DataGridView, Rut As String, Panel As Panel, Label1 As Label, Label2 As Label, Label3 As Label, ProgresBar As ProgressBar, Boton1 As Button)
        ' Buttons, combo boxes and date pickers stay disabled until the export ends; after an
        ' error they are re-enabled only by BtnAcep1.
        ApagPrendButton(Me, False)
        ApagPrendComboBox(Me, False)
        ApagPrendDateTimePicker(Me, False)
        Dim TotReg As Integer = DGV.RowCount
        Dim Porc As Integer = 0
        Panel1.Size = New Size(370, 100) 'Tamaño Del Formulario
        Boton1.Visible = False
        Panel.Visible = True
        ProgresBar.Refresh()
        ProgresBar.Minimum = 0
        ProgresBar.Maximum = TotReg
        ProgresBar.Value = 0
        Label1.Text = ""
        Label2.Text = "0%"
        Label3.Text = "Cargando Información espere por favor . . ."
        Panel1.Left = CInt((Me.Width - Panel1.Width) / 2)
        Panel1.Top = CInt((Me.Height - Panel1.Height) / 2)
        Panel.Refresh()
        Dim x As New Excel.Application
        Dim y As Excel.Worksheet
        Try
            ' The sheet is looked up by the name "Hoja1"; if the new workbook has no sheet of that
            ' name, the Catch block runs.
            y = x.Workbooks.Add.Worksheets("Hoja1")
            Dim Col As Integer = 1
            ' Only visible columns are written and Col advances only for them, so the hidden
            ' columns leave no gaps in the sheet.
            For Each columnaT As DataGridViewColumn In DGV.Columns
                If columnaT.Visible Then
                    y.Cells(1, Col) = columnaT.HeaderText.ToString
                    y.Cells(1, Col).Interior.Color = Color.DarkGreen
                    y.Cells(1, Col).Font.Color = Color.White
                    y.Cells(1, Col).Font.Bold = 1
                    y.Cells(1, Col).Font.Size = 9
                    y.Cells(1, Col).Font.Name = "Tahoma"
                    y.Cells(1, Col).HorizontalAlignment = 3
                    Col = Col + 1
                End If
            Next
            ' Loops over TransRet rather than DGV; the two match because Button3_Click passes
            ' TransRet.
            For f1 As Integer = 0 To TransRet.Rows.Count - 1
                Dim FilaActual As DataGridViewRow = DGV.Rows(f1)
                Panel.Refresh()
                ProgresBar.Refresh()
                ProgresBar.Value = f1 + 1
                Col = 1
                For Each columna As DataGridViewColumn In DGV.Columns
                    If columna.Visible Then
                        Dim Colu As Integer = columna.Index
                        ' The cell is set to text format "@" before the value is written, so Excel
                        ' stores it as typed rather than converting it.
                        y.Cells(1)(f1 + 2).NumberFormat = "@"
                        ' Row 1 holds the headers, so grid row 0 goes to sheet row 2.
                        y.Cells(f1 + 2, Col) = DGV(Colu, f1).Value
                        Col = Col + 1
                    End If
                Next
                Label1.Refresh()
                Label2.Refresh()
                ' Porc is an Integer, so the percentage is rounded: with 3 rows the first step
                ' gives 33.33, stored as 33.
                Porc = 100.0 / TotReg * (f1 + 1)
                ' Requires a column named Descrip in the grid.
                Label1.Text = FilaActual.Cells("Descrip").Value & " ***CARGADO***"
                Label2.Text = Porc & "%  Completado"
            Next
            y.Columns.AutoFit()

            ' celda(2) is the cell just below A1, so the first data cell becomes the active one.
            Dim celda As Object = y.Cells(1, 1)
            celda(2).Activate()
            ' An existing file is deleted first, so SaveAs writes a new file at the chosen path.
            If System.IO.File.Exists(Rut) Then System.IO.File.Delete(Rut)
            y.SaveAs(Rut)
            ' The saved file is reopened and Excel is made visible so the user sees the result.
            x.Workbooks.Open(Rut)
            x.Visible = True
            y = Nothing
            x = Nothing
            Label3.Refresh()
            Label3.Text = TotReg & " registros cargados "
            Label3.Refresh()
            Panel.Visible = False
            Boton1.Visible = True
            ApagPrendButton(Me, True)
            ApagPrendComboBox(Me, True)
            ApagPrendDateTimePicker(Me, True)
        Catch ex As Exception
            ' On failure Excel is quit with alerts off, and the panel stays open to show the error
            ' text until BtnAcep1 closes it.
            If x IsNot Nothing Then
                x.DisplayAlerts = False
                x.Quit()
                x = Nothing
            End If
            Boton1.Visible = True
            Label3.Text = "Error" + vbCrLf + ex.Message
            Label3.Refresh()
            CentrarPanel()
        End Try
    End Sub
    Private Sub Texto3_SizeChanged(sender As Object, e As EventArgs) Handles Texto3.SizeChanged
        NH = Texto3.Size.Height
    End Sub
    ''' <summary>
    ''' Grows Panel1 by NH - 18 and centres it on the form; with NH 50 it grows by 32, and since the
    ''' change is added to the current height, repeated calls keep adding it.
    ''' </summary>
    Sub CentrarPanel()
        Dim Anch As Integer = Me.Panel1.Size.Width
        Dim Alt As Integer = Me.Panel1.Size.Height
        Dim HS As Integer = NH - 18
        Me.Panel1.Size = New Size(Anch, Alt + HS)
        Me.Panel1.Left = CInt((Me.Width - Me.Panel1.Width) / 2)
        Me.Panel1.Top = CInt((Me.Height - Me.Panel1.Height) / 2)
    End Sub
    ''' <summary>
    ''' Closes the progress or error panel and re-enables the controls that LlenarExcel turned off.
    ''' </summary>
    Private Sub BtnAcep1_Click(sender As Object, e As EventArgs) Handles BtnAcep1.Click
        Panel1.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendComboBox(Me, True)
        ApagPrendDateTimePicker(Me, True)
    End Sub

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        Me.Close()
        ' Leaving this form brings Form5 back.
        Form5.Show()
    End Sub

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

    Private Sub Btn_Pantalla_Click(sender As Object, e As EventArgs) Handles Btn_Pantalla.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        If TransRet.RowCount > 0 Then
            Dim selectedRow As DataGridViewRow = TransRet.CurrentRow
            If selectedRow IsNot Nothing Then
                RepNombre = ReportName("Retención de I.V.A.")
                RepNroUnico = selectedRow.Cells("NroUnico").FormattedValue
                ' The selected row's NroUnico is passed in single quotes with the "=" operator as
                ' the report filter.
                ImprimirRPT("0", RepNombre, "Pantalla", "1", "NroUnico", "'" & RepNroUnico & "'", "=", "Screen")
            End If
        End If
    End Sub

    Private Sub Btn_Pdf_Click(sender As Object, e As EventArgs) Handles Btn_Pdf.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        If TransRet.RowCount > 0 Then
            Dim selectedRow As DataGridViewRow = TransRet.CurrentRow
            If selectedRow IsNot Nothing Then
                RepNombre = ReportName("Retención de I.V.A.")
                RepNroUnico = selectedRow.Cells("NroUnico").FormattedValue
                RepNumeroD = selectedRow.Cells("NroReten").FormattedValue
                With SaveFileDialog1
                    .FileName = RepNombre + " Nro " + RepNumeroD + ".pdf"
                    .Filter = "All files (*.PDF*)|*.PDF*"
                End With
                If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                    Dim RutaGuardar As String = SaveFileDialog1.FileName
                    ' ImprimirRPT's result is split on spaces, and a first word of "Error" marks a
                    ' failed export, in which case no offer to open the file is made.
                    Dim Resp As String = Split(ImprimirRPT("0", RepNombre, RutaGuardar, "1", "NroUnico", "'" & RepNroUnico & "'", "=", "PDF"))(0)
                    If Resp <> "Error" Then
                        Beep()
                        If MsgBox("Documento Creado Satisfactoriamente ! ! !" + vbCrLf + "Desea abrir el archivo ?", vbQuestion + vbYesNo) = vbYes Then
                            System.Diagnostics.Process.Start(RutaGuardar)
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub Btn_Imprimir_Click(sender As Object, e As EventArgs) Handles Btn_Imprimir.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        If TransRet.RowCount > 0 Then
            Dim selectedRow As DataGridViewRow = TransRet.CurrentRow
            If selectedRow IsNot Nothing Then
                RepNombre = ReportName("Retención de I.V.A.")
                RepNroUnico = selectedRow.Cells("NroUnico").FormattedValue
                Dim Nom As String = ""
                Dim Cop As String = ""
                With PrintDialog1
                    .AllowSomePages = True
                    .PrintToFile = True
                End With
                If PrintDialog1.ShowDialog = DialogResult.OK Then
                    Nom = PrintDialog1.PrinterSettings.PrinterName
                    ' The chosen printer name and copy count go straight to ImprimirRPT.
                    Cop = PrintDialog1.PrinterSettings.Copies
                    ImprimirRPT("0", RepNombre, Nom, Cop, "NroUnico", "'" & RepNroUnico & "'", "=", "Printer")
                End If
            End If
        End If
    End Sub
    Private Sub Btn_Email_Click(sender As Object, e As EventArgs) Handles Btn_Email.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        ' IsBusy stops a second e-mail run from starting while one is still in progress.
        If (TransRet.RowCount > 0 AndAlso BackgroundWorker1.IsBusy <> True) Then
            BackgroundWorker1.WorkerSupportsCancellation = True
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ReportCorreo()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread; the grid is read through Invoke and the PDF is written into
    ''' RutReportEmail.
    ''' </summary>
    Sub ReportCorreo()
        Try
            ErrorCorreo = False
            Dim selectedRow As DataGridViewRow = Nothing
            ' Invoke runs the lambda on the UI thread and waits for it, so selectedRow and the
            ' report globals are set before the PDF step reads them.
            Me.Invoke(Sub()
                          PanelMail.Visible = True
                          If TransRet.RowCount > 0 Then selectedRow = TransRet.CurrentRow
                          If selectedRow IsNot Nothing Then
                              RepNombre = ReportName("Retención de I.V.A.")
                              RepNroUnico = selectedRow.Cells("NroUnico").FormattedValue
                              RepNumeroD = selectedRow.Cells("NroReten").FormattedValue
                              CodProvClie = selectedRow.Cells("CodProv").FormattedValue
                              RepEmail = selectedRow.Cells("Email").FormattedValue
                          End If
                      End Sub)
            If True Then
                If selectedRow IsNot Nothing Then
                    ' The folder is created if missing and emptied of PDFs, so only this report's
                    ' PDF is left in it.
                    My.Computer.FileSystem.CreateDirectory(RutReportEmail)
                    Dim Archivos As String() = IO.Directory.GetFiles(RutReportEmail, "*.pdf")
                    For Each Archivo As String In Archivos
                        IO.File.Delete(Archivo)
                    Next
                    ' RutaPrimerDoc is a shared value that keeps the path of the generated PDF
                    ' after this method ends.
                    RutaPrimerDoc = RutReportEmail + RepNombre + " Nro " + RepNumeroD + ".pdf"
                    ImprimirRPT("0", RepNombre, RutaPrimerDoc, "1", "NroUnico", "'" & RepNroUnico & "'", "=", "PDF")
                End If
            End If
        Catch ex As Exception
            ' Setting ErrorCorreo keeps RunWorkerCompleted from opening the e-mail dialog.
            ErrorCorreo = True
            MessageBox.Show(ex.Message, "Error report correo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork; the e-mail dialog opens only if ReportCorreo had no error.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' FiltroBusq2 is set before the dialog opens and holds "Proveedores" while it is shown.
        FiltroBusq2 = "Proveedores"
        PanelMail.Visible = False
        If Not ErrorCorreo Then
            Report_Email.ShowDialog()
            Report_Email.Close()
        End If
    End Sub

    Private Sub Label18_MouseDown(sender As Object, e As MouseEventArgs) Handles Label18.MouseDown
        ex = e.X
        ey = e.Y
        Arrastre = True
    End Sub

    Private Sub Label18_MouseUp(sender As Object, e As MouseEventArgs) Handles Label18.MouseUp
        Arrastre = False
    End Sub

    Private Sub Label18_MouseMove(sender As Object, e As MouseEventArgs) Handles Label18.MouseMove
        If Arrastre Then
            ' While the button is held, the form is moved from the cursor's screen position, the
            ' form's location and the grab offset, so the grabbed point follows the cursor.
            Me.Location = Me.PointToScreen(New Point(Control.MousePosition.X - Me.Location.X - ex, Control.MousePosition.Y - Me.Location.Y - ey))
        End If
    End Sub
End Class
