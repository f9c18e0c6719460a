''' <summary>
''' Collects the filters for a payments report and sends that report to the screen, a printer, a PDF
''' file, email or WhatsApp through ImprimirRPT. Every output path first calls
''' CargarParametrosReportes, so the eleven values passed to ImprimirRPT match the form's controls
''' at the moment of the request. Email and WhatsApp run CrearReporteEnviar on a BackgroundWorker,
''' which writes the PDF into RutReportEmail and sets ReporteCreado. Their completion handlers
''' re-enable the form and open the follow-up dialog only when that flag, and for WhatsApp also
''' DatosWhatsAppCargados, is set. The supplier and operation boxes are checked against lookup
''' tables when they lose focus.
''' </summary>
Public Class ReportesTip5
    ''' <summary>
    ''' P1 to P11 hold the report values as text, in the same order as the names :ORDER through
    ''' :SICOLOR passed to ImprimirRPT, and only CargarParametrosReportes writes them.
    ''' </summary>
    Private P1 As String
    Private P2 As String
    Private P3 As String
    Private P4 As String
    Private P5 As String
    Private P6 As String
    Private P7 As String
    Private P8 As String
    Private P9 As String
    Private P10 As String
    Private P11 As String
    ''' <summary>
    ''' Suggested PDF file name built from the date range, used as the save dialog default and as
    ''' the file name inside RutReportEmail.
    ''' </summary>
    Private Nom As String
    ''' <summary>
    ''' Written on the worker thread by CrearReporteEnviar and read afterwards on the UI thread by
    ''' both RunWorkerCompleted handlers.
    ''' </summary>
    Private ReporteCreado As Boolean
    ''' <summary>
    ''' Set only at the very end of a successful CargarDatosMsgWhatsApp, so any exception during
    ''' loading leaves it False.
    ''' </summary>
    Private DatosWhatsAppCargados As Boolean
    Private Sub ReportesTip5_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The Spanish culture makes Format and CDate read dates day first, which the
        ' start-of-month default below depends on.
        Application.CurrentCulture = New System.Globalization.CultureInfo("es-ES")
        System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False
        Panel2.Visible = False
        ' Both ends of the supplier range start from the same shared code, so by default the
        ' report covers a single supplier.
        TextBox1.Text = RepCodProv
        TextBox2.Text = RepCodProv
        Label1.Text = RepDescrip
        Label2.Text = RepDescrip
        ComboBox1.Text = "Código"
        ComboBox2.Text = "General"
        ' "01" is literal text in the pattern, so any day in March gives "01/03/yyyy", which CDate
        ' under es-ES reads as the first of March.
        DateTimePicker1.Value = CDate(Format(Now, "01/MM/yyyy"))
    End Sub
    ''' <summary>
    ''' Copies the controls into fields so later steps work on one consistent snapshot; the
    ''' CrearReporteEnviar path calls it through Invoke, so controls are read on the UI thread.
    ''' </summary>
    Public Sub CargarParametrosReportes()
        P1 = ComboBox1.Text
        ' Dates go out as yyyy-MM-dd text no matter how the pickers display them.
        P2 = Format(DateTimePicker1.Value, "yyyy-MM-dd")
        P3 = Format(DateTimePicker2.Value, "yyyy-MM-dd")
        P4 = TextBox1.Text
        P5 = TextBox2.Text
        P6 = TextBox3.Text
        P7 = TextBox4.Text
        P8 = ComboBox2.Text
        ' CStr of a Boolean yields "True" or "False", and that word is what the report receives as
        ' the parameter value.
        P9 = CStr(CheckBox1.Checked)
        P10 = CStr(CheckBox2.Checked)
        P11 = CStr(CheckBox3.Checked)
        ' With a range from the 1st to the 31st of March the name becomes "Relacion de pagos del
        ' 01-03-yy al 31-03-yy.pdf", using two-digit years.
        Nom = "Relacion de pagos del " & Format(DateTimePicker1.Value, "dd-MM-yy") & " al " & Format(DateTimePicker2.Value, "dd-MM-yy") & ".pdf"
    End Sub
    Public Sub ReportPantalla()
        CargarParametrosReportes()
        ' The three comma lists are matched by position: eleven parameter names, eleven
        ' single-quoted values and eleven "=" operators, so adding a filter means extending all
        ' three together.
        ImprimirRPT("3", RepNombre, "Pantalla", "1", ":ORDER,:FECHAED,:FECHAEH,:CODPROVD,:CODPROVH,:CODOPER,:CLASE,:TIPOPRV,:SICLASE,:SIDETALLE,:SICOLOR", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "','" & P7 & "','" & P8 & "','" & P9 & "','" & P10 & "','" & P11 & "'", "=,=,=,=,=,=,=,=,=,=,=", "Screen")
    End Sub

    ''' <summary>
    ''' Does nothing when the save dialog is cancelled; otherwise the chosen path becomes the
    ''' destination argument in place of "Pantalla".
    ''' </summary>
    Public Sub ReportPdf()
        CargarParametrosReportes()
        With SaveFileDialog1
            .FileName = (Nom)
            .Filter = "All files (*.PDF*)|*.PDF*"
        End With
        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            Dim path As String = SaveFileDialog1.FileName
            ImprimirRPT("3", RepNombre, path, "1", ":ORDER,:FECHAED,:FECHAEH,:CODPROVD,:CODPROVH,:CODOPER,:CLASE,:TIPOPRV,:SICLASE,:SIDETALLE,:SICOLOR", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "','" & P7 & "','" & P8 & "','" & P9 & "','" & P10 & "','" & P11 & "'", "=,=,=,=,=,=,=,=,=,=,=", "PDF")
            MsgBox("Documento Creado Satisfactoriamente", MsgBoxStyle.Information)
        End If
    End Sub
    ''' <summary>
    ''' Runs on the worker thread. ReporteCreado is cleared first so that any exception before the
    ''' last step leaves it False for the completion handler.
    ''' </summary>
    Public Sub CrearReporteEnviar()
        ReporteCreado = False
        Try
            ' Disabling the controls and reading the parameters go through Invoke so they run on
            ' the UI thread before any file work starts.
            Me.Invoke(New MethodInvoker(Sub()
                                            Panel2.Visible = True
                                            ApagPrendButton(Me, False)
                                            ApagPrendCheckBox(Me, False)
                                            ApagPrendTextBox(Me, False)
                                            ApagPrendComboBox(Me, False)
                                            PictureBox4.Enabled = False
                                            DateTimePicker1.Enabled = False
                                            CargarParametrosReportes()
                                        End Sub))
            ' CreateDirectory does not fail when the folder already exists.
            My.Computer.FileSystem.CreateDirectory(RutReportEmail)
            ' Earlier PDFs in the folder are deleted so it holds only the report about to be
            ' written.
            Dim previousFiles() As String = System.IO.Directory.GetFiles(RutReportEmail, "*.pdf")
            For Each file As String In previousFiles
                IO.File.Delete(file)
            Next
            ' The folder and file name are joined by plain concatenation, so RutReportEmail is
            ' expected to end with a path separator.
            RutaPrimerDoc = RutReportEmail & Nom
            Repor_Wha_Nom = RutReportEmail & Nom
            ImprimirRPT("3", RepNombre, RutaPrimerDoc, "1", ":ORDER,:FECHAED,:FECHAEH,:CODPROVD,:CODPROVH,:CODOPER,:CLASE,:TIPOPRV,:SICLASE,:SIDETALLE,:SICOLOR", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "','" & P7 & "','" & P8 & "','" & P9 & "','" & P10 & "','" & P11 & "'", "=,=,=,=,=,=,=,=,=,=,=", "PDF")
            ' Reached only when ImprimirRPT returns without throwing.
            ReporteCreado = True
        Catch ex As Exception
            ' The message box is raised through Invoke because the catch runs on the worker
            ' thread.
            Me.Invoke(New MethodInvoker(Sub() MessageBox.Show(ex.Message, "Error Report correo", MessageBoxButtons.OK, MessageBoxIcon.Error)))
        End Try

    End Sub
    ''' <summary>
    ''' The printer name chosen in the dialog becomes the destination, and its copy count becomes
    ''' the fourth argument instead of "1".
    ''' </summary>
    Public Sub ReportImprimir()
        Dim nn As String = ""
        Dim qq As String = ""
        CargarParametrosReportes()
        With PrintDialog1
            .AllowSomePages = True
            .PrintToFile = True
        End With
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            nn = PrintDialog1.PrinterSettings.PrinterName
            ' Copies is a Short; the conversion turns, for example, 2 copies into the text "2".
            qq = CStr(CInt(PrintDialog1.PrinterSettings.Copies()))
            ImprimirRPT("3", RepNombre, nn, qq, ":ORDER,:FECHAED,:FECHAEH,:CODPROVD,:CODPROVH,:CODOPER,:CLASE,:TIPOPRV,:SICLASE,:SIDETALLE,:SICOLOR", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "','" & P7 & "','" & P8 & "','" & P9 & "','" & P10 & "','" & P11 & "'", "=,=,=,=,=,=,=,=,=,=,=", "Printer")
        End If
    End Sub
    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        Me.Close()
    End Sub
    Private Sub Btn_Email_Click(sender As Object, e As EventArgs) Handles Btn_Email.Click
        ' Both send buttons check both workers, so only one email or WhatsApp job runs at a time;
        ' the two share the same folder, fields and global paths.
        If Not (BackgroundWorker1.IsBusy OrElse BackgroundWorker2.IsBusy) Then
            BackgroundWorker1.RunWorkerAsync()
        End If
    End Sub
    Private Sub Btn_WhatsApp_Click(sender As Object, e As EventArgs) Handles Btn_WhatsApp.Click
        If Not (BackgroundWorker1.IsBusy OrElse BackgroundWorker2.IsBusy) Then
            BackgroundWorker2.RunWorkerAsync()
        End If
    End Sub
    Private Sub Btn_Pantalla_Click(sender As Object, e As EventArgs) Handles Btn_Pantalla.Click
        ReportPantalla()
    End Sub

    Private Sub Btn_Imprimir_Click(sender As Object, e As EventArgs) Handles Btn_Imprimir.Click
        ReportImprimir()
    End Sub

    Private Sub Btn_Pdf_Click(sender As Object, e As EventArgs) Handles Btn_Pdf.Click
        ReportPdf()
    End Sub
    Private Sub Btn_Email_MouseLeave(sender As Object, e As EventArgs) Handles Btn_Email.MouseLeave
        Btn_Email.BorderStyle = BorderStyle.None
    End Sub
    Private Sub Btn_Email_MouseMove(sender As Object, e As MouseEventArgs) Handles Btn_Email.MouseMove
        Btn_Email.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub Btn_WhatsApp_MouseLeave(sender As Object, e As EventArgs) Handles Btn_WhatsApp.MouseLeave
        Btn_WhatsApp.BorderStyle = BorderStyle.None
    End Sub
    Private Sub Btn_WhatsApp_MouseMove(sender As Object, e As MouseEventArgs) Handles Btn_WhatsApp.MouseMove
        Btn_WhatsApp.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub Btn_Pantalla_MouseLeave(sender As Object, e As EventArgs) Handles Btn_Pantalla.MouseLeave
        Btn_Pantalla.BorderStyle = BorderStyle.None
    End Sub
    Private Sub Btn_Pantalla_MouseMove(sender As Object, e As MouseEventArgs) Handles Btn_Pantalla.MouseMove
        Btn_Pantalla.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub Btn_Imprimir_MouseLeave(sender As Object, e As EventArgs) Handles Btn_Imprimir.MouseLeave
        Btn_Imprimir.BorderStyle = BorderStyle.None
    End Sub
    Private Sub Btn_Imprimir_MouseMove(sender As Object, e As MouseEventArgs) Handles Btn_Imprimir.MouseMove
        Btn_Imprimir.BorderStyle = BorderStyle.FixedSingle
    End Sub
    Private Sub Btn_Pdf_MouseLeave(sender As Object, e As EventArgs) Handles Btn_Pdf.MouseLeave
        Btn_Pdf.BorderStyle = BorderStyle.None
    End Sub
    Private Sub Btn_Pdf_MouseMove(sender As Object, e As MouseEventArgs) Handles Btn_Pdf.MouseMove
        Btn_Pdf.BorderStyle = BorderStyle.FixedSingle
    End Sub

    ''' <summary>
    ''' The lookup dialog learns what to list from the global BotonPres and returns its choice in
    ''' Seleccion as "code|description", so index 0 is the code and index 1 is the description.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BotonPres = "Proveedores"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""
        ' An empty Seleccion means nothing was picked, and the current values stay.
        If Seleccion <> "" Then
            Dim SAPROV() As String = Split(Seleccion, "|")
            TextBox1.Text = SAPROV(0)
            Label1.Text = SAPROV(1)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BotonPres = "Proveedores"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""
        If Seleccion <> "" Then
            Dim SAPROV() As String = Split(Seleccion, "|")
            TextBox2.Text = SAPROV(0)
            Label2.Text = SAPROV(1)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Same lookup pattern, listing operation types and filling the operation code box.
        BotonPres = "Tipos de Operación"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""
        If Seleccion <> "" Then
            Dim SAOPER() As String = Split(Seleccion, "|")
            TextBox3.Text = SAOPER(0)
            Label3.Text = SAOPER(1)
        End If
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (character 13) is swallowed and moves focus along the chain TextBox1, TextBox2,
        ' TextBox3, TextBox4, ComboBox2, the three check boxes and finally Btn_Pantalla.
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            TextBox2.Focus()
        End If
    End Sub
    Private Sub TextBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            TextBox3.Focus()
        End If
    End Sub
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            TextBox4.Focus()
        End If
    End Sub

    Private Sub TextBox4_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox4.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            ComboBox2.Focus()
        End If
    End Sub

    Private Sub ComboBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            CheckBox1.Focus()
        End If
    End Sub

    Private Sub CheckBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            CheckBox2.Focus()
        End If
    End Sub
    Private Sub CheckBox2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckBox2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            CheckBox3.Focus()
        End If
    End Sub
    Private Sub CheckBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CheckBox3.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Btn_Pantalla.Focus()
        End If
    End Sub
    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        ' A typed "*" becomes the SQL-style "%" wildcard, so "A*" is sent as "A%" and the box is
        ' then replaced by the code of the first row returned.
        Dim Ct As String = Replace(TextBox1.Text, "*", "%")
        If TextBox1.Text <> "" Then
            Dim DATAPROV As New DataTable
            Dim codigoUsuario As String = ""
            DATAPROV = MostrarProveedores(codigoUsuario, Ct)
            If DATAPROV.Rows.Count > 0 Then
                TextBox1.Text = DATAPROV.Rows(0)("CodProv").ToString
                Label1.Text = DATAPROV.Rows(0)("Descrip").ToString
                ' An empty upper bound is filled with the same supplier so the range stays usable;
                ' TextBox2_LostFocus mirrors this for the lower bound.
                If TextBox2.Text = "" Then
                    TextBox2.Text = TextBox1.Text
                    Label2.Text = Label1.Text
                End If
            Else
                ' A code with no match is cleared together with its label rather than kept as free
                ' text.
                TextBox1.Text = ""
                Label1.Text = ""
            End If
        Else
            TextBox1.Text = ""
            Label1.Text = ""
        End If
    End Sub

    Private Sub TextBox2_LostFocus(sender As Object, e As EventArgs) Handles TextBox2.LostFocus
        Dim Ct As String = Replace(TextBox2.Text, "*", "%")
        If TextBox2.Text <> "" Then
            Dim DATAPROV As New DataTable
            Dim codigoUsuario As String = ""
            DATAPROV = MostrarProveedores(codigoUsuario, Ct)
            If DATAPROV.Rows.Count > 0 Then
                TextBox2.Text = DATAPROV.Rows(0)("CodProv").ToString
                Label2.Text = DATAPROV.Rows(0)("Descrip").ToString
                If TextBox1.Text = "" Then
                    TextBox1.Text = TextBox2.Text
                    Label1.Text = Label2.Text
                End If
            Else
                TextBox2.Text = ""
                Label2.Text = ""
            End If
        Else
            TextBox2.Text = ""
            Label2.Text = ""
        End If
    End Sub

    Private Sub TextBox3_LostFocus(sender As Object, e As EventArgs) Handles TextBox3.LostFocus
        Dim Ct As String = Replace(TextBox3.Text, "*", "%")
        If TextBox3.Text <> "" Then
            Dim DATASAOPER As New DataTable
            ' Unlike the supplier boxes, the operation code has no paired field to fill.
            DATASAOPER = MostrarTiposOperacion(Ct)
            If DATASAOPER.Rows.Count > 0 Then
                TextBox3.Text = DATASAOPER.Rows(0)("CodOper").ToString
                Label3.Text = DATASAOPER.Rows(0)("Descrip").ToString
            Else
                TextBox3.Text = ""
                Label3.Text = ""
            End If
        Else
            TextBox3.Text = ""
            Label3.Text = ""
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        CrearReporteEnviar()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends and re-enables every control CrearReporteEnviar
    ''' disabled, whether or not the report was created.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        FiltroBusq2 = "Proveedores"
        Panel2.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendCheckBox(Me, True)
        ApagPrendTextBox(Me, True)
        ApagPrendComboBox(Me, True)
        PictureBox4.Enabled = True
        DateTimePicker1.Enabled = True
        If ReporteCreado Then
            ' The email dialog opens only after a successful PDF; on failure the error was already
            ' shown from the worker.
            Report_Email.ShowDialog() : Report_Email.Close()
        End If
        Panel1.Refresh() : Panel2.Refresh() : Panel3.Refresh()
    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' The PDF is created before the WhatsApp data is loaded, and the data is loaded even if
        ' the PDF step failed; the completion handler sorts out both flags.
        CrearReporteEnviar()
        CargarDatosMsgWhatsApp()
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        FiltroBusq2 = "Proveedores"
        Panel2.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendCheckBox(Me, True)
        ApagPrendTextBox(Me, True)
        ApagPrendComboBox(Me, True)
        PictureBox4.Enabled = True
        DateTimePicker1.Enabled = True
        ' Form62 opens only if the PDF was really written and the WhatsApp data loaded. This form
        ' stays hidden until then and is recorded in FormActual.
        If ReporteCreado AndAlso IO.File.Exists(RutaPrimerDoc) Then
            If DatosWhatsAppCargados Then
                FormActual = Me : Me.Hide()
                Form62.ShowDialog() : Form62.Close()
            End If
        Else
            ' Reached only when the PDF is missing; when the PDF exists but the WhatsApp data
            ' failed, nothing opens here, and the only notice is the message
            ' CargarDatosMsgWhatsApp already showed.
            MsgBox("Error al crear documento verifique e intente de nuevo ! ! !", MsgBoxStyle.Exclamation)
        End If
        Panel1.Refresh() : Panel2.Refresh() : Panel3.Refresh()
    End Sub
    ''' <summary>
    ''' Needs at least one row in the company and WhatsApp configuration tables and at least twenty
    ''' rows in the parameter table; a shorter table throws an index error, which the catch reports,
    ''' and the flag stays False.
    ''' </summary>
    Public Sub CargarDatosMsgWhatsApp()
        DatosWhatsAppCargados = False
        Try
            Dim dataEmp As DataTable = Conex.MostrarSACONF()
            Dim dataSACONFWHA As DataTable = Mostrar_Conf_WhatsApp()
            Dim dataSACONFWHP As DataTable = Mostrar_Parametros_WhatsApp()
            Env_ApiID = (dataSACONFWHA.Rows(0)("ApiID").ToString)
            ' These shared values describe the send as an accounts payable report that has no
            ' single document number.
            Env_Tabl = "SAACXP" 'TABLA
            Env_Modul = "Cuentas por Pagar"
            RepTipoDoc = "CxP" 'TIPO DE DOCUMENTO
            RepNumeroD = "No Aplica" 'NÚMERO DE DOCUMENTO
            'VARIABLES PARA WHATSAPP DE ACCESO A LA API
            Datos_Wha_PH = dataSACONFWHA.Rows(0)("ApiPhone").ToString
            Datos_Wha_TK = Desencriptar(dataSACONFWHA.Rows(0)("ApiToken").ToString)
            Datos_Wha_PL = dataSACONFWHA.Rows(0)("ApiPlant").ToString
            ' ApiParam1 to ApiParam5 arrive holding parameter IDs, not text; the loop below swaps
            ' each ID for its value.
            Datos_Wha_P1 = dataSACONFWHA.Rows(0)("ApiParam1").ToString
            Datos_Wha_P2 = dataSACONFWHA.Rows(0)("ApiParam2").ToString
            Datos_Wha_P3 = dataSACONFWHA.Rows(0)("ApiParam3").ToString
            Datos_Wha_P4 = dataSACONFWHA.Rows(0)("ApiParam4").ToString
            Datos_Wha_P5 = dataSACONFWHA.Rows(0)("ApiParam5").ToString
            Datos_Wha_AC = dataSACONFWHA.Rows(0)("Activo").ToString()
            'PARAMETROS A REEMPLAZAR PARA ENVIOS DE MENSAJES
            Param_C_P_Nom = My.Settings.DesUsua 'PERSONA DE CONTACTO
            Param_C_P_Rif = My.Settings.CodUsua 'IFORMACIÓN DE LA RAZON SOCIAL O RIF O CODIGO CLIENTE
            Param_C_P_Tlf = My.Settings.TlfUsua 'TELÉFONO PARA CONTACTO DEL CLIENTE
            ' The parameter rows are filled by position, so rows 0 to 19 must keep a fixed meaning
            ' in the table's order for the right value to land in each.
            dataSACONFWHP.Rows(0)("Valor") = "NA"
            dataSACONFWHP.Rows(1)("Valor") = My.Settings.EmpAct
            dataSACONFWHP.Rows(2)("Valor") = dataEmp.Rows(0)("Rif").ToString
            dataSACONFWHP.Rows(3)("Valor") = dataEmp.Rows(0)("Direc1").ToString + " " + dataEmp.Rows(0)("Direc2").ToString
            dataSACONFWHP.Rows(4)("Valor") = dataEmp.Rows(0)("Telef").ToString
            dataSACONFWHP.Rows(5)("Valor") = dataEmp.Rows(0)("Email").ToString
            dataSACONFWHP.Rows(6)("Valor") = "No Aplica"
            dataSACONFWHP.Rows(7)("Valor") = "No Aplica"
            dataSACONFWHP.Rows(8)("Valor") = "No Aplica"
            dataSACONFWHP.Rows(9)("Valor") = "No Aplica"
            dataSACONFWHP.Rows(10)("Valor") = "No Aplica"
            dataSACONFWHP.Rows(11)("Valor") = "No Aplica"
            dataSACONFWHP.Rows(12)("Valor") = "No Aplica"
            dataSACONFWHP.Rows(13)("Valor") = My.Settings.DesUsua
            dataSACONFWHP.Rows(14)("Valor") = My.Settings.TlfUsua
            dataSACONFWHP.Rows(15)("Valor") = My.Settings.DesEmail
            dataSACONFWHP.Rows(16)("Valor") = My.Settings.DesCargo
            dataSACONFWHP.Rows(17)("Valor") = My.Settings.DesNivl
            dataSACONFWHP.Rows(18)("Valor") = "FULLEDITION"
            dataSACONFWHP.Rows(19)("Valor") = "COMPRAS"
            'REEMPLAZANDO LOS VALORES DE  VARIABLES GENERALES POR LOS VALORES DE LOS PARÁMETROS
            Dim i As Integer = 1
            ' Runs five times; pass i looks only at Datos_Wha_Pi and replaces it with the Valor of
            ' the row whose ID equals it. If ApiParam2 holds the ID of position 1, Datos_Wha_P2
            ' ends as My.Settings.EmpAct. An ID with no matching row stays as the ID text, and
            ' with duplicate IDs the last matching row wins.
            Do
                ' V1 to V5 are taken at the start of each pass, so the comparison always uses the
                ' ID before that pass replaces it.
                Dim V1 As String = Datos_Wha_P1
                Dim V2 As String = Datos_Wha_P2
                Dim V3 As String = Datos_Wha_P3
                Dim V4 As String = Datos_Wha_P4
                Dim V5 As String = Datos_Wha_P5
                If i = 1 Then
                    For Each row As DataRow In dataSACONFWHP.Rows
                        If row("ID").ToString = V1 Then
                            Datos_Wha_P1 = row("Valor").ToString
                        End If
                    Next
                End If
                If i = 2 Then
                    For Each row As DataRow In dataSACONFWHP.Rows
                        If row("ID").ToString = V2 Then
                            Datos_Wha_P2 = row("Valor").ToString
                        End If
                    Next
                End If
                If i = 3 Then
                    For Each row As DataRow In dataSACONFWHP.Rows
                        If row("ID").ToString = V3 Then
                            Datos_Wha_P3 = row("Valor").ToString
                        End If
                    Next
                End If
                If i = 4 Then
                    For Each row As DataRow In dataSACONFWHP.Rows
                        If row("ID").ToString = V4 Then
                            Datos_Wha_P4 = row("Valor").ToString
                        End If
                    Next
                End If
                If i = 5 Then
                    For Each row As DataRow In dataSACONFWHP.Rows
                        If row("ID").ToString = V5 Then
                            Datos_Wha_P5 = row("Valor").ToString
                        End If
                    Next
                End If
                i = i + 1
            Loop Until i > 5
            ' Reached only after all five replacements finish, so the completion handler can rely
            ' on this flag.
            DatosWhatsAppCargados = True
        Catch ex As Exception
            ' Shown through Invoke because this method runs from the worker thread.
            Me.Invoke(New MethodInvoker(Sub() MsgBox(ex.Message, MsgBoxStyle.Exclamation)))
        End Try
    End Sub
End Class
