' ConsultaRNC (its Form1 with the expiry and module-31 checks, Bienvenida, Form2 the RNC look-up)
' against the SQL Server stand-in and the DGII stand-in (stubs/DGII), which this fixture starts.
Public Class StandInDGII
    Implements IDisposable
    Public Const Llave As String = "llave-prueba-consulta"
    Private ReadOnly Proceso As Process

    Public Sub New()
        Dim Dir As String = AppDomain.CurrentDomain.BaseDirectory
        While Not File.Exists(Path.Combine(Dir, "stubs", "DGII", "DGII.vbproj"))
            Dir = Path.GetDirectoryName(Dir.TrimEnd("/"c))
        End While
        Dir = Path.Combine(Dir, "stubs", "DGII")
        Dim Exe As String = Path.Combine(Dir, "bin", "Debug", "net48", "DGII.exe")
        If Not File.Exists(Exe) Then Process.Start(New ProcessStartInfo("dotnet", "build -nologo -v q") With {.WorkingDirectory = Dir, .UseShellExecute = False}).WaitForExit()

        Dim Registro As String = Path.GetTempFileName()
        File.WriteAllText(Registro, "131000001|EMPRESA EN LINEA SRL|EN LINEA|COMERCIO|||||01/01/2020|ACTIVO|NORMAL" & vbCrLf)
        Dim Oyente As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Oyente.Start()
        Dim Puerto As Integer = CType(Oyente.LocalEndpoint, Net.IPEndPoint).Port
        Oyente.Stop()
        Proceso = Process.Start(New ProcessStartInfo("mono", """" & Exe & """ """ & Registro & """ " & Puerto & " " & Llave & " 50") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Proceso.StandardOutput.ReadLine()
        FullEdition.My.MySettings.Default.UrlApiRNC = "http://127.0.0.1:" & Puerto & "/api/rnc/rnc?rnc="
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Proceso.HasExited Then Proceso.Kill()
    End Sub
End Class

' Alone after the parallel classes: Form1 rewrites the connections file and Conex.ConxSQL, and the key is shared.
<CollectionDefinition("ConsultaRNC", DisableParallelization:=True)>
Public Class ColeccionConsultaRNC
End Class

<Collection("ConsultaRNC")>
Public Class ConsultaTests
    Implements IClassFixture(Of StandInDGII), IDisposable

    Private Const Usuario As String = "RNC31", Clave As String = "Clave12345"

    Public Sub New(Dgii As StandInDGII)
        Ambiente.UsarBaseDatos()
        ConsultaRNC.My.MySettings.Default.FechaVenc = Today
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
            If F.GetType().Namespace = "ConsultaRNC" AndAlso Not F.IsDisposed Then F.Close()
        Next
        Ambiente.UsarBaseDatos()
    End Sub

    ' The connections file that ConsultaRNC's Form1 reads, with one company of the given status.
    Private Shared Sub Conexiones(Status As String)
        If File.Exists(FullEdition.Conex.Dir_ConexApp) Then File.Delete(FullEdition.Conex.Dir_ConexApp)
        Assert.Empty(Ambiente.Dialogos(
            Sub()
                FullEdition.Conex.CrearDirectorioConexiones()
                Dim Dt = FullEdition.Conex.MostrarConexiones()
                Dt.Rows.Add("Empresa RNC", "127.0.0.1," & Ambiente.PuertoSQL, "EMPRESA", "sa", "sa", Ambiente.CadenaPrueba, "República Dominicana", "FULLEDITION", Status)
                FullEdition.Conex.GuardarTablaEnTxT(Dt)
            End Sub))
    End Sub

    ' Signs in through Form1 as a user of a level with module 31 allowed; returns the Form2 it opens.
    Private Function Entrar() As ConsultaRNC.Form2
        Dim Nivel As Integer = 87
        Ambiente.Sql("INSERT INTO SACONF(CodSucu, IdVersion, NroSerial) SELECT '00000', 9000602, 'S1' WHERE NOT EXISTS (SELECT 1 FROM SACONF)")
        Ambiente.Sql("INSERT INTO FullMod(CodMod, Descrip, CodPadre) SELECT 31, 'Consultar RNC', 19 WHERE NOT EXISTS (SELECT 1 FROM FullMod WHERE CodMod = 31)")
        If Ambiente.Tabla("SELECT * FROM SSUSRS WHERE CodUsua = @p0", Usuario).Rows.Count = 0 Then
            ' Password and level are kept in SData1-3 at fixed positions (0-based).
            Dim S1 = New String("0"c, 250).ToCharArray(), S2 = New String("0"c, 250).ToCharArray(), S3 = New String("0"c, 250).ToCharArray()
            Dim Pos = {(S3, 174), (S1, 32), (S2, 89), (S3, 13), (S1, 206), (S3, 110), (S3, 144), (S2, 179), (S2, 8), (S3, 52)}
            For I = 0 To 9 : Pos(I).Item1(Pos(I).Item2) = Clave(I) : Next
            S2(192) = "8"c : S1(76) = "7"c
            Ambiente.Sql("INSERT INTO SSUSRS(CodUsua, Descrip, SData1, SData2, SData3, Activo, Level) VALUES (@p0, 'Consulta RNC', @p1, @p2, @p3, 1, @p4)",
                         Usuario, New String(S1), New String(S2), New String(S3), Nivel)
            Ambiente.Sql("INSERT INTO FullPerMod(CodNivel, CodMod, Resp) VALUES (@p0, 31, 1)", Nivel)
        End If
        Conexiones("1")
        Dim F1 = ConsultaRNC.My.MyProject.Forms.Form1
        Assert.Empty(Ambiente.Dialogos(Sub() F1.Show(), Sub(F) F.Close()))
        F1.TextBox1.Text = Usuario
        F1.TextBox2.Text = Clave
        Assert.Empty(Ambiente.Dialogos(Sub() F1.Button1.PerformClick()))
        Dim F2 = ConsultaRNC.My.MyProject.Forms.Form2
        Assert.True(F2.Visible, "Form1 no abrió Form2 (¿Usuarios.ConsultarUsuario?)")
        Return F2
    End Function

    Private Shared Sub Consultar(F2 As ConsultaRNC.Form2, Id As String, Local As Boolean)
        F2.TextBox1.Text = Id
        F2.CheckBox1.Checked = Local
        F2.Button1.PerformClick()
    End Sub

    <Fact>
    Public Sub Vencimiento_pasado_cierra_Form1_y_hoy_sigue()
        Conexiones("1")
        ConsultaRNC.My.MySettings.Default.FechaVenc = Today.AddDays(-1)
        Dim F1 = ConsultaRNC.My.MyProject.Forms.Form1
        Dim Textos = Ambiente.Dialogos(Sub() F1.Show())
        Assert.Contains("vencida", Textos.Single())
        Assert.False(F1.Visible)

        ConsultaRNC.My.MySettings.Default.FechaVenc = Today
        F1 = ConsultaRNC.My.MyProject.Forms.Form1
        Assert.Empty(Ambiente.Dialogos(Sub() F1.Show(), Sub(F) F.Close()))
        Assert.True(F1.Visible)
        Assert.True(F1.Button1.Visible)
        Assert.Equal("Empresa RNC", F1.Label4.Text)
    End Sub

    <Fact>
    Public Sub Sin_conexion_activa_muestra_Bienvenida()
        Conexiones("0")
        Dim Visto As String = Nothing
        Dim F1 = ConsultaRNC.My.MyProject.Forms.Form1
        Ambiente.Dialogos(Sub() F1.Show(),
                          Sub(F)
                              Visto = F.Name
                              CType(F, ConsultaRNC.Bienvenida).Button1.PerformClick()
                          End Sub)
        Assert.Equal("Bienvenida", Visto)
        Assert.True(F1.BtnConex.Visible)
        Assert.False(F1.Button1.Visible)
    End Sub

    <Fact>
    Public Sub Consulta_en_linea_de_un_RNC_conocido_y_uno_desconocido()
        Dim F2 = Entrar()
        FullEdition.ImpuestosRD.ModificarDatosLlaveRNC(StandInDGII.Llave)
        Consultar(F2, "131-00000-1", False)
        Assert.Equal("", F2.LblMensaje.Text)
        Assert.Equal("EMPRESA EN LINEA SRL", F2.LblNombre.Text)
        Assert.Equal("ACTIVO", F2.LblEstado.Text)
        Assert.Equal("OK", F2.LblStatus.Text)
        Assert.Contains("50", F2.LblCuota.Text)

        Consultar(F2, "131999999", False)
        Assert.StartsWith("Error al consultar RNC", F2.LblMensaje.Text)
        Assert.Contains("No se encontraron", F2.LblMensaje.Text)
        Assert.Equal("", F2.LblNombre.Text)

        F2.Close()
        Assert.True(ConsultaRNC.My.MyProject.Forms.Form1.IsDisposed OrElse Not ConsultaRNC.My.MyProject.Forms.Form1.Visible)
    End Sub

    <Fact>
    Public Sub Consulta_local_lee_el_archivo_del_registro()
        Dim F2 = Entrar()
        ' A cédula holding the same nine digits comes first; only the line whose RNC is them counts.
        File.WriteAllText(FullEdition.ApiDGII.RutaArchRNC, "00131000002|PERSONA FISICA|PERSONA|SERVICIOS|||||01/01/2020|ACTIVO|NORMAL" & vbCrLf &
                                                           "131000002|NEGOCIO LOCAL SRL|LOCAL|VENTAS|||||02/02/2021|SUSPENDIDO|NORMAL" & vbCrLf)
        Consultar(F2, "131000002", True)
        Assert.Equal("NEGOCIO LOCAL SRL", F2.LblNombre.Text)
        Assert.Equal("SUSPENDIDO", F2.LblEstado.Text)
        Assert.Equal("Cant. Consultas Ilimitadas", F2.LblCuota.Text)
    End Sub

    <Fact>
    Public Sub Consulta_en_blanco_o_corta_se_rechaza()
        Dim F2 = Entrar()
        Consultar(F2, "  ", False)
        Assert.Contains("blanco", F2.LblMensaje.Text)
        Consultar(F2, "1310", False)
        Assert.Contains("cantidad de digitos", F2.LblMensaje.Text)
        Assert.Equal("", F2.LblNombre.Text)
    End Sub

    <Fact>
    Public Sub Registro_local_en_la_grilla_con_filtro()
        Dim F2 = Entrar()
        File.WriteAllText(FullEdition.ApiDGII.RutaArchRNC,
            "131000003|FERRETERIA NORTE SRL|NORTE|VENTAS|||||03/03/2022|ACTIVO|NORMAL" & vbCrLf &
            "401000004|COLMADO SUR|SUR|VENTAS|||||04/04/2022|ACTIVO|NORMAL" & vbCrLf)
        F2.Button2.PerformClick()
        Assert.Equal(2, F2.DataGridView1.Rows.Count)
        F2.TextBox2.Text = "norte"
        Assert.Equal(1, F2.DataGridView1.Rows.Count)
        Assert.Equal("131000003", F2.DataGridView1.Rows(0).Cells("RNC").Value)
        F2.TextBox2.Text = "4010"
        Assert.Equal("COLMADO SUR", F2.DataGridView1.Rows(0).Cells("Descrip1").Value)
    End Sub
End Class
