Public Class Form26
    ''' <summary>
    ''' Holds one row per payroll type ticked in Nom, built by CargarTableCONFIG and passed to
    ''' CrearVista_ISLR_NOM when saving.
    ''' </summary>
    Dim DT_NOM As New DataTable
    ''' <summary>
    ''' The level table read from ComboBox2 when saving, cleared by CargarTableCONFIG when no level
    ''' row is ticked.
    ''' </summary>
    Dim TablaNivl_Nom As String
    Dim CodNivl_Nom As String
    ''' <summary>
    ''' Comma-joined TIPONOM values of the ticked payroll rows, for example "1,3"; CargarConf
    ''' declares a local array of the same name, which hides this field inside that method.
    ''' </summary>
    Dim Tipos_Nom As String
    Dim DesEmp_Nivl As String
    ''' <summary>
    ''' Ticked-row counters, reset and recounted on every save so the checks in Button1_Click see
    ''' the grids as they are now.
    ''' </summary>
    Dim Cant_Sel_Nivl As Integer
    Dim Cant_Sel_Nom As Integer

    Private Sub Form26_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Nothing is loaded without an instance. The order matters: the level combo must be filled
        ' before FiltrarNiveles reads its selection, and both grids must be bound before
        ' CargarConf ticks their rows.
        If Instancia <> "" Then
            CargarCombo1()
            CargarCombo2()
            CargarGridNom()
            FiltrarNiveles()
            CargarConf()
        End If
    End Sub

    Sub CargarCombo1()
        ComboBox1.DataSource = MostrarConceptos()
        ComboBox1.ValueMember = "CODCON"
        ComboBox1.DisplayMember = "DESCRIP"
    End Sub

    Sub CargarCombo2()
        ComboBox2.DataSource = MostrarNivelesNom()
        ComboBox2.ValueMember = "Tabla"
        ComboBox2.DisplayMember = "Niveles"
        ' Adds a placeholder row to the bound table and shows it as the starting choice, so
        ' nothing is picked yet.
        CType(ComboBox2.DataSource, DataTable).Rows.Add(0, "Seleccione", "")
        ComboBox2.Text = "Seleccione"
    End Sub

    Sub CargarGridNom()
        ' The checkbox columns are added before any data is bound, and store 1 or 0 as their
        ' values; CargarTableCONFIG reads them back as Boolean.
        Dim chk = New DataGridViewCheckBoxColumn()
        DetNivel.Columns.Add(chk)
        chk.Name = "Sel"
        chk.Width = 40
        chk.TrueValue = 1
        chk.FalseValue = 0
        chk.DisplayIndex = 0
        chk.Frozen = False

        Dim chk2 = New DataGridViewCheckBoxColumn()
        Nom.Columns.Add(chk2)
        chk2.Name = "Sel"
        chk2.Width = 40
        chk2.TrueValue = 1
        chk2.FalseValue = 0
        chk2.DisplayIndex = 0
        chk2.Frozen = False


        ' The payroll types grid keeps only the description visible; TIPONOM and CODTIP stay
        ' hidden but are read when saving and when restoring the configuration.
        Nom.DataSource = MostrarTiposNomina()

        Nom.Columns("DESCRIP").HeaderText = "Nominas Disponibles"
        Nom.Columns("DESCRIP").ReadOnly = True
        Nom.Columns("TIPONOM").Visible = False
        Nom.Columns("CODTIP").Visible = False
        Nom.Columns("Sel").Width = 40
        Nom.Columns("DESCRIP").Width = 500
    End Sub

    Sub CargarGridNivNom()
        ' Runs after each rebinding of DetNivel, because the bound columns change with the chosen
        ' level table; only the description and the checkbox stay visible.
        DetNivel.ColumnHeadersVisible = False

        DetNivel.Columns("DESCRIP").HeaderText = "Niveles de Nomina"
        For Each columna As DataGridViewColumn In DetNivel.Columns
            Select Case columna.Name
                Case "DESCRIP"
                    'No hacer nada dejo visible esta columna
                Case "Sel"
                    'No hacer nada dejo visible esta columna
                Case Else
                    columna.Visible = False
            End Select
        Next

        DetNivel.Columns("DESCRIP").ReadOnly = True
        DetNivel.Columns("Sel").Width = 40
        DetNivel.Columns("DESCRIP").Width = 320

    End Sub
    Public Sub FiltrarNiveles()
        Dim TablaDetNivNom As String
        Dim Id As String
        ' The selected value is the level table name; an empty value clears the grid instead of
        ' querying.
        Id = ComboBox2.SelectedValue.ToString
        TablaDetNivNom = Id
        If TablaDetNivNom <> "" Then
            DetNivel.DataSource = MostrarDetalleNivelesNom(Instancia, TablaDetNivNom)
            CargarGridNivNom()
        Else
            DetNivel.DataSource = Nothing
        End If
    End Sub

    Sub CargarConf()
        ' Only the first row of the active configuration is used.
        Dim configAplicada = MostrarConeXActivaNOM()
        Dim TablaNivAso As String
        Dim Cod_Nivasoc As String
        Dim Cod_Con As String
        Dim Tipos_Nom() As String
        If configAplicada.Rows.Count > 0 Then
            TablaNivAso = configAplicada.Rows(0)("NivelAso").ToString
            Cod_Nivasoc = configAplicada.Rows(0)("CodNivAso").ToString
            Cod_Con = configAplicada.Rows(0)("CodCon").ToString
            ' The combo is set first and the levels are reloaded, so the level rows exist before
            ' they are ticked below.
            ComboBox2.SelectedValue = TablaNivAso
            FiltrarNiveles()
            TextBox1.Text = Cod_Con
            ' The stored payroll list is comma separated; with "1,3" the rows whose TIPONOM shows
            ' "1" or "3" get ticked.
            Tipos_Nom = Split(configAplicada.Rows(0)("TipoNom").ToString, ",")
            For x As Integer = 0 To Tipos_Nom.LongCount - 1
                Dim cvalor As String = CType(Tipos_Nom(x), Char())
                For Each row As DataGridViewRow In Nom.Rows()
                    If row.Cells("TIPONOM").FormattedValue = cvalor Then
                        row.Cells("Sel").Value = True
                    End If


                Next
            Next

            ' Ticks the level row whose CODORG matches the stored level code.
            For Each rowa As DataGridViewRow In DetNivel.Rows()
                If rowa.Cells("CODORG").FormattedValue = Cod_Nivasoc Then
                    rowa.Cells("Sel").Value = True
                End If

            Next

        End If
    End Sub

    Private Sub ComboBox1_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox1.SelectionChangeCommitted
        ' Copies the chosen concept code into the text box.
        TextBox1.Text = ComboBox1.SelectedValue.ToString
    End Sub

    Private Sub ComboBox2_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles ComboBox2.SelectionChangeCommitted
        FiltrarNiveles()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Gathers the ticked rows and counters before validating, so the checks below use the
        ' current state of the grids.
        CargarTableCONFIG()
        If TextBox1.Text = "" Then
            MsgBox("Debe colocar un concepto valido!!!", MsgBoxStyle.Exclamation)
            TextBox1.Focus()
            Return
        End If
        If Cant_Sel_Nom = 0 Then
            MsgBox("Debe seleccionar por lo menos un tipo de nomina!!!", MsgBoxStyle.Exclamation)
            Nom.Focus()
            Return
        End If
        ' More than one ticked level is rejected. With none ticked, the save still goes ahead with
        ' an empty level table and code.
        If Cant_Sel_Nivl > 1 Then
            MsgBox("Debe seleccionar solo un nivel funcional asociado a su empresa!!!", MsgBoxStyle.Exclamation)
            DetNivel.Focus()
            Return
        End If

        ' Saves the configuration, then builds the views from DT_NOM, and closes only after all
        ' three calls return.
        ModificarConfigConexNom(DesEmp_Nivl, TablaNivl_Nom, CodNivl_Nom, TextBox1.Text, Tipos_Nom)
        CrearVista_ISLR_NOM(DT_NOM)
        CrearVista_ISLR_ADM_NOM()
        Me.Close()

    End Sub

    Sub CargarTableCONFIG()
        Tipos_Nom = ""
        CodNivl_Nom = ""

        Cant_Sel_Nom = 0
        Cant_Sel_Nivl = 0
        DT_NOM = Nothing
        ' The selected combo item is a DataRowView, so the table name is read from its "Tabla"
        ' column.
        Dim selectedRowView As DataRowView = ComboBox2.SelectedItem
        ' Ahora, puede acceder a las columnas del DataTable a través de selectedRowView
        Dim valorColumna As String = selectedRowView("Tabla").ToString
        TablaNivl_Nom = valorColumna

        'BUSCO EL NIVEL SELECCIONADO
        Dim i As Integer
        ' If several levels are ticked, the last one wins here; Button1_Click then rejects that
        ' case using the count.
        For i = 0 To DetNivel.Rows.Count - 1
            Dim rowgrid As DataGridViewRow = DetNivel.Rows.Item(i)
            Dim val As Boolean = rowgrid.Cells("Sel").Value
            If val = True Then
                Cant_Sel_Nivl = Cant_Sel_Nivl + 1
                CodNivl_Nom = rowgrid.Cells("CODORG").Value
                DesEmp_Nivl = rowgrid.Cells("DESCRIP").Value

            End If

        Next
        ' With no level ticked, the table name is cleared as well, so table and code stay empty
        ' together.
        If CodNivl_Nom = "" Then
            TablaNivl_Nom = ""
        End If
        'CREO TABLA PARA DT_NOM
        Dim TABLA As New DataTable
        TABLA.Columns.Add("INSTANCIA")
        TABLA.Columns.Add("CODTIP")
        TABLA.Columns.Add("TIPONOM")
        TABLA.Columns.Add("CODCON")
        TABLA.Columns.Add("TABLA")
        TABLA.Columns.Add("CODNIVL")

        'BUSCO LOS TIPOS DE NOMINA SELECCIONADOS
        For i = 0 To Nom.Rows.Count - 1
            Dim rowgrid As DataGridViewRow = Nom.Rows.Item(i)
            Dim val As Boolean = rowgrid.Cells("Sel").Value
            If val = True Then
                Cant_Sel_Nom = Cant_Sel_Nom + 1
                ' Builds the list with a trailing comma, for example "1,3,", which the trim after
                ' the loop removes.
                Tipos_Nom = Tipos_Nom & rowgrid.Cells("TIPONOM").FormattedValue & ","
                Dim NewRow As DataRow = TABLA.NewRow()
                NewRow("INSTANCIA") = Instancia
                NewRow("CODTIP") = rowgrid.Cells("CODTIP").FormattedValue
                NewRow("TIPONOM") = rowgrid.Cells("TIPONOM").FormattedValue
                NewRow("CODCON") = TextBox1.Text
                ' Each payroll row also carries the concept code and the chosen level, so DT_NOM
                ' is complete without the other fields.
                NewRow("TABLA") = TablaNivl_Nom
                NewRow("CODNIVL") = CodNivl_Nom
                TABLA.Rows.Add(NewRow)
            End If

        Next
        Tipos_Nom = Trim(Tipos_Nom).TrimEnd(",")
        'GUARDO LA TABLA EN DT_NOM QUE ES GLOBAL
        DT_NOM = TABLA
    End Sub


    Private Sub ConexiónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConexiónToolStripMenuItem.Click
        ' Form27 is shown modally; the configuration is reloaded afterwards so any change made
        ' there shows up here.
        Form27.ShowDialog()
        Form27.Close()
        CargarConf()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (code 13) is swallowed and moves focus to the level combo instead.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            ComboBox2.Focus()
        End If
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If ComboBox1.DataSource IsNot Nothing Then
            Dim fullTable As DataTable = CType(ComboBox1.DataSource, DataTable)
            Dim dv As DataView = New DataView(fullTable)
            ' Prefix match on the description; single quotes are doubled so typed text cannot
            ' break the filter expression. Typing "SUE" shows the first description beginning with
            ' "SUE".
            dv.RowFilter = "DESCRIP LIKE '" + TextBox1.Text.Replace("'", "''") + "%'"
            Dim result As DataTable = dv.ToTable()

            If result.Rows.Count > 0 Then
                ComboBox1.Text = result.Rows(0).Item("DESCRIP").ToString
            Else
                ComboBox1.Text = ""
            End If
        End If
    End Sub
    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        ' Validar si lo que se escribió en el TextBox existe en el ComboBox
        Dim existeEnComboBox As Boolean = False
        ' Each item is compared with the first word of its description, so "SUELDO BASE" matches
        ' only the text "SUELDO".
        For Each item As Object In ComboBox1.Items
            ' Suponiendo que el ComboBox contiene objetos DataRowView
            Dim row As DataRowView = DirectCast(item, DataRowView)
            Dim NAMEC As String
            ' Se compara con la primera palabra de la descripcion
            NAMEC = Split(row("DESCRIP"), " ")(0)
            If TextBox1.Text = NAMEC Then
                existeEnComboBox = True
                Exit For
            End If
        Next

        If Not existeEnComboBox Then
            ' Si el texto ingresado no coincide con ningún elemento del ComboBox
            ' se borra el texto del TextBox
            TextBox1.Text = ""
        End If
    End Sub
End Class
