Imports System.IO
Imports System.Net
Imports Newtonsoft.Json.Linq

''' <summary>
''' Envía el PDF del reporte (Reportes.RutaPrimerDoc) como mensaje de plantilla de WhatsApp a los
''' teléfonos escritos, con la configuración de FullConfWhatsApp. Los parámetros Datos_Wha_P1..P5
''' llegan resueltos por el llamador (CargarDatosMsgWhatsApp). Cada envío aceptado queda en
''' FullEnviWhatsApp. Al cerrar vuelve a mostrar FormActual.
''' </summary>
Public Class Form62

    Dim ParamConf(4) As String

    Private Sub Form62_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Conf As DataTable = WhatsApp.Mostrar_Conf_WhatsApp()
        If Conf IsNot Nothing AndAlso Conf.Rows.Count > 0 Then
            WhatsApp.Env_ApiID = Conf.Rows(0).Item("ApiID").ToString
            WhatsApp.Datos_Wha_PH = Conf.Rows(0).Item("ApiPhone").ToString
            WhatsApp.Datos_Wha_TK = Encriptacion.Desencriptar(Conf.Rows(0).Item("ApiToken").ToString)
            WhatsApp.Datos_Wha_PL = Conf.Rows(0).Item("ApiPlant").ToString
            WhatsApp.Datos_Wha_AC = Conf.Rows(0).Item("Activo").ToString
            For i As Integer = 0 To 4
                ParamConf(i) = Conf.Rows(0).Item("ApiParam" & (i + 1)).ToString
            Next
        End If
        TextBox1.Text = ""
        Label3.Text = Path.GetFileName(Reportes.RutaPrimerDoc)
        Label5.Text = WhatsApp.Datos_Wha_PL
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim Enviados As Integer = 0
        Dim Errores As String = ""
        Try
            If WhatsApp.Datos_Wha_AC <> "1" Or WhatsApp.Datos_Wha_PH = "" Or WhatsApp.Datos_Wha_PL = "" Then
                Throw New ArgumentException("El envío por WhatsApp no está activo o no está configurado")
            End If
            Dim Valores() As String = {WhatsApp.Datos_Wha_P1, WhatsApp.Datos_Wha_P2, WhatsApp.Datos_Wha_P3, WhatsApp.Datos_Wha_P4, WhatsApp.Datos_Wha_P5}
            Dim Textos As New JArray
            For i As Integer = 0 To 4
                If ParamConf(i) <> "" And ParamConf(i) <> "0" Then Textos.Add(New JObject From {{"type", "text"}, {"text", If(Valores(i), "")}})
            Next
            Dim Archivo As String = Path.GetFileName(Reportes.RutaPrimerDoc)

            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            Me.Cursor = Cursors.WaitCursor
            ' The document header carries the PDF itself: it is uploaded once (POST .../media) and sent by its id.
            Dim IdDoc As String
            Using Subida As New Http.HttpClient, Datos As New Http.MultipartFormDataContent, Pdf As New Http.ByteArrayContent(File.ReadAllBytes(WhatsApp.Repor_Wha_Nom))
                Subida.DefaultRequestHeaders.Authorization = New Http.Headers.AuthenticationHeaderValue("Bearer", WhatsApp.Datos_Wha_TK)
                Pdf.Headers.ContentType = New Http.Headers.MediaTypeHeaderValue("application/pdf")
                Datos.Add(New Http.StringContent("whatsapp"), "messaging_product")
                Datos.Add(New Http.StringContent("application/pdf"), "type")
                Datos.Add(Pdf, "file", Archivo)
                Dim Resp = Subida.PostAsync(My.Settings.UrlWhatsApp & WhatsApp.Datos_Wha_PH & "/media", Datos).Result
                Dim Texto As String = Resp.Content.ReadAsStringAsync().Result
                If Not Resp.IsSuccessStatusCode Then Throw New WebException(Texto)
                IdDoc = CStr(JObject.Parse(Texto)("id"))
            End Using
            For Each Tel As String In Split(TextBox1.Text, ";")
                Tel = WhatsApp.Limpiar_Telf_WhatsApp(Trim(Tel))
                If Tel = "" Then Continue For
                Dim Mensaje As New JObject From {
                    {"messaging_product", "whatsapp"}, {"to", Tel}, {"type", "template"},
                    {"template", New JObject From {{"name", WhatsApp.Datos_Wha_PL}, {"language", New JObject From {{"code", "es"}}},
                        {"components", New JArray(
                            New JObject From {{"type", "header"}, {"parameters", New JArray(New JObject From {{"type", "document"}, {"document", New JObject From {{"id", IdDoc}, {"filename", Archivo}}}})}},
                            New JObject From {{"type", "body"}, {"parameters", Textos}})}}}}
                Try
                    Using Cliente As New WebClient
                        Cliente.Encoding = System.Text.Encoding.UTF8
                        Cliente.Headers(HttpRequestHeader.Authorization) = "Bearer " & WhatsApp.Datos_Wha_TK
                        Cliente.Headers(HttpRequestHeader.ContentType) = "application/json"
                        Dim Resp As JObject = JObject.Parse(Cliente.UploadString(My.Settings.UrlWhatsApp & WhatsApp.Datos_Wha_PH & "/messages", Mensaje.ToString(Newtonsoft.Json.Formatting.None)))
                        If Resp.SelectToken("messages[0].id") Is Nothing Then Throw New WebException(Resp.ToString)
                    End Using
                    Dim Resul As String = WhatsApp.Insertar_Msg_WhatsApp(WhatsApp.Env_ApiID, WhatsApp.Env_Modul, Reportes.RepNumeroD, Reportes.RepTipoDoc, Archivo, Tel, WhatsApp.Param_C_P_Rif, WhatsApp.Param_C_P_Nom, WhatsApp.Env_Tabl)
                    If Resul <> "" Then Errores &= Resul & vbCrLf
                    Enviados += 1
                Catch ex As WebException
                    Dim Detalle As String = ex.Message
                    If ex.Response IsNot Nothing Then
                        Using sr As New StreamReader(ex.Response.GetResponseStream())
                            Detalle = sr.ReadToEnd()
                        End Using
                    End If
                    Errores &= Tel & ": " & Detalle & vbCrLf
                End Try
            Next
            Me.Cursor = Cursors.Default

            If Errores = "" And Enviados > 0 Then
                MsgBox("Mensajes enviados: " & Enviados, MsgBoxStyle.Information)
                Me.Close()
            ElseIf Errores = "" Then
                MsgBox("Indique al menos un número de teléfono", MsgBoxStyle.Exclamation)
            Else
                MsgBox("Mensajes enviados: " & Enviados & vbCrLf & Errores, MsgBoxStyle.Exclamation)
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message, "Error al enviar WhatsApp", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Form62_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If FormActual IsNot Nothing Then FormActual.Show()
    End Sub

End Class
