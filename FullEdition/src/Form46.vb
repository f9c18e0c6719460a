' Lets the user build a list of income-tax withholding rows in a grid and save it through
' ImpuestosVZLA_ISLR. Rows can be typed in, imported from an Excel sheet or exported to one. The
' grid is bound to a DataTable from MostrarManualXML, and typed rows and deletions go through that
' table, so column names such as RifRetenido must match across the table, the sheet and the save
' call. Panel1, with its labels and progress bar, shows export progress and import or export
' errors. CentrarPanel sizes it from the height that Texto3_SizeChanged last recorded.
Imports System.Data.OleDb
Imports System.IO
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel

Public Class Form46
    ''' <summary>
    ''' Mouse offset inside Label1 when a drag starts; Arrastre is true only between MouseDown and
    ''' MouseUp, and MouseMove uses all three to move the form.
    ''' </summary>
    Dim ex As Integer
    Dim ey As Integer
    Dim Arrastre As Boolean
    ''' <summary>
    ''' Height of Texto3 from its last SizeChanged event; while it is still 0, CentrarPanel gives
    ''' the panel a height of 100 + (0 - 18) = 82.
    ''' </summary>
    Dim NH As Integer
    Private Sub Form46_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call Utilitarios.Configuracion_Regional_Personalizado()
        CargarMultidata()
        CentrarPanel()
    End Sub
    Sub CargarMultidata()
        ' CargarMultiDataISLR looks columns up by name, so it can only run after this binding has
        ' created them.
        MultiData.DataSource = ImpuestosVZLA_ISLR.MostrarManualXML()
        CargarMultiDataISLR()
        ' Amount, percentage and subtrahend start at zero written with a decimal comma, the same
        ' text the LostFocus handlers restore when a box is left empty.
        TextBox5.Text = "0,00"
        TextBox6.Text = "0,00"
        TextBox7.Text = "0,00"
        CargarComboTipo()
    End Sub
    ''' <summary>
    ''' Value 0 means supplier and 1 employee; Button1 stores the selected value in EsEmpleado, and
    ''' Button5 treats a cell reading 1 as an employee.
    ''' </summary>
    Sub CargarComboTipo()
        Dim tp As New DataTable
        tp.Columns.Add("Tipo")
        tp.Columns.Add("Descrip")
        tp.Rows.Add("0", "Proveedor")
        tp.Rows.Add("1", "Empleado")
        ComboBox1.DataSource = tp
        ComboBox1.ValueMember = "Tipo"
        ComboBox1.DisplayMember = "Descrip"
        ' Setting the text picks the matching row, which raises SelectedIndexChanged and starts
        ' the form with invoice, control and concept locked to NA, NA and 001.
        ComboBox1.Text = "Empleado"
    End Sub
    Sub CargarMultiDataISLR()
        MultiData.Columns("RifRetenido").HeaderText = "Rif"
        MultiData.Columns("CodigoConcepto").HeaderText = "Cod Reten"
        MultiData.Columns("NumeroFactura").HeaderText = "Nro Factura"
        MultiData.Columns("NumeroControl").HeaderText = "Nro Control"
        MultiData.Columns("MontoOperacion").HeaderText = "Monto"
        MultiData.Columns("PorcentajeRetencion").HeaderText = "%"
        MultiData.Columns("Sustraendo").HeaderText = "Sustraendo"
        MultiData.Columns("EsEmpleado").HeaderText = "Es Empleado"
        ' Every column of the bound table except these eight is hidden, but hidden columns stay in
        ' the table and are still written by ExportarExcel.
        For Each columna As DataGridViewColumn In MultiData.Columns
            Dim Busqueda = columna.Name.ToString
            If Busqueda = "RifRetenido" Or Busqueda = "NumeroFactura" Or Busqueda = "NumeroControl" Or
                Busqueda = "CodigoConcepto" Or Busqueda = "MontoOperacion" Or Busqueda = "PorcentajeRetencion" _
            Or Busqueda = "Sustraendo" Or Busqueda = "EsEmpleado" Then
                columna.Visible = True
            Else
                columna.Visible = False
            End If
        Next
        MultiData.Columns("RifRetenido").Width = 100
        MultiData.Columns("NumeroFactura").Width = 100
        MultiData.Columns("NumeroControl").Width = 100
        MultiData.Columns("CodigoConcepto").Width = 60
        MultiData.Columns("MontoOperacion").Width = 120
        MultiData.Columns("PorcentajeRetencion").Width = 50
        MultiData.Columns("Sustraendo").Width = 80
        MultiData.Columns("EsEmpleado").Width = 60
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'si precionas el boton mas 1
        Dim s1 As String = TextBox1.Text + "|"
        Dim s2 As String = TextBox2.Text + "|"
        Dim s3 As String = TextBox3.Text + "|"
        Dim s4 As String = TextBox4.Text + "|"
        Dim s5 As String = TextBox5.Text + "|"
        Dim s6 As String = TextBox6.Text + "|"
        Dim s7 As String = TextBox7.Text + "|"
        Dim s8 As String = ComboBox1.SelectedValue & "|"
        ' The boxes must not contain a pipe, since each one would add a field and move later
        ' values into the wrong columns; eight fields split into nine parts, the last one empty.
        Clientes.Seleccion = s1 + s2 + s3 + s4 + s5 + s6 + s7 + s8
        ' An empty Rif adds nothing and shows no message; Seleccion is still cleared below.
        If TextBox1.Text <> "" Then
            Dim Partir() = Split(Clientes.Seleccion, "|")
            'busca duplicidad
            If Not MultiData.Rows.Cast(Of DataGridViewRow).Any(Function(x) CStr(x.Cells("RifRetenido").Value) = Partir(0) _
                                                               And CStr(x.Cells("NumeroFactura").Value) = Partir(1) _
                                                               And CStr(x.Cells("CodigoConcepto").Value) = Partir(3)) Then
                ' Reached only when no row has the same Rif, invoice number and concept code
                ' together, so the same Rif with another invoice or concept is accepted. The row
                ' goes into the DataTable behind the grid, and the binding displays it.
                Dim Dt As DataTable = TryCast(MultiData.DataSource, DataTable)
                Dim dtRow As DataRow = Dt.NewRow()
                dtRow("RifRetenido") = Partir(0)
                dtRow("NumeroFactura") = Partir(1)
                dtRow("NumeroControl") = Partir(2)
                dtRow("CodigoConcepto") = Partir(3)
                dtRow("MontoOperacion") = Partir(4)
                dtRow("PorcentajeRetencion") = Partir(5)
                dtRow("Sustraendo") = Partir(6)
                dtRow("EsEmpleado") = Partir(7)
                Dt.Rows.Add(dtRow)
                ' Moves the grid selection to the new row, found by Rif and invoice number.
                Call Utilitarios.PosicionarFilaDG_2("RifRetenido", "NumeroFactura", Partir(0), Partir(1), MultiData)
            Else
                MsgBox("Este RIF ya esta registrado!!!", vbExclamation)
            End If
        End If
        Clientes.Seleccion = ""
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        'si precionas el boton menos 2
        If MultiData.Rows.Count > 0 Then
            ' Each selected row is deleted through its bound DataRow; rows added since loading are
            ' removed outright, while loaded rows become marked as deleted and leave the view.
            For Each Fila As DataGridViewRow In MultiData.SelectedRows
                Fila.DataBoundItem.Delete()
            Next
            MultiData.Focus()
        End If
    End Sub
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub
    Private Sub Button4_Click_1(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Ut As String = ""
        With SaveFileDialog1
            .FileName = "FormatoManualXML.xlsx"
            .Filter = "Excel|*.xlsx;*.xlsx|xlsx|*.xlsx|xls|*.xls"
        End With
        If SaveFileDialog1.ShowDialog = DialogResult.OK Then
            Ut = SaveFileDialog1.FileName
            ' Writes the grid into a new workbook at the chosen path and opens it in Excel, with
            ' Panel1 and its controls showing progress.
            Call ExportarExcel(MultiData, Ut, Panel1, Texto1, Texto2, Texto3, ProgressBar1, BtnAcep1)
        End If
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Import replaces the whole grid source, so rows typed in earlier are dropped. A cancelled
        ' or failed import returns Nothing and leaves the grid as it was.
        Dim Importado As DataTable = ImportarExcel()
        If Importado IsNot Nothing Then MultiData.DataSource = Importado
        ' Blank amount, percentage and subtrahend cells become 0, and rows whose EsEmpleado reads
        ' 1 get the same NA, NA and 001 the form uses for typed employees.
        If MultiData.Rows.Count > 0 Then
            For Each FL As DataGridViewRow In MultiData.Rows
                If FL.Cells("MontoOperacion").FormattedValue = "" Then
                    FL.Cells("MontoOperacion").Value = "0"
                End If
                If FL.Cells("PorcentajeRetencion").FormattedValue = "" Then
                    FL.Cells("PorcentajeRetencion").Value = "0"
                End If
                If FL.Cells("Sustraendo").FormattedValue = "" Then
                    FL.Cells("Sustraendo").Value = "0"
                End If
                If CStr(FL.Cells("EsEmpleado").FormattedValue) = "1" Then
                    FL.Cells("NumeroFactura").Value = "NA"
                    FL.Cells("NumeroControl").Value = "NA"
                    FL.Cells("CodigoConcepto").Value = "001"
                End If
            Next
        End If
    End Sub
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        ' The stored list is cleared first and the whole grid is then saved; both calls report
        ' failure as text whose first word is Error.
        Dim Borrar As String = ImpuestosVZLA_ISLR.BorrarFormatoManualXML()
        Dim Borrar2 = Split(Borrar, " ")
        If Borrar2(0) = "Error" Then
            MsgBox(Borrar, vbExclamation)
        Else
            ' With an empty grid the clear still happens but nothing is saved.
            If MultiData.Rows.Count > 0 Then
                Dim Guardar As String = ImpuestosVZLA_ISLR.GuardarFormatoManualXML(MultiData)
                Dim Guardar2 = Split(Guardar, " ")
                If Guardar2(0) = "Error" Then
                    MsgBox(Guardar, vbExclamation)
                Else
                    MsgBox("Registros guardados satisfactoriamente!!!", vbInformation)
                    Me.Close()
                End If
            End If
        End If
        ' An empty reply from the clear closes the form, which also covers the empty-grid case
        ' above.
        If Borrar = "" Then
            Me.Close()
        End If
    End Sub
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Try
            Beep()
            If MsgBox("Quiere descargar el complemento AccessDatabaseEngine_2007_X64 ?",
                      MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                ' Opens the provider installer in the default browser; Button7 is made visible by
                ' the import and export error paths.
                System.Diagnostics.Process.Start("http://www.downloads-host.example/file/AccessDatabaseEngine_2007_X64.exe")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbExclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the rows of sheet Hoja1 as a DataTable, or Nothing when the dialog is cancelled or,
    ''' after the error is shown on Panel1, when reading fails.
    ''' </summary>
    Function ImportarExcel() As DataTable
        Try
            Dim nombre_hoja As String = "Hoja1"
            Dim conn As String = ""
            Dim RutaExcel As String = ""
            With OpenFileDialog1
                .FileName = "FormatoManualXML.xlsx"
                .Filter = "Archivo|*.xls;*.xlsx|Excel|*.xls|Excel|*.xlsx"
            End With
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                RutaExcel = OpenFileDialog1.FileName
            End If
            If RutaExcel <> "" Then
                Dim extension As String = Path.GetExtension(RutaExcel).ToLowerInvariant()
                conn = "Data Source=" & RutaExcel
                ' The extension is compared in lower case, so ".XLSX" is accepted too.
                If extension = ".xls" Then
                    ' Jet reads .xls and ACE reads .xlsx; HDR=YES takes the first row as column
                    ' names, letting the query select by the grid's names, and IMEX=1 reads mixed
                    ' columns as text.
                    conn &= ";Provider=Microsoft.Jet.OLEDB.4.0;Extended Properties='Excel 8.0;HDR=YES;IMEX=1'"
                ElseIf extension = ".xlsx" Then
                    conn &= ";Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties='Excel 12.0 Xml;HDR=YES;IMEX=1'"
                Else
                    Throw New ArgumentException("La extensión " + extension + " del archivo no está permitida!!!")
                End If
                ' A sheet lacking any of these eight columns, or not named Hoja1, makes the query
                ' fail and lands in the Catch.
                Dim consulta As String =
                    "SELECT RifRetenido,NumeroFactura,NumeroControl,CodigoConcepto,MontoOperacion,PorcentajeRetencion,Sustraendo,EsEmpleado " &
                    "FROM [" & nombre_hoja & "$]"
                Using dt As New DataTable()
                    Using comando As New OleDbDataAdapter(consulta, conn)
                        comando.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' The error goes on the shared panel, and Button7 is shown so the provider can be
            ' downloaded.
            Panel1.Visible = True
            Texto3.Text = "Error consultando archivo Excel" & vbCrLf & ex.Message
            Button7.Visible = True
            CentrarPanel()
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Writes a header row and one sheet row per grid row, saves to Rut and reopens the file in a
    ''' visible Excel. Column names come from MultiData, not DGV, and every column except NroUnico
    ''' is written, hidden ones included; values are read from DGV by those names.
    ''' </summary>
    Public Sub ExportarExcel(DGV As DataGridView, Rut As String, Panel As Panel, Label1 As Label, Label2 As Label,
                             Label3 As Label, ProgresBar As ProgressBar, Boton1 As Button)
        ' Buttons stay disabled for the run and are re-enabled here only on success; after a
        ' failure BtnAcep1 is shown, and its click re-enables them.
        ApagPrendButton(Me, False)
        Dim Total As Integer = DGV.RowCount
        Dim Porcentaje As Integer = 0
        Panel1.Size = New Size(370, 100)
        Boton1.Visible = False
        Panel.Visible = True
        ProgresBar.Refresh()
        ProgresBar.Minimum = 0
        ' Maximum equals the row count so the bar moves one step per row.
        ProgresBar.Maximum = Total
        ProgresBar.Value = 0
        Label1.Text = ""
        Label2.Text = "0%"
        Label3.Text = "Cargando Información espere por favor . . ."
        Panel1.Left = (Me.Width - Panel1.Width) / 2
        Panel1.Top = (Me.Height - Panel1.Height) / 2
        Panel.Refresh()
        Dim xlApp As New Excel.Application
        Try
            Dim wb As Excel.Workbook = xlApp.Workbooks.Add
            ' Expects the new workbook to hold a sheet named Hoja1, the same name ImportarExcel
            ' reads, so an exported file can be imported again.
            Dim hojaDestino As Excel.Worksheet = wb.Worksheets("Hoja1")
            Dim Columna As Integer = 0
            For Each columna1 As DataGridViewColumn In MultiData.Columns
                Dim Busqueda = columna1.Name.ToString
                If Busqueda <> "NroUnico" Then
                    Columna = Columna + 1
                    hojaDestino.Cells(1, Columna) = Busqueda
                    hojaDestino.Cells(1, Columna).Interior.Color = Color.DarkGreen
                    hojaDestino.Cells(1, Columna).Font.Color = Color.White
                    hojaDestino.Cells(1, Columna).Font.Bold = 1
                    hojaDestino.Cells(1, Columna).Font.Size = 9
                    hojaDestino.Cells(1, Columna).Font.Name = "Tahoma"
                    hojaDestino.Cells(1, Columna).HorizontalAlignment = 3
                End If
            Next
            For i As Integer = 0 To DGV.RowCount - 1
                Dim row As DataGridViewRow = DGV.Rows(i)
                Panel.Refresh()
                ProgresBar.Refresh()
                ProgresBar.Value = i + 1
                Columna = 0
                For Each columna1 As DataGridViewColumn In MultiData.Columns
                    Dim Busqueda = columna1.Name.ToString
                    If Busqueda <> "NroUnico" Then
                        Columna = Columna + 1
                        ' Cells(n) on the whole sheet is cell n of row 1, and the second index
                        ' moves down from it, so for i = 0 this sets columns A to D of row 2 to
                        ' text format before values land there, keeping codes as typed.
                        hojaDestino.Cells(1)(i + 2).NumberFormaT = "@"
                        hojaDestino.Cells(2)(i + 2).NumberFormaT = "@"
                        hojaDestino.Cells(3)(i + 2).NumberFormaT = "@"
                        hojaDestino.Cells(4)(i + 2).NumberFormaT = "@"
                        hojaDestino.Cells(i + 2, Columna) = DGV(Busqueda, i).Value
                    End If
                Next
                Label1.Refresh()
                Label2.Refresh()
                ' The Double result is rounded into the Integer; with Total = 3 the steps show 33,
                ' 67 and 100.
                Porcentaje = (100 / Total) * (i + 1)
                Label1.Text = row.Cells("RifRetenido").Value & " ***CARGADO***"
                Label2.Text = Porcentaje & "%  Completado"
            Next
            hojaDestino.Columns.AutoFit()
            hojaDestino.Cells(1)(2).Activate()
            ' SaveAs would otherwise stop on an existing file, so it is deleted first.
            If File.Exists(Rut) Then
                File.Delete(Rut)
            End If
            hojaDestino.SaveAs(Rut)
            xlApp.Workbooks.Open(Rut)
            xlApp.Visible = True
            hojaDestino = Nothing
            xlApp = Nothing
            Label3.Refresh()
            Label3.Text = Total & " registros cargados "
            Label3.Refresh()
            Panel.Visible = False
            Boton1.Visible = True
            ApagPrendButton(Me, True)
        Catch ex As Exception
            ' On failure Excel is quit without prompts so the half-built workbook is not left
            ' open; the panel stays up with the message.
            If xlApp IsNot Nothing Then
                xlApp.DisplayAlerts = False
                xlApp.Quit()
                xlApp = Nothing
            End If
            Boton1.Visible = True
            Button7.Visible = True
            Label3.Text = "Error" & vbCrLf & ex.Message
            Label3.Refresh()
            CentrarPanel()
        End Try
    End Sub
    ''' <summary>
    ''' Closes the shared panel and re-enables buttons, combo boxes and date pickers, which covers
    ''' the export error path that leaves buttons disabled.
    ''' </summary>
    Private Sub BtnAcep1_Click(sender As Object, e As EventArgs) Handles BtnAcep1.Click
        Panel1.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendComboBox(Me, True)
        ApagPrendDateTimePicker(Me, True)
    End Sub
    Private Sub Texto3_SizeChanged(sender As Object, e As EventArgs) Handles Texto3.SizeChanged
        NH = Texto3.Size.Height
    End Sub
    ''' <summary>
    ''' Height is 100 plus however far Texto3 has grown beyond 18 pixels; a message 50 pixels tall
    ''' gives 100 + 32 = 132. The panel is then centered in the form.
    ''' </summary>
    Sub CentrarPanel()
        Dim w As Integer = Panel1.Size.Width
        Dim H As Integer = Panel1.Size.Height
        Dim NH1 As Integer = NH - 18
        Panel1.Size = New Size(w, 100 + NH1)
        Panel1.Left = (Me.Width - Panel1.Width) / 2
        Panel1.Top = (Me.Height - Panel1.Height) / 2
    End Sub
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Each KeyPres call passes the next control and a flag of 0 for text fields or 1 for the
        ' three amount boxes; SelectAll on the next box runs on every key press, not only when
        ' focus moves.
        KeyPres(TextBox1, e, TextBox2, 0)
        TextBox2.SelectAll()
    End Sub
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        KeyPres(TextBox2, e, TextBox3, 0)
        TextBox3.SelectAll()
    End Sub

    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        KeyPres(TextBox3, e, TextBox4, 0)
        TextBox4.SelectAll()
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        KeyPres(TextBox4, e, TextBox5, 0)
        TextBox5.SelectAll()
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        KeyPres(TextBox5, e, TextBox6, 1)
        TextBox6.SelectAll()
    End Sub
    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        KeyPres(TextBox6, e, TextBox7, 1)
        TextBox7.SelectAll()
    End Sub
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        KeyPres(TextBox7, e, ComboBox1, 1)
        ComboBox1.SelectAll()
    End Sub
    Private Sub TextBox5_LostFocus(sender As Object, e As EventArgs) Handles TextBox5.LostFocus
        ' An amount box left empty falls back to 0,00, so Button1 never sends an empty amount.
        If TextBox5.Text = "" Then
            TextBox5.Text = "0,00"
        End If
    End Sub
    Private Sub TextBox6_LostFocus(sender As Object, e As EventArgs) Handles TextBox6.LostFocus
        If TextBox6.Text = "" Then
            TextBox6.Text = "0,00"
        End If
    End Sub
    Private Sub TextBox7_LostFocus(sender As Object, e As EventArgs) Handles TextBox7.LostFocus
        If TextBox7.Text = "" Then
            TextBox7.Text = "0,00"
        End If
    End Sub
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Employees carry no invoice, so the three boxes are locked to NA, NA and 001, matching
        ' what Button5 writes for imported employee rows; choosing supplier unlocks and clears
        ' them.
        If ComboBox1.Text = "Empleado" Then
            TextBox2.Enabled = False
            TextBox3.Enabled = False
            TextBox4.Enabled = False
            TextBox2.Text = "NA"
            TextBox3.Text = "NA"
            TextBox4.Text = "001"
        Else
            TextBox2.Enabled = True
            TextBox3.Enabled = True
            TextBox4.Enabled = True
            TextBox2.Text = ""
            TextBox3.Text = ""
            TextBox4.Text = ""
        End If
    End Sub
    Private Sub Label1_MouseDown(sender As Object, e As MouseEventArgs) Handles Label1.MouseDown
        ex = e.X
        ey = e.Y
        Arrastre = True
    End Sub
    Private Sub Label1_MouseUp(sender As Object, e As MouseEventArgs) Handles Label1.MouseUp
        Arrastre = False
    End Sub
    Private Sub Label1_MouseMove(sender As Object, e As MouseEventArgs) Handles Label1.MouseMove
        If Arrastre Then
            ' The cursor's screen position minus the form location and the grab offset is turned
            ' back into screen coordinates, so the form follows the cursor while Arrastre is set.
            Me.Location = Me.PointToScreen(New Point(MousePosition.X - Me.Location.X - ex, MousePosition.Y - Me.Location.Y - ey))
        End If
    End Sub
End Class
