' Lets the user search a history of rate changes by text and date range, show the matching rows in
' a grid, and send a report for the same date range to the screen, a printer or a PDF file.
' FiltrarHistoricoTasas reads the filters, queries Factor.MostrarHistorialTasas, binds the result
' to HistData and calls VerHistoricos to relabel, format and hide columns. Each output button
' first calls DocSeleccionado, which fills RepNombre, Param1 and Param2. ImprimirRPT then receives
' those values, so that call must come first.
Imports System.Drawing.Printing

Public Class Form60
    ''' <summary>
    ''' Report dates in yyyy-MM-dd form, set by DocSeleccionado and read by the output buttons.
    ''' </summary>
    Private Param1, Param2 As String
    ''' <summary>
    ''' Cached grid font, created on the first cell format and reused afterwards.
    ''' </summary>
    Private FuenteCelda As Font

    Private Sub Form60_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The culture is set before filtering so that later formatting follows Spanish
        ' conventions.
        Application.CurrentCulture = New System.Globalization.CultureInfo("es-ES")
        Utilitarios.Configuracion_Regional_Personalizado()

        FiltrarHistoricoTasas()

        VerHistoricos()
    End Sub

    Public Sub FiltrarHistoricoTasas()
        ' A typed * is sent as %, so the text AB* is passed as AB%.
        Dim Doc As String = Replace(TextBox1.Text, "*", "%")
        ' Both dates are passed as compact yyyyMMdd strings, and only the date part of each picker
        ' is used.
        Dim FecIni As String = Format(DateTimePicker1.Value, "yyyyMMdd")
        Dim FecFin As String
        FecFin = Format(DateTimePicker2.Value, "yyyyMMdd")

        Me.HistData.DataSource = Factor.MostrarHistorialTasas(Doc, FecIni, FecFin)
        If Me.HistData.DataSource IsNot Nothing Then VerHistoricos()
        TextBox1.SelectAll()
    End Sub

    Public Sub VerHistoricos()
        HistData.Columns("CodTas").HeaderText = "Cod"
        HistData.Columns("FechaTasa").HeaderText = "Fecha"
        HistData.Columns("TasAnt").HeaderText = "Ant"
        HistData.Columns("TasAct").HeaderText = "Act"
        HistData.Columns("Usuario").HeaderText = "Usuario"
        HistData.Columns("CodEsta").HeaderText = "Estación"

        ' Rates show at least two and up to four decimals, with group separators.
        HistData.Columns("TasAnt").DefaultCellStyle.Format = "#,##0.00##"
        HistData.Columns("TasAct").DefaultCellStyle.Format = "#,##0.00##"
        HistData.Columns("FechaTasa").DefaultCellStyle.Format = "dd/MM/yyyy HH:mm"

        ' Only the six listed columns stay visible, and every other column the query returns is
        ' hidden.
        For Each col As DataGridViewColumn In HistData.Columns
            Select Case col.Name.ToString
                Case "CodTas", "FechaTasa", "TasAnt", "TasAct", "Usuario", "CodEsta"
                    col.Visible = True
                Case Else
                    col.Visible = False
            End Select
        Next

        HistData.Columns("CodTas").Width = 40
        HistData.Columns("FechaTasa").Width = 150
        HistData.Columns("TasAnt").Width = 100
        HistData.Columns("TasAct").Width = 100
        HistData.Columns("Usuario").Width = 200
        HistData.Columns("CodEsta").Width = 80

    End Sub

    Private Sub ServProd_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles HistData.CellFormatting
        Dim fontSize As Integer = 8
        ' The font is built once, at size 8, from the first formatted cell's font name. This
        ' avoids creating a new Font on every cell paint.
        If FuenteCelda Is Nothing Then
            FuenteCelda = New Font(e.CellStyle.Font.Name, fontSize, FontStyle.Regular)
        End If
        e.CellStyle.Font = FuenteCelda
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter's character code 13 equals Keys.Enter. Marking it handled consumes the key, and
        ' then the search runs.
        If Asc(e.KeyChar) = Keys.Enter Then
            e.Handled = True
            FiltrarHistoricoTasas()
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        FiltrarHistoricoTasas()
    End Sub

    Private Sub DateTimePicker1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        ' The key goes to the shared helper, with the next control in tab order, and then the grid
        ' is re-queried on every key press.
        Utilitarios.KeyPres(DateTimePicker1, e, DateTimePicker2, 0)
        FiltrarHistoricoTasas()
    End Sub

    Private Sub DateTimePicker2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        Utilitarios.KeyPres(DateTimePicker2, e, TextBox1, 0)
        FiltrarHistoricoTasas()
    End Sub

    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        Me.Close()
    End Sub

    Public Sub DocSeleccionado()
        ' The report name and dates are set only when the grid has a current row.
        If HistData.CurrentRow IsNot Nothing Then
            RepNombre = "Historicos de Tasas"
            Param1 = Format(DateTimePicker1.Value, "yyyy-MM-dd")
            Param2 = Format(DateTimePicker2.Value, "yyyy-MM-dd")
        End If
    End Sub

    Private Sub Btn_Pantalla_Click(sender As Object, e As EventArgs) Handles Btn_Pantalla.Click

        If HistData.Rows.Count > 0 Then
            DocSeleccionado()
            ' The parameter names, quoted values and operators are comma-separated lists that line
            ' up by position: FECHAINI gets Param1 and FECHAFIN gets Param2.
            ImprimirRPT("1", RepNombre, "Pantalla", "1", ":FECHAINI,:FECHAFIN", "'" & Param1 & "','" & Param2 & "'", "=,=", "Screen")
        End If
    End Sub

    Private Sub Btn_Imprimir_Click(sender As Object, e As EventArgs) Handles Btn_Imprimir.Click
        If HistData.Rows.Count > 0 Then
            DocSeleccionado()

            With PrintDialog1
                .AllowSomePages = True
                .PrintToFile = True
            End With

            If PrintDialog1.ShowDialog() = DialogResult.OK Then
                ' The chosen printer name and copy count are passed through to ImprimirRPT.
                NombreImp = PrintDialog1.PrinterSettings.PrinterName
                CantCopia = PrintDialog1.PrinterSettings.Copies
                ImprimirRPT("1", RepNombre, NombreImp, CantCopia, ":FECHAINI,:FECHAFIN", "'" & Param1 & "','" & Param2 & "'", "=,=", "Printer")
            End If
        End If
    End Sub

    Private Sub Btn_Pdf_Click(sender As Object, e As EventArgs) Handles Btn_Pdf.Click

        If HistData.Rows.Count > 0 Then
            DocSeleccionado()
            Dim Ficher As String
            Dim nombrearchivo As String
            ' The suggested file name joins the report name and both dates in dd-MM-yy form.
            nombrearchivo = RepNombre + " Del " & Format(DateTimePicker1.Value, "dd-MM-yy") & " Al " & Format(DateTimePicker2.Value, "dd-MM-yy")
            With SaveFileDialog1
                .FileName = (nombrearchivo + ".pdf")
                .Filter = "All files (*.PDF*)|*.PDF*"
            End With

            If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
                Ficher = SaveFileDialog1.FileName
                ' An empty string returned by ImprimirRPT is treated as success, and only then is
                ' the user offered to open the file.
                If ImprimirRPT("1", RepNombre, Ficher, "1", ":FECHAINI,:FECHAFIN", "'" & Param1 & "','" & Param2 & "'", "=,=", "PDF") = "" Then
                    Beep()
                    If MsgBox("Documento Creado Satisfactoriamente!!!" & vbCrLf & "Desea abrir PDF? . . .", vbQuestion + vbYesNo) = vbYes Then
                        Process.Start(Ficher)
                    End If
                End If
            End If
        End If

    End Sub

End Class
