' The tax files (606/607 TXT, IVA TXT, ISLR XML), the Excel export, the DGII downloads (Form55) and the payroll
' link (Form27 and Form26), from data laid out in the host's and the payroll program's tables.
Imports System.Reflection
Imports System.Security.Cryptography

Public Class ImpuestosTests
    Shared ReadOnly Carpeta As String = Path.Combine(Path.GetTempPath(), "impuestos-" & Process.GetCurrentProcess().Id)

    Shared Sub New()
        Directory.CreateDirectory(Carpeta)
        Ambiente.UsarBaseDatos()
        ' User IMPU1 has level 73 (SData2 char 193 & SData1 char 77), which may answer question 1 of the tax modules.
        FullEdition.My.Settings.CodUsua = "IMPU1"
        Ambiente.Sql("INSERT INTO SSUSRS(CodUsua, Descrip, SData1, SData2, SData3) VALUES ('IMPU1', 'Impuestos', @p0, @p1, @p0)", (New String(" "c, 76) & "3").PadRight(250), (New String(" "c, 192) & "7").PadRight(250))
        For Each M In {20, 21, 22, 23, 24}
            Ambiente.Sql("INSERT INTO FullPreMod(CodNivel, CodMod, CodPre, Resp, Clave) VALUES (73, @p0, 1, 1, 0)", M)
        Next
        Ambiente.Sql("INSERT INTO FullPreMod(CodNivel, CodMod, CodPre, Resp, Clave) VALUES (73, 21, 2, 1, 0)") ' Form25's payroll link
        If Ambiente.Tabla("SELECT * FROM SACONF").Rows.Count = 0 Then Ambiente.Sql("INSERT INTO SACONF(Descrip, RIF) VALUES ('EMPRESA PRUEBA', 'J-31234567-8')")
    End Sub

    ' Types Ruta into the program's SaveFileDialog (Mono's dialog form) and presses its Save button.
    Shared Sub Guardar(Dlg As FileDialog, Ruta As String)
        Dim B = BindingFlags.NonPublic Or BindingFlags.Instance
        CType(GetType(FileDialog).GetField("fileNameComboBox", B).GetValue(Dlg), ComboBox).Text = Ruta
        Dim Boton = CType(GetType(FileDialog).GetField("openSaveButton", B).GetValue(Dlg), Button)
        Boton.BeginInvoke(New Action(Sub() Boton.PerformClick()))
    End Sub

    <Fact>
    Public Sub Formato_607_escribe_el_TXT_desde_las_ventas()
        Ambiente.Sql("INSERT INTO SACLIE(CodClie, Descrip, ID3, Email) VALUES ('IMPCLI1', 'CLIENTE 607', '1-31-23456-7', '')")
        Ambiente.Sql("INSERT INTO SACLIE(CodClie, Descrip, ID3, Email) VALUES ('IMPCLI2', 'CLIENTE E-CF', '001-7654321-0', '')")
        Ambiente.Sql("INSERT INTO SAFACT(TipoFac, NumeroD, CodClie, Descrip, FechaE, TGravable, TExento, MtoTax, Fletes, CancelE, CancelC, CancelT, Credito, CancelG, NroUnico)
                      VALUES ('A', 'B0100000607', 'IMPCLI1', 'CLIENTE 607', @p0, 1000, 50.5, 180, 0, 1230.5, 0, 0, 0, 0, 607001),
                             ('A', 'E310000000005', 'IMPCLI2', 'CLIENTE E-CF', @p0, 100, 0, 18, 0, 118, 0, 0, 0, 0, 607002)", New DateTime(2031, 5, 14))
        FullEdition.My.Settings.MesCurso = "203105"
        FullEdition.ImpuestosRD.Formato = "607"
        Dim F = FullEdition.My.MyProject.Forms.Form30
        Dim Ruta = Path.Combine(Carpeta, "f607.txt")
        Try
            Ambiente.Dialogos(Sub() F.Show())
            ' The branch chosen by Formato: title, module 23, the 607 type list.
            Assert.Equal("Formato 607 DGII", F.Text)
            Assert.Equal("23", FullEdition.Permisologia.CodMod)
            Assert.True(F.ComboBox1.Visible)
            Ambiente.Dialogos(Sub() F.Button2.PerformClick())
            Dim Msgs = Ambiente.Dialogos(Sub() F.Button1.PerformClick(), Sub(d) Guardar(F.SaveFileDialog1, Ruta))
            Assert.Contains("Formato  607  Creado con exito", Msgs)
            Dim Lineas = File.ReadAllLines(Ruta)
            Assert.Equal("607|" & Replace(F.Label1.Text, "-", "") & "|203105|2", Lineas(0))
            ' The RNC and the cédula without their dashes; the B01 and E31 NCFs whole.
            Assert.Contains("131234567|1|B0100000607||1|20310514||1050.5|180|0||0||0|0|0|1230.5|0|0|0|0|0|0", Lineas)
            Assert.Contains("00176543210|2|E310000000005||1|20310514||100|18|0||0||0|0|0|118|0|0|0|0|0|0", Lineas)
            Assert.Equal(23, Lineas(1).Split("|"c).Length)
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Retenciones_IVA_escribe_el_TXT_y_exporta_a_Excel()
        Ambiente.Sql("INSERT INTO SAPROV(CodProv, Descrip, ID3, Email) VALUES ('IMPPRV1', 'PROVEEDOR IVA', 'J-40000881-2', '')")
        Ambiente.Sql("INSERT INTO SAACXP(NroUnico, TipoCxP, CodProv, NumeroD, NroCtrol, BaseImpo, MtoTax, TExento, FechaE) VALUES (881001, 10, 'IMPPRV1', 'F-881', '00-881', 100, 16, 5, @p0)", New DateTime(2031, 3, 2))
        Ambiente.Sql("INSERT INTO SATAXCXP(NroPpal, MtoTax) VALUES (881001, 16)")
        ' The withholding and its line on the invoice, as the host keeps them.
        Ambiente.Sql("INSERT INTO SAACXP(NroUnico, TipoCxP, CodProv, NumeroD, Monto, FechaE) VALUES (881002, 81, 'IMPPRV1', '20310300000881', 12, @p0)", New DateTime(2031, 3, 5, 10, 30, 0))
        Ambiente.Sql("INSERT INTO SAPAGCXP(NroPpal, NroRegi, TipoCxP, Monto) VALUES (881002, 881001, 81, 12)")
        Dim F = FullEdition.My.MyProject.Forms.Form34
        Dim Ruta = Path.Combine(Carpeta, "iva.txt"), Libro = Path.Combine(Carpeta, "iva.xlsx")
        Try
            Ambiente.Dialogos(Sub() F.Show())
            F.DateTimePicker1.Value = New Date(2031, 3, 1) : F.DateTimePicker2.Value = New Date(2031, 3, 5)
            Ambiente.Dialogos(Sub() F.Button2.PerformClick())
            Assert.Equal("Fecha Ret", F.TransRet.Columns(0).HeaderText) ' the layout stays after Filtrar
            Assert.False(F.TransRet.Columns(20).Visible)
            Ambiente.Dialogos(Sub() F.Button1.PerformClick(), Sub(d) Guardar(F.SaveFileDialog1, Ruta))
            Dim Linea = File.ReadAllLines(Ruta).Single(Function(l) l.Contains("20310300000881"))
            Assert.Equal(Mid(Replace(F.Label1.Text, "-", ""), 1, 10) & vbTab & "203103" & vbTab & "2031-03-05" & vbTab & "C" & vbTab & "01" & vbTab & "J400008812" & vbTab &
                         "F-881" & vbTab & "00-881" & vbTab & "121.00" & vbTab & "100.00" & vbTab & "12.00" & vbTab & "0" & vbTab & "20310300000881" & vbTab & "5.00" & vbTab & "16.00" & vbTab & "0", Linea)
            ' Button3: the grid to a workbook at the chosen path.
            Ambiente.Dialogos(Sub() F.Button3.PerformClick(), Sub(d) Guardar(F.SaveFileDialog1, Libro))
            Assert.True(File.Exists(Libro), "no se creó el libro Excel")
            Using Zip = IO.Compression.ZipFile.OpenRead(Libro)
                Assert.Contains(Zip.Entries, Function(e) e.FullName.StartsWith("xl/worksheets/"))
            End Using
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Formato_606_escribe_el_TXT_desde_las_compras()
        ' A Dominican company's purchase in the host's tables: services and goods, ITBIS, paid in cash, and an ITBIS
        ' withholding on its payable.
        Ambiente.Sql("INSERT INTO SAPROV(CodProv, Descrip, ID3, Email) VALUES ('IMPPRV6', 'PROVEEDOR 606', '1-31-60606-1', '')")
        Ambiente.Sql("INSERT INTO SACOMP(NroUnico, CodSucu, TipoCom, NumeroD, CodProv, Descrip, FechaE, TipoTraE, Monto, Descto1, Descto2, MtoTax, TotalSrv, TotalPrd, Fletes, CancelE, CancelC, CancelT, CancelA, CancelG, CancelI, Contado, Credito)
                      VALUES (606001, '00000', 'H', 'B0100000606', 'IMPPRV6', 'PROVEEDOR 606', @p0, 2, 1500, 0, 0, 270, 500, 1000, 0, 1770, 0, 0, 0, 0, 0, 1770, 0)", New DateTime(2031, 7, 9))
        Ambiente.Sql("INSERT INTO SAITEMCOM(CodSucu, TipoCom, NumeroD, CodProv, CodItem, EsServ, NroLineaC, TotalItem) VALUES ('00000', 'H', 'B0100000606', 'IMPPRV6', 'S606', 1, 0, 500), ('00000', 'H', 'B0100000606', 'IMPPRV6', 'P606', 0, 0, 1000)")
        Ambiente.Sql("INSERT INTO SATAXCOM(CodSucu, TipoCom, NumeroD, CodProv, CodTaxs, Monto, MtoTax) VALUES ('00000', 'H', 'B0100000606', 'IMPPRV6', 'ITBIS', 270, 18)")
        Ambiente.Sql("INSERT INTO SAACXP(NroUnico, TipoCxP, CodProv, NumeroD, Monto, FechaE) VALUES (606101, 10, 'IMPPRV6', 'B0100000606', 1770, @p0)", New DateTime(2031, 7, 9))
        Ambiente.Sql("INSERT INTO SAPAGCXP(NroPpal, NroRegi, TipoCxP, EsReten, CodRete, Monto, FechaE) VALUES (606102, 606101, 81, 1, '', 81, @p0)", New DateTime(2031, 7, 20))
        ' As a Dominican company: its RNC in the host's company row.
        Dim RifAnt = Ambiente.Tabla("SELECT RIF FROM SACONF").Rows(0)(0)
        Ambiente.Sql("UPDATE SACONF SET RIF='1-31-00000-1'")
        FullEdition.Conex.PaisAct = "República Dominicana"
        FullEdition.My.Settings.MesCurso = "203107"
        FullEdition.ImpuestosRD.Formato = "606"
        Dim F = FullEdition.My.MyProject.Forms.Form30
        Dim Ruta = Path.Combine(Carpeta, "f606.txt")
        Try
            Ambiente.Dialogos(Sub() F.Show())
            Dim Msgs = Ambiente.Dialogos(Sub() F.Button1.PerformClick(), Sub(d) Guardar(F.SaveFileDialog1, Ruta))
            Assert.Contains("Formato  606  Creado con exito", Msgs)
            Dim Lineas = File.ReadAllLines(Ruta)
            Assert.Equal("606|131000001|203107|" & (Lineas.Length - 1), Lineas(0))
            ' Services, goods, total, ITBIS, withheld ITBIS (paid on the 20th), ITBIS to credit, cash.
            Assert.Contains("131606061|1|02|B0100000606||20310709|20310720|500|1000|1500|270|81|0|0|270|||0||0|0|0|01", Lineas)
        Finally
            F.Close()
            FullEdition.Conex.PaisAct = "Venezuela"
            Ambiente.Sql("UPDATE SACONF SET RIF=@p0", RifAnt)
        End Try
    End Sub

    <Fact>
    Public Sub ISLR_escribe_el_XML_de_las_retenciones_del_mes()
        ' An invoice and its income-tax withholding (concept ISR01, 30 on a base of 1000) in the host's payables.
        Ambiente.Sql("INSERT INTO SAPROV(CodProv, Descrip, ID3, Email) VALUES ('IMPPRV2', 'PROVEEDOR ISLR', 'J-50000991-3', '')")
        Ambiente.Sql("INSERT INTO SAACXP(NroUnico, TipoCxP, CodProv, NumeroD, NroCtrol, Monto, FechaE) VALUES (991001, 10, 'IMPPRV2', 'F-991', '00-991', 1160, @p0)", New DateTime(2031, 8, 3))
        Ambiente.Sql("INSERT INTO SAACXP(NroUnico, TipoCxP, EsReten, CodProv, NumeroD, Monto, FechaE) VALUES (991002, 21, 1, 'IMPPRV2', 'R-991', 30, @p0)", New DateTime(2031, 8, 10))
        Ambiente.Sql("INSERT INTO SAPAGCXP(NroPpal, NroRegi, TipoCxP, EsReten, CodRete, CodOper, BaseReten, Monto, Sustraendo) VALUES (991002, 991001, 21, 1, 'ISR01', '', 1000, 30, 0)")
        Dim F = FullEdition.My.MyProject.Forms.Form25
        Dim Ruta = Path.Combine(Carpeta, "islr.xml")
        Try
            Ambiente.Dialogos(Sub() F.Show())
            F.DateTimePicker1.Value = New Date(2031, 8, 1)
            Ambiente.Dialogos(Sub() F.Button3.PerformClick())
            Dim Msgs = Ambiente.Dialogos(Sub() F.Button1.PerformClick(), Sub(d) Guardar(F.SaveFileDialog1, Ruta))
            Assert.Contains(Msgs, Function(m) m.StartsWith("Archivo Generado correctamente"))
            Dim Doc = Xml.Linq.XDocument.Load(Ruta)
            Assert.Equal("RelacionRetencionesISLR", Doc.Root.Name.LocalName)
            Assert.Equal(Replace(F.Label1.Text, "-", ""), Doc.Root.Attribute("RifAgente").Value)
            Assert.Equal("203108", Doc.Root.Attribute("Periodo").Value)
            Dim Detalle = Doc.Root.Elements("DetalleRetencion").Single(Function(e) e.Element("NumeroFactura").Value = "F-991")
            Assert.Equal({"RifRetenido", "NumeroFactura", "NumeroControl", "FechaOperacion", "CodigoConcepto", "MontoOperacion", "PorcentajeRetencion"}, Detalle.Elements().Select(Function(e) e.Name.LocalName))
            Assert.Equal({"J500009913", "F-991", "00-991", "10/08/2031", "ISR01"}, Detalle.Elements().Take(5).Select(Function(e) e.Value))
            Assert.Equal(1000D, Decimal.Parse(Detalle.Element("MontoOperacion").Value, Globalization.CultureInfo.InvariantCulture))
            Assert.Equal(3D, Decimal.Parse(Detalle.Element("PorcentajeRetencion").Value, Globalization.CultureInfo.InvariantCulture))
        Finally
            F.Close()
        End Try
    End Sub

    ' Form46 (Form25's fixed data): two lines added with "+", the first taken off with "-"; "Guardar" stores the grid.
    <Fact>
    Public Sub Form46_no_guarda_la_linea_quitada()
        Dim Textos = Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form46.ShowDialog(),
            Sub(D)
                Dim F = CType(D, FullEdition.Form46)
                For Each Rif In {"V-46000001", "V-46000002"}
                    F.TextBox1.Text = Rif
                    F.Button1.PerformClick()
                Next
                Dim Fila = F.MultiData.Rows.Cast(Of DataGridViewRow).Single(Function(R) CStr(R.Cells("RifRetenido").Value) = "V-46000001")
                F.MultiData.ClearSelection()
                F.MultiData.CurrentCell = Fila.Cells("RifRetenido")
                Fila.Selected = True
                F.Button2.PerformClick()
                F.Button6.PerformClick()
            End Sub)
        Assert.Contains("Registros guardados satisfactoriamente!!!", Textos)
        Dim Rifs = Ambiente.Tabla("SELECT RifRetenido FROM FullManualXML").Rows.Cast(Of DataRow).Select(Function(R) CStr(R(0))).ToList()
        Assert.Contains("V-46000002", Rifs)
        Assert.DoesNotContain("V-46000001", Rifs)
    End Sub

    <Fact>
    Public Sub Conexion_a_nomina_vincula_el_servidor_y_crea_la_vista_de_nomina()
        ' The payroll program's tables: one payroll type, a withholding concept, the department level, and the concept
        ' paid in September 2031 to two employees, only one of them in department D01.
        Ambiente.Sql("INSERT INTO swnomtip(CODTIP, DESCRIP) VALUES ('1', 'NOMINA QUINCENAL'), ('999999', 'UTILIDADES')")
        Ambiente.Sql("INSERT INTO swnomcon(CODCON, DESCRIP, IMPDET) VALUES ('ISLR1', 'RETENCION ISLR', 'S')")
        Ambiente.Sql("INSERT INTO SWNOMPAR(NOMNIV5, SUCURSAL, DIRECCION, VICEPRE, GERENCIAS, DEPARTAMENTOS) VALUES ('Departamentos', 0, 0, 0, 0, 1)")
        Ambiente.Sql("INSERT INTO SWNOMDEP(CODORG, DESCRIP) VALUES ('D01', 'ADMINISTRACION'), ('D02', 'VENTAS')")
        Ambiente.Sql("INSERT INTO SWNOMPER(Ficha, APENOM, Doc_Fiscal, EMAIL, CODDEP) VALUES ('E1', 'ANA PEREZ', 'V-12345678', 'ana@correo.com', 'D01'), ('E2', 'LUIS DIAZ', 'V-87654321', '', 'D02')")
        Ambiente.Sql("INSERT INTO SWNOMPTA(Ficha, CODCON, COD_TAC, ANIOA, MESA, DFECHA, MontoBase, REFER) VALUES ('E1', 'ISLR1', 'CON', 2031, 9, @p0, 2500, 2), ('E2', 'ISLR1', 'CON', 2031, 9, @p0, 3000, 1)", New DateTime(2031, 9, 30))
        Dim Instancia = "127.0.0.1," & Ambiente.PuertoSQL
        Dim F = FullEdition.My.MyProject.Forms.Form25
        Try
            Ambiente.Dialogos(Sub() F.Show())
            ' Form25's menu: without a payroll connection it opens Form27, then Form26 on the linked server.
            Ambiente.Dialogos(Sub() F.ConexiónANominaToolStripMenuItem.PerformClick(),
                Sub(d)
                    If TypeOf d Is FullEdition.Form27 Then
                        Dim C = CType(d, FullEdition.Form27)
                        C.TextBox1.Text = Instancia : C.TextBox2.Text = "NOMINA" : C.TextBox3.Text = "sa" : C.TextBox4.Text = "sa" : C.TextBox5.Text = "NOMINA PRUEBA"
                        C.Button1.PerformClick()
                    ElseIf TypeOf d Is FullEdition.Form26 Then
                        Dim V = CType(d, FullEdition.Form26)
                        V.TextBox1.Text = "ISLR1"
                        V.ComboBox2.SelectedValue = "SWNOMDEP"
                        V.FiltrarNiveles()
                        V.DetNivel.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("CODORG").Value) = "D01").Cells("Sel").Value = True
                        V.Nom.Rows(0).Cells("Sel").Value = True
                        V.Button1.PerformClick()
                    End If
                End Sub)
        Finally
            F.Close()
        End Try
        Assert.Equal(1, Ambiente.Tabla("SELECT * FROM sys.servers WHERE name=@p0", Instancia).Rows.Count)
        Dim Conf = Ambiente.Tabla("SELECT DesIstan, DesBD, NivelAso, CodNivAso, CodCon, TipoNom FROM FullConexNom WHERE CadConexAdm=@p0", Ambiente.CadenaPrueba).Rows.Cast(Of DataRow).Single()
        Assert.Equal({Instancia, "NOMINA", "SWNOMDEP", "D01", "ISLR1", "SWNOMMSSQL000001"}, Conf.ItemArray)
        ' The payroll view: only the employee of the chosen department, as a withholding of September 2031.
        Dim Fila = Ambiente.Tabla("SELECT * FROM VW_NOM_ISLR_XML_DMX_FE").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"203109", "V12345678", "NA", "30/09/2031", "001", "E1", "ANA PEREZ"}, {"Periodo", "RifRetenido", "NumeroFactura", "FechaOperacion", "CodigoConcepto", "CodProv", "Descrip"}.Select(Function(c) CStr(Fila(c))))
        Assert.Equal({2500D, 2D}, {CDec(Fila("MontoOperacion")), CDec(Fila("PorcentajeRetencion"))})
        Assert.Equal(1, Ambiente.Tabla("SELECT * FROM VW_ADM_NOM_ISLR_XML_DMX_FE WHERE Periodo='203109' AND CodProv='E1'").Rows.Count)
    End Sub

    <Fact>
    Public Sub Descarga_RNC_desde_la_DGII_y_guarda_la_llave()
        Dim Exe = Directory.GetFiles(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/DGII/bin"), "DGII.exe", SearchOption.AllDirectories).First()
        Dim Registro = Path.Combine(Carpeta, "registro.txt")
        File.WriteAllText(Registro, "131234567|EMPRESA DESCARGADA SRL|EMPRESA DESCARGADA| |||||01/01/2020|ACTIVO|NORMAL" & vbCrLf)
        Dim Servidor = Process.Start(New ProcessStartInfo("mono", """" & Exe & """ """ & Registro & """ 18658 llave") With {.UseShellExecute = False})
        Dim F As FullEdition.Form55 = Nothing
        Try
            For I = 1 To 50 ' until the stand-in listens
                Try
                    Using C As New Net.Sockets.TcpClient("127.0.0.1", 18658) : End Using
                    Exit For
                Catch
                    Threading.Thread.Sleep(200)
                End Try
            Next
            F = FullEdition.My.MyProject.Forms.Form55
            FullEdition.My.Settings.UrlRNCZip = "http://127.0.0.1:18658/app/WebApps/Consultas/RNC/DGII_RNC.zip"
            If File.Exists(FullEdition.ApiDGII.RutaArchRNC) Then File.Delete(FullEdition.ApiDGII.RutaArchRNC)
            F.Show()
            F.Button1.PerformClick()
            Assert.Contains("Tarea finalizada con éxito", F.Label1.Text)
            Assert.Contains("131234567|EMPRESA DESCARGADA SRL", File.ReadAllText(FullEdition.ApiDGII.RutaArchRNC))
            Assert.StartsWith("RNC Valido", FullEdition.ApiDGII.ConsultaMasiva_RNC("131234567"))
            ' The RNC service key: stored encrypted in SACONF. Under Mono an earlier My.Settings.Save() (Form27) can leave the
            ' encryption settings blank in memory, so their defaults are put back first.
            For Each N In {"ClaveEncrip", "VectorEncrip"}
                FullEdition.My.Settings(N) = FullEdition.My.Settings.Properties(N).DefaultValue
            Next
            F.TextBox1.Text = "clave-rnc-1"
            Ambiente.Dialogos(Sub() F.Button3.PerformClick())
            Assert.Equal("clave-rnc-1", FullEdition.Encriptacion.Desencriptar(Ambiente.Tabla("SELECT LlaveRNC FROM SACONF").Rows(0)(0).ToString))
        Finally
            Servidor.Kill()
            If F IsNot Nothing Then F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Descarga_NCF_por_SFTP()
        Dim Puerto = Environment.GetEnvironmentVariable("SSHD_PORT"), Casa = Environment.GetEnvironmentVariable("SSHD_HOME")
        If String.IsNullOrEmpty(Puerto) Then
            Console.WriteLine("Descarga_NCF_por_SFTP: omitida, SSHD_PORT no está definido (sshd de prueba no disponible)")
            Return
        End If
        File.WriteAllText(Path.Combine(Casa, "ARCHIVO_SUPLIDORES_E.txt"), "131234567|EMPRESA NCF|B01|00000001|00000500|20391231" & vbCrLf)
        ' Host key fingerprint in the form "ssh-ed25519 255 <SHA-256 base64>".
        Dim Pub = File.ReadAllText("/etc/ssh/ssh_host_ed25519_key.pub").Split(" "c)
        Dim Huella = Convert.ToBase64String(SHA256.Create().ComputeHash(Convert.FromBase64String(Pub(1)))).TrimEnd("="c)
        FullEdition.My.Settings.DGII_HostKey = "ssh-ed25519 255 " & Huella
        FullEdition.My.Settings.DGII_SERVER = If(Puerto = "22", "127.0.0.1", "127.0.0.1:" & Puerto)
        FullEdition.ApiDGII.DGII_SERVER = FullEdition.My.Settings.DGII_SERVER
        FullEdition.My.Settings.DGII_USER = "usuario_sftp"
        FullEdition.ApiDGII.DGII_USER = FullEdition.My.Settings.DGII_USER
        If File.Exists(FullEdition.ApiDGII.RutaArchNCF) Then File.Delete(FullEdition.ApiDGII.RutaArchNCF)
        Dim F = FullEdition.My.MyProject.Forms.Form55
        Try
            F.Show()
            F.Button2.PerformClick()
            Assert.Equal("100% de descarga Completada . . .", F.Label1.Text)
            FullEdition.Utilitarios.Configuracion_Regional_Personalizado()
            Assert.StartsWith("NCF Valido", FullEdition.ApiDGII.ConsultaMasiva_NCF("131234567", "B0100000007", "20310101"))
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Formato_607_Filtrar_conserva_columnas_y_el_doble_clic_el_RNC_de_la_empresa()
        Ambiente.Sql("INSERT INTO SACLIE(CodClie, Descrip, ID3, Email) VALUES ('IMPCLI2', 'CLIENTE DOBLE', '1-31-77777-7', '')")
        Ambiente.Sql("INSERT INTO SAFACT(TipoFac, NumeroD, CodClie, Descrip, FechaE, TGravable, TExento, MtoTax, Fletes, CancelE, CancelC, CancelT, Credito, CancelG, NroUnico)
                      VALUES ('A', 'B0100000608', 'IMPCLI2', 'CLIENTE DOBLE', @p0, 100, 0, 18, 0, 118, 0, 0, 0, 0, 607002)", New DateTime(2031, 6, 3))
        FullEdition.My.Settings.MesCurso = "203106"
        FullEdition.My.Settings.CodUsua = "IMPU1"
        FullEdition.ImpuestosRD.Formato = "607"
        Dim F = FullEdition.My.MyProject.Forms.Form30
        Try
            Ambiente.Dialogos(Sub() F.Show())
            Ambiente.Dialogos(Sub() F.Button2.PerformClick())
            Assert.Equal("RNC/Cédula o Pasaporte", F.TransRet.Columns(0).HeaderText)
            Assert.False(F.TransRet.Columns(23).Visible)
            ' A double-click on an RNC that the check marked wrong (red), by a user without the customers
            ' module.
            CType(F.TransRet.DataSource, DataTable).Rows(0)("EsValidoRNC") = 0
            F.ActStyleDataG()
            Dim Columna = F.TransRet.Columns("RNC").Index
            F.TransRet.CurrentCell = F.TransRet.Rows(0).Cells(Columna)
            Dim DobleClic = GetType(DataGridView).GetMethod("OnCellDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance)
            Assert.Equal({"Permiso no autorizado a este modulo consulte a su Supervisor"}, Ambiente.Dialogos(Sub() DobleClic.Invoke(F.TransRet, {New DataGridViewCellEventArgs(Columna, 0)})))
            ' The TXT's suggested name still carries the company's RNC.
            Dim Nombre As String = ""
            Ambiente.Dialogos(Sub() F.Button1.PerformClick(), Sub(d)
                                                                 Nombre = F.SaveFileDialog1.FileName
                                                                 d.Close()
                                                             End Sub)
            Assert.Equal("DGII_F_607_" & Replace(F.Label1.Text, "-", "") & "_203106.TXT", Nombre)
        Finally
            F.Close()
        End Try
    End Sub
End Class
