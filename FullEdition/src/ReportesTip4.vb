' Builds one supplier report from the form's filters and sends it to the screen, a printer, a
' chosen PDF file, or a PDF that is then sent by e-mail or WhatsApp. Every output path first calls
' CargarParametrosReportes to copy the controls into the P1–P9 fields and Nom. It then hands them
' to ImprimirRPT as nine named parameters, nine quoted values and nine "=" operators. The e-mail
' and WhatsApp paths run CrearReporteEnviar on a BackgroundWorker, and their RunWorkerCompleted
' handlers re-enable the form and open the sending dialog only if the PDF exists. The WhatsApp
' path also fills the shared Datos_Wha_* values through CargarDatosMsgWhatsApp.
Imports System.IO
Imports System.Globalization

Public Class ReportesTip4
    ''' <summary>
    ''' P1–P9 keep the same order as the names :ORDER … :CODSUCU in every ImprimirRPT call, and Nom
    ''' is the PDF file name; both are stale until CargarParametrosReportes runs, so each output
    ''' method calls it first.
    ''' </summary>
    Dim P1, P2, P3, P4, P5, P6, P7, P8, P9 As String, Nom As String

    Private Sub ReportesTip4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Application.CurrentCulture = New CultureInfo("es-ES")
        ' Turns off the cross-thread check on controls. CrearReporteEnviar, which runs on a
        ' BackgroundWorker thread, passes its control access to the UI thread with Invoke.
        CheckForIllegalCrossThreadCalls = False
        Panel2.Visible = False

        ' Both ends of the supplier range start with the same RepCodProv, so by default the report
        ' covers a single supplier.
        Me.TextBox1.Text = RepCodProv
        Me.TextBox2.Text = RepCodProv
        Me.Label1.Text = RepDescrip
        Me.Label2.Text = RepDescrip
        ' These texts go unchanged into :ORDER, :TIPOCTA and :DETCTA through P1, P7 and P8.
        Me.ComboBox1.Text = "Código"
        Me.ComboBox2.Text = "Vencidas"
        Me.ComboBox3.Text = "Resumidas"
    End Sub

    ''' <summary>
    ''' Reads controls, so it must run on the UI thread; CrearReporteEnviar calls it inside Invoke
    ''' for that reason.
    ''' </summary>
    Public Sub CargarParametrosReportes()
        P1 = ComboBox1.Text ' Orden
        ' Uses a custom pattern with literal dashes, so the value does not change with the es-ES
        ' culture set on load; Nom below uses the shorter day-month-two-digit-year form.
        P2 = Format(DateTimePicker1.Value, "yyyy-MM-dd")
        P3 = TextBox1.Text
        P4 = TextBox2.Text
        P5 = TextBox3.Text
        P6 = TextBox4.Text
        P7 = ComboBox2.Text
        P8 = ComboBox3.Text
        ' The branch code comes from configuration through VerCampoSACONF, not from any control on
        ' the form.
        P9 = VerCampoSACONF("CodSucu")
        Nom = "Analisis de vencimiento hasta " & Format(DateTimePicker1.Value, "dd-MM-yy") & ".pdf"
    End Sub
    Public Sub ReportPantalla()
        CargarParametrosReportes()
        ' The three comma-separated lists are matched by position, so adding a parameter means
        ' adding a name, a single-quoted value and an "=" at the same place in all four
        ' ImprimirRPT calls.
        ImprimirRPT("3", RepNombre, "Pantalla", "1", ":ORDER,:FECHAFIN,:CODPROVD,:CODPROVH,:CODOPER,:CLASE,:TIPOCTA,:DETCTA,:CODSUCU", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "','" & P7 & "','" & P8 & "','" & P9 & "'", "=,=,=,=,=,=,=,=,=", "Screen")

    End Sub

    Public Sub ReportPdf()
        CargarParametrosReportes()
        ' The suggested name is Nom, which carries the cut-off date.
        With SaveFileDialog1
            .FileName = Nom
            .Filter = "All files (*.PDF*)|*.PDF*"
        End With

        ' Nothing is written if the dialog is cancelled, and the success message follows the
        ' ImprimirRPT call.
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim Fil As String = SaveFileDialog1.FileName
            ImprimirRPT("3", RepNombre, Fil, "1", ":ORDER,:FECHAFIN,:CODPROVD,:CODPROVH,:CODOPER,:CLASE,:TIPOCTA,:DETCTA,:CODSUCU", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "','" & P7 & "','" & P8 & "','" & P9 & "'", "=,=,=,=,=,=,=,=,=", "PDF")
            MsgBox("Documento Creado Satisfactoriamente", MsgBoxStyle.Information)
        End If
    End Sub


    ''' <summary>
    ''' Runs on a BackgroundWorker thread. Invoke blocks until the UI lambda has disabled the
    ''' controls and loaded the parameters, so Nom is set before the path is built below.
    ''' </summary>
    Public Sub CrearReporteEnviar()
        Try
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
            ' Cleared first so that a failure before the new path is assigned leaves the
            ' completion handlers' File.Exists check false instead of finding an older path.
            RutaPrimerDoc = ""
            ' CreateDirectory does nothing if the folder already exists; every existing *.pdf in
            ' it is then deleted, so the folder holds only this report.
            My.Computer.FileSystem.CreateDirectory(RutReportEmail)
            Dim Filess = Directory.GetFiles(RutReportEmail, "*.pdf")
            For Each Fi In Filess : File.Delete(Fi) : Next

            ' The path is plain concatenation, so RutReportEmail must already end with a directory
            ' separator; both globals get the same path for the e-mail and WhatsApp senders.
            RutaPrimerDoc = RutReportEmail & Nom 'vieja forma
            Repor_Wha_Nom = RutReportEmail & Nom 'nuevo WhatsApp

            ImprimirRPT("3", RepNombre, RutaPrimerDoc, "1", ":ORDER,:FECHAFIN,:CODPROVD,:CODPROVH,:CODOPER,:CLASE,:TIPOCTA,:DETCTA,:CODSUCU", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "','" & P7 & "','" & P8 & "','" & P9 & "'", "=,=,=,=,=,=,=,=,=", "PDF")
        Catch ex As Exception
            ' The error is caught here, so DoWork finishes normally. RunWorkerCompleted still
            ' runs: for both e-mail and WhatsApp the File.Exists check decides.
            MessageBox.Show(ex.Message, "Error Report correo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub ReportImprimir()
        Dim Imp As String = "" : Dim cant As String = ""
        CargarParametrosReportes()
        With PrintDialog1
            .AllowSomePages = True
            .PrintToFile = True
        End With
        ' Only the printer name and the copy count are read from the dialog; the page range and
        ' print-to-file choices are not passed to ImprimirRPT.
        If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Imp = PrintDialog1.PrinterSettings.PrinterName
            ' In this path the fourth ImprimirRPT argument carries the copy count as a string; the
            ' other paths pass "1" in that position.
            cant = CStr(CInt(PrintDialog1.PrinterSettings.Copies))
            ImprimirRPT("3", RepNombre, Imp, cant, ":ORDER,:FECHAFIN,:CODPROVD,:CODPROVH,:CODOPER,:CLASE,:TIPOCTA,:DETCTA,:CODSUCU", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "','" & P7 & "','" & P8 & "','" & P9 & "'", "=,=,=,=,=,=,=,=,=", "Printer")
        End If
    End Sub


    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        Me.Close()
    End Sub

    Private Sub Btn_Email_Click(sender As Object, e As EventArgs) Handles Btn_Email.Click
        ' Both workers share the report folder, RutaPrimerDoc and the P fields, so a click while
        ' either is busy is ignored rather than starting a second run.
        If BackgroundWorker1.IsBusy OrElse BackgroundWorker2.IsBusy Then Exit Sub
        BackgroundWorker1.RunWorkerAsync()
    End Sub
    Private Sub Btn_WhatsApp_Click(sender As Object, e As EventArgs) Handles Btn_WhatsApp.Click
        If BackgroundWorker1.IsBusy OrElse BackgroundWorker2.IsBusy Then Exit Sub
        BackgroundWorker2.RunWorkerAsync()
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
    ''' BotonPres is set before the lookup dialog opens and reset after it closes. A non-empty
    ''' Seleccion is split on "|", with the code in words(0) and the description in words(1); an
    ''' empty one leaves the fields as they were.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BotonPres = "Proveedores"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""

        If Seleccion <> "" Then
            Dim words As String() = Split(Seleccion, "|")

            Me.TextBox1.Text = words(0)
            Me.Label1.Text = words(1)
        End If

    End Sub

    ''' <summary>
    ''' Same lookup as Button1, filling the upper end of the supplier range.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BotonPres = "Proveedores"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""

        If Seleccion <> "" Then
            Dim words As String() = Split(Seleccion, "|")

            Me.TextBox2.Text = words(0)
            Me.Label2.Text = words(1)
        End If
    End Sub

    ''' <summary>
    ''' Same lookup with a different BotonPres value, filling the operation-type filter.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        BotonPres = "Tipos de Operación"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""

        If Seleccion <> "" Then
            Dim words As String() = Split(Seleccion, "|")

            Me.TextBox3.Text = words(0)
            Me.Label3.Text = words(1)
        End If
    End Sub

    ''' <summary>
    ''' Enter (character 13) is swallowed and moves focus down the chain TextBox1 → TextBox2 →
    ''' TextBox3 → TextBox4 → ComboBox2 → ComboBox3 → Btn_Pantalla, which also fires each text box's
    ''' LostFocus lookup.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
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
            ComboBox3.Focus()
        End If
    End Sub
    Private Sub ComboBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ComboBox3.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Btn_Pantalla.Focus()
        End If
    End Sub

    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        ' "*" typed by the user becomes "%" before the search, so "AB*" is sent as "AB%".
        Dim Busq As String = Replace(TextBox1.Text, "*", "%")
        If TextBox1.Text <> "" Then
            Dim DT1 As New DataTable
            DT1 = MostrarProveedores("", Busq)
            ' The first returned row wins and replaces the typed text with the stored code and
            ' description. No match clears both, and an empty upper bound is copied from this one,
            ' making a one-supplier range.
            If DT1.Rows.Count > 0 Then
                TextBox1.Text = DT1.Rows(0).Item("CodProv").ToString
                Label1.Text = DT1.Rows(0).Item("Descrip").ToString
                If TextBox2.Text = "" Then
                    TextBox2.Text = TextBox1.Text
                    Label2.Text = Label1.Text
                End If
            Else
                TextBox1.Text = ""
                Label1.Text = ""
            End If
        Else
            TextBox1.Text = ""
            Label1.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Mirror of TextBox1_LostFocus for the upper bound; it fills an empty lower bound from this
    ''' one.
    ''' </summary>
    Private Sub TextBox2_LostFocus(sender As Object, e As EventArgs) Handles TextBox2.LostFocus

        Dim Busq As String = Replace(TextBox2.Text, "*", "%")
        If TextBox2.Text <> "" Then
            Dim DT1 As New DataTable
            DT1 = MostrarProveedores("", Busq)
            If DT1.Rows.Count > 0 Then
                TextBox2.Text = DT1.Rows(0).Item("CodProv").ToString
                Label2.Text = DT1.Rows(0).Item("Descrip").ToString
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

    ''' <summary>
    ''' Same search-and-first-row rule for the operation type, with no paired field to copy into.
    ''' </summary>
    Private Sub TextBox3_LostFocus(sender As Object, e As EventArgs) Handles TextBox3.LostFocus
        Dim Busq As String = Replace(TextBox3.Text, "*", "%")
        If TextBox3.Text <> "" Then
            Dim DT1 As New DataTable
            DT1 = MostrarTiposOperacion(Busq)
            If DT1.Rows.Count > 0 Then
                TextBox3.Text = DT1.Rows(0).Item("CodOper").ToString
                Label3.Text = DT1.Rows(0).Item("Descrip").ToString
            Else
                TextBox3.Text = ""
                Label3.Text = ""
            End If
        Else
            TextBox3.Text = ""
            Label3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread; any error is caught inside CrearReporteEnviar, so this always
    ''' completes normally.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        CrearReporteEnviar()
    End Sub
    ''' <summary>
    ''' Runs back on the UI thread and undoes exactly what CrearReporteEnviar disabled. FiltroBusq2
    ''' is set before Report_Email opens, and if the PDF is missing the form is re-enabled with no
    ''' message.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        FiltroBusq2 = "Proveedores" 'Esta variable es para seleccionar la plantilla
        Panel2.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendCheckBox(Me, True)
        ApagPrendTextBox(Me, True)
        ApagPrendComboBox(Me, True)
        PictureBox4.Enabled = True
        DateTimePicker1.Enabled = True
        If IO.File.Exists(RutaPrimerDoc) Then
            Report_Email.ShowDialog()
            Report_Email.Close()
        End If
        Me.Panel1.Refresh()
        Me.Panel2.Refresh()
        Me.Panel3.Refresh()
    End Sub


    ''' <summary>
    ''' The order matters: CrearReporteEnviar sets Repor_Wha_Nom and writes the PDF before the
    ''' message data is loaded on the same worker thread.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        CrearReporteEnviar()
        CargarDatosMsgWhatsApp()
    End Sub
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        FiltroBusq2 = "Proveedores" 'Esta variable es para seleccionar la plantilla
        Panel2.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendCheckBox(Me, True)
        ApagPrendTextBox(Me, True)
        ApagPrendComboBox(Me, True)
        PictureBox4.Enabled = True
        DateTimePicker1.Enabled = True

        ' FormActual records this form and it is hidden while Form62 is open, unlike the e-mail
        ' path, which shows an error message when the file is missing.
        If IO.File.Exists(RutaPrimerDoc) Then ' Si existe el documento
            FormActual = Me
            Me.Hide()
            Form62.ShowDialog()
            Form62.Close()
        Else
            MsgBox("Error al crear documento verifique e intente de nuevo ! ! !", MsgBoxStyle.Exclamation)
        End If
        Me.Panel1.Refresh()
        Me.Panel2.Refresh()
        Me.Panel3.Refresh()
    End Sub

    ''' <summary>
    ''' Reads the first row of the WhatsApp configuration into the shared Datos_Wha_* globals. It
    ''' then swaps each of the five configured parameter IDs for the matching value in the
    ''' message-parameter table. Any missing row or column raises an exception that is caught and
    ''' shown; the globals assigned before that point keep their new values.
    ''' </summary>
    Public Sub CargarDatosMsgWhatsApp()
        Try

            Dim CamposEmpresa As DataTable = MostrarSACONF() 'Mostramos los datos de la empresa configurada 

            Dim campos1 As DataTable 'Mostramos los datos de configuracion de WhatsApp
            campos1 = Mostrar_Conf_WhatsApp()
            Dim campos2 As DataTable 'Mostramos los parametros de Mensajes WhatsApp
            campos2 = Mostrar_Parametros_WhatsApp()

            ' The table, module, document type and document number are fixed for this report
            ' rather than read from configuration.
            Env_ApiID = campos1.Rows(0).Item("ApiID").ToString : Env_Tabl = "SAACXP" : Env_Modul = "Cuentas por Pagar"
            RepTipoDoc = "CxP" : RepNumeroD = "No Aplica"

            Datos_Wha_PH = campos1.Rows(0).Item("ApiPhone").ToString
            ' The token is stored only after passing through Desencriptar; the other columns are
            ' copied as text.
            Datos_Wha_TK = Desencriptar(campos1.Rows(0).Item("ApiToken").ToString)
            Datos_Wha_PL = campos1.Rows(0).Item("ApiPlant").ToString
            Datos_Wha_P1 = campos1.Rows(0).Item("ApiParam1").ToString
            Datos_Wha_P2 = campos1.Rows(0).Item("ApiParam2").ToString
            Datos_Wha_P3 = campos1.Rows(0).Item("ApiParam3").ToString
            Datos_Wha_P4 = campos1.Rows(0).Item("ApiParam4").ToString
            Datos_Wha_P5 = campos1.Rows(0).Item("ApiParam5").ToString
            Datos_Wha_AC = campos1.Rows(0).Item("Activo").ToString
            ' User name, code and phone come from the application settings, not from the database.
            Param_C_P_Nom = My.Settings.DesUsua : Param_C_P_Rif = My.Settings.CodUsua : Param_C_P_Tlf = My.Settings.TlfUsua


            'Aqui abajo cargamos los datos a la tabla con sus valores reales para luego reemplazarlos segun configuracion
            campos2.Rows(0).Item("Valor") = "NA"
            ' Rows are filled by position, so the parameter table must hold at least 20 rows in
            ' this order, or an IndexOutOfRange error ends the method in the Catch.
            campos2.Rows(1).Item("Valor") = My.Settings.EmpAct
            campos2.Rows(2).Item("Valor") = CamposEmpresa.Rows(0).Item("Rif").ToString
            campos2.Rows(3).Item("Valor") = CamposEmpresa.Rows(0).Item("Direc1").ToString + " " + CamposEmpresa.Rows(0).Item("Direc2").ToString
            campos2.Rows(4).Item("Valor") = CamposEmpresa.Rows(0).Item("Telef").ToString
            campos2.Rows(5).Item("Valor") = CamposEmpresa.Rows(0).Item("Email").ToString
            campos2.Rows(6).Item("Valor") = "No Aplica"
            campos2.Rows(7).Item("Valor") = "No Aplica"
            campos2.Rows(8).Item("Valor") = "No Aplica"
            campos2.Rows(9).Item("Valor") = "No Aplica"
            campos2.Rows(10).Item("Valor") = "No Aplica"
            campos2.Rows(11).Item("Valor") = "No Aplica"
            campos2.Rows(12).Item("Valor") = "No Aplica"
            campos2.Rows(13).Item("Valor") = My.Settings.DesUsua
            campos2.Rows(14).Item("Valor") = My.Settings.TlfUsua
            campos2.Rows(15).Item("Valor") = My.Settings.DesEmail
            campos2.Rows(16).Item("Valor") = My.Settings.DesCargo
            campos2.Rows(17).Item("Valor") = My.Settings.DesNivl
            campos2.Rows(18).Item("Valor") = "FULLEDITION"
            campos2.Rows(19).Item("Valor") = "COMPRAS"

            ' Each pass handles one parameter. Its configured ID is snapshotted into
            ' valorid…valorid5 before the scan, so overwriting Datos_Wha_Pn does not change the
            ' comparison. If several rows match, the last one wins, and with no match the ID
            ' itself stays as the value. For example, if ApiParam2 holds the ID of the row filled
            ' with the company's Telef, Datos_Wha_P2 ends up as that phone number.
            For Pos As Integer = 1 To 5 'Aqui hacemos el bucle segun la configuración parametrizada
                Dim valorid As String = Datos_Wha_P1
                Dim valorid2 As String = Datos_Wha_P2
                Dim valorid3 As String = Datos_Wha_P3
                Dim valorid4 As String = Datos_Wha_P4
                Dim valorid5 As String = Datos_Wha_P5
                If Pos = 1 Then
                    For Each row As DataRow In campos2.Rows
                        If row("ID").ToString = valorid Then Datos_Wha_P1 = row("Valor").ToString
                    Next
                End If
                If Pos = 2 Then
                    For Each row As DataRow In campos2.Rows
                        If row("ID").ToString = valorid2 Then Datos_Wha_P2 = row("Valor").ToString
                    Next
                End If
                If Pos = 3 Then
                    For Each row As DataRow In campos2.Rows
                        If row("ID").ToString = valorid3 Then Datos_Wha_P3 = row("Valor").ToString
                    Next
                End If
                If Pos = 4 Then
                    For Each row As DataRow In campos2.Rows
                        If row("ID").ToString = valorid4 Then Datos_Wha_P4 = row("Valor").ToString
                    Next
                End If
                If Pos = 5 Then
                    For Each row As DataRow In campos2.Rows
                        If row("ID").ToString = valorid5 Then Datos_Wha_P5 = row("Valor").ToString
                    Next
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

End Class
