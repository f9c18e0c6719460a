' Issue 8: the tax files (607 TXT, IVA TXT), the Excel export, the DGII downloads (Form55) and the payroll link (Form27).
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
        For Each M In {20, 22, 23, 24}
            Ambiente.Sql("INSERT INTO FullPreMod(CodNivel, CodMod, CodPre, Resp, Clave) VALUES (73, @p0, 1, 1, 0)", M)
        Next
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
        Ambiente.Sql("INSERT INTO SAFACT(TipoFac, NumeroD, CodClie, Descrip, FechaE, TGravable, TExento, MtoTax, Fletes, CancelE, CancelC, CancelT, Credito, CancelG, NroUnico)
                      VALUES ('A', 'B0100000607', 'IMPCLI1', 'CLIENTE 607', @p0, 1000, 50.5, 180, 0, 1230.5, 0, 0, 0, 0, 607001)", New DateTime(2031, 5, 14))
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
            Assert.Equal("607|" & Replace(F.Label1.Text, "-", "") & "|203105|1", Lineas(0))
            Assert.Equal("31234567|1|B0100000607||1|20310514||1050.5|180|0||0||0|0|0|1230.5|0|0|0|0|0|0", Lineas(1))
            Assert.Equal(23, Lineas(1).Split("|"c).Length)
        Finally
            F.Close()
        End Try
    End Sub

    <Fact>
    Public Sub Retenciones_IVA_escribe_el_TXT_y_exporta_a_Excel()
        Ambiente.Sql("INSERT INTO SAPROV(CodProv, Descrip, ID3, Email) VALUES ('IMPPRV1', 'PROVEEDOR IVA', 'J-40000881-2', '')")
        Ambiente.Sql("INSERT INTO SAACXP(NroUnico, TipoCxP, CodProv, NumeroD, NroCtrol, BaseImpo, MtoTax, TExento, FechaE) VALUES (881001, 10, 'IMPPRV1', 'F-881', '00-881', 100, 16, 5, @p0)", New DateTime(2031, 3, 2))
        Ambiente.Sql("INSERT INTO SAACXP(NroUnico, NroRegi, TipoCxP, CodProv, NumeroD, Monto, FechaE) VALUES (881002, 881001, 81, 'IMPPRV1', '20310300000881', 12, @p0)", New DateTime(2031, 3, 5))
        Dim F = FullEdition.My.MyProject.Forms.Form34
        Dim Ruta = Path.Combine(Carpeta, "iva.txt"), Libro = Path.Combine(Carpeta, "iva.xlsx")
        Try
            Ambiente.Dialogos(Sub() F.Show())
            ' A range of whole years: the stand-in compares the program's 'yyyyMMdd HH:mm' text with its own date text.
            F.DateTimePicker1.Value = New Date(2000, 1, 1) : F.DateTimePicker2.Value = New Date(2099, 12, 31)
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
    Public Sub Conexion_a_nomina_guarda_la_instancia()
        Dim Instancia = "127.0.0.1," & Ambiente.PuertoSQL
        Dim F = FullEdition.My.MyProject.Forms.Form27
        Ambiente.Dialogos(Sub() F.ShowDialog(),
            Sub(d)
                F.TextBox1.Text = Instancia : F.TextBox2.Text = "NOMINA" : F.TextBox3.Text = "sa" : F.TextBox4.Text = "sa" : F.TextBox5.Text = "NOMINA PRUEBA"
                F.BeginInvoke(New Action(Sub() F.Button1.PerformClick()))
            End Sub)
        F.Dispose()
        Assert.True(FullEdition.ImpuestosVZLA_ISLR.ConexNom)
        Assert.Equal(Instancia, FullEdition.ImpuestosVZLA_ISLR.Instancia)
        Assert.Equal(Instancia, FullEdition.My.Settings.InstAct)
        ' Closed without connecting: Form25 must not go on to Form26.
        F = FullEdition.My.MyProject.Forms.Form27
        Ambiente.Dialogos(Sub() F.ShowDialog(), Sub(d) F.BeginInvoke(New Action(Sub() F.Button3.PerformClick())))
        F.Dispose()
        Assert.False(FullEdition.ImpuestosVZLA_ISLR.ConexNom)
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
            ' module (the way through Form40 needs the installation's VW_ADM_SACLIE_SOLDANEX_FE).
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
