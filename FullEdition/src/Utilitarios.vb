' Shared helpers for the Windows Forms screens: regional settings, keystroke filters for numeric
' text boxes, SQL text quoting, and image to byte conversion for database fields. Other helpers
' position and delete rows in a DataGridView, enable or disable groups of controls, show a file
' size, and export a grid to Excel with a progress panel. KeyPres picks one of the three character
' filters by mode, and VerSizeFile's number handling relies on the culture set by
' Configuracion_Regional_Personalizado. LlenarExcelzzz finishes by calling the ApagPrend helpers
' to turn the form's controls back on, and TiempoQuerySQL changes a command object shared through
' Conex.
Imports System.Data.SqlClient


Module Utilitarios
    ''' <summary>
    ''' Public module fields live for the whole run and can be read and written from every form, so
    ''' a value left here is seen by the next code that reads it.
    ''' </summary>
    Public FormActual As Form
    Public FiltroBusq As String
    Public BotonPres As String
    Public FiltroBusq2 As String
    Public Sub Configuracion_Regional_Personalizado()

        ' The application gets a stock es-ES culture first; the customised instance below is
        ' assigned to the thread last, so it is the one in force for the calling thread.
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("es-ES")

        Dim ESPT As New System.Globalization.CultureInfo("es-ES")
        ESPT.NumberFormat.CurrencyDecimalSeparator = ","
        ESPT.NumberFormat.NumberDecimalSeparator = ","
        ESPT.NumberFormat.NumberGroupSeparator = "."
        ESPT.NumberFormat.CurrencyGroupSeparator = "."
        ESPT.DateTimeFormat.ShortDatePattern = "dd/MM/yyyy"
        System.Threading.Thread.CurrentThread.CurrentCulture = ESPT
    End Sub
    ''' <summary>
    ''' Meant for a KeyPress handler: mode 1 allows digits and one point, 2 allows digits only, and
    ''' 3 allows digits, one point and one "%"; any other mode filters nothing. TextB is passed to
    ''' helpers typed TextBox, so it has to be a TextBox at run time.
    ''' </summary>
    Public Sub KeyPres(ByRef TextB As Control, e As KeyPressEventArgs, Ctrol_Focus As Control, EsDec_1_Ent_2_DecPorc_3_F As Integer)
        If EsDec_1_Ent_2_DecPorc_3_F = 1 Then
            NumerosyDecimal(TextB, e)
        ElseIf EsDec_1_Ent_2_DecPorc_3_F = 2 Then
            NumerosEnteros(TextB, e)
        ElseIf EsDec_1_Ent_2_DecPorc_3_F = 3 Then
            NumerosyDecimalPorc(TextB, e)
        End If
        ' Enter is a control character, so every filter lets it through; here it is swallowed and
        ' focus moves to Ctrol_Focus, giving Enter-to-next-field behaviour.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Ctrol_Focus.Focus()
        End If
    End Sub
    Public Sub NumerosEnteros(CajaTexto As TextBox, e As KeyPressEventArgs)
        ' Digits and control keys such as Backspace pass; every other character, including signs
        ' and separators, is rejected.
        If Char.IsDigit(e.KeyChar) Then
            e.Handled = False
        ElseIf Char.IsControl(e.KeyChar) Then
            e.Handled = False
        Else
            e.Handled = True
        End If

    End Sub
    Public Sub NumerosyDecimal(CajaTexto As TextBox, e As KeyPressEventArgs)
        Dim Pos2PM As Integer
        If InStr(1, CajaTexto.Text, ".") > 0 Then
            ' Searching the reversed text from its end finds the first point; the position is the
            ' number of characters after it plus one, e.g. "12.345" reversed is "543.21" and gives
            ' 4.
            Pos2PM = InStrRev(StrReverse(CajaTexto.Text), ".")
        End If

        If Char.IsDigit(e.KeyChar) Then
            e.Handled = False
        ElseIf Char.IsControl(e.KeyChar) Then
            e.Handled = False
        ElseIf e.KeyChar = "." And Not CajaTexto.Text.IndexOf(".") Then
            e.Handled = True
        ElseIf e.KeyChar = "." Then
            e.Handled = False
        Else
            e.Handled = True
        End If
        ' Measured on the text before this key lands: "1.2345" gives 5 and is kept, while
        ' "1.23456" gives 6 and the whole box is emptied.
        If Pos2PM > 5 Then
            CajaTexto.Text = ""
        End If
    End Sub
    Public Sub NumerosyDecimalPorc(CajaTexto As TextBox, e As KeyPressEventArgs)
        Dim Pos2PM As Integer
        If InStr(1, CajaTexto.Text, ".") > 0 Then
            ' Same measure as in NumerosyDecimal; here a value above 4, meaning more than three
            ' characters after the first point, makes any key but a control key rejected.
            Pos2PM = InStrRev(StrReverse(CajaTexto.Text), ".")
        End If
        Dim Pos2PORC As Integer
        If InStr(1, CajaTexto.Text, "%") > 0 Then
            ' A value above 1 means something already follows the first "%", and then any key but a
            ' control key is rejected.
            Pos2PORC = InStrRev(StrReverse(CajaTexto.Text), "%")
        End If

        If Char.IsDigit(e.KeyChar) Then
            e.Handled = False
        ElseIf Char.IsControl(e.KeyChar) Then
            e.Handled = False
        ElseIf e.KeyChar = "." And Not CajaTexto.Text.IndexOf(".") Then
            e.Handled = True
        ElseIf e.KeyChar = "." Then
            e.Handled = False
        ElseIf e.KeyChar = "%" And Not CajaTexto.Text.IndexOf("%") Then
            e.Handled = True
        ElseIf e.KeyChar = "%" Then
            e.Handled = False
        Else
            e.Handled = True
        End If
        ' This runs after the branch above, so it overrides an acceptance: "1.234" gives 4 and
        ' still takes a key, "1.2345" gives 5 and blocks everything but control keys, including
        ' typing before the point.
        If Pos2PM > 4 And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
        ' "12%" gives 1 and accepts one more key; "12%3" gives 2 and blocks.
        If Pos2PORC > 1 And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    Public Function CadSQL(ByRef Cadena As String) As String
        ' Each apostrophe is doubled so the value can sit inside a single-quoted SQL literal, e.g.
        ' d'Art becomes d''Art; the argument itself is not changed despite ByRef.
        CadSQL = Replace(Cadena, "'", "''")
    End Function
    Public Function MostrarImagenesSQL(ByRef CampoSQL As Object) As Image
        ' A DBNull or non-byte field fails the cast, Nothing fails at the MemoryStream, and bytes
        ' that are not an image fail in FromStream; all three reach the Catch and return Nothing.
        ' The stream is left open, as Image.FromStream needs it for the image's lifetime.
        Try
            Dim Aux As Byte() = CType(CampoSQL, Byte())
            MostrarImagenesSQL = Image.FromStream(New System.IO.MemoryStream(Aux))
        Catch ex As Exception
            MostrarImagenesSQL = Nothing
        End Try
    End Function
    Public Function DevolverImagenesSQL(ByRef ImagenD As Image) As Object
        Try
            If ImagenD IsNot Nothing Then
                Dim MemS As New System.IO.MemoryStream()
                ' Saving in RawFormat keeps the image's own encoding, so MostrarImagenesSQL can
                ' read the bytes back; an image with no encoder for its RawFormat throws and also
                ' yields Nothing.
                ImagenD.Save(MemS, ImagenD.RawFormat)
                DevolverImagenesSQL = MemS.ToArray
            Else
                DevolverImagenesSQL = Nothing
            End If
        Catch ex As Exception
            DevolverImagenesSQL = Nothing
        End Try

    End Function

    Public Sub PosicionarFilaDG_0(Valor1 As String, DataGrid As DataGridView)
        Dim I As Integer
        If DataGrid.CurrentRow IsNot Nothing Then
            I = 0
            For Each MiFila As DataGridViewRow In DataGrid.Rows
                If MiFila.Cells(0).Value.ToString = Valor1 Then
                    I = MiFila.Index
                    MiFila.Selected = True
                End If
            Next
            DataGrid.CurrentCell = DataGrid(0, I)
        End If
    End Sub
    Public Sub PosicionarFilaDG_1(ColumnName As String, Valor As String, DataGrid As DataGridView)
        Dim I As Integer
        Dim J As Integer
        If DataGrid.CurrentRow IsNot Nothing Then
            I = 0
            J = 0
            For Each MiFila As DataGridViewRow In DataGrid.Rows
                ' FormattedValue is an Object, so with Option Strict off this is a late-bound
                ' comparison against the displayed text rather than the stored value.
                If MiFila.Cells(ColumnName).FormattedValue = Valor Then
                    I = MiFila.Index
                    MiFila.Selected = True
                End If
            Next
            ' Finds the named column's index so the current cell lands in the searched column.
            For Each MiCol As DataGridViewColumn In DataGrid.Columns
                If MiCol.Name = ColumnName Then
                    J = MiCol.Index
                End If
            Next
            DataGrid.CurrentCell = DataGrid(J, I)
        End If
    End Sub
    ''' <summary>
    ''' Same as PosicionarFilaDG_1, but a row must match both columns; the current cell goes to
    ''' ColumnName1.
    ''' </summary>
    Public Sub PosicionarFilaDG_2(ColumnName1 As String, ColumnName2 As String, Valor1 As String, Valor2 As String, DataGrid As DataGridView)
        Dim I As Integer
        Dim J As Integer
        If DataGrid.CurrentRow IsNot Nothing Then
            I = 0
            J = 0
            For Each MiFila As DataGridViewRow In DataGrid.Rows
                If MiFila.Cells(ColumnName1).FormattedValue = Valor1 And MiFila.Cells(ColumnName2).FormattedValue = Valor2 Then
                    I = MiFila.Index
                    MiFila.Selected = True
                End If
            Next
            For Each MiCol As DataGridViewColumn In DataGrid.Columns
                If MiCol.Name = ColumnName1 Then
                    J = MiCol.Index
                End If
            Next
            DataGrid.CurrentCell = DataGrid(J, I)
        End If
    End Sub
    ''' <summary>
    ''' Same as PosicionarFilaDG_2 with a third column that must also match.
    ''' </summary>
    Public Sub PosicionarFilaDG_3(ColumnName1 As String, ColumnName2 As String, ColumnName3 As String, Valor1 As String, Valor2 As String, Valor3 As String, DataGrid As DataGridView)
        Dim I As Integer
        Dim J As Integer
        If DataGrid.CurrentRow IsNot Nothing Then
            I = 0
            J = 0
            For Each MiFila As DataGridViewRow In DataGrid.Rows
                If MiFila.Cells(ColumnName1).FormattedValue = Valor1 And MiFila.Cells(ColumnName2).FormattedValue = Valor2 And MiFila.Cells(ColumnName3).FormattedValue = Valor3 Then
                    I = MiFila.Index
                    MiFila.Selected = True
                End If
            Next
            For Each MiCol As DataGridViewColumn In DataGrid.Columns
                If MiCol.Name = ColumnName1 Then
                    J = MiCol.Index
                End If
            Next
            DataGrid.CurrentCell = DataGrid(J, I)
        End If
    End Sub
    Public Function FormActivo(ByRef Formulario As Form) As String
        ' Matching is by Name, not by instance, so any open form with the same Name counts. The
        ' result is Nothing, not an empty string, when none matches.
        Dim NombForm As String = Formulario.Name
        For Each Fm As Form In Application.OpenForms
            If Fm.Name = NombForm Then
                Return "Activo"
            End If
        Next
        Return Nothing
    End Function
    Public Sub TiempoQuerySQL()
        ' 60 * 30 is 1800 seconds, i.e. 30 minutes; the setting stays on the shared Conex.cmd and
        ' applies to every later command run through it.
        Dim seg As Integer = (60 * 30)
        With Conex.cmd
            .CommandType = CommandType.Text
            .CommandTimeout = seg
        End With
    End Sub
    Public Sub ApagPrendTextBox(ByRef Form As Form, ApagPrend As Boolean)
        With Form
            ' The walk covers exactly three levels: the form's controls, their children and their
            ' grandchildren. A TextBox in a GroupBox on a TabPage is at the fourth level and is
            ' left as it was. TypeOf also matches classes derived from TextBox.
            For Each ctl As Control In .Controls
                If TypeOf (ctl) Is TextBox Then
                    ctl.Enabled = ApagPrend
                End If
                For Each CtlPadre As Control In ctl.Controls
                    If TypeOf (CtlPadre) Is TextBox Then
                        CtlPadre.Enabled = ApagPrend
                    End If
                    For Each CtlHijo As Control In CtlPadre.Controls
                        If TypeOf (CtlHijo) Is TextBox Then
                            CtlHijo.Enabled = ApagPrend
                        End If
                    Next

                Next
            Next
        End With
    End Sub
    ''' <summary>
    ''' Same three-level walk as ApagPrendTextBox, for ComboBox.
    ''' </summary>
    Public Sub ApagPrendComboBox(ByRef Form As Form, ApagPrend As Boolean)
        With Form
            For Each ctl As Control In .Controls
                If TypeOf (ctl) Is ComboBox Then
                    ctl.Enabled = ApagPrend
                End If
                For Each CtlPadre As Control In ctl.Controls
                    If TypeOf (CtlPadre) Is ComboBox Then
                        CtlPadre.Enabled = ApagPrend
                    End If
                    For Each CtlHijo As Control In CtlPadre.Controls
                        If TypeOf (CtlHijo) Is ComboBox Then
                            CtlHijo.Enabled = ApagPrend
                        End If
                    Next

                Next
            Next
        End With
    End Sub
    ''' <summary>
    ''' Same three-level walk, for DateTimePicker.
    ''' </summary>
    Public Sub ApagPrendDateTimePicker(ByRef Form As Form, ApagPrend As Boolean)
        With Form
            For Each ctl As Control In .Controls
                If TypeOf (ctl) Is DateTimePicker Then
                    ctl.Enabled = ApagPrend
                End If
                For Each CtlPadre As Control In ctl.Controls
                    If TypeOf (CtlPadre) Is DateTimePicker Then
                        CtlPadre.Enabled = ApagPrend
                    End If
                    For Each CtlHijo As Control In CtlPadre.Controls
                        If TypeOf (CtlHijo) Is DateTimePicker Then
                            CtlHijo.Enabled = ApagPrend
                        End If
                    Next

                Next
            Next
        End With
    End Sub
    ''' <summary>
    ''' CheckBox derives from ButtonBase, not Button, so ApagPrendButton leaves check boxes alone
    ''' and this walk covers them.
    ''' </summary>
    Public Sub ApagPrendCheckBox(ByRef Form As Form, ApagPrend As Boolean)
        With Form
            For Each ctl As Control In .Controls
                If TypeOf (ctl) Is CheckBox Then
                    ctl.Enabled = ApagPrend
                End If
                For Each CtlPadre As Control In ctl.Controls
                    If TypeOf (CtlPadre) Is CheckBox Then
                        CtlPadre.Enabled = ApagPrend
                    End If
                    For Each CtlHijo As Control In CtlPadre.Controls
                        If TypeOf (CtlHijo) Is CheckBox Then
                            CtlHijo.Enabled = ApagPrend
                        End If
                    Next

                Next
            Next
        End With
    End Sub
    ''' <summary>
    ''' Same three-level walk, for Button.
    ''' </summary>
    Public Sub ApagPrendButton(ByRef Form As Form, ApagPrend As Boolean)
        With Form
            For Each ctl As Control In .Controls
                If TypeOf (ctl) Is Button Then
                    ctl.Enabled = ApagPrend
                End If
                For Each CtlPadre As Control In ctl.Controls
                    If TypeOf (CtlPadre) Is Button Then
                        CtlPadre.Enabled = ApagPrend
                    End If
                    For Each CtlHijo As Control In CtlPadre.Controls
                        If TypeOf (CtlHijo) Is Button Then
                            CtlHijo.Enabled = ApagPrend
                        End If
                    Next

                Next
            Next
        End With
    End Sub
    Public Sub ApagPrendControles(ByRef Form As Form, ApagPrend As Boolean)
        With Form
            ' Only direct children are set. A disabled container makes its contents unusable while
            ' their own Enabled values stay as they were, so re-enabling restores them.
            For Each ctrol As Control In .Controls
                ctrol.Enabled = ApagPrend
            Next
        End With
    End Sub
    Public Function QuitarSaltosLinea(ByVal texto As String, ByVal caracterReemplazar As String) As String
        Dim text2 As String
        ' CR and LF are replaced separately, so a CRLF pair becomes two copies: "a" & vbCrLf & "b"
        ' with " " gives "a  b".
        text2 = Replace(Replace(texto, Chr(10), caracterReemplazar), Chr(13), caracterReemplazar)
        Return text2
    End Function
    Public Function VerSizeFile(Ruta_F As String, Mb_1_Kb_2 As Integer) As String
        Dim Tam_Mb As Decimal = 0
        Dim Tam_Kb As Decimal = 0
        ' The result is an empty string when the file does not exist and "0 KB" for an empty file.
        VerSizeFile = ""
        If System.IO.File.Exists(Ruta_F) Then
            Dim FI As New System.IO.FileInfo(Ruta_F)
            Dim bytes As Long = FI.Length
            If bytes > 0 Then
                ' Each size is formatted to text and converted back to Decimal, both under the
                ' current culture, which rounds it to two decimals. With the custom culture,
                ' 1,536,000 bytes gives 1500 KB and 1,46 MB.
                Tam_Mb = Format((bytes / 1024) / 1024, "###,0.##")
                Tam_Kb = Format((bytes / 1024), "###,0.##")
            End If
            ' The switch is at 1000 KB, not 1024: 1500 KB shows as "1,46 MB", while 1,000,000
            ' bytes (976,56 KB) stays in KB.
            VerSizeFile = If(Tam_Kb > 1000, Tam_Mb & " MB", Tam_Kb & " KB")
        End If
    End Function
    ''' <summary>
    ''' Every row with at least one selected cell is deleted through the bound data. Each
    ''' DataBoundItem must have Delete and DataSource must have AcceptChanges, as a DataRowView over
    ''' a DataTable does; both calls are late bound.
    ''' </summary>
    Public Sub BorrarFilaSeleccionadas(ByRef DGV As DataGridView)
        Dim fin As Integer
        If DGV.Rows.Count > 0 Then
            Dim Select_Cell_Count As Integer = DGV.GetCellCount(DataGridViewElementStates.Selected)
            If Select_Cell_Count > 0 Then
                Dim Linea_Borrar As String = ""
                ' Several selected cells can share a row, so each row index enters the "|" list
                ' once; comparing whole split entries keeps "1" from matching "10".
                For irow As Integer = 0 To Select_Cell_Count - 1
                    fin = DGV.SelectedCells.Item(irow).RowIndex
                    Dim Row As String = fin.ToString
                    Dim x As Integer
                    x = 0
                    Dim Valor As String = New String(Row)
                    Dim Myarray() As String
                    Myarray = Split(Trim(Linea_Borrar), "|")
                    If Valor <> "" Then
                        Dim Longit As Integer = Myarray.LongCount - 1
                        For i As Integer = 0 To Longit
                            Dim Valor2 As String = New String(Myarray(i))
                            If Valor2 <> "" Then
                                If Valor = Valor2 Then
                                    x = 1 : Exit For
                                End If
                            End If
                        Next
                        If x = 0 Then
                            Linea_Borrar = Linea_Borrar & Valor & "|"
                        End If
                    End If
                Next
                Linea_Borrar = Linea_Borrar.TrimEnd("|")
                If Linea_Borrar <> "" Then
                    ' Deletion runs from the highest index down so removing a row does not shift
                    ' those still to go: cells in rows 2, 5 and 2 give "2|5" and delete row 5,
                    ' then row 2.
                    Dim MyArra() As String = Split(Trim(Linea_Borrar), "|")
                    Dim Lista2 As IEnumerable(Of Integer) = From Word As String In MyArra
                                                            Order By CInt(Word) Descending
                                                            Select CInt(CInt(Word))
                    For Each Linea As String In Lista2
                        DGV.Rows(Linea).DataBoundItem.Delete()
                    Next
                End If
                ' AcceptChanges removes the deleted rows from the table instead of leaving them
                ' marked, so no pending delete is left for a later database update.
                DGV.DataSource.AcceptChanges()
            End If
        End If
    End Sub
    ''' <summary>
    ''' The grid's visible columns are copied row by row into a new workbook, which is saved at Rut
    ''' and shown in Excel while a panel on Form reports progress. Work runs on the UI thread, so
    ''' the panel, bar and labels are refreshed by hand. The grid must have a "Descrip" column.
    ''' </summary>
    Public Sub LlenarExcelzzz(Form As Form, DGV As DataGridView, Rut As String, Panel As Panel, Label1 As Label, Label2 As Label, Label3 As Label, ProgresBar As ProgressBar, Boton1 As Button)
        Dim CantReg As Integer = DGV.RowCount
        Dim Porc As Integer = 0
        'Al iniciar el proceso mostramos nuestro Panel
        Panel.Size = New Size(370, 100)
        Boton1.Visible = False
        Panel.Visible = True
        'Inicializamos nuestra barra de estado.
        ProgresBar.Refresh()
        ProgresBar.Minimum = 0
        ProgresBar.Maximum = CantReg
        ProgresBar.Value = 0
        Label1.Text = ""
        Label2.Text = "0%"
        Label3.Text = "Cargando Información espere por favor . . ."
        'Calculamos que este en el centro si el control padre se mueve
        Dim _leftC As Integer = (Form.Width - Panel.Width) \ 2
        Dim _leftT As Integer = (Form.Height - Panel.Height) \ 2
        Panel.Left = _leftC
        Panel.Top = _leftT
        'Forzamos a que se repinte el panel
        Panel.Refresh()


        'aplicación de excel
        Dim ExcelApp As New Microsoft.Office.Interop.Excel.Application
        'libro de excel
        Dim ExcelLibro As Microsoft.Office.Interop.Excel.Workbook
        'hoja de calculo de excel
        Dim ExcelHoja As Microsoft.Office.Interop.Excel.Worksheet
        Try
            'agregamos un libro
            ExcelLibro = ExcelApp.Workbooks.Add
            'Forzamos la ejecucion de esta hoja
            ExcelHoja = ExcelLibro.Worksheets("Hoja1")

            Dim ColumX As Integer = 1
            ' ColumX advances only on visible columns, so Excel columns stay contiguous and line
            ' up with the data loop.
            For Each Columna As DataGridViewColumn In DGV.Columns
                If Columna.Visible Then
                    ExcelHoja.Cells.Item(1, ColumX) = Columna.HeaderText.ToString
                    ExcelHoja.Cells.Item(1, ColumX).Interior.Color = Color.DarkGreen
                    ExcelHoja.Cells.Item(1, ColumX).Font.Color = Color.White
                    ExcelHoja.Cells.Item(1, ColumX).Font.Bold = 1
                    ExcelHoja.Cells.Item(1, ColumX).Font.Size = 9
                    ExcelHoja.Cells.Item(1, ColumX).Font.Name = "Tahoma"
                    ExcelHoja.Cells.Item(1, ColumX).HorizontalAlignment = 3
                    ColumX += 1
                End If
            Next
            'filas
            Dim I As Integer
            For I = 0 To DGV.Rows.Count - 1
                Dim row As DataGridViewRow = DGV.Rows(I)

                Panel.Refresh()
                ProgresBar.Refresh()
                ProgresBar.Value = I + 1

                ColumX = 1
                For Each digit As DataGridViewColumn In DGV.Columns
                    If digit.Visible Then
                        Dim ColumnaDGV As Integer = digit.Index
                        ExcelHoja.Cells(1)(I + 2).NumberFormat = "@"

                        ' Raw cell values are written, not the grid's formatted text.
                        ExcelHoja.Cells.Item(I + 2, ColumX) = DGV.Item(ColumnaDGV, I).Value
                        ColumX += 1
                    End If
                Next

                Label1.Refresh()
                Label2.Refresh()
                ' The Double result is rounded when stored in an Integer: with 3 rows it reads 33,
                ' 67, 100. With no rows the loop never runs, so no division by zero occurs.
                Porc = 100 / CantReg * (I + 1)
                Label1.Text = row.Cells("Descrip").Value & " ***CARGADO***"
                Label2.Text = RTrim(Porc) & "%  Completado"

            Next I
            ExcelHoja.Columns.AutoFit()
            ExcelHoja.Cells.Item(2, 1).Activate()

            ' Any old file at Rut is deleted first so SaveAs does not stop on an overwrite prompt.
            If System.IO.File.Exists(Rut) Then
                System.IO.File.Delete(Rut)
            End If
            ExcelHoja.SaveAs(Rut)

            ExcelApp.Workbooks.Open(Rut)

            ExcelApp.Visible = True
            'liberamos los objetos de excel de la memoria
            ExcelHoja = Nothing
            ExcelApp = Nothing

            'Ocultamos nuestro Panel
            Label3.Refresh()
            Label3.Text = RTrim(CantReg) & " registros cargados "
            Label3.Refresh()
            Panel.Visible = False
            Boton1.Visible = True
            ' Buttons, combo boxes and date pickers across the form are turned back on after a
            ' successful export.
            ApagPrendButton(Form, True)
            ApagPrendComboBox(Form, True)
            ApagPrendDateTimePicker(Form, True)
        Catch ex As Exception
            ' On failure Excel is quit with alerts off so no save prompt blocks Quit; an error
            ' inside Quit is ignored.
            If ExcelApp IsNot Nothing Then
                Try
                    ExcelApp.DisplayAlerts = False
                    ExcelApp.Quit()
                Catch
                End Try
                ExcelApp = Nothing
            End If
            Boton1.Visible = True
            Label3.Text = "Error" & vbCrLf & ex.Message
            Label3.Refresh()
        End Try
    End Sub
End Module
