Imports MySql.Data.MySqlClient
Imports Newtonsoft.Json.Linq

' E-mail of reports, WhatsApp, the cloud registry (MariaDB) and the licence service.
Public Class EnviosTests

    ReadOnly Clave As String = Guid.NewGuid().ToString("N").Substring(0, 8)

    ''' <summary>A PDF where the report windows leave it (Reportes.RutaPrimerDoc).</summary>
    Function Reporte() As String
        FullEdition.Reportes.RepNombre = "Factura"
        FullEdition.Reportes.RepNumeroD = "N" & Clave
        FullEdition.Reportes.RutaPrimerDoc = Path.Combine(Path.GetTempPath(), "Factura Nro N" & Clave & ".pdf")
        File.WriteAllText(FullEdition.Reportes.RutaPrimerDoc, "%PDF-1.4 reporte " & Clave)
        FullEdition.WhatsApp.Repor_Wha_Nom = FullEdition.Reportes.RutaPrimerDoc
        Return FullEdition.Reportes.RutaPrimerDoc
    End Function

    ''' <summary>Starts a stand-in of stubs/ on a free port; returns the process and the port.</summary>
    Function Servicio(Nombre As String, ByRef Puerto As Integer, Optional Args As String = "") As Process
        Dim Dir = New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until Directory.Exists(Path.Combine(Dir.FullName, "stubs")) : Dir = Dir.Parent : Loop
        Dim Exe = Path.Combine(Dir.FullName, "stubs", Nombre, "bin", "Debug", "net48", Nombre & ".exe")
        Assert.True(File.Exists(Exe), "Falta " & Exe & " (dotnet build stubs/" & Nombre & ")")
        Dim L As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        L.Start() : Puerto = CType(L.LocalEndpoint, Net.IPEndPoint).Port : L.Stop()
        Dim P = Process.Start(New ProcessStartInfo("mono", """" & Exe & """ " & Puerto & " " & Args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        For I = 1 To 50
            Try
                Using C As New Net.Sockets.TcpClient("127.0.0.1", Puerto) : End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return P
    End Function

    Sub ConEmpresa()
        UsarBaseDatos()
        If Tabla("SELECT COUNT(*) FROM SACONF").Rows(0)(0) = 0 Then
            Sql("INSERT INTO SACONF(CodSucu, Descrip, RIF, NroSerial, KeySerial, IdVersion, MesCurso) VALUES('00000', 'EMPRESA DE PRUEBA', 'J-000', 'SERIAL-PRUEBA', 'KEY', 9000601, '202401')")
        End If
    End Sub

    <Fact>
    Public Sub Report_Email_envia_el_reporte_con_su_adjunto()
        ConEmpresa()
        Dim Puerto = If(Environment.GetEnvironmentVariable("SMTP_PORT"), "2525")
        Sql("UPDATE SACONF SET IMailHost='127.0.0.1', IMailPort=@p0, IMailUser='reportes@empresa.com', IMailPWD=@p1, IMailSender='Empresa de Prueba', IMailEsBody='0'", CInt(Puerto), FullEdition.Encriptacion.EncTo64("clave"))
        Dim Pdf = Reporte()
        FullEdition.Reportes.RepEmail = "cliente" & Clave & "@dominio.com"

        Dim Textos = Dialogos(Sub() FullEdition.My.MyProject.Forms.Report_Email.ShowDialog(),
            Sub(F) F.BeginInvoke(Sub()
                                     Dim R = CType(F, FullEdition.Report_Email)
                                     R.ComboBox1.SelectedIndex = 1
                                     R.TextBox2.Text = "copia@dominio.com"
                                     R.Button1.PerformClick()
                                 End Sub))

        Assert.Equal({"Correo enviado satisfactoriamente"}, Textos)
        Dim MailDir = Environment.GetEnvironmentVariable("MAILDIR")
        If MailDir Is Nothing Then Return
        Dim Correo = Directory.GetFiles(Path.Combine(MailDir, "new")).Select(Function(A) File.ReadAllText(A)).Single(Function(T) T.Contains("cliente" & Clave & "@dominio.com"))
        Assert.Contains("Subject: Factura Nro N" & Clave, Correo)
        Assert.Contains("copia@dominio.com", Correo)
        Assert.Contains("Factura Nro N" & Clave & ".pdf", Correo)
        Assert.Contains(Convert.ToBase64String(File.ReadAllBytes(Pdf)), Correo.Replace(vbCr, "").Replace(vbLf, ""))
    End Sub

    Function WhatsAppConfigurado(Token As String) As Process
        ConEmpresa()
        FullEdition.My.Settings.CodUsua = "ENVI1"
        If Tabla("SELECT COUNT(*) FROM FullConfWhatsApp WHERE ApiID=1").Rows(0)(0) = 0 Then Sql("INSERT INTO FullConfWhatsApp(ApiID) VALUES(1)")
        Sql("UPDATE FullConfWhatsApp SET ApiPhone='10999', ApiToken=@p0, ApiPlant='envio_documento', ApiParam1=1, ApiParam2=0, ApiParam3=0, ApiParam4=0, ApiParam5=0, Activo=1 WHERE ApiID=1", FullEdition.Encriptacion.Encriptar(Token))
        Reporte()
        FullEdition.Reportes.RepTipoDoc = "FAC"
        FullEdition.WhatsApp.Datos_Wha_P1 = "EMPRESA DE PRUEBA"
        FullEdition.WhatsApp.Env_Modul = "Ventas" : FullEdition.WhatsApp.Env_Tabl = "SAFACT"
        FullEdition.WhatsApp.Param_C_P_Rif = "V-1" : FullEdition.WhatsApp.Param_C_P_Nom = "CLIENTE"
        Dim Puerto As Integer
        Dim P = Servicio("WhatsApp", Puerto, "token-bueno " & Path.Combine(Path.GetTempPath(), "wa-" & Clave & ".log"))
        FullEdition.My.MySettings.Default.UrlWhatsApp = "http://127.0.0.1:" & Puerto & "/v17.0/"
        Return P
    End Function

    Function EnviarWhatsApp(Telefonos As String) As List(Of String)
        Return Dialogos(Sub() FullEdition.My.MyProject.Forms.Form62.ShowDialog(),
            Sub(F) F.BeginInvoke(Sub()
                                     CType(F, FullEdition.Form62).TextBox1.Text = Telefonos
                                     CType(F, FullEdition.Form62).Button1.PerformClick()
                                     If F.Visible Then F.Close()
                                 End Sub))
    End Function

    <Fact>
    Public Sub Form62_envia_la_plantilla_y_registra_cada_envio()
        Dim P = WhatsAppConfigurado("token-bueno")
        Try
            Assert.Equal({"Mensajes enviados: 2"}, EnviarWhatsApp("(0414) 555-1234; 0412-765 4321"))
        Finally
            P.Kill()
        End Try
        Dim Log = File.ReadAllLines(Path.Combine(Path.GetTempPath(), "wa-" & Clave & ".log")).Select(Function(L) JObject.Parse(L)).ToList()
        Assert.Equal({"04145551234", "04127654321"}, Log.Select(Function(J) CStr(J("to"))))
        Assert.Equal("10999", CStr(Log(0)("phone_number_id")))
        Assert.Equal("envio_documento", CStr(Log(0)("template")))
        Assert.Equal("Factura Nro N" & Clave & ".pdf", CStr(Log(0)("document")("filename")))
        ' The header names the uploaded PDF (POST .../media), whose bytes the service holds.
        Dim Sha = BitConverter.ToString(Security.Cryptography.SHA256.Create().ComputeHash(File.ReadAllBytes(FullEdition.Reportes.RutaPrimerDoc))).Replace("-", "").ToLower()
        Assert.Equal(Sha, CStr(Log(0)("document_sha256")))
        Assert.Equal({"EMPRESA DE PRUEBA"}, Log(0)("parameters").Select(Function(T) CStr(T)))
        Dim Filas = Tabla("SELECT EnvPhone, NombArch, Modulo, EnvTabla FROM FullEnviWhatsApp WHERE NumeroD=@p0 ORDER BY EnvID", "N" & Clave)
        Assert.Equal({"04145551234", "04127654321"}, Filas.Rows.Cast(Of DataRow).Select(Function(R) CStr(R("EnvPhone"))))
        Assert.Equal("SAFACT", Filas.Rows(0)("EnvTabla"))
    End Sub

    <Fact>
    Public Sub Form62_con_token_rechazado_no_registra_envio()
        Dim P = WhatsAppConfigurado("token-malo")
        Try
            Dim Textos = EnviarWhatsApp("04145551234")
            Assert.Contains("Invalid OAuth access token", Textos.Single())
        Finally
            P.Kill()
        End Try
        Assert.Equal(0, Tabla("SELECT COUNT(*) FROM FullEnviWhatsApp WHERE NumeroD=@p0", "N" & Clave).Rows(0)(0))
    End Sub

    ' From the reprint of a customer's invoice (Form9, ReportesTip1): the template's values are the company's and the
    ' customer's, and each send is recorded with the document's module, type, number and table.
    <Fact>
    Public Sub WhatsApp_desde_la_reimpresion_de_Form9_lleva_los_datos_del_cliente()
        Dim P = WhatsAppConfigurado("token-bueno")
        Sql("UPDATE FullConfWhatsApp SET ApiParam2=6 WHERE ApiID=1")
        Sql("INSERT INTO SACLIE(CodClie, Descrip, ID3) VALUES (@p0, 'CLIENTE WHATSAPP', 'V-9')", "W" & Clave)
        Sql("INSERT INTO SAACXC(CodClie, TipoCxc, NumeroD, Document, FechaE, Monto, MontoNeto, Saldo, FromTran) VALUES (@p0, 10, @p1, 'FACT', @p2, 25, 25, 25, 0)", "W" & Clave, "N" & Clave, Now)
        FullEdition.My.Settings.EmpAct = "EMPRESA DE PRUEBA"
        FullEdition.Reportes.RutReportEmail = Path.Combine(Path.GetTempPath(), "wa9-" & Clave) & Path.DirectorySeparatorChar
        Dim F = VentasTests.Estado("W" & Clave)
        Try
            Dim Textos = Dialogos(Sub() F.Button7.PerformClick(),
                Sub(D)
                    If TypeOf D Is FullEdition.ReportesTip1 Then
                        ' The report library is not here: the PDF that it writes is written once the document is made.
                        AddHandler CType(D, FullEdition.ReportesTip1).BackgroundWorker2.DoWork, Sub() File.WriteAllText(FullEdition.Reportes.RutaPrimerDoc, "%PDF-1.4 " & Clave)
                        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(CType(D, FullEdition.ReportesTip1).Btn_Whatsapp, {EventArgs.Empty})
                    ElseIf TypeOf D Is FullEdition.Form62 Then
                        CType(D, FullEdition.Form62).TextBox1.Text = "04145551234"
                        CType(D, FullEdition.Form62).Button1.PerformClick()
                        FullEdition.My.MyProject.Forms.ReportesTip1.Close()
                    End If
                End Sub)
            Assert.Contains("Mensajes enviados: 1", Textos)
        Finally
            P.Kill()
            FullEdition.My.MyProject.Forms.Form9 = Nothing
        End Try
        Dim Log = JObject.Parse(File.ReadAllLines(Path.Combine(Path.GetTempPath(), "wa-" & Clave & ".log")).Single())
        Assert.Equal({"EMPRESA DE PRUEBA", "CLIENTE WHATSAPP"}, Log("parameters").Select(Function(T) CStr(T)))
        Dim Fila = Tabla("SELECT Modulo, TipoDoc, NumeroD, EnvTabla FROM FullEnviWhatsApp WHERE NumeroD=@p0", "N" & Clave).Rows(0)
        Assert.Equal({"Ventas", "Fac", "N" & Clave, "SAFACT"}, Fila.ItemArray.Select(Function(V) CStr(V)))
    End Sub

    <NubeFact>
    Public Sub La_instalacion_registra_cliente_y_licencia_en_la_nube()
        ConEmpresa()
        Dim Cadena = "server=127.0.0.1; Database=" & Environment.GetEnvironmentVariable("NUBE_DB") & "; user id=" & Environment.GetEnvironmentVariable("NUBE_USER") & "; password=" & Environment.GetEnvironmentVariable("NUBE_PASS") & "; port=3306;"
        FullEdition.My.MySettings.Default.ConexNube = Cadena
        FullEdition.My.MySettings.Default.Serial = "SER" & Clave
        FullEdition.ApiSaintWeb.Api_Rif = "J" & Clave
        FullEdition.ApiSaintWeb.Api_DescripEmp = "EMPRESA NUBE"
        Dim F2 = FullEdition.My.MyProject.Forms.Form2
        F2.Show()
        F2.ComboBox1.SelectedItem = "Venezuela" : F2.TextBox2.Text = "EMPRESA" : F2.TextBox6.Text = "CANAL" & Clave : F2.Label20.Text = "Consultor"

        Dim Textos = Dialogos(Sub()
                                  FullEdition.ConexNube.InsertarClienteNube()
                                  FullEdition.ConexNube.InsertarRegConexNube()
                                  FullEdition.ConexNube.InsertarRegConexNube()
                              End Sub)
        F2.Close()
        Assert.Empty(Textos)

        Dim Serial = CStr(Tabla("SELECT NroSerial FROM SACONF").Rows(0)(0))
        Using Cnn As New MySqlConnection(Cadena)
            Dim Cliente As New DataTable, Reg As New DataTable
            Call New MySqlDataAdapter("SELECT Descrip, Pais, Represent, EsCanal, Status FROM DMXCLIENT WHERE ID_Client='J" & Clave & "'", Cnn).Fill(Cliente)
            Call New MySqlDataAdapter("SELECT LicenSaint, ID_Canal, BaseDatos, DiasLic, DATEDIFF(FechaFin, FechaIni) Dias FROM DMXREGPROD WHERE SeriProd='SER" & Clave & "'", Cnn).Fill(Reg)
            Assert.Equal({"EMPRESA NUBE", "Venezuela", "CANAL" & Clave, "0", "0"}, Cliente.Rows.Cast(Of DataRow).Single().ItemArray.Select(Function(V) CStr(V)))
            Assert.Equal({Serial, "CANAL" & Clave, "EMPRESA", "30", "30"}, Reg.Rows.Cast(Of DataRow).Single().ItemArray.Select(Function(V) CStr(V)))
        End Using
        Assert.Equal("30", FullEdition.ConexNube.VerCampoProdNube("DiasLic"))
    End Sub

    <Fact>
    Public Sub ConsultarApiSaint_devuelve_el_rechazo_del_servicio_de_licencias()
        Dim Puerto As Integer
        Dim P = Servicio("Licencias", Puerto)
        Try
            FullEdition.My.MySettings.Default.UrlLicencias = "http://127.0.0.1:" & Puerto & "/Service.svc"
            Dim Resp = FullEdition.ApiSaintWeb.ConsultarApiSaint("LIC" & Clave)
            Assert.StartsWith("Error al consultar licencia", Resp)
            Assert.Contains("Estatus 1", Resp)
            Assert.Contains("Licencia no encontrada o inactiva para el serial LIC" & Clave, Resp)
        Finally
            P.Kill()
        End Try
    End Sub
End Class

''' <summary>Runs only where .ci/run prepared MariaDB (NUBE_DB, NUBE_USER, NUBE_PASS).</summary>
Public Class NubeFactAttribute
    Inherits FactAttribute
    Sub New()
        If Environment.GetEnvironmentVariable("NUBE_DB") Is Nothing Then Skip = "NUBE_DB no definido: MariaDB de la nube no preparado"
    End Sub
End Class
