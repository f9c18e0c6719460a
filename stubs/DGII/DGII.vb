' Stand-in for the DGII taxpayer (RNC) services that cannot be reached from here: the online RNC
' lookup API (GET /api/rnc/rnc?rnc=..., header x-access-token, quota headers) and the download of
' the RNC registry (GET /app/WebApps/Consultas/RNC/DGII_RNC.zip). Both answer from a registry file
' in the DGII TXT layout (RNC|razón social|nombre comercial|actividad|4 notas|fecha|estatus|régimen).
' Usage: mono DGII.exe <registry.txt> <port> <key> [quota]
Module DGIIStub

    Dim Registro As String
    Dim Llave As String
    Dim Cuota As Integer = 100
    Dim Restantes As Integer

    Sub Main(args As String())
        If args.Length < 3 Then
            Console.Error.WriteLine("Uso: DGII.exe <registry.txt> <port> <key> [quota]")
            Environment.Exit(2)
        End If
        Registro = args(0)
        Llave = args(2)
        If args.Length > 3 Then Cuota = CInt(args(3))
        Restantes = Cuota

        Dim Oyente As New HttpListener
        Oyente.Prefixes.Add("http://127.0.0.1:" & CInt(args(1)) & "/")
        Oyente.Start()
        Console.WriteLine("DGII stand-in listening on http://127.0.0.1:" & args(1) & "/ registry=" & Registro & " quota=" & Cuota)

        Do
            Dim Ctx As HttpListenerContext = Oyente.GetContext()
            Dim Codigo As Integer
            Try
                Codigo = Atender(Ctx)
            Catch ex As Exception
                Codigo = 500
                Responder(Ctx.Response, 500, "text/plain; charset=utf-8", Encoding.UTF8.GetBytes(ex.Message))
            End Try
            Console.WriteLine(Ctx.Request.HttpMethod & " " & Ctx.Request.Url.PathAndQuery & " -> " & Codigo)
        Loop
    End Sub

    Function Atender(Ctx As HttpListenerContext) As Integer
        Dim Req = Ctx.Request
        Dim Res = Ctx.Response
        Dim Ruta As String = Req.Url.AbsolutePath

        If Req.HttpMethod = "GET" AndAlso Ruta = "/api/rnc/rnc" Then
            Dim Token As String = Req.Headers("x-access-token")
            If String.IsNullOrEmpty(Token) OrElse Token <> Llave Then
                Return Json(Res, 403, New Dictionary(Of String, Object) From {{"STATUS", "403"}, {"MESSAGE", "Invalid access token"}})
            End If
            Res.Headers.Add("X-QUOTA-LIMIT", CStr(Cuota))
            If Restantes <= 0 Then
                Res.Headers.Add("X-QUOTA-REMAINING", "0")
                Return Json(Res, 429, New Dictionary(Of String, Object) From {{"STATUS", "429"}, {"MESSAGE", "Quota exceeded"}})
            End If
            Restantes -= 1
            Res.Headers.Add("X-QUOTA-REMAINING", CStr(Restantes))

            Dim Rnc As String = Trim(Req.QueryString("rnc") & "")
            Dim Lista As New List(Of Object)
            If Rnc <> "" Then
                Using sr As New StreamReader(Registro, Encoding.Default)
                    Do
                        Dim Linea As String = sr.ReadLine()
                        If Linea Is Nothing Then Exit Do
                        Dim W() As String = Split(Linea, "|")
                        If W.Length = 11 AndAlso Trim(W(0)) = Rnc Then
                            Lista.Add(New Dictionary(Of String, Object) From {
                                {"RNC", Limpio(W(0))}, {"Business_name", Limpio(W(1))}, {"State", Limpio(W(9))}})
                            Exit Do
                        End If
                    Loop
                End Using
            End If
            Return Json(Res, 200, New Dictionary(Of String, Object) From {
                {"STATUS", If(Lista.Count > 0, "OK", "NOT_FOUND")}, {"RESULTS", Lista}})
        End If

        If Req.HttpMethod = "GET" AndAlso Ruta = "/app/WebApps/Consultas/RNC/DGII_RNC.zip" Then
            Dim Datos() As Byte = File.ReadAllBytes(Registro)
            Using Ms As New MemoryStream
                Using Zip As New ZipArchive(Ms, ZipArchiveMode.Create, True)
                    Using Es As Stream = Zip.CreateEntry("DGII_RNC.TXT").Open()
                        Es.Write(Datos, 0, Datos.Length)
                    End Using
                End Using
                Responder(Res, 200, "application/zip", Ms.ToArray())
            End Using
            Return 200
        End If

        Responder(Res, 404, "text/plain; charset=utf-8", Encoding.UTF8.GetBytes("Not found"))
        Return 404
    End Function

    ' The caller strips "[" and "]" from the record before deserializing it, so none may be in a value.
    Function Limpio(Valor As String) As String
        Return Trim(Valor).Replace("[", "(").Replace("]", ")")
    End Function

    Function Json(Res As HttpListenerResponse, Codigo As Integer, Cuerpo As Object) As Integer
        Responder(Res, Codigo, "application/json; charset=utf-8", Encoding.UTF8.GetBytes(New JavaScriptSerializer().Serialize(Cuerpo)))
        Return Codigo
    End Function

    Sub Responder(Res As HttpListenerResponse, Codigo As Integer, Tipo As String, Cuerpo As Byte())
        Res.StatusCode = Codigo
        Res.ContentType = Tipo
        Res.ContentLength64 = Cuerpo.Length
        Res.OutputStream.Write(Cuerpo, 0, Cuerpo.Length)
        Res.Close()
    End Sub

End Module
