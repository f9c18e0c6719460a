' Builds one report through Reportes.ImprimirRPT from filter values on this form: an order choice,
' a cut-off date, a from/to code range, an operation code and a checkbox flag. The form can send
' that report to the screen, a chosen PDF file, a printer, or a PDF used for email or WhatsApp.
' Every output path first calls CargarParametrosReportes, which copies the controls into the
' shared fields P1 to P6 and Nom. The email and WhatsApp paths run CrearReporteEnviar on a
' BackgroundWorker; its RunWorkerCompleted handler unlocks the form and opens the next dialog. The
' lookup buttons and LostFocus handlers turn typed or picked codes into a code plus description.
Imports System.Data.SqlClient
Imports Newtonsoft
Imports Newtonsoft.Json
Imports System.IO
Imports Bunifu
Imports BunifuAnimatorNS


Public Class ReportesTip3
    ''' <summary>
    ''' Filled only by CargarParametrosReportes and read by every output method. During a send they
    ''' are written inside Invoke on the UI thread and then read on the worker thread.
    ''' </summary>
    Dim P1, P2, P3, P4, P5, P6, Nom As String

    Private Sub ReportesTip3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sets the culture of the UI thread, so Format and parsing on this thread follow es-ES.
        System.Windows.Forms.Application.CurrentCulture = New System.Globalization.CultureInfo("es-ES")
        ' CrearReporteEnviar hands its control accesses to the UI thread through Invoke. This
        ' setting is shared by every form in the application.
        Control.CheckForIllegalCrossThreadCalls = False
        Panel2.Visible = False
        ' Both ends of the range start at the same RepCodProv, so the default report covers a
        ' single code.
        TextBox1.Text = RepCodProv
        TextBox2.Text = RepCodProv
        Label1.Text = RepDescrip
        Label2.Text = RepDescrip
        ComboBox1.Text = "Código"
    End Sub

    ''' <summary>
    ''' Must run before each ImprimirRPT call, because the value string is built from these fields.
    ''' </summary>
    Sub CargarParametrosReportes()
        P1 = ComboBox1.Text
        P2 = Format(DateTimePicker1.Value, "yyyy-MM-dd")
        P3 = TextBox1.Text
        P4 = TextBox2.Text
        P5 = TextBox3.Text
        ' Assigning a Boolean to a String gives "True" or "False", and that text is what reaches
        ' :SHOWANT.
        P6 = CheckBox1.Checked
        ' The file name shows the date as dd-MM-yyyy, while P2 sends it to the report as
        ' yyyy-MM-dd.
        Nom = "Cuentas por pagar hasta " & Format(DateTimePicker1.Value, "dd-MM-yyyy") & ".pdf"
    End Sub

    Public Sub ReportPantalla()
        CargarParametrosReportes()
        ' The name list, the value list and the "=" operator list each hold six entries in the
        ' same order. Adding or removing a parameter means changing all three. Values are quoted
        ' and comma-joined, e.g. 'Código','<date>','A1','A9','','True' when TextBox3 is empty.
        Reportes.ImprimirRPT("3", RepNombre, "Pantalla", "1", ":ORDER,:FECHAFIN,:CODPROVD,:CODPROVH,:CODOPER,:SHOWANT", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "'", "=,=,=,=,=,=", "Screen")
    End Sub

    Public Sub ReportPdf()
        CargarParametrosReportes()
        With SaveFileDialog1
            .FileName = Nom
            ' The proposed file name is Nom, from CargarParametrosReportes just above.
            .Filter = "All files (*.PDF*)|*.PDF*"
        End With

        ' If the dialog is cancelled, nothing is generated and no message appears.
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim destino As String = SaveFileDialog1.FileName

            Reportes.ImprimirRPT("3", RepNombre, destino, "1", ":ORDER,:FECHAFIN,:CODPROVD,:CODPROVH,:CODOPER,:SHOWANT", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "'", "=,=,=,=,=,=", "PDF")
            MsgBox("Documento Creado Satisfactoriamente", vbInformation)
        End If
    End Sub

    Sub CrearReporteEnviar()
        Try

            ' Input is locked while the worker runs. Both RunWorkerCompleted handlers undo every
            ' step here, and they still run after a failure, which the Catch below reports and
            ' passes on.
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

            ' CreateDirectory does nothing if the folder already exists.
            My.Computer.FileSystem.CreateDirectory(RutReportEmail)

            ' Clearing every PDF first leaves the new report as the only PDF in the folder.
            For Each foto In System.IO.Directory.GetFiles(RutReportEmail, "*.pdf")
                System.IO.File.Delete(foto)
            Next


            ' Nom was set inside the synchronous Invoke above, so it is ready here. The folder and
            ' file name are joined by plain concatenation, so RutReportEmail has to end with a
            ' path separator.
            RutaPrimerDoc = RutReportEmail & Nom
            WhatsApp.Repor_Wha_Nom = RutReportEmail & Nom
            ' Same parameter lists as the screen, PDF and printer outputs. Only the destination
            ' differs: the fixed path in RutaPrimerDoc.
            Reportes.ImprimirRPT("3", RepNombre, RutaPrimerDoc, "1", ":ORDER,:FECHAFIN,:CODPROVD,:CODPROVH,:CODOPER,:SHOWANT", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "'", "=,=,=,=,=,=", "PDF")

        Catch ex As Exception
            MessageBox.Show(ex.Message(), "Error Report correo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' The rethrow places the exception in e.Error of the worker's RunWorkerCompleted
            ' handler, which then skips the next dialog.
            Throw
        End Try

    End Sub


    Public Sub ReportImprimir()
        Dim Printer, c As String
        Printer = ""
        c = ""
        CargarParametrosReportes()

        With PrintDialog1
            .AllowSomePages = True
            .PrintToFile = True
        End With
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            ' The printer name goes where the other outputs put a file path or "Pantalla", and the
            ' copy count goes where they pass "1".
            Printer = PrintDialog1.PrinterSettings.PrinterName
            ' Copies is numeric and is converted to String on assignment.
            c = PrintDialog1.PrinterSettings.Copies

            Reportes.ImprimirRPT("3", RepNombre, Printer, c, ":ORDER,:FECHAFIN,:CODPROVD,:CODPROVH,:CODOPER,:SHOWANT", "'" & P1 & "','" & P2 & "','" & P3 & "','" & P4 & "','" & P5 & "','" & P6 & "'", "=,=,=,=,=,=", "Printer")
        End If
    End Sub

    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        Me.Close()
    End Sub

    Private Sub Btn_Email_Click(sender As Object, e As EventArgs) Handles Btn_Email.Click
        ' Both workers share CrearReporteEnviar, the RutReportEmail folder and the P fields, so a
        ' new send is ignored while either one is running.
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

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' BotonPres is set before ShowDialog and cleared afterwards, so it only affects this one
        ' Form32 session.
        BotonPres = "Proveedores"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""

        Dim VecB() As String
        Dim VarAux As String
        VarAux = Seleccion

        ' Seleccion is expected as "code|description". An empty value leaves the fields untouched,
        ' but a value with no "|" makes VecB(1) throw.
        If VarAux <> "" Then
            VecB = Split(Seleccion, "|")
            TextBox1.Text = VecB(0)
            Label1.Text = VecB(1)
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BotonPres = "Proveedores"
        ' Same picker as Button1, but the result fills the upper end of the range.
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""

        Dim VecB() As String
        Dim VarAux As String
        VarAux = Seleccion

        If VarAux <> "" Then
            VecB = Split(Seleccion, "|")
            TextBox2.Text = VecB(0)
            Label2.Text = VecB(1)
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Same pattern, but with the "Tipos de Operación" list; the result fills TextBox3 and
        ' Label3.
        BotonPres = "Tipos de Operación"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""

        Dim VecB() As String
        Dim VarAux As String
        VarAux = Seleccion

        If VarAux <> "" Then
            VecB = Split(Seleccion, "|")
            TextBox3.Text = VecB(0)
            Label3.Text = VecB(1)
        End If
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Character 13 is Enter. Marking it handled stops the keystroke, and focus moves on along
        ' TextBox1, TextBox2, TextBox3, CheckBox1.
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
            CheckBox1.Focus()
        End If
    End Sub

    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        Dim VarAux As String
        ' "*" typed by the user is replaced with "%" before the lookup.
        VarAux = Replace(TextBox1.Text, "*", "%")
        If TextBox1.Text <> "" Then
            Dim dt As New DataTable
            Dim VariableT As String
            VariableT = ""
            dt = Proveedores.MostrarProveedores(VariableT, VarAux)
            ' Only the first returned row is used. Its code replaces the typed text, so the field
            ' always ends with a returned code or empty.
            If dt.Rows.Count > 0 Then

                TextBox1.Text = dt.Rows(0)("CodProv").ToString
                Label1.Text = dt.Rows(0)("Descrip").ToString

                ' If the upper bound is empty, it copies the lower bound. Typing only one code
                ' therefore gives a one-code range.
                If TextBox2.Text = "" Then
                    TextBox2.Text = TextBox1.Text
                    Label2.Text = Label1.Text
                End If
            Else
                ' An unmatched or empty entry clears both the code and its label, so P3 is sent as
                ' an empty value.
                TextBox1.Text = ""
                Label1.Text = ""
            End If
        Else
            TextBox1.Text = ""
            Label1.Text = ""
        End If

    End Sub

    Private Sub TextBox2_LostFocus(sender As Object, e As EventArgs) Handles TextBox2.LostFocus
        Dim VarAux As String
        VarAux = Replace(TextBox2.Text, "*", "%")
        If TextBox2.Text <> "" Then
            Dim dt As New DataTable
            Dim VariableT As String
            VariableT = ""
            dt = Proveedores.MostrarProveedores(VariableT, VarAux)
            If dt.Rows.Count > 0 Then

                TextBox2.Text = dt.Rows(0)("CodProv").ToString
                Label2.Text = dt.Rows(0)("Descrip").ToString

                ' Mirror of TextBox1_LostFocus: an empty lower bound is filled from the upper
                ' bound.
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
        Dim VarAux As String
        VarAux = Replace(TextBox3.Text, "*", "%")
        If TextBox3.Text <> "" Then
            Dim dt As New DataTable
            ' Unlike the two range fields, this code has no partner field to copy into.
            dt = Maestro_SAOPER.MostrarTiposOperacion(VarAux)
            If dt.Rows.Count > 0 Then

                TextBox3.Text = dt.Rows(0)("CodOper").ToString
                Label3.Text = dt.Rows(0)("Descrip").ToString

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
    ''' Runs on a pool thread. CrearReporteEnviar reaches the controls only through Invoke.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        CrearReporteEnviar()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Runs on the UI thread whether or not the worker failed, so the form is always unlocked
        ' again.
        FiltroBusq2 = "Proveedores"
        Panel2.Visible = False
        ApagPrendButton(Me, True)
        ApagPrendCheckBox(Me, True)
        ApagPrendTextBox(Me, True)
        ApagPrendComboBox(Me, True)
        PictureBox4.Enabled = True
        DateTimePicker1.Enabled = True
        ' RunWorkerCompleted is raised on the thread that started the worker, so the email dialog
        ' opens only after the PDF has been written without error.
        If e.Error Is Nothing Then
            Report_Email.ShowDialog()
            Report_Email.Close()
        End If


        ' Repaints the panels after the controls are re-enabled and Panel2 is hidden.
        Panel1.Refresh()
        Panel2.Refresh()
        Panel3.Refresh()
    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        CrearReporteEnviar()

        ' Runs only if CrearReporteEnviar did not throw. The WhatsApp fields are therefore filled
        ' before RunWorkerCompleted opens Form62.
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
        ' Form62 opens only if this run finished without error and produced the PDF. FormActual is
        ' set before this form hides itself.
        If e.Error Is Nothing AndAlso System.IO.File.Exists(RutaPrimerDoc) = True Then
            FormActual = Me
            Me.Hide()
            Form62.ShowDialog()
            Form62.Close()
        Else
            ' On a failure the user has already seen the Catch message from the worker, so this
            ' one appears as a second box.
            MsgBox("Error al crear documento verifique e intente de nuevo ! ! !", vbExclamation)
        End If
        Panel1.Refresh()
        Panel2.Refresh()
        Panel3.Refresh()
    End Sub

    Public Sub CargarDatosMsgWhatsApp()
        Try


            ' Only Rows(0) of each configuration table is used. An empty table throws here and
            ' ends in the message box in the Catch below, which then passes the exception on.
            Dim dtConf As DataTable = Conex.MostrarSACONF
            Dim dtActi As DataTable = WhatsApp.Mostrar_Conf_WhatsApp()
            Dim dtPara As DataTable = WhatsApp.Mostrar_Parametros_WhatsApp()

            ' Any missing column or empty table throws. The exception goes to the Catch below and
            ' ends in e.Error of BackgroundWorker2.
            WhatsApp.Env_ApiID = dtActi.Rows(0).Item("ApiID").ToString
            ' These values are fixed for this report and do not depend on the filter fields.
            WhatsApp.Env_Tabl = "SAACXP"
            WhatsApp.Env_Modul = "Cuentas por Pagar"
            RepTipoDoc = "CxP"
            RepNumeroD = "No Aplica"
            WhatsApp.Datos_Wha_PH = dtActi.Rows(0).Item("ApiPhone").ToString
            ' The stored ApiToken passes through Encriptacion.Desencriptar before it is kept in
            ' WhatsApp.Datos_Wha_TK.
            WhatsApp.Datos_Wha_TK = Encriptacion.Desencriptar(dtActi.Rows(0).Item("ApiToken").ToString)
            WhatsApp.Datos_Wha_PL = dtActi.Rows(0).Item("ApiPlant").ToString
            WhatsApp.Datos_Wha_P1 = dtActi.Rows(0).Item("ApiParam1").ToString
            WhatsApp.Datos_Wha_P2 = dtActi.Rows(0).Item("ApiParam2").ToString
            WhatsApp.Datos_Wha_P3 = dtActi.Rows(0).Item("ApiParam3").ToString
            WhatsApp.Datos_Wha_P4 = dtActi.Rows(0).Item("ApiParam4").ToString
            WhatsApp.Datos_Wha_P5 = dtActi.Rows(0).Item("ApiParam5").ToString
            WhatsApp.Datos_Wha_AC = dtActi.Rows(0).Item("Activo").ToString


            ' The contact values come from the current user's application settings.
            WhatsApp.Param_C_P_Nom = My.Settings.DesUsua
            WhatsApp.Param_C_P_Rif = My.Settings.CodUsua
            WhatsApp.Param_C_P_Tlf = My.Settings.TlfUsua

            ' Rows are addressed by position, so the parameter table needs at least 20 rows in
            ' this order. Only the in-memory rows are changed here.
            dtPara.Rows(0).Item("Valor") = "NA"
            dtPara.Rows(1).Item("Valor") = My.Settings.EmpAct
            dtPara.Rows(2).Item("Valor") = dtConf.Rows(0).Item("Rif").ToString
            dtPara.Rows(3).Item("Valor") = dtConf.Rows(0).Item("Direc1").ToString & " " & dtConf.Rows(0).Item("Direc2").ToString
            dtPara.Rows(4).Item("Valor") = dtConf.Rows(0).Item("Telef").ToString
            dtPara.Rows(5).Item("Valor") = dtConf.Rows(0).Item("Email").ToString
            dtPara.Rows(6).Item("Valor") = "No Aplica"
            dtPara.Rows(7).Item("Valor") = "No Aplica"
            dtPara.Rows(8).Item("Valor") = "No Aplica"
            dtPara.Rows(9).Item("Valor") = "No Aplica"
            dtPara.Rows(10).Item("Valor") = "No Aplica"
            dtPara.Rows(11).Item("Valor") = "No Aplica"
            dtPara.Rows(12).Item("Valor") = "No Aplica"
            dtPara.Rows(13).Item("Valor") = My.Settings.DesUsua
            dtPara.Rows(14).Item("Valor") = My.Settings.TlfUsua
            dtPara.Rows(15).Item("Valor") = My.Settings.DesEmail
            dtPara.Rows(16).Item("Valor") = My.Settings.DesCargo
            dtPara.Rows(17).Item("Valor") = My.Settings.DesNivl
            dtPara.Rows(18).Item("Valor") = "FULLEDITION"
            dtPara.Rows(19).Item("Valor") = "COMPRAS"

            ' Each ApiParamN holds the ID of a parameter row. Pass j only replaces slot j, so the
            ' snapshots still hold the configured IDs when they are compared. For example, if
            ' ApiParam2 equals the ID of the row at index 2, Datos_Wha_P2 ends as the Rif from
            ' dtConf.
            For j As Integer = 1 To 5
                Dim Para1, Para2, Para3, Para4, Para5 As String
                Para1 = WhatsApp.Datos_Wha_P1
                Para2 = WhatsApp.Datos_Wha_P2
                Para3 = WhatsApp.Datos_Wha_P3
                Para4 = WhatsApp.Datos_Wha_P4
                Para5 = WhatsApp.Datos_Wha_P5

                If j = 1 Then
                    For Each MiParametro As DataRow In dtPara.Rows
                        ' If no row matches, the slot keeps the raw ID. If several rows share the
                        ' ID, the last one in table order wins.
                        If MiParametro("ID").ToString = Para1 Then
                            WhatsApp.Datos_Wha_P1 = MiParametro("Valor").ToString
                        End If
                    Next
                End If

                If j = 2 Then
                    For Each MiParametro As DataRow In dtPara.Rows
                        If MiParametro("ID").ToString = Para2 Then
                            WhatsApp.Datos_Wha_P2 = MiParametro("Valor").ToString
                        End If
                    Next
                End If

                If j = 3 Then
                    For Each MiParametro As DataRow In dtPara.Rows
                        If MiParametro("ID").ToString = Para3 Then
                            WhatsApp.Datos_Wha_P3 = MiParametro("Valor").ToString
                        End If
                    Next
                End If

                If j = 4 Then
                    For Each MiParametro As DataRow In dtPara.Rows
                        If MiParametro("ID").ToString = Para4 Then
                            WhatsApp.Datos_Wha_P4 = MiParametro("Valor").ToString
                        End If
                    Next
                End If

                If j = 5 Then
                    For Each MiParametro As DataRow In dtPara.Rows
                        If MiParametro("ID").ToString = Para5 Then
                            WhatsApp.Datos_Wha_P5 = MiParametro("Valor").ToString
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
            Throw
        End Try
    End Sub

End Class
