''' <summary>
''' Runs a backup on BackgroundWorker1 after a permission check and shows a growing report. Button1
''' calls RespPreguntaOtros and starts the worker only when the answer is "Si"; DoWork then runs
''' HacerRespaldo. HacerRespaldo creates the backup folder, then calls RespaldosAdmin,
''' RespaldosNomina and RespaldosContab in that order. After each step it appends the result to
''' RPTAD and pushes it to RichTextBox1 through EnUI. RunWorkerCompleted re-enables the controls,
''' reloads the file grid and, only if no exception occurred, writes an audit entry built from
''' RichTextBox1's text.
''' </summary>
Public Class Form16
    Private Sub Form16_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CodMod = "15"
        Autorizado = "2"

        MostrarImagenEmpresa()
        PictureBox1.Image = ImagEmp

        Label1.Text = "Serv:. " + NombreServSQL() + "   Ruta:. " + CarpResp
        PictureBox2.Visible = False
        ' HacerRespaldo passes its control updates from the worker thread to the UI thread through Invoke.
        Control.CheckForIllegalCrossThreadCalls = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Resp As String
        ' Only "Si" starts the backup; "No" shows the user-level message when Autorizado is "0",
        ' and any other combination shows the generic denial.
        Resp = RespPreguntaOtros(1)
        If Resp = "Si" Then
            Autorizado = "2"
            ' Button1 and PictureBox4 are disabled at the start of HacerRespaldo and re-enabled
            ' only in RunWorkerCompleted.
            BackgroundWorker1.RunWorkerAsync()
        ElseIf Resp = "No" And Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para generar Respaldos", MsgBoxStyle.Critical)
        End If
    End Sub


    Sub HacerRespaldo()
        Dim RPTAD As String = ""
        EnUI(Sub()
                 PictureBox2.Visible = True
                 Button1.Enabled = False
                 PictureBox4.Enabled = False
                 RichTextBox1.Refresh()
             End Sub)

        ' RPTAD accumulates each step's message plus a newline, and each display update replaces
        ' the whole text. After the folder and Admin steps the box shows folder, newline, admin,
        ' newline, newline.
        RPTAD = CrearCarpetaRespaldos() + vbNewLine
        EnUI(Sub()
                 RichTextBox1.Text = RPTAD
                 RichTextBox1.Refresh()
             End Sub)

        Dim RPTAdmin As String = RespaldosAdmin(DesBD_ADM)
        EnUI(Sub()
                 RichTextBox1.Refresh()
                 RichTextBox1.Visible = True
             End Sub)
        RPTAD += RPTAdmin + vbNewLine

        EnUI(Sub()
                 RichTextBox1.Text = RPTAD + vbNewLine
                 RichTextBox1.Refresh()
             End Sub)

        Dim RPTNom As String = RespaldosNomina()
        EnUI(Sub()
                 RichTextBox1.Refresh()
                 RichTextBox1.Visible = True
             End Sub)
        RPTAD += RPTNom + vbNewLine

        EnUI(Sub()
                 RichTextBox1.Text = RPTAD + vbNewLine
                 RichTextBox1.Refresh()
             End Sub)

        Dim RPTContab As String = RespaldosContab()
        EnUI(Sub()
                 RichTextBox1.Refresh()
                 RichTextBox1.Visible = True
             End Sub)
        RPTAD += RPTContab + vbNewLine

        EnUI(Sub()
                 RichTextBox1.Text = RPTAD + vbNewLine
                 RichTextBox1.Refresh()
             End Sub)

    End Sub

    ''' <summary>
    ''' Invoke is synchronous, so the worker waits until each UI update has run before starting the
    ''' next backup step.
    ''' </summary>
    Private Sub EnUI(accion As MethodInvoker)
        If Me.InvokeRequired Then
            Me.Invoke(accion)
        Else
            accion()
        End If
    End Sub

    Sub CargarDirectorio()

        DataArch.DataSource = MostrarArchivosResp()
        ' Columns(0) requires the data source to expose at least one column.
        DataArch.Columns(0).Width = 498

    End Sub

    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click
        My.Computer.Audio.Play(My.Resources.Windows_Navigation_Start, AudioPlayMode.Background)
        Me.Close()
        Form5.Show()
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        HacerRespaldo()
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends, even if HacerRespaldo threw (the exception goes to
    ''' e.Error), so the controls are always re-enabled; the audit entry is written only on success.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        PictureBox2.Visible = False
        Button1.Enabled = True
        PictureBox4.Enabled = True
        CargarDirectorio()
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Critical)
        Else
            RegistroAudi()
        End If
    End Sub

    Sub RegistroAudi()
        Modulo = "Respaldos"
        ' Because the report text is embedded, the audit entry records every step's message as
        ' shown on screen.
        Caso = "Se realizo respaldos a las bases de datos del sistema " + vbNewLine + RichTextBox1.Text
        InsertarRegAudi(Caso, "", "", "", Modulo)
    End Sub

End Class
