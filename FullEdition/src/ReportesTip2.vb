Imports System.ComponentModel
Imports System.IO
''' <summary>
''' Gathers four report filters (a from/to case-number range, a user code and a station code) and
''' hands them to ImprimirRPT to show the report on screen, send it to a printer, save it as a PDF,
''' or build a PDF for email or WhatsApp. Each filter box is checked against a lookup query when it
''' loses focus, or filled from the Form32 picker through the shared BotonPres and Seleccion values.
''' Every output path first calls Parametros, so Param1–Param4 hold the box contents at that moment.
''' Email and WhatsApp run CrearReporteEnviar on BackgroundWorker1 or BackgroundWorker2, and only
''' one of them may run at a time. While it works the inputs are disabled; the completion handlers
''' enable them again and open the sending dialog.
''' </summary>
Public Class ReportesTip2

    Dim Det As Boolean
    Dim Con As Boolean
    ''' <summary>
    ''' File-name fragment for the emailed or shared PDF. It is set in CrearReporteEnviar and later
    ''' read by CargarDatosMsgWhatsApp, so the WhatsApp path needs CrearReporteEnviar to run first.
    ''' </summary>
    Dim NomR As String
    ''' <summary>
    ''' Param1–Param4 are filled by Parametros from TextBox1–TextBox4. In that order they feed
    ''' :NROCASOD, :NROCASOH, :CODUSUA and :CODESTA.
    ''' </summary>
    Dim Param1 As String
    Dim Param2 As String
    Dim Param3 As String
    Dim Param4 As String


    ''' <summary>
    ''' Prefills the range from the shared RepNumeroD_D and RepNumeroD_H, and shows Descripcion
    ''' under both ends of the range.
    ''' </summary>
    Private Sub ReportesTip2_Load(sender As Object, e As EventArgs) Handles Me.Load
        Control.CheckForIllegalCrossThreadCalls = False
        Panel2.Visible = False
        TextBox1.Text = RepNumeroD_D
        TextBox2.Text = RepNumeroD_H
        Label1.Text = Descripcion
        Label2.Text = Descripcion
    End Sub

    ''' <summary>
    ''' Copies the four boxes into the Param fields. The copy reads controls, so from a worker
    ''' thread it has to be called through Me.Invoke, as CrearReporteEnviar does.
    ''' </summary>
    Sub Parametros()
        Param1 = TextBox1.Text
        Param2 = TextBox2.Text
        Param3 = TextBox3.Text
        Param4 = TextBox4.Text
    End Sub


    Sub ReportPantalla()
        Parametros()
        ' The names, values and operators are three comma lists matched by position. For example,
        ' cases 5 to 9, user ADM and an empty station give the values '5','9','ADM','' and pair
        ' them with >=, <=, = and =.
        Call ImprimirRPT("1", RepNombre, "Pantalla", "1", ":NROCASOD,:NROCASOH,:CODUSUA,:CODESTA", "'" + Param1 + "','" + Param2 + "','" + Param3 + "','" + Param4 + "'", ">=,<=,=,=", "Screen")
    End Sub
    Sub ReportPdf()
        Parametros()
        Dim NombreArchivo As String = ""
        Dim Nom As String = TextBox1.Text
        ' Builds the name part of the file. For example, 5 and 9 give "<RepNombre> Nro 5_a_9.pdf",
        ' while 5 and 5 give "<RepNombre> Nro 5.pdf".
        If TextBox1.Text <> TextBox2.Text Then
            Nom = TextBox1.Text + "_a_" + TextBox2.Text
        End If

        With SaveFileDialog1
            .FileName = RepNombre + " Nro " + Nom + ".pdf"
            .Filter = "All files (*.PDF*)|*.PDF*"
        End With

        If (SaveFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            NombreArchivo = SaveFileDialog1.FileName
            ' The path picked by the user is passed as the output target. The success message
            ' appears only if ImprimirRPT returns without throwing.
            Call ImprimirRPT("1", RepNombre, NombreArchivo, "1", ":NROCASOD,:NROCASOH,:CODUSUA,:CODESTA", "'" + Param1 + "','" + Param2 + "','" + Param3 + "','" + Param4 + "'", ">=,<=,=,=", "PDF")
            MsgBox("Documento Creado Satisfactoriamente", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread; each control access is wrapped in Me.Invoke. The steps are: disable
    ''' input, make sure the folder exists, delete old PDFs, build the name, then generate.
    ''' Repor_Wha_Nom and RutaPrimerDoc both get the same path, and BackgroundWorker2's completion
    ''' handler checks that RutaPrimerDoc exists.
    ''' </summary>
    Sub CrearReporteEnviar()
        Try
            Me.Invoke(New MethodInvoker(Sub()
                                            Parametros()

                                            Panel2.Visible = True
                                            Utilitarios.ApagPrendTextBox(Me, False)
                                            Utilitarios.ApagPrendButton(Me, False)
                                            Btn_Email.Enabled = False
                                            Btn_Pantalla.Enabled = False
                                            Btn_Imprimir.Enabled = False
                                            Btn_Pdf.Enabled = False
                                            PictureBox4.Enabled = False
                                        End Sub))

            ' My.Computer.FileSystem.CreateDirectory does nothing if the folder already exists, so
            ' repeated sends do not fail here.
            My.Computer.FileSystem.CreateDirectory(RutReportEmail)

            ' Elimina los archivos .pdf anteriores
            For Each archi As String In Directory.GetFiles(RutReportEmail, "*.pdf")
                ' Removing earlier PDFs means a stale file with the same name cannot make the
                ' File.Exists check in BackgroundWorker2_RunWorkerCompleted pass when generation
                ' did not produce a new one.
                IO.File.Delete(archi)
            Next

            Me.Invoke(New MethodInvoker(Sub()
                                            NomR = TextBox1.Text
                                            If TextBox1.Text <> TextBox2.Text Then
                                                NomR = TextBox1.Text + "_a_" + TextBox2.Text
                                            End If
                                        End Sub))

            ' The path is built by string concatenation, so RutReportEmail must already end with a
            ' directory separator.
            Repor_Wha_Nom = RutReportEmail + RepNombre + " Nro " + NomR + ".pdf"
            RutaPrimerDoc = RutReportEmail + RepNombre + " Nro " + NomR + ".pdf"

            Call ImprimirRPT("1", RepNombre, RutaPrimerDoc, "1", ":NROCASOD,:NROCASOH,:CODUSUA,:CODESTA", "'" + Param1 + "','" + Param2 + "','" + Param3 + "','" + Param4 + "'", ">=,<=,=,=", "PDF")
        Catch ex As Exception
            ' The error is shown and then rethrown, so the BackgroundWorker reports it in e.Error.
            ' Both completion handlers use e.Error to skip the sending step.
            MessageBox.Show(ex.Message, "Error report correo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' The printer name and copy count are stored in the shared NombreImp and CantCopia. The copy
    ''' count is passed to ImprimirRPT as a string where the other paths pass "1".
    ''' </summary>
    Sub ReportImprimir()
        Parametros()
        With PrintDialog1
            .AllowSomePages = True
            .PrintToFile = True
        End With
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            NombreImp = PrintDialog1.PrinterSettings.PrinterName
            CantCopia = PrintDialog1.PrinterSettings.Copies
            Call ImprimirRPT("1", RepNombre, NombreImp, CStr(CantCopia), ":NROCASOD,:NROCASOH,:CODUSUA,:CODESTA", "'" + Param1 + "','" + Param2 + "','" + Param3 + "','" + Param4 + "'", ">=,<=,=,=", "Printer")
        End If
    End Sub

    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        Me.Close()
    End Sub

    Private Sub Btn_Email_Click(sender As Object, e As EventArgs) Handles Btn_Email.Click
        ' The check covers both workers because they share NomR, RutaPrimerDoc and the report
        ' folder, and each run deletes that folder's PDFs when it starts.
        If BackgroundWorker1.IsBusy OrElse BackgroundWorker2.IsBusy Then Exit Sub
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub Btn_WhatsApp_Click(sender As Object, e As EventArgs) Handles Btn_WhatsApp.Click
        If BackgroundWorker1.IsBusy OrElse BackgroundWorker2.IsBusy Then Exit Sub
        BackgroundWorker2.RunWorkerAsync()
    End Sub
    ''' <summary>
    ''' Screen, print and PDF output run directly on the UI thread, so they need no disabling or
    ''' worker.
    ''' </summary>
    Private Sub Btn_Pantalla_Click(sender As Object, e As EventArgs) Handles Btn_Pantalla.Click
        Call ReportPantalla()
    End Sub
    Private Sub Btn_Imprimir_Click(sender As Object, e As EventArgs) Handles Btn_Imprimir.Click
        Call ReportImprimir()
    End Sub
    Private Sub Btn_Pdf_Click(sender As Object, e As EventArgs) Handles Btn_Pdf.Click
        Call ReportPdf()
    End Sub


    ''' <summary>
    ''' Each report button gets a single border while the mouse is over it and loses it on leave;
    ''' the same pair of handlers repeats for every button.
    ''' </summary>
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
    ''' BotonPres is set before Form32 opens modally and cleared afterwards. Seleccion is then split
    ''' on '|': for Auditoria, field 0 goes to the box and field 2 to the label.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        BotonPres = "Auditoria"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""
        If Seleccion <> "" Then
            Dim Sel() As String = Split(Seleccion, "|")
            TextBox1.Text = Sel(0)
            Label1.Text = Sel(2)
        End If
    End Sub

    ''' <summary>
    ''' Same picker as Button1, but the result fills the "to" end of the range.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        BotonPres = "Auditoria"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""
        If Seleccion <> "" Then
            Dim Sel() As String = Split(Seleccion, "|")
            TextBox2.Text = Sel(0)
            Label2.Text = Sel(2)
        End If
    End Sub
    ''' <summary>
    ''' For the Usuarios and Estaciones pickers, the label takes field 1 of Seleccion instead of
    ''' field 2.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        BotonPres = "Usuarios"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""
        If Seleccion <> "" Then
            Dim Sel() As String = Split(Seleccion, "|")
            TextBox3.Text = Sel(0)
            Label3.Text = Sel(1)
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        BotonPres = "Estaciones"
        Form32.ShowDialog()
        Form32.Close()
        BotonPres = ""
        If Seleccion <> "" Then
            Dim Sel() As String = Split(Seleccion, "|")
            TextBox4.Text = Sel(0)
            Label4.Text = Sel(1)
        End If
    End Sub

    ''' <summary>
    ''' A '*' typed by the user is turned into '%' before the lookup, so "12*" is sent as "12%". The
    ''' first returned row replaces the text with its NroCaso and the label with its FechaCaso. No
    ''' match, or empty input, clears both.
    ''' </summary>
    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        Dim Cod As String = Replace(TextBox1.Text, "*", "%")
        If TextBox1.Text <> "" Then
            Dim DT As DataTable = MostrarAuditoria("", "", Cod)
            If DT.Rows.Count > 0 Then
                TextBox1.Text = DT.Rows(0).Item("NroCaso").ToString
                Label1.Text = DT.Rows(0).Item("FechaCaso").ToString
                ' Fills an empty "to" with the "from" value, so entering one case gives a range of
                ' just that case.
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
    Private Sub TextBox2_LostFocus(sender As Object, e As EventArgs) Handles TextBox2.LostFocus
        Dim Cod As String = Replace(TextBox2.Text, "*", "%")
        If TextBox2.Text <> "" Then
            Dim DT As DataTable = MostrarAuditoria("", "", Cod)
            If DT.Rows.Count > 0 Then
                TextBox2.Text = DT.Rows(0).Item("NroCaso").ToString
                Label2.Text = DT.Rows(0).Item("FechaCaso").ToString
            Else
                TextBox2.Text = ""
                Label2.Text = ""
            End If
        Else
            TextBox2.Text = ""
            Label2.Text = ""
        End If
        ' After the lookup, a blank "to" falls back to "from". For example, from 5 with "to"
        ' cleared becomes 5 to 5, so the range is never left half open while "from" is set.
        If TextBox2.Text = "" And TextBox1.Text <> "" Then
            TextBox2.Text = TextBox1.Text
            Label2.Text = Label1.Text
        End If
    End Sub
    ''' <summary>
    ''' Same validation as the case boxes, using the user lookup; the code goes to the box and
    ''' Descrip to the label.
    ''' </summary>
    Private Sub TextBox3_LostFocus(sender As Object, e As EventArgs) Handles TextBox3.LostFocus
        Dim Cod As String = Replace(TextBox3.Text, "*", "%")
        If TextBox3.Text <> "" Then
            Dim Tb As DataTable = MostrarUsuarios("", Cod)
            If Tb.Rows.Count > 0 Then
                TextBox3.Text = Tb.Rows(0).Item("CodUsua").ToString
                Label3.Text = Tb.Rows(0).Item("Descrip").ToString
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
    ''' Same validation using the station lookup, returning CodEsta and Descrip.
    ''' </summary>
    Private Sub TextBox4_LostFocus(sender As Object, e As EventArgs) Handles TextBox4.LostFocus
        Dim Cod As String = Replace(TextBox4.Text, "*", "%")
        If TextBox4.Text <> "" Then
            Dim Tb As DataTable = MostrarEstaciones(Cod)
            If Tb.Rows.Count > 0 Then
                TextBox4.Text = Tb.Rows(0).Item("CodEsta").ToString
                Label4.Text = Tb.Rows(0).Item("Descrip").ToString
            Else
                TextBox4.Text = ""
                Label4.Text = ""
            End If
        Else
            TextBox4.Text = ""
            Label4.Text = ""
        End If
    End Sub


    ''' <summary>
    ''' Enter (character 13) moves focus to the next filter, and from the last one to the screen
    ''' button. Handled stops the key from being processed further, and the focus change fires
    ''' LostFocus, which validates the box just left.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            TextBox2.Focus()
        End If
    End Sub
    Private Sub TextBox2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox2.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            TextBox3.Focus()
        End If
    End Sub
    Private Sub TextBox3_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            TextBox4.Focus()
        End If
    End Sub
    Private Sub TextBox4_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox4.KeyPress
        If Asc(e.KeyChar) = 13 Then
            e.Handled = True
            Btn_Pantalla.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Emptying a box also clears its label, so a description is never shown next to a blank code.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        If TextBox1.Text = "" Then
            Label1.Text = ""
        End If
    End Sub
    Private Sub TextBox2_TextChanged(sender As Object, e As EventArgs) Handles TextBox2.TextChanged
        If TextBox2.Text = "" Then
            Label2.Text = ""
        End If
    End Sub
    Private Sub TextBox3_TextChanged(sender As Object, e As EventArgs) Handles TextBox3.TextChanged
        If TextBox3.Text = "" Then
            Label3.Text = ""
        End If
    End Sub
    Private Sub TextBox4_TextChanged(sender As Object, e As EventArgs) Handles TextBox4.TextChanged
        If TextBox4.Text = "" Then
            Label4.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' DoWork runs off the UI thread. An exception from CrearReporteEnviar ends up in e.Error of
    ''' the completion handler.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Call CrearReporteEnviar()
    End Sub

    ''' <summary>
    ''' Reverses the disabling done in CrearReporteEnviar. MultiCorreo is cleared before
    ''' Report_Email opens, and that dialog is shown only when generation raised no error.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Panel2.Visible = False
        Utilitarios.ApagPrendTextBox(Me, True)
        Utilitarios.ApagPrendButton(Me, True)
        Btn_Email.Enabled = True
        Btn_Pantalla.Enabled = True
        Btn_Imprimir.Enabled = True
        Btn_Pdf.Enabled = True
        PictureBox4.Enabled = True
        MultiCorreo = ""
        If e.Error Is Nothing Then
            Report_Email.ShowDialog()
            Report_Email.Close()
        End If
        Panel1.Refresh()
        Panel2.Refresh()
        Panel3.Refresh()
    End Sub

    ''' <summary>
    ''' The order matters: CargarDatosMsgWhatsApp reads NomR, which CrearReporteEnviar sets. If
    ''' generation throws, the message data is not loaded at all.
    ''' </summary>
    Private Sub BackgroundWorker2_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        Call CrearReporteEnviar()
        Call CargarDatosMsgWhatsApp()
    End Sub
    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Panel2.Visible = False
        Utilitarios.ApagPrendTextBox(Me, True)
        Utilitarios.ApagPrendButton(Me, True)
        Btn_Email.Enabled = True
        Btn_Pantalla.Enabled = True
        Btn_Imprimir.Enabled = True
        Btn_Pdf.Enabled = True
        PictureBox4.Enabled = True
        ' Form62 opens only when there was no error and the PDF exists on disk. FormActual is set
        ' to this form, and the form is hidden while Form62 is shown.
        If e.Error Is Nothing AndAlso File.Exists(RutaPrimerDoc) Then
            FormActual = Me
            Me.Hide()
            Form62.ShowDialog()
            Form62.Close()
        Else
            MsgBox("Error al crear documento verifique e intente de nuevo ! ! !", MsgBoxStyle.Exclamation)
        End If
        Panel1.Refresh()
        Panel2.Refresh()
        Panel3.Refresh()
    End Sub

    ''' <summary>
    ''' Fills the shared WhatsApp values. It first reads row 0 of the WhatsApp configuration, then
    ''' overwrites the Valor column of DT1 by row position. Finally it replaces each of the five
    ''' template parameters, which hold row IDs, with the Valor of the DT1 row that has that ID.
    ''' </summary>
    Sub CargarDatosMsgWhatsApp()
        Dim DT_Conf As DataTable = MostrarSACONF()
        Dim DT_conf_W As DataTable = Mostrar_Conf_WhatsApp()
        Dim DT1 As DataTable = Mostrar_Parametros_WhatsApp()

        ' Row 0 must exist. An empty configuration table throws here, and that error reaches
        ' BackgroundWorker2's e.Error.
        Env_ApiID = DT_conf_W.Rows(0).Item("ApiID").ToString
        Env_Tabl = "FullAudi"
        Env_Modul = "Auditoria"
        RepTipoDoc = "AUD"
        ' Keeps at most the first 20 characters. For example, "12345678_a_123456789012" (23
        ' characters) becomes "12345678_a_123456789".
        RepNumeroD = Mid(Trim(NomR), 1, 20)

        Datos_Wha_PH = DT_conf_W.Rows(0).Item("ApiPhone").ToString 'Telefono
        Datos_Wha_TK = Desencriptar(DT_conf_W.Rows(0).Item("ApiToken").ToString) 'Token
        Datos_Wha_PL = DT_conf_W.Rows(0).Item("ApiPlant").ToString 'Plantilla
        Datos_Wha_P1 = DT_conf_W.Rows(0).Item("ApiParam1").ToString 'Parametro 1
        Datos_Wha_P2 = DT_conf_W.Rows(0).Item("ApiParam2").ToString 'Parametro 2
        Datos_Wha_P3 = DT_conf_W.Rows(0).Item("ApiParam3").ToString 'Parametro 3
        Datos_Wha_P4 = DT_conf_W.Rows(0).Item("ApiParam4").ToString 'Parametro 4
        Datos_Wha_P5 = DT_conf_W.Rows(0).Item("ApiParam5").ToString 'Parametro 5
        Datos_Wha_AC = DT_conf_W.Rows(0).Item("Activo").ToString 'Envio Activo ? 

        Param_C_P_Nom = My.Settings.DesUsua
        Param_C_P_Rif = My.Settings.CodUsua
        Param_C_P_Tlf = My.Settings.TlfUsua
        ' Rows are addressed by index 0 to 19, so the parameter table must return at least 20 rows
        ' in this order. Rows 6 to 12 always get the placeholder "No Aplica".
        DT1.Rows(0).Item("Valor") = "NA"
        DT1.Rows(1).Item("Valor") = My.Settings.EmpAct
        DT1.Rows(2).Item("Valor") = DT_Conf.Rows(0).Item("Rif").ToString
        ' The address is Direc1 and Direc2 joined by a single space.
        DT1.Rows(3).Item("Valor") = DT_Conf.Rows(0).Item("Direc1").ToString + " " + DT_Conf.Rows(0).Item("Direc2").ToString
        DT1.Rows(4).Item("Valor") = DT_Conf.Rows(0).Item("Telef").ToString
        DT1.Rows(5).Item("Valor") = DT_Conf.Rows(0).Item("Email").ToString
        DT1.Rows(6).Item("Valor") = "No Aplica"
        DT1.Rows(7).Item("Valor") = "No Aplica"
        DT1.Rows(8).Item("Valor") = "No Aplica"
        DT1.Rows(9).Item("Valor") = "No Aplica"
        DT1.Rows(10).Item("Valor") = "No Aplica"
        DT1.Rows(11).Item("Valor") = "No Aplica"
        DT1.Rows(12).Item("Valor") = "No Aplica"
        DT1.Rows(13).Item("Valor") = My.Settings.DesUsua
        DT1.Rows(14).Item("Valor") = My.Settings.TlfUsua
        DT1.Rows(15).Item("Valor") = My.Settings.DesEmail
        DT1.Rows(16).Item("Valor") = My.Settings.DesCargo
        DT1.Rows(17).Item("Valor") = My.Settings.DesNivl
        DT1.Rows(18).Item("Valor") = "FULLEDITION"
        DT1.Rows(19).Item("Valor") = "AUDITORIA"


        For I As Integer = 1 To 5

            Dim P1 As String = Datos_Wha_P1 'Parametro 1
            Dim P2 As String = Datos_Wha_P2 'Parametro 2
            Dim P3 As String = Datos_Wha_P3 'Parametro 3
            Dim P4 As String = Datos_Wha_P4 'Parametro 4
            Dim P5 As String = Datos_Wha_P5 'Parametro 5

            If I = 1 Then
                For Each DRMP As DataRow In DT1.Rows
                    ' Uses an exact string match on ID, and the last matching row wins. For
                    ' example, if ApiParam1 holds row 1's ID, Datos_Wha_P1 becomes
                    ' My.Settings.EmpAct; with no match, the raw ID stays.
                    If DRMP.Item("ID").ToString = P1 Then
                        Datos_Wha_P1 = DRMP.Item("Valor").ToString
                    End If
                Next
            End If
            If I = 2 Then
                For Each DRMP As DataRow In DT1.Rows
                    If DRMP.Item("ID").ToString = P2 Then
                        Datos_Wha_P2 = DRMP.Item("Valor").ToString
                    End If
                Next
            End If

            If I = 3 Then
                For Each DRMP As DataRow In DT1.Rows
                    If DRMP.Item("ID").ToString = P3 Then
                        Datos_Wha_P3 = DRMP.Item("Valor").ToString
                    End If
                Next
            End If

            If I = 4 Then
                For Each DRMP As DataRow In DT1.Rows
                    If DRMP.Item("ID").ToString = P4 Then
                        Datos_Wha_P4 = DRMP.Item("Valor").ToString
                    End If
                Next
            End If

            If I = 5 Then
                For Each DRMP As DataRow In DT1.Rows
                    If DRMP.Item("ID").ToString = P5 Then
                        Datos_Wha_P5 = DRMP.Item("Valor").ToString
                    End If
                Next
            End If
        Next
    End Sub
End Class
