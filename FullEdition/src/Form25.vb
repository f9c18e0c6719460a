' Builds the monthly ISLR withholding listing for the company and exports it as an XML declaration
' file, an Excel workbook, or reports for a single row. FiltrarRetencionesISLR is the central
' step. It reads the month and the checked operation codes, binds TransRet to the view, appends
' the manual rows, totals the amounts into the summary labels and then lays out the grid columns.
' The XML and Excel exports both walk only the visible grid columns, so the layout set in
' CargarMultiDataISLR decides what gets written. Email reports are prepared on a BackgroundWorker
' that reaches controls through Invoke and hands off to Report_Email when it finishes.
Imports System.Data.OleDb
Imports System.Globalization
Imports System.IO
Imports System.Xml.Serialization
Imports Microsoft.Office.Interop
Public Class Form25

    Private TipoReg As String
    ''' <summary>
    ''' Month key written as a four-digit year followed by a two-digit month. It is the view filter,
    ''' is stamped on manual rows, is checked against every grid row before the XML export, and
    ''' appears in file names and in the XML root element.
    ''' </summary>
    Private Periodo As String
    ''' <summary>
    ''' Target path of the last Excel export; Button1_Click declares a local of the same name for
    ''' the XML path, so this field is not touched there.
    ''' </summary>
    Private Ruta As String
    ''' <summary>
    ''' Company RIF as read from the configuration; hyphens are removed only when it is copied into
    ''' the XML root attribute.
    ''' </summary>
    Private RIF As String

    ''' <summary>
    ''' Latest height of Texto3, kept current by its SizeChanged handler and used by CentrarPanel to
    ''' size Panel1.
    ''' </summary>
    Private NH As Integer
    ''' <summary>
    ''' Reset to False at the start of every XML export and set to True only after the file has been
    ''' rewritten, so the caller can tell a finished file from an error that was caught and shown.
    ''' </summary>
    Private XmlCreado As Boolean
    ''' <summary>
    ''' Set by ReportCorreo on the worker thread and read by RunWorkerCompleted to decide whether
    ''' the email form opens.
    ''' </summary>
    Private CorreoOk As Boolean
    ''' <summary>
    ''' Created on the first formatted cell and then reused for every DataOper cell, so no new Font
    ''' is built for each cell.
    ''' </summary>
    Private FuenteCelda As Font

    ''' <summary>
    ''' Offset of the mouse inside MenuStrip1 when the button went down; together with Arrastre it
    ''' lets the window be dragged by its menu bar.
    ''' </summary>
    Private ex As Integer
    Private ey As Integer
    Private Arrastre As Boolean

    Private Sub Form25_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Under es-ES, decimal values are turned into text with a comma separator, which is why
        ' DATAGRIDVIEW_TO_XML later rewrites commas as dots.
        Application.CurrentCulture = New CultureInfo("es-ES")
        Configuracion_Regional_Personalizado()
        ' Cross-thread checks are turned off for this form.
        CheckForIllegalCrossThreadCalls = False

        PanelMail.Visible = False

        ' Sets the module code and authorization state on Permisologia before any permission
        ' prompt on this form runs.
        Permisologia.CodMod = "21"
        Permisologia.Autorizado = "2"
        ' Cleared so that a code left by another screen is not used before FiltrarRetencionesISLR
        ' computes the current selection.
        Maestro_SAOPER.CodOper = ""

        ' Order matters. DataOper has to be filled before FiltrarRetencionesISLR reads its
        ' selection. TransRet has to be bound before CargarMultiDataISLR addresses its columns by
        ' name, so FiltrarRetencionesISLR lays them out again after each binding.
        CargarDatosEmpresa()
        FiltrarTipoOper()
        FiltrarRetencionesISLR()

        'ubicando o centrando el panel
        CentrarPanel()
    End Sub
    ''' <summary>
    ''' Copies the first configuration row into RIF and the two header labels; when there are no
    ''' rows, the labels and RIF are left untouched.
    ''' </summary>
    Public Sub CargarDatosEmpresa()
        Dim DatosEmpresa As DataTable = Conex.MostrarSACONF
        If DatosEmpresa.Rows.Count > 0 Then

            Dim RazonSocial As String

            RazonSocial = DatosEmpresa.Rows(0)("Descrip").ToString
            RIF = DatosEmpresa.Rows(0)("RIF").ToString
            Label1.Text = RIF
            Label2.Text = RazonSocial

        End If
    End Sub
    ''' <summary>
    ''' Runs at load, from both refresh buttons and after every connection or fixed-data dialog, so
    ''' every change in the filters goes through this same sequence.
    ''' </summary>
    Public Sub FiltrarRetencionesISLR()

        ' Four-digit year followed by a two-digit month taken from the picker, so any day in a
        ' month gives the same key.
        Periodo = Format(DateTimePicker1.Value, "yyyyMM")
        Maestro_SAOPER.CodOper = VerCodOperSel()

        ' The grid is rebound to a fresh result, and manual rows are then appended to that new
        ' table, so they appear once for each refresh.
        TransRet.DataSource = ImpuestosVZLA_ISLR.MostrarVista_ISLR(Periodo, Maestro_SAOPER.CodOper)
        ' Manual rows are added before MontoPagar so that they count in the totals and the audit
        ' amounts.
        CargarRegistrosManualesXML()
        MontoPagar()
        If TransRet.DataSource IsNot Nothing Then CargarMultiDataISLR()
    End Sub
    ''' <summary>
    ''' Builds the operation-type picker. The unbound checkbox column is added before the data
    ''' source is set, so it sits at display index 0 beside the bound columns.
    ''' </summary>
    Public Sub FiltrarTipoOper()

        'Creamos la columna de seleccion del DataGridView
        Dim check As New DataGridViewCheckBoxColumn
        DataOper.Columns.Add(check)
        check.Name = "Sel"
        check.Width = 40
        'Para cambiar de valor en verdadero en false de la columna check
        check.TrueValue = 1
        check.FalseValue = 0
        check.DisplayIndex = 0
        check.Frozen = False
        DataOper.DataSource = Maestro_SAOPER.MostrarTiposOperacionISLR("")

        'Recorremos todas las columnas de nuestro DataGridView y las hacemos de solo lectura
        For Each column As DataGridViewColumn In DataOper.Columns

            ' Every column starts read-only; only Sel is made editable below, so the user can tick
            ' rows but cannot edit codes or descriptions.
            column.ReadOnly = True
            Select Case column.Name.ToString
                Case = "CodOper", "Descrip", "Sel"
                    column.Visible = True
                Case Else
                    column.Visible = False
            End Select
        Next

        'quitamos el solo lectura a la columna check
        DataOper.Columns("Sel").ReadOnly = False

        ' These widths need the bound source to contain CodOper and Descrip columns.
        DataOper.Columns("Sel").Width = 40
        DataOper.Columns("CodOper").Width = 60
        DataOper.Columns("Descrip").Width = 150
    End Sub
    ''' <summary>
    ''' Shrinks every DataOper cell to a 6-point font that keeps the family of the first cell
    ''' formatted.
    ''' </summary>
    Private Sub DataOper_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataOper.CellFormatting
        If FuenteCelda Is Nothing Then
            FuenteCelda = New Font(e.CellStyle.Font.Name, 6, FontStyle.Regular)
        End If
        e.CellStyle.Font = FuenteCelda
    End Sub
    ''' <summary>
    ''' Appends the manually entered records to the table bound to TransRet; they are added to that
    ''' DataTable only and are not written back by this method.
    ''' </summary>
    Public Sub CargarRegistrosManualesXML()
        Dim TransManual As New DataTable
        Dim UltimoDiaMes As Date

        TransManual = ImpuestosVZLA_ISLR.MostrarManualXML
        ' Day 0 of the next month resolves to the last day of the picked month; for month 12,
        ' month 13 day 0 rolls back to the 31st of month 12.
        UltimoDiaMes = DateSerial(Year(DateTimePicker1.Value), Month(DateTimePicker1.Value) + 1, 0)
        If TransManual.Rows.Count > 0 Then

            For Each Row As DataRow In TransManual.Rows

                ' TransRet must already be bound to a DataTable that has these column names, which
                ' FiltrarRetencionesISLR ensures by binding first.
                Dim FactUnic As DataTable = TryCast(TransRet.DataSource, DataTable)
                Dim NewRow As DataRow = FactUnic.NewRow

                ' Manual rows take the selected period, so they always pass the period check in
                ' Button1_Click.
                NewRow("Periodo") = Periodo
                NewRow("RifRetenido") = Row("RifRetenido")
                NewRow("NumeroFactura") = Row("NumeroFactura")
                NewRow("NumeroControl") = Row("NumeroControl")
                ' The operation date is stored as dd/MM/yyyy text fixed to the last day of the
                ' month, whatever the source row holds.
                NewRow("FechaOperacion") = Format(UltimoDiaMes, "dd/MM/yyyy")
                NewRow("CodigoConcepto") = Row("CodigoConcepto")
                NewRow("MontoOperacion") = Row("MontoOperacion")
                NewRow("PorcentajeRetencion") = Row("PorcentajeRetencion")
                NewRow("Sustraendo") = Row("Sustraendo")

                FactUnic.Rows.Add(NewRow)

            Next


        End If

    End Sub
    ''' <summary>
    ''' Columns hidden here are left out of both the XML and the Excel export, because those exports
    ''' copy only visible columns and use their names as XML element names; any column the view
    ''' returns that is not hidden here is exported too.
    ''' </summary>
    Public Sub CargarMultiDataISLR()

        TransRet.Columns("Periodo").HeaderText = "Periodo"
        TransRet.Columns("RifRetenido").HeaderText = "Rif"
        TransRet.Columns("NumeroFactura").HeaderText = "Nro Factura"
        TransRet.Columns("NumeroControl").HeaderText = "Nro Control"
        TransRet.Columns("FechaOperacion").HeaderText = "Fecha Operación"
        TransRet.Columns("CodigoConcepto").HeaderText = "Cod Concepto"
        TransRet.Columns("MontoOperacion").HeaderText = "Monto"
        TransRet.Columns("PorcentajeRetencion").HeaderText = "%"
        TransRet.Columns("Sustraendo").HeaderText = "Sustraendo"

        ' This format applies only when the cell holds a date value; manual rows already carry
        ' preformatted text.
        TransRet.Columns("FechaOperacion").DefaultCellStyle.Format = "dd/MM/yyyy"

        TransRet.Columns("Periodo").Width = 60
        TransRet.Columns("RifRetenido").Width = 90
        TransRet.Columns("NumeroFactura").Width = 100
        TransRet.Columns("NumeroControl").Width = 100
        TransRet.Columns("FechaOperacion").Width = 80
        TransRet.Columns("CodigoConcepto").Width = 60
        TransRet.Columns("MontoOperacion").Width = 100
        TransRet.Columns("PorcentajeRetencion").Width = 40
        TransRet.Columns("Sustraendo").Width = 60

        ' Periodo stays hidden but is still read by the period check, Descrip by the Excel
        ' progress label, and NroUnico, CodProv and Email by the report and email handlers.
        TransRet.Columns("Periodo").Visible = False
        TransRet.Columns("Sustraendo").Visible = False
        TransRet.Columns("CodOper").Visible = False
        TransRet.Columns("NroUnico").Visible = False
        TransRet.Columns("CodProv").Visible = False
        TransRet.Columns("Descrip").Visible = False
        TransRet.Columns("Email").Visible = False
        TransRet.Columns("TipoCxP").Visible = False
        TransRet.Columns("Signo").Visible = False

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim res As String
        ' An empty grid stops the export before any permission prompt is shown.
        If TransRet.RowCount = 0 Then
            MsgBox("No tiene registros para generar un archivo!", vbExclamation)
            Exit Sub
        End If

        Dim DifMonth As Integer

        ' A "Si" answer goes ahead; "No" together with Autorizado "0" reports an insufficient
        ' level; any other answer is refused.
        res = RespPreguntaOtros(1)
        If (res = "Si") Then
            Autorizado = "2"

            DifMonth = 0
            ' Counts rows whose displayed period differs from the selected one. For example, one
            ' row carrying the previous month gives DifMonth = 1, and the export is blocked.
            For Each FilaPer As DataGridViewRow In TransRet.Rows
                If CStr(FilaPer.Cells("Periodo").FormattedValue) <> Periodo Then
                    DifMonth = DifMonth + 1
                End If
            Next


            If DifMonth = 0 Then
                'Creando el save file dialog
                With SaveFileDialog1
                    .FileName = "XML_relacionRetencionesISLR_" & Periodo & ".xml"
                    ' The suggested name sets the default file name; the filter only shows
                    ' XML-like files.
                    .Filter = "All files (*.XML*)|*.XML*"

                    If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Dim Ruta As String = SaveFileDialog1.FileName

                        ' DATAGRIDVIEW_TO_XML shows its own errors and does not rethrow them.
                        ' Limpiar and the audit record run only when the file was written.
                        DATAGRIDVIEW_TO_XML(TransRet, Ruta)
                        If XmlCreado Then
                            Limpiar()
                            TipoReg = "Crear XML"
                            RegistroAudi()
                        End If
                    Else

                    End If
                End With

            Else
                ' The count tells the user how many rows must be fixed before the file can be
                ' generated.
                MsgBox("Tiene  " & DifMonth & "  Registros fuera del periodo seleccionado verifique e intente nuevamente", vbExclamation, )
                Exit Sub
            End If

        ElseIf res = "No" And Autorizado = "0" Then
            'Para que el proceso quede en Cero
            Autorizado = "2"
            ' Autorizado is put back to "2" before the message so that the next prompt starts from
            ' the same state.
            MsgBox("El nivel de este Usuario no permite autorizar cambios", vbCritical)

        Else
            MsgBox("No tiene permiso para generar Archivos XML", vbCritical)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        FiltrarRetencionesISLR()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' With no rows, the click does nothing and no dialog is shown.
        If TransRet.Rows.Count > 0 Then

            'Creando el save file dialog
            With SaveFileDialog1
                .FileName = "Relacion_Ret_ISLR_" & Periodo & ".xlsx"
                .Filter = "Excel|*.xlsx;*.xlsx|xlsx|*.xlsx|xls|*.xls"
                If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                    Ruta = SaveFileDialog1.FileName
                    ' LlenarExcel takes over the controls and the progress panel until it finishes
                    ' or fails.
                    LlenarExcel(TransRet, Ruta, Panel1, Texto1, Texto2, Texto3, ProgressBar1, BtnAcep1)
                End If
            End With

        End If

    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        FiltrarRetencionesISLR()
    End Sub

    ''' <summary>
    ''' Hides the progress panel and turns back on the controls that LlenarExcel switched off, after
    ''' the user has read the result.
    ''' </summary>
    Private Sub BtnAcep1_Click(sender As Object, e As EventArgs) Handles BtnAcep1.Click
        Panel1.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendComboBox(Me, True)
        ApagPrendDateTimePicker(Me, True)
    End Sub
    ''' <summary>
    ''' Closes this screen and brings back Form5.
    ''' </summary>
    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)

        Me.Close()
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
    ''' <summary>
    ''' Joins the checked, non-empty CodOper values. Ticking A1 and B2 gives "A1|B2|", then "A1|B2"
    ''' after the trim, then A1','B2. No tick, or no rows, gives an empty string, with no outer
    ''' quotes in any case.
    ''' </summary>
    Public Function VerCodOperSel() As String

        Dim CodOpers As String = ""
        If DataOper.Rows.Count > 0 Then

            For Each Row As System.Windows.Forms.DataGridViewRow In DataOper.Rows
                Dim Sel As Boolean = CBool(Row.Cells("Sel").Value)
                Dim CodOper As String = CStr(Row.Cells("CodOper").FormattedValue)

                If Sel = True Then
                    If CodOper <> "" Then
                        CodOpers = CodOpers & CodOper & "|"
                    End If
                End If
            Next

            CodOpers = Replace(CodOpers.TrimEnd("|"), "|", "','") 'Remplazando por coma

        End If

        Return CodOpers
    End Function
    ''' <summary>
    ''' Unticks every operation row after a successful XML export; the grid data itself is not
    ''' reloaded.
    ''' </summary>
    Public Sub Limpiar()
        'Buscamos en checkboxes 

        For Each Row As System.Windows.Forms.DataGridViewRow In DataOper.Rows
            Row.Cells("Sel").Value = False
        Next

    End Sub
    ''' <summary>
    ''' Copies the visible columns of DGV into a new Excel workbook, shows progress on the given
    ''' panel and labels, saves the workbook to Rut, then opens it in a visible Excel window.
    ''' </summary>
    Public Sub LlenarExcel(ByVal DGV As DataGridView, ByVal Rut As String, ByVal Panel As Panel, ByVal Label1 As Label, ByVal Label2 As Label, ByVal Label3 As Label, ByVal ProgresBar As ProgressBar, ByVal Boton1 As Button)

        ApagPrendButton(Me, False)
        ApagPrendComboBox(Me, False)
        ApagPrendDateTimePicker(Me, False)
        ' The row count sets the progress bar maximum and the divisor for the percentage.
        Dim t As Integer = DGV.RowCount
        Dim progres As Integer = 0

        '*Mostramos el panel
        Panel.Size = New System.Drawing.Size(370, 100)
        Boton1.Visible = False
        Panel.Visible = True

        ProgresBar.Refresh()
        ProgresBar.Minimum = 0
        ProgresBar.Maximum = t
        ProgresBar.Value = 0
        Label1.Text = ""
        Label2.Text = "0%"
        Label3.Text = "Cargando Información espere por favor . . ."

        'ubicando o centrando el panel
        Panel.Left = (Me.Width - Panel1.Width) / 2
        'ubicando o centrando el panel
        Panel.Top = (Me.Height - Panel1.Height) / 2
        '*Aseguramos que todos los cambio se realicen
        Panel.Refresh()

        ' Excel is started through COM automation; on error the instance is closed in the Catch
        ' block.
        Dim Libro As New Microsoft.Office.Interop.Excel.Application
        Dim Hoja As Microsoft.Office.Interop.Excel.Worksheet
        Try

            Hoja = Libro.Workbooks.Add.Worksheets("Hoja1")

            '*Creamos los encabezados
            Dim Encabezado As Int32 = 1
            ' Header cells are filled only for visible columns, keeping Excel column j in step
            ' with the j counter of the data loop.
            For Each Columna As DataGridViewColumn In DGV.Columns
                If Columna.Visible = True Then
                    Hoja.Cells.Item(1, Encabezado) = Columna.HeaderText.ToString
                    Hoja.Cells.Item(1, Encabezado).Interior.Color = Color.DarkGreen
                    Hoja.Cells.Item(1, Encabezado).Font.Color = Color.White
                    Hoja.Cells.Item(1, Encabezado).Font.Bold = 1
                    Hoja.Cells.Item(1, Encabezado).Font.Size = 9
                    Hoja.Cells.Item(1, Encabezado).Font.Name = "Tahoma"
                    Hoja.Cells.Item(1, Encabezado).HorizontalAlignment = 3
                    Encabezado = Encabezado + 1
                End If
            Next

            '*Comenzamos a llenar las celdas
            For i As Integer = 0 To DGV.Rows.Count - 1

                '*Obtenemos la fila actual
                Dim Fila As DataGridViewRow = DGV.Rows(i)

                '*Mostramos en el panel el progreso
                Panel.Refresh()
                ProgresBar.Refresh()
                ProgresBar.Value = i + 1

                Dim j As Int32 = 1
                '*Recorremos todas las columnas de la fila
                For Each Columna As DataGridViewColumn In DGV.Columns
                    If Columna.Visible = True Then
                        Dim IndexColumnas As Integer = Columna.Index
                        ' Sets a text number format on a first-column cell for this row before the
                        ' values are written, so Excel does not reinterpret that text.
                        Hoja.Cells(1)(i + 2).NumberFormat = "@"
                        ' Data starts on sheet row 2 because row 1 holds the headers; j moves only
                        ' on visible columns.
                        Hoja.Cells.Item(i + 2, j) = DGV.Item(IndexColumnas, i).Value
                        j = j + 1
                    End If
                Next
                Label1.Refresh()
                Label2.Refresh()
                ' Integer percent. With 3 rows, the first row gives 100/3 × 1 = 33.3, stored as
                ' 33, and the last gives 100.
                progres = (100 / t) * (i + 1)
                '*Mostramos el progreso en la barra segun los registros de la bata
                Label1.Text = Fila.Cells("Descrip").Value & " ***CARGADO***"
                Label2.Text = progres & "%  Completado"

            Next
            Hoja.Columns.AutoFit

            Hoja.Cells(1)(2).Activate()

            '*Si el archivo existe lo eliminamos
            If System.IO.File.Exists(Rut) Then
                System.IO.File.Delete(Rut)
            End If

            '*Guardamos los cambios en el libro y lo abrimos
            Hoja.SaveAs(Rut)
            ' The saved file is reopened in the same Excel instance and shown to the user.
            Libro.Workbooks.Open(Rut)
            Libro.Visible = True
            Hoja = Nothing
            Libro = Nothing

            Label3.Refresh()
            Label3.Text = t & " " & "registros cargados "
            Label3.Refresh()
            '*Ocultamos el panel y prendemos los campos de edicion
            Panel.Visible = False


            Boton1.Visible = True
            ApagPrendButton(Me, True)
            ApagPrendComboBox(Me, True)
            ApagPrendDateTimePicker(Me, True)
        Catch ex As Exception

            ' On failure the Excel instance is closed without prompts, and the panel stays up
            ' showing the error until BtnAcep1 is pressed.
            If Libro IsNot Nothing Then
                Libro.DisplayAlerts = False
                Libro.Quit()
                Libro = Nothing
            End If

            '*Si ocurrion un error se lo comunicamos
            Boton1.Visible = True
            Label3.Text = "Error" & vbNewLine & ex.Message
            Label3.Refresh()
            'ubicando o centrando el panel
            CentrarPanel()
            Exit Sub

        End Try
    End Sub
    ''' <summary>
    ''' Records Texto3's new height for CentrarPanel.
    ''' </summary>
    Private Sub Texto3_SizeChanged(sender As Object, e As EventArgs) Handles Texto3.SizeChanged
        NH = Texto3.Size.Height
    End Sub
    ''' <summary>
    ''' Grows Panel1 by Texto3's height minus 18, then centres it on the form; with NH = 50 the
    ''' panel gains 32 pixels. The growth adds to the current size each time this runs.
    ''' </summary>
    Public Sub CentrarPanel()

        Dim PanelW As Integer = Panel1.Size.Width
        Dim PanelH As Integer = Panel1.Size.Height
        Dim T As Integer = NH - 18

        Panel1.Size = New System.Drawing.Size(PanelW, PanelH + T)

        'ubicando o centrando el panel
        Panel1.Left = (Me.Width - Panel1.Width) / 2
        'ubicando o centrando el panel
        Panel1.Top = (Me.Height - Panel1.Height) / 2
    End Sub

    ''' <summary>
    ''' Sets up the payroll connection. A stored active connection is tested and, if it works, saved
    ''' to settings; otherwise Form27 asks for new data. Form26 and a refresh follow only when a
    ''' connection is in place.
    ''' </summary>
    Private Sub ConexiónANominaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConexiónANominaToolStripMenuItem.Click

        Dim res As String
        res = RespPreguntaOtros(2)
        If (res = "Si") Then
            Autorizado = "2"

            Dim DataInstActual As DataTable = ImpuestosVZLA_ISLR.MostrarConeXActivaNOM

            If DataInstActual.Rows.Count > 0 Then

                'Si tiene instancia establecida usarla
                Dim CadConVW As String
                CadConVW = DataInstActual.Rows(0)("CadConexNom").ToString
                ' The instance name is saved to settings and to ImpuestosVZLA_ISLR only after
                ' ConexionNom succeeds with the stored string.
                If ImpuestosVZLA_ISLR.ConexionNom(CadConVW) Then
                    My.Settings.InstAct = DataInstActual.Rows(0)("DesIstan").ToString
                    ImpuestosVZLA_ISLR.Instancia = DataInstActual.Rows(0)("DesIstan").ToString
                    My.Settings.Save()
                    Form26.ShowDialog()
                    Form26.Close()
                    FiltrarRetencionesISLR()
                End If
            Else
                'Si no tiene Instancia Mostrar Formulario para establecer los datos
                Form27.ShowDialog()
                Form27.Close()
                ' Form26 and the refresh run only when Form27 left a working payroll connection.
                If ImpuestosVZLA_ISLR.ConexNom Then
                    Form26.ShowDialog()
                    Form26.Close()
                    FiltrarRetencionesISLR()
                End If

            End If
        ElseIf res = "No" And Autorizado = "0" Then
            'Para que el proceso quede en Cero
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", vbCritical)

        Else
            MsgBox("No tiene permiso para configurar conexión a Nomina", vbCritical)
        End If
    End Sub

    ''' <summary>
    ''' Opens the fixed-data dialog, then reloads so that the added records appear in the grid and
    ''' totals.
    ''' </summary>
    Private Sub AgergarDatosFijosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgergarDatosFijosToolStripMenuItem.Click
        Form46.ShowDialog()
        Form46.Close()
        FiltrarRetencionesISLR()
    End Sub

    Private Sub ResetConexiónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetConexiónToolStripMenuItem.Click
        Beep()
        ' Only an explicit Yes clears the stored payroll connection; afterwards the same set-up
        ' path as with no stored instance follows.
        If MsgBox("Esta seguro de borrar la configuración de la conexión actual de la nomina ? ? ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes Then 'es igual a Si
            ImpuestosVZLA_ISLR.ResetConexNOM()
            Form27.ShowDialog()
            Form27.Close()
            If ImpuestosVZLA_ISLR.ConexNom Then
                Form26.ShowDialog()
                Form26.Close()
                FiltrarRetencionesISLR()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds up every grid row into four label totals: the taxable amount of rows with invoice
    ''' number "NA", the taxable amount of all other rows, the grand total, and the total
    ''' withholding.
    ''' </summary>
    Public Sub MontoPagar()

        Dim Total As Decimal
        Dim MontoPagar As Decimal
        Dim MontoRet As Decimal
        Dim ImponN As Decimal
        Dim ImponE As Decimal

        For Cont1 As Integer = 0 To TransRet.Rows.Count - 1

            Dim Fila As DataGridViewRow = TransRet.Rows(Cont1)
            Dim NroDocGrid As String = CStr(Fila.Cells("NumeroFactura").FormattedValue)
            ' A null sign counts as +1, so rows without a sign add; rows with -1 subtract from
            ' every total.
            Dim Signo As Integer = If(IsDBNull(Fila.Cells("Signo").Value) = True, 1, Fila.Cells("Signo").Value)

            ' Rows whose invoice number is exactly "NA" go to the total shown in Label9, which the
            ' audit text calls payroll; every other row goes to Label5.
            If NroDocGrid = "NA" Then
                ImponN = ImponN + (Fila.Cells("MontoOperacion").Value * Signo)
            Else
                ImponE = ImponE + (Fila.Cells("MontoOperacion").Value * Signo)
            End If
            '*****Se realice la suma de impuesto retenido por delante 
            MontoRet = (((Fila.Cells("MontoOperacion").Value * Fila.Cells("PorcentajeRetencion").Value) / 100) - Fila.Cells("Sustraendo").Value) * Signo

            ' Withholding per row is amount × percent / 100 − subtrahend, times the sign. For
            ' example, 1000 at 3% with subtrahend 10 gives 30 − 10 = 20, or −20 when the sign is
            ' −1.
            MontoPagar = MontoPagar + MontoRet

            Total = Total + (Fila.Cells("MontoOperacion").Value * Signo)

        Next

        ' Shown with the current culture's grouping and decimal symbols; RegistroAudi later copies
        ' these label texts as they are.
        Label5.Text = Format(ImponE, "##,##.##")
        Label9.Text = Format(ImponN, "##,##.##")
        Label11.Text = Format(Total, "##,##.##")
        Label6.Text = Format(MontoPagar, "##,##.##")

    End Sub

    ''' <summary>
    ''' Copies the visible grid columns into a DataTable, writes it as XML, then rewrites the file
    ''' line by line to set the declaration and the root attributes.
    ''' </summary>
    Private Sub DATAGRIDVIEW_TO_XML(ByVal DGV As DataGridView, ByVal Ruta As String)
        '*Intentamos crear el documento XML
        XmlCreado = False
        Try

            ' RIFN is set on the shared module so the root attribute below carries the RIF without
            ' hyphens.
            ImpuestosVZLA_ISLR.RIFN = Replace(RIF, "-", "")

            '*Creamos una nueva tabla
            Dim DT As New DataTable("DetalleRetencion")
            Dim DTRow1 As DataRow
            '*Creamos las columnas segun los encabezados
            For Each Columna As DataGridViewColumn In DGV.Columns

                If Columna.Visible = True Then
                    ' Columns are added without a type, so every value is stored as text in the
                    ' current culture.
                    DT.Columns.Add(Columna.Name.ToString)
                End If

            Next

            '*Comenzamos a agregar filas
            For i As Integer = 0 To DGV.Rows.Count - 1

                Dim Fila As DataGridViewRow = DGV.Rows(i)

                '*Creamos las nuevas filas
                DTRow1 = DT.NewRow

                For Each Columna As DataGridViewColumn In DGV.Columns

                    If Columna.Visible = True Then

                        Dim IndexCol As Integer = Columna.Index
                        Dim FieldDB As String = Columna.Name.ToString
                        Select Case FieldDB
                            Case "RifRetenido"
                                ' RIF hyphens and spaces are stripped in the grid cell itself, so
                                ' the grid shows the stripped RIF after the export.
                                DGV.Item(IndexCol, i).Value = Trim(Replace(DGV.Item(IndexCol, i).Value, "-", ""))
                        End Select
                        DTRow1(FieldDB) = DGV.Item(IndexCol, i).Value
                    End If
                Next

                DT.Rows.Add(DTRow1)

            Next
            '*Creamos el Dataset y le agregamos la tabla
            Dim DS As New DataSet("RelacionRetencionesISLR")
            ' Because the table belongs to this DataSet, WriteXml uses the DataSet name as the
            ' root element, so the closing tag matches the root element rewritten below.
            DS.Tables.Add(DT)

            '*Serializamos la tabla en un archivo XML
            Dim Route As String = Ruta
            DT.WriteXml(Route)
            '*El siguiente codigo lo usamos para agregar los nodos padres
            'es un poco pesado pero es la única manera en la que he
            'encontrado para realizarlo

            '*Leemos el XML generado con un Streamreader
            Dim DataReader As New IO.StreamReader(Route)
            Dim CadenaXML(0) As String
            Dim I2 As Integer = 0
            Dim Cadena As String = DataReader.ReadLine
            ' Reading stops at the first empty line or at the end of the file, since VB treats a
            ' Nothing from ReadLine as equal to "".
            While Not Cadena = ""
                ReDim Preserve CadenaXML(I2)
                CadenaXML(I2) = Cadena
                I2 = I2 + 1
                Cadena = DataReader.ReadLine
            End While
            DataReader.Close()

            '*Recreamos el XML con un StreamWriter para poder agregar los nodos padres con sus respectivos atributos
            Dim DataWriter As New IO.StreamWriter(Route)
            For T As Integer = 0 To CadenaXML.Length - 1
                CadenaXML(0) = "<?xml version=" & Chr(34) & "1.0" & Chr(34) & " encoding=" & Chr(34) & "ISO-8859-1" & Chr(34) & "?> "
                CadenaXML(1) = "<RelacionRetencionesISLR RifAgente=" & Chr(34) & ImpuestosVZLA_ISLR.RIFN & Chr(34) & " Periodo=" & Chr(34) & Periodo & Chr(34) & ">"
                ' Every line has its commas turned into dots, which turns es-ES decimal commas
                ' into dots and also changes any comma inside text values.
                CadenaXML(T) = Replace(CadenaXML(T), ",", ".")
                DataWriter.WriteLine(CadenaXML(T))
            Next
            DataWriter.Close()

            XmlCreado = True
            MsgBox("Archivo Generado correctamente en la siguiente dirección:" & Chr(13) & Ruta, MsgBoxStyle.Information)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Writes an audit entry for the created XML, using the amounts shown in Label5, Label9 and
    ''' Label6, so MontoPagar must already have filled them.
    ''' </summary>
    Public Sub RegistroAudi()
        Dim Caso As String = ""
        Dim M1 As String = Label5.Text
        Dim M2 As String = Label9.Text
        Dim M3 As String = Label6.Text

        Caso = " Monto imponible en compras: " & M1 & vbNewLine & " Monto imponible en nominas: " & M2 & vbNewLine & " Monto total a pagar: " & M3 & vbNewLine

        Auditoria.Caso = "XML de ISLR Periodo  " & Periodo & "  Creado" & vbNewLine & Caso

        Auditoria.InsertarRegAudi(Auditoria.Caso, Periodo, "", "", "XML-ISLR")

    End Sub

    ''' <summary>
    ''' Starts a window drag from the menu bar and remembers where inside it the press happened.
    ''' </summary>
    Private Sub MenuStrip1_MouseDown(sender As Object, e As MouseEventArgs) Handles MenuStrip1.MouseDown
        ex = e.X
        ey = e.Y
        Arrastre = True
    End Sub

    Private Sub MenuStrip1_MouseUp(sender As Object, e As MouseEventArgs) Handles MenuStrip1.MouseUp
        Arrastre = False
    End Sub

    ''' <summary>
    ''' While the button is held, the form is moved with the cursor, taking away the offset saved at
    ''' press time.
    ''' </summary>
    Private Sub MenuStrip1_MouseMove(sender As Object, e As MouseEventArgs) Handles MenuStrip1.MouseMove
        If Arrastre Then
            Me.Location = Me.PointToScreen(New Point((MousePosition.X - Me.Location.X) - ex, (MousePosition.Y - Me.Location.Y) - ey))
        End If
    End Sub

    ''' <summary>
    ''' Shows on screen the withholding report for the current grid row, found by its NroUnico.
    ''' </summary>
    Private Sub Btn_Pantalla_Click(sender As Object, e As EventArgs) Handles Btn_Pantalla.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        If TransRet.RowCount > 0 Then

            Dim FilaImp As DataGridViewRow = TransRet.CurrentRow
            If FilaImp IsNot Nothing Then

                'Asignando el nombre del reporte segun la opcion
                RepNombre = ReportName("Retención de impuesto")
                'Asignando el nro Unico del documento 
                RepNroUnico = FilaImp.Cells("NroUnico").FormattedValue
                ImprimirRPT("0", RepNombre, "Pantalla", "1", "NroUnico", "'" & RepNroUnico & "'", "=", "Screen")
            End If
        End If
    End Sub

    Private Sub Btn_Pdf_Click(sender As Object, e As EventArgs) Handles Btn_Pdf.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        If TransRet.RowCount > 0 Then

            Dim FilaImp As DataGridViewRow = TransRet.CurrentRow
            If FilaImp IsNot Nothing Then

                'Asignando el nombre del reporte segun la opcion
                RepNombre = ReportName("Retención de impuesto")
                RepNroUnico = FilaImp.Cells("NroUnico").FormattedValue
                RepNumeroD = FilaImp.Cells("NumeroFactura").FormattedValue

                Dim RutaReporte As String
                'Creando el save file dialog
                With SaveFileDialog1
                    .FileName = RepNombre & " Nro " & RepNumeroD & ".pdf"
                    .Filter = "All files (*.PDF*)|*.PDF*"
                    If SaveFileDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                        RutaReporte = SaveFileDialog1.FileName
                        ' The result counts as success unless the first word of ImprimirRPT's
                        ' return text is "Error"; only then is the user offered to open the PDF.
                        If Split(ImprimirRPT("0", RepNombre, RutaReporte, "1", "NroUnico", "'" & RepNroUnico & "'", "=", "PDF"), " ")(0) <> "Error" Then
                            Beep()
                            If MsgBox("Documento Creado Satisfactoriamente ! ! !" & vbNewLine & "Desea abrir el archivo ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = vbYes Then
                                Process.Start(RutaReporte)
                            End If
                        End If
                    End If
                End With
            End If
        End If
    End Sub

    Private Sub Btn_Imprimir_Click(sender As Object, e As EventArgs) Handles Btn_Imprimir.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        If TransRet.RowCount > 0 Then

            Dim FilaImp As DataGridViewRow = TransRet.CurrentRow
            If FilaImp IsNot Nothing Then

                'Asignando el nombre del reporte segun la opcion
                RepNombre = ReportName("Retención de impuesto")
                RepNroUnico = FilaImp.Cells("NroUnico").FormattedValue

                Dim Ruta As String = ""
                Dim Copias As String = ""

                '*Creamos el Dialog
                With PrintDialog1
                    .AllowSomePages = True
                    .PrintToFile = True
                    If PrintDialog1.ShowDialog = System.Windows.Forms.DialogResult.OK Then

                        ' The chosen printer name and copy count are passed on to ImprimirRPT;
                        ' copies are passed as text.
                        Ruta = PrintDialog1.PrinterSettings.PrinterName
                        Copias = PrintDialog1.PrinterSettings.Copies
                        ImprimirRPT("0", RepNombre, Ruta, Copias, "NroUnico", "'" & RepNroUnico & "'", "=", "Printer")
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Starts the email preparation in the background; a click while the worker is still busy is
    ''' ignored.
    ''' </summary>
    Private Sub Btn_Email_Click(sender As Object, e As EventArgs) Handles Btn_Email.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        If TransRet.RowCount > 0 Then
            If Not (BackgroundWorker1.IsBusy) Then
                BackgroundWorker1.WorkerSupportsCancellation = True
                BackgroundWorker1.RunWorkerAsync()
            End If
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ReportCorreo()
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. Every read or write of a control goes through Me.Invoke, while
    ''' the report globals are set from the current row before the PDF is written into
    ''' RutReportEmail.
    ''' </summary>
    Public Sub ReportCorreo()
        CorreoOk = False
        Try

            'Siempre que se invoke se muestra el progress
            Me.Invoke(New MethodInvoker(Sub() PanelMail.Visible = True))
            ' RowCount is read on the UI thread through Invoke, and the result is then converted
            ' back to an Integer here.
            If CInt(Me.Invoke(New Func(Of Integer)(Function() TransRet.RowCount))) > 0 Then

                Dim FilaImp As DataGridViewRow = CType(Me.Invoke(New Func(Of DataGridViewRow)(Function() TransRet.CurrentRow)), DataGridViewRow)
                If FilaImp IsNot Nothing Then

                    'Asignando el nombre del reporte segun la opcion
                    RepNombre = ReportName("Retención de impuesto")
                    ' The row's cells are read on the UI thread to fill the globals the email form
                    ' uses: number, document, supplier code and address.
                    Me.Invoke(New MethodInvoker(Sub()
                                                    RepNroUnico = FilaImp.Cells("NroUnico").FormattedValue
                                                    RepNumeroD = FilaImp.Cells("NumeroFactura").FormattedValue

                                                    CodProvClie = FilaImp.Cells("CodProv").FormattedValue
                                                    RepEmail = FilaImp.Cells("Email").FormattedValue
                                                End Sub))

                    My.Computer.FileSystem.CreateDirectory(RutReportEmail)

                    'Hay que eliminar los reportes viejos para evitar que se adjunten cuando no los mandan a crear
                    Dim TheFiles() As String = System.IO.Directory.GetFiles(RutReportEmail, "*.pdf")
                    For Each FileToDel As String In TheFiles
                        IO.File.Delete(FileToDel)
                    Next

                    ' The PDF path is built from the report name and the invoice number, and is
                    ' kept in RutaPrimerDoc for the email step.
                    RutaPrimerDoc = RutReportEmail & RepNombre & " Nro " & RepNumeroD & ".pdf"

                    ImprimirRPT("0", RepNombre, RutaPrimerDoc, "1", "NroUnico", "'" & RepNroUnico & "'", "=", "PDF")

                End If
            End If
            ' Reached also when there is no current row, so the email form can open without a
            ' newly generated PDF.
            CorreoOk = True

        Catch x As Exception
            MessageBox.Show(x.Message, "Error report correo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' This runs on the UI thread after ReportCorreo. Report_Email opens only when ReportCorreo
        ' finished without an error.
        FiltroBusq2 = "Proveedores"
        PanelMail.Visible = False
        If CorreoOk Then
            Report_Email.ShowDialog()
            Report_Email.Close()
        End If
    End Sub

End Class
