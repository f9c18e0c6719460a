' Stand-in for the WhatsApp Business Cloud messaging service (upload a document, send a template message).
' POST /<version>/<phone-number-id>/media (multipart/form-data: messaging_product, type, file) keeps the file in
' memory and answers {"id":..}; a document header must name such an id (or a link), else 400.
' POST /<version>/<phone-number-id>/messages with "Authorization: Bearer <token>" and a JSON body
' {"messaging_product":"whatsapp","to":..,"type":"template","template":{"name":..,"language":{"code":..},
' "components":[{"type":"header",..document..},{"type":"body","parameters":[{"type":"text","text":..}]}]}}.
' Each accepted message is appended as one JSON line to the log file; GET /messages returns the log.
' Usage: mono WhatsApp.exe <port> <token> <log-file>
Module WhatsAppStub

    Dim Token As String
    Dim Bitacora As String
    Dim Contador As Integer
    Dim Medios As New Dictionary(Of String, Byte())

    Sub Main(args As String())
        If args.Length < 3 Then
            Console.Error.WriteLine("Uso: WhatsApp.exe <port> <token> <log-file>")
            Environment.Exit(2)
        End If
        Token = args(1)
        Bitacora = args(2)
        ' Message ids go on from the messages already in the log.
        If File.Exists(Bitacora) Then Contador = File.ReadAllLines(Bitacora).Length

        Dim Oyente As New HttpListener
        Oyente.Prefixes.Add("http://127.0.0.1:" & CInt(args(0)) & "/")
        Oyente.Start()
        Console.WriteLine("WhatsApp stand-in listening on http://127.0.0.1:" & args(0) & "/ log=" & Bitacora)

        Do
            Dim Ctx As HttpListenerContext = Oyente.GetContext()
            Dim Codigo As Integer
            Dim Nota As String = ""
            Try
                Codigo = Atender(Ctx, Nota)
            Catch ex As Exception
                Codigo = Responder(Ctx.Response, 500, Fallo(ex.Message, 1))
            End Try
            Console.WriteLine(Ctx.Request.HttpMethod & " " & Ctx.Request.Url.PathAndQuery & " -> " & Codigo & Nota)
        Loop
    End Sub

    Function Atender(Ctx As HttpListenerContext, ByRef Nota As String) As Integer
        Dim Req = Ctx.Request
        Dim Res = Ctx.Response
        Dim Partes() As String = Req.Url.AbsolutePath.Trim("/"c).Split("/"c)

        If Req.HttpMethod = "GET" AndAlso Req.Url.AbsolutePath = "/messages" Then
            Dim Lista As New JArray
            If File.Exists(Bitacora) Then
                For Each Linea In File.ReadAllLines(Bitacora)
                    If Trim(Linea) <> "" Then Lista.Add(JObject.Parse(Linea))
                Next
            End If
            Return Responder(Res, 200, Lista)
        End If

        If Req.HttpMethod <> "POST" OrElse Partes.Length <> 3 OrElse (Partes(2) <> "messages" And Partes(2) <> "media") Then
            Return Responder(Res, 404, Fallo("Unknown path components: " & Req.Url.AbsolutePath, 2500))
        End If

        If Req.Headers("Authorization") <> "Bearer " & Token Then
            Return Responder(Res, 401, Fallo("Invalid OAuth access token.", 190))
        End If

        If Partes(2) = "media" Then
            Dim Archivo As Byte() = Nothing
            Dim Campos = LeerMultiparte(Req, Archivo)
            If Archivo Is Nothing OrElse Not Campos.ContainsKey("messaging_product") OrElse Campos("messaging_product") <> "whatsapp" Then
                Return Responder(Res, 400, Fallo("(#100) Invalid parameter: messaging_product and file are required", 100))
            End If
            Dim IdMedio As String = "media." & (Medios.Count + 1)
            Medios(IdMedio) = Archivo
            Nota = " " & IdMedio & " " & Archivo.Length & " bytes"
            Return Responder(Res, 200, New JObject From {{"id", IdMedio}})
        End If

        Dim Cuerpo As JObject
        Try
            Using sr As New StreamReader(Req.InputStream, Encoding.UTF8)
                Cuerpo = JObject.Parse(sr.ReadToEnd())
            End Using
        Catch ex As Exception
            Return Responder(Res, 400, Fallo("Invalid JSON body: " & ex.Message, 100))
        End Try

        Dim Para As String = CStr(Cuerpo("to"))
        Dim Plantilla As String = CStr(Cuerpo.SelectToken("template.name"))
        If CStr(Cuerpo("messaging_product")) <> "whatsapp" OrElse String.IsNullOrEmpty(Para) OrElse String.IsNullOrEmpty(Plantilla) Then
            Return Responder(Res, 400, Fallo("(#100) Invalid parameter: messaging_product, to and template.name are required", 100))
        End If

        Dim Documento = Cuerpo.SelectToken("template.components[?(@.type=='header')].parameters[0].document")
        Dim Medio As Byte() = Nothing
        If Documento IsNot Nothing AndAlso Documento("link") Is Nothing AndAlso Not Medios.TryGetValue(If(CStr(Documento("id")), ""), Medio) Then
            Return Responder(Res, 400, Fallo("(#131053) Media upload error: unknown document id " & CStr(Documento("id")), 131053))
        End If

        Contador += 1
        Dim Id As String = "wamid." & Contador
        Dim Textos As New JArray
        For Each P In Cuerpo.SelectTokens("template.components[?(@.type=='body')].parameters[*].text")
            Textos.Add(CStr(P))
        Next
        Dim Registro As New JObject From {
            {"id", Id}, {"phone_number_id", Partes(1)}, {"to", Para}, {"template", Plantilla},
            {"language", CStr(Cuerpo.SelectToken("template.language.code"))},
            {"document", If(Documento, JValue.CreateNull())}, {"parameters", Textos}}
        If Medio IsNot Nothing Then Registro("document_sha256") = BitConverter.ToString(Security.Cryptography.SHA256.Create().ComputeHash(Medio)).Replace("-", "").ToLower()
        File.AppendAllText(Bitacora, Registro.ToString(Formatting.None) & vbLf)
        Nota = " " & Id & " to=" & Para & " template=" & Plantilla

        Return Responder(Res, 200, New JObject From {
            {"messaging_product", "whatsapp"},
            {"contacts", New JArray(New JObject From {{"input", Para}, {"wa_id", Para}})},
            {"messages", New JArray(New JObject From {{"id", Id}})}})
    End Function

    ' The text fields of a multipart/form-data body; the part named "file" is handed back in Archivo.
    Function LeerMultiparte(Req As HttpListenerRequest, ByRef Archivo As Byte()) As Dictionary(Of String, String)
        Dim Campos As New Dictionary(Of String, String)
        Dim Latin = Encoding.GetEncoding(28591) ' one char per byte, so the file's bytes come back as they were
        Dim Limite = Req.ContentType.Substring(Req.ContentType.IndexOf("boundary=") + 9).Trim(""""c)
        Dim Cuerpo As String
        Using sr As New StreamReader(Req.InputStream, Latin)
            Cuerpo = sr.ReadToEnd()
        End Using
        For Each Parte In Cuerpo.Split({"--" & Limite}, StringSplitOptions.None)
            Dim Corte = Parte.IndexOf(vbCrLf & vbCrLf)
            If Corte < 0 Then Continue For
            Dim Nombre = RegularExpressions.Regex.Match(Parte.Substring(0, Corte), "name=""?([^"";\r\n]+)").Groups(1).Value
            Dim Datos = Parte.Substring(Corte + 4, Parte.Length - Corte - 6)
            If Nombre = "file" Then Archivo = Latin.GetBytes(Datos) Else Campos(Nombre) = Datos
        Next
        Return Campos
    End Function

    Function Fallo(Mensaje As String, Codigo As Integer) As JObject
        Return New JObject From {{"error", New JObject From {{"message", Mensaje}, {"type", "OAuthException"}, {"code", Codigo}}}}
    End Function

    Function Responder(Res As HttpListenerResponse, Codigo As Integer, Cuerpo As JToken) As Integer
        Dim Datos() As Byte = Encoding.UTF8.GetBytes(Cuerpo.ToString(Formatting.None))
        Res.StatusCode = Codigo
        Res.ContentType = "application/json; charset=utf-8"
        Res.ContentLength64 = Datos.Length
        Res.OutputStream.Write(Datos, 0, Datos.Length)
        Res.Close()
        Return Codigo
    End Function

End Module
