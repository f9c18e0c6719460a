' Stand-in for the licence web service (SOAP 1.1 operation IService.GetLicenseBySerial at /Service.svc).
' Like the real service seen from here, it always refuses: every GetLicenseBySerial call gets
' {"Status":"1","Message":"Licencia no encontrada o inactiva para el serial <serial>","Data":null}.
' Usage: mono Licencias.exe <port>
Module LicenciasStub

    ReadOnly Soap As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
    ReadOnly Tempuri As XNamespace = "http://tempuri.org/"
    Const Accion As String = "http://tempuri.org/IService/GetLicenseBySerial"

    Sub Main(args As String())
        If args.Length < 1 Then
            Console.Error.WriteLine("Uso: Licencias.exe <port>")
            Environment.Exit(2)
        End If
        Dim Oyente As New HttpListener
        Oyente.Prefixes.Add("http://127.0.0.1:" & CInt(args(0)) & "/")
        Oyente.Start()
        Console.WriteLine("Licence stand-in listening on http://127.0.0.1:" & args(0) & "/Service.svc")

        Do
            Dim Ctx As HttpListenerContext = Oyente.GetContext()
            Dim Codigo As Integer
            Dim Nota As String = ""
            Try
                Codigo = Atender(Ctx, Nota)
            Catch ex As Exception
                Codigo = Responder(Ctx.Response, 500, Falla("s:Client", ex.Message))
            End Try
            Console.WriteLine(Ctx.Request.HttpMethod & " " & Ctx.Request.Url.PathAndQuery & " -> " & Codigo & Nota)
        Loop
    End Sub

    Function Atender(Ctx As HttpListenerContext, ByRef Nota As String) As Integer
        Dim Req = Ctx.Request
        If Req.HttpMethod <> "POST" OrElse Not Req.Url.AbsolutePath.Equals("/Service.svc", StringComparison.OrdinalIgnoreCase) Then
            Ctx.Response.StatusCode = 404
            Ctx.Response.Close()
            Return 404
        End If
        If (Req.Headers("SOAPAction") & "").Trim(""""c) <> Accion Then
            Return Responder(Ctx.Response, 500, Falla("s:Client", "Action not supported: " & Req.Headers("SOAPAction")))
        End If

        Dim Peticion As XDocument
        Using sr As New StreamReader(Req.InputStream, Encoding.UTF8)
            Peticion = XDocument.Parse(sr.ReadToEnd())
        End Using
        Dim Nodo As XElement = Peticion.Descendants().FirstOrDefault(Function(e) e.Name.LocalName = "serial")
        Dim Serial As String = If(Nodo Is Nothing, "", Nodo.Value)
        Nota = " serial=" & Serial & " Status=1"

        Dim Respuesta As New Dictionary(Of String, Object) From {
            {"Status", "1"},
            {"Message", "Licencia no encontrada o inactiva para el serial " & Serial},
            {"Data", Nothing}}
        Dim Json As String = New JavaScriptSerializer().Serialize(Respuesta)

        Return Responder(Ctx.Response, 200, New XElement(Tempuri + "GetLicenseBySerialResponse",
            New XElement(Tempuri + "GetLicenseBySerialResult", Json)))
    End Function

    Function Falla(CodigoFalla As String, Texto As String) As XElement
        Return New XElement(Soap + "Fault", New XElement("faultcode", CodigoFalla), New XElement("faultstring", Texto))
    End Function

    Function Responder(Res As HttpListenerResponse, Codigo As Integer, Contenido As XElement) As Integer
        Dim Sobre As New XElement(Soap + "Envelope", New XAttribute(XNamespace.Xmlns + "s", Soap.NamespaceName),
            New XElement(Soap + "Body", Contenido))
        Dim Datos() As Byte = New UTF8Encoding(False).GetBytes(Sobre.ToString(SaveOptions.DisableFormatting))
        Res.StatusCode = Codigo
        Res.ContentType = "text/xml; charset=utf-8"
        Res.ContentLength64 = Datos.Length
        Res.OutputStream.Write(Datos, 0, Datos.Length)
        Res.Close()
        Return Codigo
    End Function

End Module
