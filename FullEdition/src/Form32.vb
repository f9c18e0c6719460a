' This is a shared lookup dialog that lists one kind of record, chosen by the string in BotonPres,
' and returns the row the user picks. Load and every search call FiltroMultiData. It rebinds
' MultiData from the matching data routine, and CargarMultiData then sets which columns show and
' how wide they are. Seleccionar packs the chosen row into the pipe-separated string Seleccion and
' closes the form. BotonPres, Seleccion and FiltroBusq are read and written here but declared
' elsewhere, so the opening and closing paths must leave them in the state the caller expects.
Imports System.Windows.Forms.DataGridView
Public Class Form32
    ''' <summary>
    ''' ex and ey hold the pointer offset inside Label1 where a drag began. Arrastre is True only
    ''' between MouseDown and MouseUp on that label.
    ''' </summary>
    Dim ex As Integer
    Dim ey As Integer
    Dim Arrastre As Boolean

    Private Sub Form32_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The title shows the raw BotonPres text, the same key that picks the data source, columns
        ' and output format.
        Label1.Text = BotonPres
        FiltroMultiData()
        ' FiltroMultiData already ends by calling CargarMultiData, so this second call repeats the
        ' column layout on the same binding.
        CargarMultiData()
        ' This receives the shared FiltroBusq value and the grid, and runs after the grid has been
        ' bound and laid out.
        PosicionarFilaDG_0(Utilitarios.FiltroBusq, MultiData)
        TextBox1.Focus()
    End Sub

    ''' <summary>
    ''' Rebinds the grid from the routine that matches BotonPres, passing the search text as the
    ''' filter. Each branch compares the whole string exactly, so "Catalago de cuentas" and "Tipos
    ''' de Operación" must match the caller's spelling. If no branch matches, DataSource is left
    ''' unchanged, but the layout still runs.
    ''' </summary>
    Sub FiltroMultiData()
        'Colocando el filtro al multidata
        Dim Filtro As String = Replace(TextBox1.Text, "*", "%")

        '======FILTRO USUARIOS SISTEMAS========================================================================================================
        If BotonPres = "Usuarios" Then
            MultiData.DataSource = Usuarios.MostrarUsuarios("", Filtro)

            '======FILTRO CLIENTES=================================================================================================================        
        ElseIf BotonPres = "Clientes" Then
            MultiData.DataSource = Ventas.MostrarClientes("", Filtro)

            '======FILTRO PROVEEDORES==============================================================================================================
        ElseIf BotonPres = "Proveedores" Then
            MultiData.DataSource = Proveedores.MostrarProveedores("", Filtro)

            '======FILTRO AUDITORIA===============================================================================================================
        ElseIf BotonPres = "Auditoria" Then
            MultiData.DataSource = Auditoria.MostrarAuditoria("", "", Filtro)

            '======FILTRO ESTACIONES===============================================================================================================
        ElseIf BotonPres = "Estaciones" Then
            MultiData.DataSource = Maestro_SAESTA.MostrarEstaciones(Filtro)

            '======FILTRO TIPOS DE OPERACIÓN===============================================================================================================
        ElseIf BotonPres = "Tipos de Operación" Then
            MultiData.DataSource = Maestro_SAOPER.MostrarTiposOperacion(Filtro)

            '======FILTRO VENDEDORES===============================================================================================================
        ElseIf BotonPres = "Vendedores" Then
            MultiData.DataSource = Usuarios.MostrarVendedores(Filtro)

            '======FILTRO ZONAS===============================================================================================================
        ElseIf BotonPres = "Zonas" Then
            MultiData.DataSource = Clientes.MostrarZonas(Filtro)

            '=====FILTRO TIPOS DE COMPRAS======================================================================================================
        ElseIf BotonPres = "Tipos de Compra" Then
            MultiData.DataSource = Compras.MostrarTiposCompra(Filtro)

            '=====FILTRO INSTRUMENTOS DE PAGO======================================================================================================
        ElseIf BotonPres = "Instrumentos de Pago" Then
            MultiData.DataSource = FormasPagos.MostrarInstrumentosPagos("", Filtro)

            '=====FILTRO BANCOS==================================================================================================================
        ElseIf BotonPres = "Bancos" Then
            MultiData.DataSource = Bancos.MostrarBancos(Filtro, False)

            '=====FILTRO CATALOGO DE CUENTAS=====================================================================================================
        ElseIf BotonPres = "Catalago de cuentas" Then
            MultiData.DataSource = Bancos.MostrarPlanCtasBancos(Filtro)
        End If

        ' The layout must be applied again after each rebind, because a new DataSource regenerates
        ' the grid's columns.
        CargarMultiData()
        TextBox1.Focus()
        ' The text is read before it is cleared, so each search starts from an empty box and a
        ' second Enter with no typing sends an empty filter.
        TextBox1.Text = ""
    End Sub

    ''' <summary>
    ''' Relies on the bound source having at least two columns, because columns 0 and 1 are indexed
    ''' unconditionally. Each known BotonPres value then shows only its named columns by their
    ''' source names. A missing name in the source raises an error at the width or header lines.
    ''' </summary>
    Sub CargarMultiData()
        Dim NomColu As String = ""

        MultiData.Columns(0).HeaderText = "Codigo" 'Los datos en la primera columna se cargan siempre
        MultiData.Columns(1).HeaderText = "Descripción"

        '======COLUMNAS CLIENTES etc :Ocultar columnas que no se van a visualizar========================================================
        If BotonPres = "Clientes" Then
            For Each Columna As DataGridViewColumn In MultiData.Columns
                NomColu = Columna.Name.ToString
                If NomColu = "CodClie" Or NomColu = "Descrip" Or NomColu = "Email" Then
                    Columna.Visible = True
                Else
                    Columna.Visible = False
                End If
            Next
            ' The named column lookups below only work once the loop has run, because they assume
            ' the bound source has these exact column names.
            MultiData.Columns("Email").HeaderText = "Email"
            MultiData.Columns("CodClie").Width = 100
            MultiData.Columns("Descrip").Width = 300
            MultiData.Columns("Email").Width = 225

            '======COLUMNAS PROVEEDORES etc :Ocultar columnas que no se van a visualizar========================================================
        ElseIf BotonPres = "Proveedores" Then
            For Each Columna As DataGridViewColumn In MultiData.Columns
                NomColu = Columna.Name.ToString
                If NomColu = "CodProv" Or NomColu = "Descrip" Or NomColu = "Email" Then
                    Columna.Visible = True
                Else
                    Columna.Visible = False
                End If
            Next
            MultiData.Columns("Email").HeaderText = "Email"
            MultiData.Columns("CodProv").Width = 100
            MultiData.Columns("Descrip").Width = 300
            MultiData.Columns("Email").Width = 225

            '======COLUMNAS AUDITORIA etc :Ocultar columnas que no se van a visualizar===================================================================
        ElseIf BotonPres = "Auditoria" Then
            For Each Columna As DataGridViewColumn In MultiData.Columns
                NomColu = Columna.Name.ToString
                If NomColu = "NroCaso" Or NomColu = "Usuario" Or NomColu = "Estacion" Or NomColu = "FechaCaso" Or NomColu = "Modulo" Then
                    Columna.Visible = True
                Else
                    Columna.Visible = False
                End If
            Next
            MultiData.Columns("NroCaso").HeaderText = "Nro Caso"
            MultiData.Columns("Usuario").HeaderText = "Usuario"
            MultiData.Columns("Estacion").HeaderText = "Estación"
            MultiData.Columns("FechaCaso").HeaderText = "Fecha"
            MultiData.Columns("Modulo").HeaderText = "Modulo"

            MultiData.Columns("NroCaso").Width = 80
            MultiData.Columns("Usuario").Width = 100
            MultiData.Columns("Estacion").Width = 100
            MultiData.Columns("FechaCaso").Width = 80
            MultiData.Columns("Modulo").Width = 200
            ' With this format, the grid shows FechaCaso as day/month/four-digit year. Seleccionar
            ' reads FormattedValue, so the returned date text uses this format too.
            MultiData.Columns("FechaCaso").DefaultCellStyle.Format = "dd/MM/yyyy"

            '======COLUMNAS USUARIOS etc :Ocultar columnas que no se van a visualizar========================================================
        ElseIf BotonPres = "Usuarios" Then
            For Each Columna As DataGridViewColumn In MultiData.Columns
                NomColu = Columna.Name.ToString
                If NomColu = "CodUsua" Or NomColu = "Descrip" Or NomColu = "Email" Then
                    Columna.Visible = True
                Else
                    Columna.Visible = False
                End If
            Next
            MultiData.Columns("Email").HeaderText = "Email"
            MultiData.Columns("CodUsua").Width = 100
            MultiData.Columns("Descrip").Width = 300
            MultiData.Columns("Email").Width = 225

            '======COLUMNAS ESTACIONES etc :Ocultar columnas que no se van a visualizar========================================================
        ElseIf BotonPres = "Estaciones" Then
            For Each Columna As DataGridViewColumn In MultiData.Columns
                NomColu = Columna.Name.ToString
                If NomColu = "CodEsta" Or NomColu = "Descrip" Then
                    Columna.Visible = True
                Else
                    Columna.Visible = False
                End If
            Next
            ' These headers replace the generic ones set at the top for columns 0 and 1 whenever
            ' those are the named columns.
            MultiData.Columns("CodEsta").HeaderText = "Estacion"
            MultiData.Columns("Descrip").HeaderText = "Descripción"

            MultiData.Columns("CodEsta").Width = 120
            MultiData.Columns("Descrip").Width = 500

            '=====BANCOS================================================================================================================
        ElseIf BotonPres = "Bancos" Then
            For Each Columna As DataGridViewColumn In MultiData.Columns
                NomColu = Columna.Name.ToString
                If NomColu = "CodBanc" Or NomColu = "Descripcion" Then
                    Columna.Visible = True
                Else
                    Columna.Visible = False
                End If
            Next
            MultiData.Columns("CodBanc").Width = 125
            MultiData.Columns("Descripcion").Width = 500

            '=====CATALOGO DE CUENTAS================================================================================================================
        ElseIf BotonPres = "Catalago de cuentas" Then
            For Each Columna As DataGridViewColumn In MultiData.Columns
                NomColu = Columna.Name.ToString
                If NomColu = "CodCta" Or NomColu = "Descripcion" Or NomColu = "CtaMov" Or NomColu = "CtaTer" Then
                    Columna.Visible = True
                Else
                    Columna.Visible = False
                End If
            Next
            MultiData.Columns("CodCta").Width = 100
            MultiData.Columns("Descripcion").Width = 350
            MultiData.Columns("CtaMov").Width = 50
            MultiData.Columns("CtaTer").Width = 50

            '=====cualquiera tabla========================================================================================================================================
        Else
            ' This is the fallback for every kind without its own branch, including "Instrumentos
            ' de Pago". Only the first two columns stay visible, but hidden columns stay bound and
            ' Seleccionar can still read them.
            For Each Columna As DataGridViewColumn In MultiData.Columns 'Las demas columnas se ocultan
                If Columna.Index > 1 Then
                    Columna.Visible = False
                End If
            Next
            MultiData.Columns(0).Width = 150
            MultiData.Columns(1).Width = 480
        End If
    End Sub

    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        FiltroMultiData()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter arrives as character 13, which equals Keys.Return. Marking it handled stops it
        ' being typed into the box before the search runs.
        If Asc(e.KeyChar) = Keys.Return Then ''INGRESOS A LA TECLA ENTER  PARA PROCEDER 
            e.Handled = True
            FiltroMultiData()
        End If
    End Sub

    Private Sub MultiData_DoubleClick(sender As Object, e As EventArgs) Handles MultiData.DoubleClick
        Seleccionar()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Seleccionar()
    End Sub

    Private Sub Form32_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        ' Escape clears BotonPres and FiltroBusq but leaves Seleccion as it was before the form
        ' opened.
        If e.KeyCode = Keys.Escape Then
            e.SuppressKeyPress = True
            BotonPres = ""
            FiltroBusq = ""
            Me.Close()
            Exit Sub
        End If
    End Sub

    'Cuando se esta detras del Data Grid y se le da Enter para que seleccione la fila
    Private Sub MultiData_KeyDown(sender As Object, e As KeyEventArgs) Handles MultiData.KeyDown
        ' Suppressing Enter stops the grid's default move to the next row. Reassigning the current
        ' cell to itself keeps the highlighted row as the one Seleccionar will read.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            Dim columnIndex = MultiData.CurrentCell.ColumnIndex
            Dim rowIndex = MultiData.CurrentCell.RowIndex
            MultiData.CurrentCell = MultiData(columnIndex, rowIndex)
        End If
        ' This runs for every key pressed in the grid, not only Enter. Focus then sits on Button1,
        ' so a following Enter clicks it and selects the row.
        Button1.Focus()
    End Sub

    ''' <summary>
    ''' Does nothing on an empty grid, and the form stays open. Otherwise it builds Seleccion by
    ''' joining FormattedValue cells with "|" in a fixed order for each kind. For example, a client
    ''' row gives "CodClie|Descrip|Email", with the cell values in those places. The caller has to
    ''' split on "|" in the same order. A value containing "|" would shift the fields.
    ''' </summary>
    Sub Seleccionar()
        If MultiData.Rows.Count > 0 Then
            Dim row As DataGridViewRow = MultiData.CurrentRow
            ' With no current row, Seleccion is left untouched, but the form still resets the
            ' shared keys and closes.
            If row IsNot Nothing Then
                If BotonPres = "Usuarios" Then
                    Seleccion = row.Cells("CodUsua").FormattedValue & "|" & _
                                row.Cells("Descrip").FormattedValue & "|" & _
                                row.Cells("Email").FormattedValue
                ElseIf BotonPres = "Clientes" Then
                    Seleccion = row.Cells("CodClie").FormattedValue & "|" & _
                                row.Cells("Descrip").FormattedValue & "|" & _
                                row.Cells("Email").FormattedValue
                ElseIf BotonPres = "Proveedores" Then
                    Seleccion = row.Cells("CodProv").FormattedValue & "|" & _
                                row.Cells("Descrip").FormattedValue & "|" & _
                                row.Cells("Email").FormattedValue
                ElseIf BotonPres = "Auditoria" Then
                    Seleccion = row.Cells("NroCaso").FormattedValue & "|" & _
                                row.Cells("Usuario").FormattedValue & "|" & _
                                row.Cells("FechaCaso").FormattedValue
                ElseIf BotonPres = "Estaciones" Then
                    Seleccion = row.Cells("CodEsta").FormattedValue & "|" & _
                                row.Cells("Descrip").FormattedValue
                ElseIf BotonPres = "Instrumentos de Pago" Then
                    ' The grid hides these extra columns, but they must still exist in the source
                    ' returned for payment instruments.
                    Seleccion = row.Cells("CodTarj").FormattedValue & "|" & _
                                row.Cells("Descrip").FormattedValue & "|" & _
                                row.Cells("TipoIns").FormattedValue & "|" & _
                                row.Cells("Monto").FormattedValue & "|" & _
                                row.Cells("TipoTra").FormattedValue & "|" & _
                                row.Cells("ImpuestoD").FormattedValue
                ElseIf BotonPres = "Bancos" Then
                    Seleccion = row.Cells("CodBanc").FormattedValue & "|" & _
                                row.Cells("Descripcion").FormattedValue
                ElseIf BotonPres = "Catalago de cuentas" Then
                    Seleccion = row.Cells("CodCta").FormattedValue & "|" & _
                                row.Cells("Descripcion").FormattedValue & "|" & _
                                row.Cells("CtaMov").FormattedValue
                Else
                    ' Kinds without a named layout return only the first two cells, which match
                    ' the two columns left visible.
                    Seleccion = row.Cells(0).FormattedValue & "|" & _
                                row.Cells(1).FormattedValue
                End If
            End If
            ' Both shared keys are cleared so the next opening of this dialog does not reuse this
            ' lookup's kind or search value.
            BotonPres = ""
            FiltroBusq = ""
            Me.Close()
        End If
    End Sub

    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        ' Closing with this picture clears Seleccion and BotonPres but leaves FiltroBusq, unlike
        ' the Escape path.
        BotonPres = ""
        Seleccion = ""
        Me.Close()
    End Sub
    Private Sub Label1_MouseDown(sender As Object, e As MouseEventArgs) Handles Label1.MouseDown
        ' e.X and e.Y are relative to Label1, so they give the grab point inside the label.
        ex = e.X
        ey = e.Y
        Arrastre = True
    End Sub
    Private Sub Label1_MouseUp(sender As Object, e As MouseEventArgs) Handles Label1.MouseUp
        Arrastre = False
    End Sub
    Private Sub Label1_MouseMove(sender As Object, e As MouseEventArgs) Handles Label1.MouseMove
        If Arrastre Then
            ' Subtracting Location and then calling PointToScreen adds back the client area's
            ' screen origin. The new position is the pointer's screen position minus the grab
            ' offset, plus the client area's offset from the form's corner. For example, with the
            ' pointer at 500,300, a grab offset of 20,10 and no offset, the form moves to 480,290.
            Me.Location = Me.PointToScreen(New Point(MousePosition.X - Location.X - ex, MousePosition.Y - Location.Y - ey))
        End If

    End Sub
End Class
