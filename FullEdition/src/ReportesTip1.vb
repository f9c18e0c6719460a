' Produces one report, identified by the Reportes.Rep* globals, on screen, as a chosen PDF file,
' on a chosen printer, or as a PDF to send by email or WhatsApp. Every route calls
' Reportes.ImprimirRPT with the same six key fields and equality tests, and changes only the
' destination and the mode. The email and WhatsApp routes render on a BackgroundWorker through
' CrearReporteEnviar into RutaPrimerDoc. Their completion handlers re-enable the buttons and open
' the next form only if that file exists. The WhatsApp worker also runs CargarDatosMsgWhatsApp
' after rendering, so the WhatsApp globals are filled before its completion handler runs.
Imports System.IO

Public Class ReportesTip1

    Dim ex, ey As Integer
    Dim Arrastre As Boolean

    Private Sub Form44_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Panel2 stays hidden until a send begins.
        Panel2.Visible = False
        ' CrearReporteEnviar, which runs on a BackgroundWorker thread, shows Panel2 and disables
        ' the buttons through Invoke. This setting turns off the cross-thread check.
        CheckForIllegalCrossThreadCalls = False
    End Sub

    Public Sub ReportPantalla()
        ' Fields, values and operators are three parallel comma lists matched by position. For
        ' example, with RepNroUnico 5, RepNumeroD A1 and every Tipo empty, the values list is
        ' '5','A1','','','',''.
        Reportes.ImprimirRPT("0", Reportes.RepNombre, "Pantalla", "1", "NroUnico,NumeroD,TipoFac,TipoCom,TipoCxc,TipoCxp", "'" & Reportes.RepNroUnico & "','" & Reportes.RepNumeroD & "','" & Reportes.RepTipoFac & "','" & Reportes.RepTipoCom & "','" & Reportes.RepTipoCxC & "','" & Reportes.RepTipoCxP & "'", "=,=,=,=,=,=", "Screen")
    End Sub

    Public Sub ReportPdf()

        With SaveFileDialog1
            ' Uses the same naming as the send routes. For example, RepNombre Factura and
            ' RepNumeroD 00012 give "Factura Nro 00012.pdf".
            .FileName = Reportes.RepNombre & " Nro " & Reportes.RepNumeroD & ".pdf"
            .Filter = "All files (*.PDF*)|*.PDF*"
        End With
        ' Cancelling the dialog skips both the render and the message.
        If SaveFileDialog1.ShowDialog() = DialogResult.OK Then
            Dim RutaArchivoGson As String = SaveFileDialog1.FileName
            Reportes.ImprimirRPT("0", Reportes.RepNombre, RutaArchivoGson, "1", "NroUnico,NumeroD,TipoFac,TipoCom,TipoCxC,TipoCxP", "'" & Reportes.RepNroUnico & "','" & Reportes.RepNumeroD & "','" & Reportes.RepTipoFac & "','" & Reportes.RepTipoCom & "','" & Reportes.RepTipoCxC & "','" & Reportes.RepTipoCxP & "'", "=,=,=,=,=,=", "PDF")
            MsgBox("Documento Creado Satisfactoriamente", MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Runs on a worker thread. Invoke waits for the UI to show the panel and lock the buttons
    ''' before the render starts. Only the RunWorkerCompleted handlers re-enable them.
    ''' </summary>
    Public Sub CrearReporteEnviar()
        Try
            Me.Invoke(New MethodInvoker(Sub()
                                            Panel2.Visible = True
                                            Btn_Email.Enabled = False : Btn_Pantalla.Enabled = False : Btn_Imprimir.Enabled = False : Btn_Pdf.Enabled = False : PictureBox4.Enabled = False : Btn_Whatsapp.Enabled = False
                                        End Sub))
            ' CreateDirectory does nothing if the folder already exists.
            My.Computer.FileSystem.CreateDirectory(Reportes.RutReportEmail)
            ' Cleared first, so that if the folder work below throws, the completion handlers do
            ' not test a path left by an earlier send.
            Reportes.RutaPrimerDoc = ""
            ' Removes every earlier PDF. A leftover file with the same name therefore cannot make
            ' the completion handler's File.Exists test pass when this render fails.
            For Each _FileADel As String In IO.Directory.GetFiles(Reportes.RutReportEmail, "*.pdf") : IO.File.Delete(_FileADel) : Next
            ' The folder path and the file name are joined directly, so RutReportEmail must end in
            ' a path separator for the file to land in the folder that was just cleared.
            WhatsApp.Repor_Wha_Nom = Reportes.RutReportEmail & Reportes.RepNombre & " Nro " & Reportes.RepNumeroD & ".pdf"
            Reportes.RutaPrimerDoc = Reportes.RutReportEmail & Reportes.RepNombre & " Nro " & Reportes.RepNumeroD & ".pdf"
            Reportes.ImprimirRPT("0", Reportes.RepNombre, Reportes.RutaPrimerDoc, "1", "NroUnico,NumeroD,TipoFac,TipoCom,TipoCxC,TipoCxP", "'" & Reportes.RepNroUnico & "','" & Reportes.RepNumeroD & "','" & Reportes.RepTipoFac & "','" & Reportes.RepTipoCom & "','" & Reportes.RepTipoCxC & "','" & Reportes.RepTipoCxP & "'", "=,=,=,=,=,=", "PDF")
        Catch ex As Exception
            ' The exception is caught here, so the worker still completes normally. The completion
            ' handler then decides by whether the file exists.
            MessageBox.Show(ex.Message, "Error report correo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub ReportImprimir()
        Dim ImpresoraName As String = ""
        Dim cantCopias As String = ""
        With PrintDialog1
            .AllowSomePages = True
            .PrintToFile = True
        End With
        If PrintDialog1.ShowDialog() = DialogResult.OK Then
            ImpresoraName = PrintDialog1.PrinterSettings.PrinterName
            ' Copies is a number that becomes text. For example, 2 is passed as "2" where the
            ' other routes pass "1".
            cantCopias = PrintDialog1.PrinterSettings.Copies
            Reportes.ImprimirRPT("0", Reportes.RepNombre, ImpresoraName, cantCopias, "NroUnico,NumeroD,TipoFac,TipoCom,TipoCxC,TipoCxP", "'" & Reportes.RepNroUnico & "','" & Reportes.RepNumeroD & "','" & Reportes.RepTipoFac & "','" & Reportes.RepTipoCom & "','" & Reportes.RepTipoCxC & "','" & Reportes.RepTipoCxP & "'", "=,=,=,=,=,=", "Printer")
        End If
    End Sub

    ''' <summary>
    ''' Closes the form. PictureBox4 is disabled during a send, so the form cannot close while a
    ''' render is running.
    ''' </summary>
    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        Me.Close()
    End Sub

    Private Sub Btn_Email_Click(sender As Object, e As EventArgs) Handles Btn_Email.Click
        ' Both workers are checked because both send routes share RutReportEmail and
        ' RutaPrimerDoc. A second run would delete the first run's PDF.
        If BackgroundWorker1.IsBusy OrElse BackgroundWorker2.IsBusy Then Exit Sub
        BackgroundWorker1.RunWorkerAsync()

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

    ''' <summary>
    ''' Each button gets a single border while the mouse is over it and loses it when the mouse
    ''' leaves. The other buttons below follow the same pattern.
    ''' </summary>
    Private Sub Btn_Email_MouseLeave(sender As Object, e As EventArgs) Handles Btn_Email.MouseLeave
        Btn_Email.BorderStyle = BorderStyle.None
    End Sub

    Private Sub Btn_Email_MouseMove(sender As Object, e As MouseEventArgs) Handles Btn_Email.MouseMove
        Btn_Email.BorderStyle = BorderStyle.FixedSingle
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

    Private Sub Btn_Whatsapp_MouseLeave(sender As Object, e As EventArgs) Handles Btn_Whatsapp.MouseLeave
        Btn_Whatsapp.BorderStyle = BorderStyle.None
    End Sub

    Private Sub Btn_Whatsapp_MouseMove(sender As Object, e As MouseEventArgs) Handles Btn_Whatsapp.MouseMove
        Btn_Whatsapp.BorderStyle = BorderStyle.FixedSingle
    End Sub
    '---------------------------------------------------------------------------------------
    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        CrearReporteEnviar()
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' The first active form in this order sets FiltroBusq2. If none of the four is active, it
        ' keeps its previous value. The WhatsApp route skips this step, so CargarDatosMsgWhatsApp
        ' reads FiltroBusq2 as it already stands.
        If Utilitarios.FormActivo(Form7) = "Activo" Then
            FiltroBusq2 = "Proveedores"
        ElseIf Utilitarios.FormActivo(Form9) = "Activo" Then
            FiltroBusq2 = "Clientes"
        ElseIf Utilitarios.FormActivo(Form17) = "Activo" Then
            FiltroBusq2 = "Proveedores"
        ElseIf Utilitarios.FormActivo(Form48) = "Activo" Then
            FiltroBusq2 = "Clientes"
        End If
        ' Runs on the UI thread and restores the controls whether or not the render succeeded.
        Panel2.Visible = False
        Btn_Email.Enabled = True : Btn_Pantalla.Enabled = True : Btn_Imprimir.Enabled = True : Btn_Pdf.Enabled = True : PictureBox4.Enabled = True : Btn_Whatsapp.Enabled = True
        ' The file's existence is the only test of whether the send succeeded.
        If File.Exists(RutaPrimerDoc) = True Then
            Report_Email.ShowDialog()
            Report_Email.Close()
        Else
            MsgBox("Error al crear documento verifique e intente de nuevo ! ! !", MsgBoxStyle.Exclamation)
        End If
        Panel2.Refresh()
    End Sub

    Private Sub Btn_Whatsapp_Click(sender As Object, e As EventArgs) Handles Btn_Whatsapp.Click
        If BackgroundWorker1.IsBusy OrElse BackgroundWorker2.IsBusy Then Exit Sub
        BackgroundWorker2.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' Runs render then message data, in that order and on the worker thread.
        ' CargarDatosMsgWhatsApp runs even if the render failed, because CrearReporteEnviar
        ' catches its own errors.
        CrearReporteEnviar()
        CargarDatosMsgWhatsApp()
    End Sub

    Private Sub BackgroundWorker2_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker2.RunWorkerCompleted
        Panel2.Visible = False
        Btn_Email.Enabled = True : Btn_Pantalla.Enabled = True : Btn_Imprimir.Enabled = True : Btn_Pdf.Enabled = True : PictureBox4.Enabled = True : Btn_Whatsapp.Enabled = True
        If File.Exists(RutaPrimerDoc) = True Then
            ' This form is kept in FormActual before it is hidden, while Form62 is shown modally.
            FormActual = Me : Me.Hide()
            Form62.ShowDialog() : Form62.Close()
        Else
            MsgBox("Error al crear documento verifique e intente de nuevo ! ! !", MsgBoxStyle.Exclamation)
        End If
        Panel2.Refresh()
    End Sub

    ''' <summary>
    ''' Fills the global WhatsApp fields for the document: its table, module and type come from
    ''' whichever RepTipo* its caller set, and rows 6 to 12 of the parameters from its customer or
    ''' supplier (CodProvClie; FiltroBusq2 "Proveedores" reads SAPROV, anything else SACLIE).
    ''' </summary>
    Public Sub CargarDatosMsgWhatsApp()
        Try
            ' All three tables are read at row 0. An empty table throws, the catch below shows the
            ' message, and any WhatsApp fields set before the failure keep their new values.
            Dim dtConf As DataTable = Conex.MostrarSACONF
            Dim dtActi As DataTable = WhatsApp.Mostrar_Conf_WhatsApp()
            Dim dtPara As DataTable = WhatsApp.Mostrar_Parametros_WhatsApp()
            Dim EsProv As Boolean = FiltroBusq2 = "Proveedores"
            ' Campo calls VerCampoProveedor or VerCampoClientes once for each field it is asked
            ' for. EsProv fixes that choice for the whole method.
            Dim Campo = Function(C As String) If(EsProv, VerCampoProveedor(CodProvClie, C), VerCampoClientes(CodProvClie, C))

            WhatsApp.Env_ApiID = dtActi.Rows(0).Item("ApiID").ToString
            ' Only the first non-empty type counts, in the order Fac, Com, CxC, and any other case
            ' becomes CxP. For example, an empty RepTipoFac and a set RepTipoCom give SACOMP,
            ' Compras and Com.
            If Reportes.RepTipoFac <> "" Then
                WhatsApp.Env_Tabl = "SAFACT" : WhatsApp.Env_Modul = "Ventas" : RepTipoDoc = "Fac"
            ElseIf Reportes.RepTipoCom <> "" Then
                WhatsApp.Env_Tabl = "SACOMP" : WhatsApp.Env_Modul = "Compras" : RepTipoDoc = "Com"
            ElseIf Reportes.RepTipoCxC <> "" Then
                WhatsApp.Env_Tabl = "SAACXC" : WhatsApp.Env_Modul = "Cuentas por Cobrar" : RepTipoDoc = "CxC"
            Else
                WhatsApp.Env_Tabl = "SAACXP" : WhatsApp.Env_Modul = "Cuentas por Pagar" : RepTipoDoc = "CxP"
            End If
            WhatsApp.Datos_Wha_PH = dtActi.Rows(0).Item("ApiPhone").ToString
            ' The token is stored encrypted and is decrypted here before it is kept.
            WhatsApp.Datos_Wha_TK = Encriptacion.Desencriptar(dtActi.Rows(0).Item("ApiToken").ToString)
            WhatsApp.Datos_Wha_PL = dtActi.Rows(0).Item("ApiPlant").ToString
            WhatsApp.Datos_Wha_AC = dtActi.Rows(0).Item("Activo").ToString

            ' These three values are also reused for parameter rows 6, 7 and 9, so each one is
            ' looked up only once.
            WhatsApp.Param_C_P_Nom = Campo("Descrip")
            WhatsApp.Param_C_P_Rif = Campo("ID3")
            WhatsApp.Param_C_P_Tlf = Campo("Telef")

            ' Rows are addressed by position, in the order of Mostrar_Parametros_WhatsApp.
            dtPara.Rows(0).Item("Valor") = "NA"
            dtPara.Rows(1).Item("Valor") = My.Settings.EmpAct
            dtPara.Rows(2).Item("Valor") = dtConf.Rows(0).Item("Rif").ToString
            ' The two address lines are joined with a space. For example, "Av 1" and "Local 2"
            ' become "Av 1 Local 2".
            dtPara.Rows(3).Item("Valor") = dtConf.Rows(0).Item("Direc1").ToString & " " & dtConf.Rows(0).Item("Direc2").ToString
            dtPara.Rows(4).Item("Valor") = dtConf.Rows(0).Item("Telef").ToString
            dtPara.Rows(5).Item("Valor") = dtConf.Rows(0).Item("Email").ToString
            dtPara.Rows(6).Item("Valor") = WhatsApp.Param_C_P_Nom
            dtPara.Rows(7).Item("Valor") = WhatsApp.Param_C_P_Rif
            dtPara.Rows(8).Item("Valor") = Campo("Direc1") & " " & Campo("Direc2")
            dtPara.Rows(9).Item("Valor") = WhatsApp.Param_C_P_Tlf
            dtPara.Rows(10).Item("Valor") = Campo("Email")
            dtPara.Rows(11).Item("Valor") = Campo("Saldo")
            dtPara.Rows(12).Item("Valor") = Campo("PagosA")
            dtPara.Rows(13).Item("Valor") = My.Settings.DesUsua
            dtPara.Rows(14).Item("Valor") = My.Settings.TlfUsua
            dtPara.Rows(15).Item("Valor") = My.Settings.DesEmail
            dtPara.Rows(16).Item("Valor") = My.Settings.DesCargo
            dtPara.Rows(17).Item("Valor") = My.Settings.DesNivl
            dtPara.Rows(18).Item("Valor") = "FULLEDITION"
            ' Row 19 follows FiltroBusq2, not the document type chosen above.
            dtPara.Rows(19).Item("Valor") = If(EsProv, "COMPRAS", "VENTAS")

            ' Each ApiParamN holds the ID of a parameter row and takes that row's Valor; an ID
            ' that no row has stays as it is.
            Dim Ids() As String = {"ApiParam1", "ApiParam2", "ApiParam3", "ApiParam4", "ApiParam5"}.Select(Function(N) dtActi.Rows(0).Item(N).ToString).ToArray
            ' Quotes are doubled so that an ID containing an apostrophe stays a literal in the
            ' DataTable filter. If several rows share an ID, the last one wins. For example,
            ' ApiParam2 "X" matching a row whose Valor is "ABC" gives "ABC", while ApiParam3
            ' "Hola" with no matching row stays "Hola".
            Dim Valores() As String = Ids.Select(Function(Id) If(dtPara.Select("ID = '" & Id.Replace("'", "''") & "'").Select(Function(R) R("Valor").ToString).LastOrDefault, Id)).ToArray
            ' Valores keeps the order of Ids, so ApiParam1 feeds P1, on through ApiParam5 feeding
            ' P5.
            WhatsApp.Datos_Wha_P1 = Valores(0) : WhatsApp.Datos_Wha_P2 = Valores(1) : WhatsApp.Datos_Wha_P3 = Valores(2)
            WhatsApp.Datos_Wha_P4 = Valores(3) : WhatsApp.Datos_Wha_P5 = Valores(4)
        Catch ex As Exception
            ' Shown from the worker thread. Fields assigned before the error keep their new
            ' values.
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
