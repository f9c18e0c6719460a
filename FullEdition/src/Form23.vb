' Lists bank reconciliations for a chosen bank and date range, lets the user tick rows, and
' reverses the ticked ones after a permission check and a confirmation. Load sets the culture and
' default dates, adds the checkbox column, fills the bank list and runs the first filter.
' Committing a bank or pressing Enter in a date box reruns FiltrarBancos, which rebinds the grid
' and then reapplies the column layout. The delete button counts ticked rows, calls
' BorrarConciliaciones, writes an audit entry from the same ticks, and only then refreshes,
' because the refresh rebinds the grid.
Imports System.ComponentModel

Public Class Form23
    Dim TipoReg As String
    Dim CodBorr As String
    Dim FuenteCelda As Font
    Private Sub Form23_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Application.CurrentCulture = New System.Globalization.CultureInfo("es-ES")
        CodMod = "16"
        Autorizado = "2"
        ' Builds the first day of the current month (day 17 becomes day 01) and parses it back
        ' under the es-ES culture set above.
        DateTimePicker1.Value = Format(Now, "01/MM/yyyy")
        DateTimePicker2.Value = Format(Now, "dd/MM/yyyy")
        ' The "Sel" column is unbound, so its ticks live only in the grid rows; ticked cells store
        ' 1 and unticked ones store 0.
        Dim CheckBoxColumn As New DataGridViewCheckBoxColumn
        EdoConc.Columns.Add(CheckBoxColumn)
        CheckBoxColumn.Name = "Sel"
        CheckBoxColumn.Width = 40
        CheckBoxColumn.TrueValue = 1
        CheckBoxColumn.FalseValue = 0
        CheckBoxColumn.DisplayIndex = 0
        CheckBoxColumn.Frozen = False

        CargarComboBancos()
        FiltrarBancos()
    End Sub
    Public Sub CargarComboBancos()
        ComboBox1.DataSource = Nothing
        With ComboBox1
            .DataSource = Bancos.MostrarBancos("", True)
            .ValueMember = "CodBanc"
            .DisplayMember = "Descrip"
        End With
        Dim Tabla = TryCast(ComboBox1.DataSource, DataTable)
        Dim Fila As DataRow
        Fila = Tabla.NewRow
        Fila("CodBanc") = ""
        Fila("Descrip") = "Todos"
        Tabla.Rows.Add(Fila)
        ComboBox1.Text = "Todos"
    End Sub
    Public Sub FiltrarBancos()
        Dim decha, dechaH As String
        ' Both ends are sent as yyyyMMdd strings with the time part dropped.
        decha = DateTimePicker1.Value.Date.ToString("yyyyMMdd")
        dechaH = DateTimePicker2.Value.Date.ToString("yyyyMMdd")
        CodBanc = ComboBox1.SelectedValue.ToString
        EdoConc.DataSource = MostrarConciliaciones(CodBanc, decha, dechaH)
        CargarEdoConc()
    End Sub
    Public Sub CargarEdoConc()
        EdoConc.Columns("Descrip").HeaderText = "Descripción"
        EdoConc.Columns("FechaF").HeaderText = "Fecha"
        EdoConc.Columns("Banco").HeaderText = "Banco"
        EdoConc.Columns("FechaF").DefaultCellStyle.Format = "dd/MM/yyyy"
        ' Makes every column read-only and hides all but the four listed, so "Sel" has to be made
        ' editable again after the loop.
        For Each column As DataGridViewColumn In EdoConc.Columns
            Dim columnName = column.Name.ToString
            EdoConc.Columns(columnName).ReadOnly = True
            If ((columnName = "Descrip") Or (columnName = "FechaF") Or (columnName = "Banco") Or (columnName = "Sel")) Then
                column.Visible = True
            Else
                column.Visible = False
            End If
        Next
        EdoConc.Columns("Sel").ReadOnly = False
        EdoConc.Columns("Sel").Width = 40
        EdoConc.Columns("Descrip").Width = 350
        EdoConc.Columns("FechaF").Width = 100
        EdoConc.Columns("Banco").Width = 300
    End Sub

    Private Sub EdoConc_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles EdoConc.CellFormatting
        ' Builds one 8-point font from the first cell's font family and reuses it for every later
        ' cell instead of creating one per cell.
        If FuenteCelda Is Nothing Then
            FuenteCelda = New Font(e.CellStyle.Font.Name, 8, FontStyle.Regular)
        End If
        e.CellStyle.Font = FuenteCelda
    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox1.SelectionChangeCommitted
        ' While the DataSource is being set, SelectedValue can be the row object itself, whose
        ' text is its type name; that case skips the filter.
        If ComboBox1.SelectedValue.ToString = "System.Data.DataRowView" Then Exit Sub Else FiltrarBancos()
    End Sub

    Private Sub DateTimePicker1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePicker1.KeyPress
        ' Code 13 is Enter. Marking it handled suppresses the default handling, and focus moves on
        ' to the end date.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            DateTimePicker2.Focus()
            FiltrarBancos()
        End If
    End Sub

    Private Sub DateTimePicker2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles DateTimePicker2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            FiltrarBancos()
        End If
    End Sub

    Private Sub Form23_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        Form24.Close()
        Form5.Show()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim resp As String
        ' Only "Si" allows deletion. "No" with Autorizado "0" means the user's level can't
        ' authorise, and any other answer means no permission.
        resp = RespPreguntaOtros(1)
        If resp = "Si" Then
            Autorizado = "2"
            If EdoConc.RowCount > 0 Then
                Dim Borrar As Integer = 0
                For Each row As DataGridViewRow In EdoConc.Rows
                    ' A tick cell that was never clicked holds Nothing, which VB converts to
                    ' False, so it isn't counted.
                    If row.Cells("Sel").Value Then
                        Borrar += 1
                    End If
                Next
                If Borrar > 0 Then
                    Beep()
                    ' 6 is the Yes result.
                    If MsgBox("Seleccionó " & Borrar & " conciliaciones desea reversarlas?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = 6 Then
                        BorrarConciliaciones()
                        TipoReg = "Conciliacion"
                        RegistroAudi()
                        FiltrarBancos()
                    End If
                Else
                    MsgBox("No tiene selecciones disponibles para esta operación", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
            Else
                MsgBox("No tiene conciliaciones disponibles para esta operación", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Exit Sub
            End If
        ElseIf resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
            Exit Sub
        Else
            MsgBox("No tiene permiso para borrar Conciliaciones", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
        End If
    End Sub
    Sub RegistroAudi()
        Modulo = "Bancos"
        Dim ldgRows As DataGridViewRowCollection
        Dim Detalle As String = ""
        ldgRows = EdoConc.Rows
        Dim intCt As Int32
        Dim Seleccion As DataGridViewRow
        For intCt = 0 To ldgRows.Count - 1
            Seleccion = EdoConc.Rows(intCt)
            If EdoConc.Rows(intCt).Cells("Sel").Value Then
                ' Reads the hidden NoConc and Descripcion columns, so both must stay in the bound
                ' data even though they aren't shown.
                Detalle = Detalle & " Nro Conciliación " & EdoConc.Rows(intCt).Cells("NoConc").FormattedValue & vbNewLine & " Descripción " & _
                EdoConc.Rows(intCt).Cells("Descrip").FormattedValue & vbNewLine & " Banco " & EdoConc.Rows(intCt).Cells("Descripcion").FormattedValue & _
                vbNewLine & " Fecha " & EdoConc.Rows(intCt).Cells("FechaF").FormattedValue & vbNewLine
            End If
        Next
        ' When no rows are ticked, no audit entry is written.
        If Detalle <> "" Then
            Caso = "Conciliaciones eliminadas con las siguientes caracteristicas:" & vbNewLine & Detalle
            InsertarRegAudi(Caso, "", "", Format(Now, "yyyyMMdd"), Modulo)
        End If
    End Sub

End Class
