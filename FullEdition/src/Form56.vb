''' <summary>
''' Lists numbered records in a grid so the user can add or remove rows, rename them, and then
''' rewrite a database view from the grid or reset that view to its default. MostrarCorrel loads the
''' grid from one of two sources chosen by the shared PaisAct value. The add, delete and save
''' buttons all act on the DataTable bound to the grid. Form41 returns its pick through the shared
''' Seleccion string, and this form tells its caller the outcome through the shared BotonPres value.
''' </summary>
Public Class Form56

    Dim ex, ey As Integer
    Dim Arrastre As Boolean
    Dim NombVista As String
    Dim FuenteCelda As Font

    Private Sub Form56_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        MostrarCorrel()

    End Sub

    ''' <summary>
    ''' Only FieldName, Descrip, Valor and Prefijo stay visible. Every column is locked first, so
    ''' only the description can be edited. Lookups by name assume the source returns these four
    ''' columns. Button4 also calls this to reload the grid after a reset.
    ''' </summary>
    Public Sub MostrarCorrel()

        'Asignamos la data al DTG de los correlativos
        If PaisAct = "República Dominicana" Then
            DataCorrel.DataSource = MostrarCorrelativosRD()
        Else
            DataCorrel.DataSource = MostrarCorrelativos()
        End If

        DataCorrel.Columns("Descrip").HeaderText = "Descripción"
        DataCorrel.Columns("Valor").HeaderText = "Numero"
        DataCorrel.Columns("Prefijo").HeaderText = "Prefijo"

        For Each columnas As DataGridViewColumn In DataCorrel.Columns
            columnas.ReadOnly = True

            Select Case columnas.Name.ToString
                Case "FieldName", "Descrip", "Valor", "Prefijo"
                    columnas.Visible = True
                Case Else
                    columnas.Visible = False
            End Select
        Next

        ' This must come after the loop, which has just made every column read-only.
        DataCorrel.Columns("Descrip").ReadOnly = False

        DataCorrel.Columns("FieldName").Width = 110
        DataCorrel.Columns("Descrip").Width = 175
        DataCorrel.Columns("Valor").Width = 70
        DataCorrel.Columns("Prefijo").Width = 80

    End Sub

    Private Sub Correlativos_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataCorrel.CellFormatting
        ' The font is cached so a new Font is not built for every formatted cell. It is only
        ' rebuilt when the cell's font family changes, and the size is always 8.
        If FuenteCelda Is Nothing OrElse FuenteCelda.Name <> e.CellStyle.Font.Name Then
            FuenteCelda = New Font(e.CellStyle.Font.Name, 8, FontStyle.Regular)
        End If
        e.CellStyle.Font = FuenteCelda
    End Sub

    'Cerramos el form
    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        ' An empty BotonPres tells the caller nothing was saved, unlike the "SI" set on save.
        BotonPres = ""
        Me.Close()
        Exit Sub
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        BotonPres = "Correlativos"

        ' Seleccion is read as pipe-separated parts: part 0 is the field name, part 1 goes in the
        ' last column and part 2 in the third. For example, "A|B|C" adds the row (A, "", C, 0, 0,
        ' B), but only if A is not already in the grid. The cursor moves to A either way.
        Form41.ShowDialog()
        Form41.Close()

        'Validamos que se selecciono un correlativo
        If Not Seleccion = "" Then

            ' Me copiamos los elementos seleccionan a un arreglo
            Dim ArrCodSelecc = Split(Seleccion, "|")

            ' Validamos si el correlativo existe en la grilla
            If Not DataCorrel.Rows.Cast(Of DataGridViewRow)().Any(Function(x) CStr(x.Cells("FieldName").Value) = ArrCodSelecc(0)) Then
                ' Si no existe agregamos los nuevos valores a los elementos del DataSource  
                CType(DataCorrel.DataSource, DataTable).Rows.Add(ArrCodSelecc(0), "", ArrCodSelecc(2), 0, 0, ArrCodSelecc(1))
            End If

            'Posicionamos el cursor en el correlativo seleccionado
            PosicionarFilaDG_0((ArrCodSelecc(0)), DataCorrel)

        End If

        ' Cleared so a later call cannot reuse a stale selection.
        Seleccion = ""

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        'Valido que tenga items la grilla
        If DataCorrel.Rows.Count > 0 Then
            'Recorremos la grilla para eliminar los intems seleccionados
            For Each itemSeleccionado As DataGridViewRow In DataCorrel.SelectedRows
                ' Deleting through the bound row view removes the row from the DataTable behind
                ' the grid.
                itemSeleccionado.DataBoundItem.Delete()
            Next

            DataCorrel.Focus()
        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        If DataCorrel.Rows.Count > 0 Then

            Dim descrip As String = ""

            'Recorremos la grilla de detalles
            For Each row As DataGridViewRow In DataCorrel.Rows

                'Jalamos la descripcion
                descrip = (row.Cells("Descrip").FormattedValue)
                Dim FieldName As String = (row.Cells("FieldName").FormattedValue)

                'Validamos que el registro tenga una descripcion
                If descrip = "" Then
                    MsgBox("No puede guardar registros sin asignarle un nombre valido!!!", MsgBoxStyle.Exclamation)
                    DataCorrel.Focus()
                    DataCorrel.CurrentCell = DataCorrel.Item("Descrip", row.Index)
                    Exit For
                End If

            Next

            ' descrip keeps the value of the last row checked. The loop stops at the first blank
            ' description, so a blank leaves it empty and blocks the save. If every row has a
            ' name, the last row's non-empty value lets the save go ahead.
            If descrip <> "" Then

                'Alteramos la vista con los cambios
                If PaisAct = "República Dominicana" Then
                    NombVista = "VW_ADM_SACORRELSIS_RD_SOLDANEX_FE"
                Else
                    NombVista = "VW_ADM_SACORRELSIS_SOLDANEX_FE"
                End If

                AlterVistaCorrelativos(DataCorrel, NombVista)

                ' "SI" tells the caller the view was rewritten.
                BotonPres = "SI"
                Me.Close()
                Exit Sub
            End If

        Else
            MsgBox("No se puede crear una vista sin registros!!!", MsgBoxStyle.Exclamation)
        End If

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

        Beep()

        If MsgBox("Esta seguro de cambiar esta vista por la default?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then

            If PaisAct = "República Dominicana" Then
                NombVista = "VW_ADM_SACORRELSIS_RD_SOLDANEX_FE"
                ' The existing view is dropped before the default one is recreated.
                Call BorrarVistaCorrelativos(NombVista)
                CrearVistaCorrelativosRD()
            Else
                NombVista = "VW_ADM_SACORRELSIS_SOLDANEX_FE"
                Call BorrarVistaCorrelativos(NombVista)
                CrearVistaCorrelativos()
            End If

            MostrarCorrel()

        End If

    End Sub

    Private Sub DataCorrel_EditingControlShowing(sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles DataCorrel.EditingControlShowing
        ' The cast assumes the editing control is a TextBox. The handler is removed before it is
        ' added so a reused editor never ends up with it attached twice.
        Dim tx As TextBox = CType(e.Control, TextBox)
        RemoveHandler tx.KeyPress, AddressOf Validar_Keypress
        AddHandler tx.KeyPress, AddressOf Validar_Keypress
    End Sub

    Private Sub Validar_Keypress(sender As Object, e As KeyPressEventArgs)

        Dim columna As Integer

        columna = DataCorrel.CurrentCell.ColumnIndex

        Select Case DataCorrel.Columns(columna).Name.ToString
            Case "Descrip"
                ' Limits descriptions to 60 characters while typing. Other columns keep their
                ' editor settings.
                CType(sender, TextBox).MaxLength = 60
        End Select

    End Sub

    'Permite arrastrar el Form
    Private Sub Label1_MouseDown(sender As Object, e As MouseEventArgs) Handles Label1.MouseDown
        ex = e.X
        ey = e.Y
        Arrastre = True
    End Sub
    Private Sub Label1_MouseUp(sender As Object, e As MouseEventArgs) Handles Label1.MouseUp
        Arrastre = False
    End Sub
    Private Sub Label1_MouseMove(sender As Object, e As MouseEventArgs) Handles Label1.MouseMove
        If Arrastre = True Then
            ' Keeps the grab offset while dragging. For example, with the client area starting at
            ' the form's location (100,100) and ex = 10, a pointer at screen x 150 gives 150 − 100
            ' − 10 = 40, plus 100, so the form's left edge lands at 140.
            Me.Location = Me.PointToScreen(New Point(MousePosition.X - Me.Location.X - ex, MousePosition.Y - Me.Location.Y - ey))
        End If
    End Sub

End Class
