' Shows a grid of per-receipt-type counts and totals for one yyyyMM period, read through
' MostrarVistaCnt_NFC, and exports its visible columns to an Excel workbook through Office
' interop. Load reads the company identity and fills the grid with the period in
' My.Settings.MesCurso. The filter button loads the month chosen in the picker instead, and falls
' back to the current period when that month has no rows. Export shows Panel1 as a progress
' overlay and disables buttons, combo boxes and pickers while it writes; after an error they stay
' disabled until BtnAcep1 is clicked. Label18 serves as the drag handle for moving the window.
Imports System.IO
Imports Microsoft.Office.Interop
Public Class Form35
    'Propiedades
    Dim Usuario As New Propiedades
    Dim NumeroD As New Propiedades
    Dim NumeroN As New Propiedades
    Dim Estacion As New Propiedades
    Dim Caso As New Propiedades
    Dim Modulo As New Propiedades

    ''' <summary>
    ''' RNC is set on Load from the company's RIF and reused in the export file name. Periodo holds
    ''' the yyyyMM currently shown, shared by grid loading, filtering and the file name.
    ''' </summary>
    Dim RNC, Periodo, TipoReg, ResulAudi, Ruta As String
    ''' <summary>
    ''' NH keeps Texto3's latest height for CentrarPanel. ex and ey keep the cursor offset inside
    ''' Label18 at mouse-down; the Catch variable named ex in LlenarExcel is a separate local.
    ''' </summary>
    Dim NH, ex, ey As Integer
    Dim Arrastre As Boolean

    Private Sub Form35_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Application.CurrentCulture = New Globalization.CultureInfo("es-ES")

        Permisologia.CodMod = "23"
        Permisologia.Autorizado = "2"
        Label4.Text = Formato
        '***********************************************
        'Trae información de la empresa para presentarla
        '***********************************************
        Dim Empresa As DataTable = Conex.MostrarSACONF()

        If Empresa.Rows.Count > 0 Then
            Dim RazonSocial = Empresa.Rows(0)("Descrip").ToString
            RNC = Empresa.Rows(0)("RIF").ToString
            Label1.Text = RNC
            Label2.Text = RazonSocial
        Else
            Label1.Text = ""
            Label2.Text = ""
        End If

        GridFormatoActual()

        Me.Text = Formato
        Label18.Text = Me.Text
        ' Centres the overlay: with a form 800 wide and a panel 370 wide, Left becomes (800 - 370)
        ' / 2 = 215.
        Panel1.Left = (Me.Width - Panel1.Width) / 2
        Panel1.Top = (Me.Height - Panel1.Height) / 2
    End Sub

    Sub GridFormatoActual()
        Periodo = My.Settings.MesCurso
        TransRet.DataSource = MostrarVistaCnt_NFC(Periodo)
        Gridg_CantNFC()

        ' Requires a six-digit yyyyMM. For "202403", Mid(5,6) yields "03" and Mid(1,4) yields
        ' "2024", so "01/03/2024" is parsed under the es-ES culture set in Load as 1 March.
        DateTimePicker1.Value = CDate("01/" + Mid(Periodo, 5, 6) + "/" + Mid(Periodo, 1, 4))
    End Sub

    Sub Gridg_CantNFC()
        ' Each name must be a column of the returned table, otherwise Columns(name) gives Nothing
        ' and the assignment throws.
        TransRet.Columns("TipoComprobante").HeaderText = "Tipo de Comprobante"
        TransRet.Columns("Cantidad").HeaderText = "Cant"
        TransRet.Columns("SubTotal").HeaderText = "Sub Total"
        TransRet.Columns("ITBIS").HeaderText = "ITBIS"
        TransRet.Columns("Total_Con_ITBIS").HeaderText = "Total con ITBIS"
        TransRet.Columns("Propina").HeaderText = "Propina"
        TransRet.Columns("TotalG").HeaderText = "Total General"
        TransRet.Columns("TotalE").HeaderText = "Total Efectivo"
        TransRet.Columns("TotalT").HeaderText = "Total Tarjetas"
        TransRet.Columns("TotalC").HeaderText = "Total Cheq Dep Transf"

        TransRet.Columns("TipoComprobante").Width = 200
        TransRet.Columns("Cantidad").Width = 60
        TransRet.Columns("SubTotal").Width = 80
        TransRet.Columns("ITBIS").Width = 80
        TransRet.Columns("Total_Con_ITBIS").Width = 80
        TransRet.Columns("Propina").Width = 80
        TransRet.Columns("TotalG").Width = 80
        TransRet.Columns("TotalE").Width = 80
        TransRet.Columns("TotalT").Width = 80
        TransRet.Columns("TotalC").Width = 80

        ' Hidden columns are skipped by the export, but Descrip is still read there for the
        ' progress text.
        TransRet.Columns("Periodo").Visible = False
        TransRet.Columns("Descrip").Visible = False

        For I = 0 To TransRet.ColumnCount - 1
            TransRet.Columns(I).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
        Next I
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        FiltrarPeriodo()
    End Sub

    Sub FiltrarPeriodo()
        ' Produces the same yyyyMM shape as MesCurso, so GridFormatoActual can parse it back.
        Periodo = Format(DateTimePicker1.Value, "yyyyMM")
        TransRet.DataSource = MostrarVistaCnt_NFC(Periodo)
        Gridg_CantNFC()

        ' Reloading the current period also resets the picker to that month.
        If TransRet.RowCount = 0 Then
            MsgBox("No hay informacion para este periodo", MsgBoxStyle.Information)
            GridFormatoActual()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Exporting only when rows exist also keeps NumReg above zero for the percentage division
        ' in LlenarExcel.
        If TransRet.Rows.Count > 0 Then
            With SaveFileDialog1
                ' With RNC "1-23-45678-9" and Periodo "202403", the name ends in
                ' "_123456789_202403.xlsx".
                .FileName = "DGII_F_" & Formato & "_" & Replace(RNC, "-", "") & "_" & Periodo & ".xlsx"
                .Filter = "Excel|*.xlsx;*.xlsx|xlsx|*.xlsx|xls|*.xls"
            End With

            If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Ruta = SaveFileDialog1.FileName
                ' LlenarExcel also uses Panel1 and TransRet directly, so the controls passed here
                ' must be those same ones.
                LlenarExcel(TransRet, Ruta, Panel1, Texto1, Texto2, Texto3, ProgressBar1, BtnAcep1)
            End If
        End If
    End Sub

    Public Sub LlenarExcel(ByVal DGV As DataGridView, ByVal Rut As String, ByVal Panel As Panel, ByVal Label1 As Label, ByVal Label2 As Label, ByVal Label3 As Label, ByVal ProgresBar As ProgressBar, ByVal Boton1 As Button)
        Dim NumReg, Porcentaje As Integer

        ApagPrendButton(Me, False)
        ApagPrendComboBox(Me, False)
        ApagPrendDateTimePicker(Me, False)

        NumReg = DGV.RowCount
        Porcentaje = 0
        ' The size is reset on every run because CentrarPanel enlarges the panel after an error.
        Panel1.Size = New System.Drawing.Size(370, 100)
        Boton1.Visible = False

        Panel.Visible = True

        ProgresBar.Refresh()
        ProgresBar.Minimum = 0
        ' Maximum equals the row count, so the value i + 1 reaches it on the last row.
        ProgresBar.Maximum = NumReg
        ProgresBar.Value = 0
        Label1.Text = ""
        Label2.Text = "0%"
        Label3.Text = "Cargando Información espere por favor . . ."

        Panel1.Left = (Me.Width - Panel1.Width) / 2
        Panel1.Top = (Me.Height - Panel1.Height) / 2
        Panel.Refresh()

        Dim ExcelApp As New Excel.Application
        Dim ExcelW As Excel.Workbook
        Dim ExcelS As Excel.Worksheets
        Dim ExcelLibroTrabajo As Excel.Worksheet
        Try
            ExcelW = ExcelApp.Workbooks.Add
            ExcelS = ExcelW.Worksheets
            ' The lookup throws when the new workbook has no sheet named "Hoja1" (the default name
            ' depends on Excel's language), which sends control to the Catch block.
            ExcelLibroTrabajo = CType(ExcelS.Item("Hoja1"), Excel.Worksheet)
            'Coloca cabeceras
            Dim pos As Integer = 1
            ' Row 1 holds headers. pos advances only for visible columns, so headers and data
            ' cells line up.
            For Each Colum As DataGridViewColumn In DGV.Columns
                If Colum.Visible Then
                    ExcelLibroTrabajo.Cells(1, pos) = Colum.HeaderText.ToString
                    ''Formato de las cabeceras
                    ExcelLibroTrabajo.Cells(1, pos).Interior.Color = Drawing.Color.DarkGreen
                    ExcelLibroTrabajo.Cells(1, pos).Font.Color = Drawing.Color.White
                    ExcelLibroTrabajo.Cells(1, pos).Font.Bold = 1
                    ExcelLibroTrabajo.Cells(1, pos).Font.Size = 9
                    ExcelLibroTrabajo.Cells(1, pos).Font.Name = "Tahoma"
                    'Centrar
                    ExcelLibroTrabajo.Cells(1, pos).HorizontalAlignment = 3
                    pos = pos + 1
                End If
            Next
            ' The loop bound is read from TransRet while the cells are read from DGV, which only
            ' works while both are the same grid.
            For i As Integer = 0 To TransRet.Rows.Count - 1
                Dim ROW As DataGridViewRow = DGV.Rows(i)
                Panel.Refresh()
                ProgresBar.Refresh()
                ProgresBar.Value = i + 1
                pos = 1
                For Each Colum As DataGridViewColumn In DGV.Columns
                    If Colum.Visible Then
                        Dim codigo As Integer
                        codigo = Colum.Index
                        ' Cells(1) is A1, and indexing it with i + 2 moves down to the row being
                        ' written, so column A of that row is set to text format before values go
                        ' in.
                        ExcelLibroTrabajo.Cells(1)(i + 2).NumberFormat = "@"
                        ' Data starts at row 2 because row 1 holds headers and i starts at 0.
                        ExcelLibroTrabajo.Cells(i + 2, pos) = DGV.Item(codigo, i).Value
                        pos = pos + 1
                    End If
                Next
                Label1.Refresh()
                Label2.Refresh()
                ' With NumReg = 3, row i = 0 gives 33.33, stored as 33 in the Integer, and i = 2
                ' gives 100.
                Porcentaje = (100 / NumReg * (i + 1))
                Label1.Text = ROW.Cells("Descrip").Value & " ***CARGADO***"
                Label2.Text = Porcentaje & "%  Completado"
            Next
            ExcelLibroTrabajo.Columns.AutoFit()
            ExcelLibroTrabajo.Cells(1)(2).Activate()
            ' Removing an existing file first means SaveAs never finds one already at the chosen
            ' path.
            If File.Exists(Rut) Then
                File.Delete(Rut)
            End If
            ExcelLibroTrabajo.SaveAs(Rut)

            ' Excel is made visible and the references are dropped without Quit, so the instance
            ' stays open for the user.
            ExcelApp.Workbooks.Open(Rut)
            ExcelApp.Visible = True
            ExcelLibroTrabajo = Nothing
            ExcelApp = Nothing
            Label3.Refresh()
            Label3.Text = DGV.Rows.Count & " registros cargados "
            Label3.Refresh()

            Panel.Visible = False
            Boton1.Visible = True

            ApagPrendButton(Me, True)
            ApagPrendComboBox(Me, True)
            ApagPrendDateTimePicker(Me, True)
        Catch ex As Exception
            If ExcelApp IsNot Nothing Then
                ExcelApp.DisplayAlerts = False
                ExcelApp.Quit()
                ExcelApp = Nothing
            End If
            Boton1.Visible = True
            Label3.Text = "Error" & vbCrLf & ex.Message
            Label3.Refresh()
            CentrarPanel()
        End Try
    End Sub

    Private Sub Texto3_SizeChanged(sender As Object, e As EventArgs) Handles Texto3.SizeChanged
        ' Texto3 may grow when it shows a long error, and this height is what CentrarPanel uses.
        NH = Texto3.Size.Height
    End Sub

    Sub CentrarPanel()
        Dim X, Y, Yx As Integer
        X = Panel1.Size.Width
        Y = Panel1.Size.Height
        ' The panel grows by the text height beyond 18: a height of 18 adds nothing, while a
        ' height of 60 adds 42.
        Yx = NH - 18
        Panel1.Size = New System.Drawing.Size(X, Y + Yx)

        Panel1.Left = (Me.Width - Panel1.Width) / 2
        Panel1.Top = (Me.Height - Panel1.Height) / 2
    End Sub

    Private Sub BtnAcep1_Click(sender As Object, e As EventArgs) Handles BtnAcep1.Click
        ' Hides the overlay and re-enables the controls that LlenarExcel disabled, whether the
        ' export succeeded or failed.
        Me.Panel1.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendComboBox(Me, True)
        ApagPrendDateTimePicker(Me, True)
    End Sub

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        Me.Close()
        Form31.Close()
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
    ''' Stores where inside the label the press happened, so MouseMove can keep that offset while
    ''' dragging.
    ''' </summary>
    Private Sub Label18_MouseDown(sender As Object, e As MouseEventArgs) Handles Label18.MouseDown
        ex = e.X
        ey = e.Y
        Arrastre = True
    End Sub

    Private Sub Label18_MouseUp(sender As Object, e As MouseEventArgs) Handles Label18.MouseUp
        Arrastre = False
    End Sub

    Private Sub Label18_MouseMove(sender As Object, e As MouseEventArgs) Handles Label18.MouseMove
        ' Recomputes the window position on each move while the button is held, from the cursor
        ' position minus the form location and the stored press offset.
        If Arrastre Then Me.Location = Me.PointToScreen(New Point(MousePosition.X - Location.X - ex, MousePosition.Y - Location.Y - ey))
    End Sub
End Class
