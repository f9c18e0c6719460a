' Splits a document's total across payment-instrument rows in a DataGridView bound to a DataTable,
' with one blank row always kept at the end for new input. On load it reads the document number,
' type and total from Form10, shows the total converted by a reference currency factor, loads
' stored payment rows and appends the blank row. Entering a code fills the row from an instrument
' lookup, and entering an amount caps it against the remaining balance in TotalizarRestante.
' TotalizarPago writes the sum of all amounts to Label7. Button1 accepts only when that sum equals
' the total exactly, then strips blank rows and calls FormasPagos with the document type and
' number.
Imports System.Data.OleDb
Public Class Form11
    Dim Filtro As New Propiedades
    ''' <summary>
    ''' Code of the current row's instrument, passed to the search dialog as its filter.
    ''' </summary>
    Dim CPB As String

    Private Sub Form11_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Spanish culture makes comma the decimal separator, so literals such as "0,00" and CDec
        ' on label text parse as decimals throughout the form.
        Application.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Configuracion_Regional_Personalizado()

        NumeroD = Form10.Label9.Text
        TipoFac = Form10.Label10.Text
        ' Dots become commas so the text parses under es-ES; for example "1234.5" becomes "1234,5"
        ' and shows as 1234,50.
        Label2.Text = Format(Convert.ToDecimal(Replace(Form10.TextBox3.Text, ".", ",")), "####0.00")

        'SI HAY FACTOR DE MONEDA
        Dim DataM As DataTable = MostrarSACONF()
        If DataM.Rows.Count > 0 Then
            Dim Factor = CDec(DataM.Rows(0).Item("FactorM"))
            Dim SimbFac As String = DataM.Rows(0).Item("SimbFac").ToString()
            Dim UsaFactor As Integer = CInt(DataM.Rows(0).Item("UsaFactorM"))

            Me.Label4.Text = Trim("Factor moneda referencial " + Format(Factor, "#,##0.00") + " " + SimbFac)

            ' Mode 2 multiplies by the factor, any other mode divides, with a factor of zero or
            ' less replaced by 1. With total 100 and factor 40, mode 2 shows 4.000,00 and the
            ' other modes show 2,50.
            If UsaFactor = 2 Then
                Label3.Text = Format((CDec(Label2.Text) * Factor), "#,##0.00")
            Else
                Label3.Text = Format((CDec(Label2.Text) / If(Factor > 0, Factor, 1)), "#,##0.00")
            End If
        End If

        CargarDataPago()
        TotalizarPago()

        InsertarFilaVacia(DataPago, "CodTarj", True)

    End Sub

    Sub CargarDataPago()
        DataPago.DataSource = FormasPagos.MostrarPagosCancelT(TipoFac, NumeroD)

        DataPago.RowTemplate.Height = 30

        DataPago.Columns("CodTarj").HeaderText = "Codigo"
        DataPago.Columns("Descrip").HeaderText = "Descripción"
        DataPago.Columns("Monto").HeaderText = "Monto"
        DataPago.Columns("FechaE").HeaderText = "Fecha"
        DataPago.Columns("IGTF").HeaderText = "IGTF"

        DataPago.Columns("Monto").DefaultCellStyle.Format = "##0.00##"
        DataPago.Columns("IGTF").DefaultCellStyle.Format = "##0.00##"
        DataPago.Columns("FechaE").DefaultCellStyle.Format = "dd/MM/yyyy"

        ' Outside Venezuela this is empty, so the IGTF column no longer matches this Case, falls
        ' to Case Else and is hidden.
        Dim VenIGTF As String = If(Conex.PaisAct = "Venezuela", "IGTF", "")

        For Each columna As DataGridViewColumn In DataPago.Columns
            columna.SortMode = DataGridViewColumnSortMode.NotSortable
            columna.HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Select Case columna.Name
                Case "CodTarj", "Descrip", "Monto", VenIGTF, "FechaE"
                    columna.Visible = True
                Case Else
                    columna.Visible = False
            End Select
        Next

        DataPago.Columns("IGTF").ReadOnly = True
        DataPago.Columns("FechaE").ReadOnly = True

        DataPago.Columns("Monto").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataPago.Columns("IGTF").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataPago.Columns("FechaE").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

        DataPago.Columns("CodTarj").Width = 80
        DataPago.Columns("Descrip").Width = 260
        DataPago.Columns("Monto").Width = 110
        DataPago.Columns("IGTF").Width = 60
        DataPago.Columns("FechaE").Width = 80
    End Sub

    Sub TotalizarPago()
        Dim MontoT As Decimal

        If DataPago.RowCount > 0 Then

            For Each Fila As DataGridViewRow In DataPago.Rows
                ' A blank amount counts as zero; the literal "0,00" converts to 0 under the es-ES
                ' culture.
                Dim MontoG As Decimal = If(Fila.Cells("Monto").FormattedValue = "", "0,00", Fila.Cells("Monto").Value)
                MontoT += MontoG
            Next
            Label7.Text = Format(MontoT, "##0.00##")
        Else
            Label7.Text = "0,00"
        End If
    End Sub

    ''' <summary>
    ''' Moving to another cell shows that row's instrument in Label1, remembers its code for the
    ''' search filter and refreshes the total.
    ''' </summary>
    Private Sub DataPago_CurrentCellChanged(sender As Object, e As EventArgs) Handles DataPago.CurrentCellChanged
        If DataPago.RowCount > 0 Then
            Dim Fila As DataGridViewRow = DataPago.CurrentRow

            If Not Fila Is Nothing Then
                Label1.Text = CStr(Fila.Cells("DesTarj").FormattedValue)
                CPB = CStr(Fila.Cells("CodTarj").FormattedValue)
                TotalizarPago()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The grid reuses its editing TextBox, so removing the handler before adding it keeps exactly
    ''' one KeyPress subscription.
    ''' </summary>
    Private Sub DataPago_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataPago.EditingControlShowing
        Dim validar As TextBox = CType(e.Control, TextBox)
        RemoveHandler validar.KeyPress, AddressOf Validar_Keypress
        AddHandler validar.KeyPress, AddressOf Validar_Keypress
    End Sub

    ''' <summary>
    ''' Filters keys typed into the Monto column only; dot and comma are both turned into a comma,
    ''' so the comma branch below does the real check. And binds tighter than Or, so digits and
    ''' backspace always pass, while a comma passes only when the text has none yet.
    ''' </summary>
    Private Sub Validar_Keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim C1 As Integer = DataPago.CurrentCell.ColumnIndex
        If DataPago.Columns(C1).Name.ToString = "Monto" Then
            Dim key As Char = e.KeyChar
            Dim txtbox As TextBox = CType(sender, TextBox)
            If e.KeyChar = "." Or e.KeyChar = "," Then
                e.KeyChar = ","
                key = ","
            End If

            If Char.IsNumber(key) Or key = ChrW(Keys.Back) Or key = "." And Not txtbox.Text.Contains(".") Then
                e.Handled = False
            ElseIf Char.IsNumber(key) Or key = ChrW(Keys.Back) Or key = "," And Not txtbox.Text.Contains(",") Then
                e.Handled = False
            Else
                e.Handled = True
            End If
            Dim N1 As Integer
            ' Reversing the text makes InStrRev return the first comma's position counted from the
            ' end. For "1,2345" that is 5, meaning four decimals, so the text is cleared. The
            ' check sees the text before the current key is applied.
            If InStr(1, txtbox.Text, ",") > 0 Then
                N1 = InStrRev(StrReverse(txtbox.Text), ",")
            End If
            txtbox.MaxLength = 15
            If N1 > 4 Then
                txtbox.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles the edited column. A code fills the row and gives it the remaining balance, an
    ''' amount is converted and capped, and an empty date is reset to today. The total is refreshed
    ''' in every case.
    ''' </summary>
    Private Sub DataPago_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataPago.CellEndEdit
        Dim Fila As Integer = e.RowIndex
        Dim Columna As Integer = e.ColumnIndex
        Dim CampoAct As String = DataPago.Columns(Columna).Name.ToString
        Dim Linea As DataGridViewRow = DataPago.Rows(Fila)
        Dim MontoI As Decimal = If(Label2.Text = "", 0, Label2.Text)
        Dim Campo As String = Trim(Linea.Cells("CodTarj").FormattedValue)

        If CampoAct = "CodTarj" Then

            If Campo <> "" Then

                ' The instrument's own Monto field is what the row stores as its conversion
                ' Factor.
                Dim Dt As DataTable = FormasPagos.MostrarInstrumentosPagos(Campo, "")

                If Dt.Rows.Count > 0 Then

                    Label1.Text = Dt.Rows(0).Item("Descrip").ToString()
                    Linea.Cells("Descrip").Value = Dt.Rows(0).Item("Descrip").ToString()
                    Linea.Cells("MontoMEx").Value = "0,00"
                    Linea.Cells("Monto").Value = "0,00"
                    Linea.Cells("DesTarj").Value = Dt.Rows(0).Item("Descrip").ToString()
                    Linea.Cells("TipoIns").Value = Dt.Rows(0).Item("TipoIns").ToString()
                    Linea.Cells("Factor").Value = Dt.Rows(0).Item("Monto").ToString()
                    Linea.Cells("TipoTra").Value = Dt.Rows(0).Item("TipoTra").ToString()
                    Linea.Cells("ImpuestoD").Value = Dt.Rows(0).Item("ImpuestoD").ToString()
                    Linea.Cells("FechaE").Value = Format(Now, "dd/MM/yyyy")

                    ' Flag 1 skips currency conversion; the amount was just set to zero, so
                    ' TotalizarRestante fills the row with the whole remaining balance.
                    TotalizarRestante(Fila, 1)
                    InsertarFilaVacia(DataPago, "CodTarj", True)

                Else
                    ' An unknown code is cleared, leaving the row blank.
                    Linea.Cells("CodTarj").Value = ""
                End If

            End If

        ElseIf CampoAct = "Monto" Then

            If Campo = "" Then
                ' An amount on a row without a code is reset to zero.
                Linea.Cells("Monto").Value = "0"
            Else
                If Linea.Cells("Monto").FormattedValue = "" Then Linea.Cells("Monto").Value = "0,00"
                If Linea.Cells("Factor").FormattedValue = "" Then Linea.Cells("Factor").Value = "0,00"

                TotalizarRestante(Fila, 0)

            End If
        ElseIf CampoAct = "FechaE" Then
            If Linea.Cells("FechaE").FormattedValue = "" Then
                Linea.Cells("FechaE").Value = Format(Now, "dd/MM/yyyy")
            End If
        End If

        TotalizarPago()

    End Sub

    ''' <summary>
    ''' Computes what this row may take as the document total minus every other row's amount, then
    ''' stores the converted amount, foreign equivalent, description and tax. EsCodTarj 1 keeps the
    ''' amount as entered, while 0 converts a typed foreign amount first.
    ''' </summary>
    Sub TotalizarRestante(ByRef NroFila As Integer, ByVal EsCodTarj As Integer)
        Dim MontoI As Decimal = If(Replace(Label2.Text, ".", ",") = "", 0, Label2.Text)
        Dim Fila As DataGridViewRow = DataPago.Rows(NroFila)

        Dim CodT As String = Fila.Cells("CodTarj").Value
        Dim FactorC As Decimal = Fila.Cells("Factor").Value
        Dim SoloDivisas As Integer = Fila.Cells("TipoIns").Value
        Dim TipoConv As Integer = Fila.Cells("TipoTra").Value
        Dim DesTarj As String = Fila.Cells("DesTarj").Value
        Dim Monto As Decimal = If(Fila.Cells("Monto").FormattedValue = "", 0, Fila.Cells("Monto").Value)
        Dim MontoR As Decimal = 0
        Dim MontoP As Decimal
        Dim MontoD As Decimal
        Dim ImpuestoI As Decimal

        If CodT <> "" Then
            For Each Fi As DataGridViewRow In DataPago.Rows

                If Fi.Index <> NroFila Then
                    MontoR += If(Fi.Cells("Monto").FormattedValue = "", 0, Fi.Cells("Monto").Value)
                End If
            Next

            'MONTO GIRADO - MONTO RESTANTE
            MontoP = MontoI - MontoR

            ' Conversion applies only to instruments with TipoIns 0 and a factor above 1, on
            ' manual amount edits. With 10 typed and factor 40, TipoConv 0 gives 400,00 and
            ' TipoConv 1 gives 0,25.
            If SoloDivisas = 0 And FactorC > 1 And EsCodTarj = 0 Then
                If TipoConv = 0 Then
                    Fila.Cells("Monto").Value = Format(Monto * FactorC, "#,##0.00")
                    Monto = Monto * FactorC
                End If

                If TipoConv = 1 Then
                    Fila.Cells("Monto").Value = Format(Monto / FactorC, "#,##0.00")
                    Monto = Monto / FactorC
                End If
            End If

            ' The amount is capped at the remaining balance, and zero takes all of it. With a
            ' total of 500, other rows at 100 and 450 entered, the row gets 400.
            If Monto > MontoP Then
                Fila.Cells("Monto").Value = MontoP
            Else
                If Monto = 0 Then
                    Fila.Cells("Monto").Value = MontoP
                Else
                    Fila.Cells("Monto").Value = Monto
                End If
            End If

            Monto = CDec(Fila.Cells("Monto").Value)

            ' Stores the foreign-currency equivalent and a description showing the amount, the
            ' instrument and the factor.
            If SoloDivisas = 0 And FactorC > 1 Then

                ' The foreign amount is Monto / FactorC, or Monto * FactorC when TipoConv is 1.
                Fila.Cells("MontoMEx").Value = If(TipoConv = 1, Monto * FactorC, Monto / FactorC)

                If TipoConv = 0 Then
                    Fila.Cells("Descrip").Value = Format(Monto / FactorC, "#,##0.00") + " " + DesTarj + " x " + Format(FactorC, "#,##0.00")
                ElseIf TipoConv = 1 Then
                    Fila.Cells("Descrip").Value = Format(Monto * FactorC, "#,##0.00") + " " + DesTarj + " / " + Format(FactorC, "#,##0.00")
                End If

            End If

            ' The tax is the percentage ImpuestoD of the amount; for example 400 at 3 gives 12,00.
            ImpuestoI = If(Fila.Cells("ImpuestoD").FormattedValue = "", 0, Fila.Cells("ImpuestoD").Value)
            Fila.Cells("IGTF").Value = Format(((Fila.Cells("Monto").Value) * ImpuestoI) / 100, "#,##0.00")
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)

        TotalizarPago()

        ' Both labels hold es-ES formatted text, so CDec reads them back as decimals for an exact
        ' comparison.
        Dim MontoI As Decimal = CDec(Label2.Text)
        Dim MontoR As Decimal = CDec(Label7.Text)

        If MontoR < MontoI Then
            MsgBox("El monto es inferior para esta operación", vbExclamation, "Monto Invalido")
            DataPago.Focus()
            Exit Sub

        ElseIf MontoR > MontoI Then
            MsgBox("El monto es superior para esta operación", vbExclamation, "Monto Invalido")
            DataPago.Focus()
            Exit Sub

        ElseIf MontoR = MontoI Then
            ' Blank rows are removed without adding a new one, so only filled rows remain in the
            ' table when FormasPagos is called.
            InsertarFilaVacia(DataPago, "CodTarj", False)

            FormasPagos.InsertarInstrumentoPago(TipoFac, NumeroD)
            Me.Close()
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the instrument search with a button label and filter set as shared variables. The
    ''' choice comes back in Seleccion as fields separated by "|": code, description, TipoIns,
    ''' factor, TipoTra and tax, in the order they are written to the cells below.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        BotonPres = "Instrumentos de Pago"
        FiltroBusq = CPB
        Form32.ShowDialog()
        Form32.Close()
        If Seleccion <> "" Then
            Dim M1() As String = Split(Seleccion, "|")

            ' The new row starts with the full document total as its amount, and TotalizarRestante
            ' then caps it to what remains.
            CType(DataPago.DataSource, DataTable).Rows.Add(
            M1(0),
            M1(1),
            CDec(Label2.Text),
            "0,00",
            CDate(Format(Now, "dd/MM/yyyy")),
            TipoFac,
            NumeroD,
            M1(1))

            InsertarFilaVacia(DataPago, "CodTarj", True)
            Dim ContFilDP As Integer = DataPago.Rows.Count
            DataPago.Focus()
            ' After InsertarFilaVacia the blank row is last, so the newly added row sits at Count
            ' minus 2.
            DataPago.CurrentCell = DataPago("Monto", ContFilDP - 2)
            Dim Fila As DataGridViewRow = DataPago.CurrentRow
            If Not Fila Is Nothing Then
                Fila.Cells("DesTarj").Value = M1(1)
                Fila.Cells("TipoIns").Value = M1(2)
                Fila.Cells("Factor").Value = M1(3)
                Fila.Cells("TipoTra").Value = M1(4)
                Fila.Cells("ImpuestoD").Value = M1(5)
                Fila.Cells("MontoMEx").Value = "0,00"
            End If

            Dim NumeroF As Integer = Fila.Index
            TotalizarRestante(NumeroF, 1)

            Label1.Text = M1(1)
            CPB = M1(0)
            TotalizarPago()
        End If
        ' Cleared so the next dialog's result is not mistaken for this one.
        Seleccion = ""
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        If DataPago.RowCount > 0 Then
            ' Only rows with a code are deleted. AcceptChanges commits the deletion so the row
            ' leaves the table rather than staying marked deleted.
            Dim I As Integer = DataPago.CurrentRow.Index
            If DataPago.Rows(I).Cells("CodTarj").FormattedValue <> "" Then
                Dim FILA As DataGridViewRow = DataPago.CurrentRow

                DataPago.CurrentRow.DataBoundItem.Delete()
                DataPago.DataSource.AcceptChanges()

            End If
        End If

        TotalizarPago()
    End Sub

    ''' <summary>
    ''' Removes every row whose Campo_F cell is blank, then adds one empty row if InsertDelet is
    ''' true. An empty grid just gets one row.
    ''' </summary>
    Public Sub InsertarFilaVacia(ByRef DataGrid As DataGridView, ByVal Campo_F As String, ByVal InsertDelet As Boolean)
        Dim Tabla As DataTable = TryCast(DataGrid.DataSource, DataTable)
        Dim CantFilas As Integer = DataGrid.Rows.Count

        If CantFilas = 0 Then
            Tabla.Rows.Add()
            Exit Sub
        End If

        If CantFilas > 0 Then
            ' The bound is re-read each pass because deletions shrink the grid. The explicit exit
            ' stops at the current end, and lowering F after a deletion re-checks the row that
            ' moved into that index.
            For F As Integer = 0 To DataGrid.Rows.Count
                If F = DataGrid.Rows.Count Then
                    Exit For
                End If

                Dim FilaG As DataGridViewRow = DataGrid.Rows(F)
                If FilaG IsNot Nothing AndAlso CStr(FilaG.Cells(Campo_F).FormattedValue) = "" Then
                    Dim ValorF As String = CStr(FilaG.Cells(Campo_F).FormattedValue)
                    Dim ValorB As String = ""
                    ' The search runs from the top, and blank rows above F were already removed,
                    ' so the first blank row found is the one at F.
                    For B As Integer = 0 To DataGrid.Rows.Count
                        ValorB = CStr(DataGrid.Rows(B).Cells(Campo_F).FormattedValue)
                        If ValorF = ValorB Then
                            DataGrid.Rows(B).DataBoundItem.Delete()
                            F -= 1
                            Exit For
                        End If
                    Next
                End If
            Next

            If InsertDelet Then
                Tabla.Rows.Add()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handling this event without doing anything stops the grid from showing its default error
    ''' dialog on bad cell values.
    ''' </summary>
    Private Sub DataPago_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataPago.DataError

    End Sub

    Private Sub DataPago_CellContentDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataPago.CellContentDoubleClick
        Dim Fila As Integer = e.RowIndex
        Dim Columna As Integer = e.ColumnIndex
        Dim CampoAct As String = DataPago.Columns(Columna).Name.ToString
        Dim Linea As DataGridViewRow = DataPago.Rows(Fila)

        If CampoAct = "FechaE" Then
            ' Seleccion is cleared first, so a non-empty value after the calendar closes means a
            ' date was picked; that date is read from Date_MonthC.
            Seleccion = ""
            Calendario.ShowDialog()
            Calendario.Close()

            If Seleccion <> "" Then
                Linea.Cells("FechaE").Value = Format(Date_MonthC, "dd/MM/yyyy")
            End If

        End If
    End Sub
End Class
