' Issue 6: supplier statement (Form7), purchase documents (Form17) and suppliers (Form42).
' The test user C6USR has level 73, whose FullPreMod answers let RespPreguntaOtros say "Si"
' without Form28: module 8 questions 1-4 (not 5, documents of other months), 9: 1-5, 27: 1-3.
Public Class ComprasTests
    Private Shared Preparado As Boolean

    Public Sub New()
        Ambiente.UsarBaseDatos()
        FullEdition.My.MySettings.Default.CodUsua = "C6USR"
        FullEdition.My.MySettings.Default.MesCurso = "202612"
        If Preparado Then Return
        Preparado = True
        Ambiente.Sql("INSERT INTO SSUSRS(CodUsua, Descrip, SData1, SData2, SData3) VALUES ('C6USR', 'Usuario compras', @p0, @p1, @p0)",
                     (New String("0"c, 76) & "3").PadRight(250), (New String("0"c, 192) & "7").PadRight(250))
        For Each P In {"8,1", "8,2", "8,3", "8,4", "9,1", "9,2", "9,3", "9,4", "9,5", "27,1", "27,2", "27,3"}
            Ambiente.Sql("INSERT INTO FullPreMod(CodNivel, CodMod, CodPre, Resp, Clave) VALUES (73, " & P & ", 1, 0)")
        Next
    End Sub

    Private Shared Sub Proveedor(Cod As String)
        Ambiente.Sql("INSERT INTO SAPROV(CodProv, Descrip, ID3, Activo) VALUES (@p0, @p1, @p0, 1)", Cod, "Proveedor " & Cod)
    End Sub

    Private Shared Sub Cxp(Cod As String, TipoCxP As Integer, NumeroD As String, NroUnico As Integer, FechaE As String)
        Ambiente.Sql("INSERT INTO SAACXP(CodProv, TipoCxP, NumeroD, NroUnico, FechaE, Monto, Saldo, EsReten, FromTran) VALUES (@p0, @p1, @p2, @p3, @p4, 100, 100, 0, 0)",
                     Cod, TipoCxP, NumeroD, NroUnico, FechaE)
    End Sub

    Private Shared Sub Elegir(Grid As DataGridView, NumeroD As String)
        Grid.ClearSelection()
        Dim Fila = Grid.Rows.Cast(Of DataGridViewRow).First(Function(R) CStr(R.Cells("NumeroD").Value) = NumeroD)
        Grid.CurrentCell = Fila.Cells("NumeroD")
        Fila.Selected = True
    End Sub

    <Fact>
    Public Sub El_estado_de_cuenta_muestra_los_documentos_del_proveedor()
        Proveedor("C6P1")
        Proveedor("C6P1X")
        Cxp("C6P1", 10, "C6F001", 60001, "2026-12-01 10:00:00")
        Cxp("C6P1", 50, "C6A001", 60002, "2026-12-03 09:30:00")
        Cxp("C6P1X", 10, "C6F002", 60003, "2026-12-02 10:00:00")
        Dim F = FullEdition.My.MyProject.Forms.Form7
        Try
            F.Show()
            F.TextBox1.Text = "C6P1"
            F.Button2.PerformClick()
            Assert.Equal("Proveedor C6P1", F.Label2.Text)
            Assert.Equal({"ADE", "FAC"}, F.EdoCuenta.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells("TipoDoc").Value)))
            Elegir(F.EdoCuenta, "C6F001")
            Assert.Equal("C6F001", F.TextBox4.Text)
            Assert.Equal(#12/1/2026 10:00:00 AM#, F.DateTimePicker3.Value)
        Finally
            FullEdition.My.MyProject.Forms.Form7 = Nothing
        End Try
    End Sub

    <Theory>
    <InlineData("Eliminar", "FAC", "BorrarCompra")>
    <InlineData("Eliminar", "RetISLR", "BorrarRetenISLRCompra")>
    <InlineData("Eliminar", "N/D ADM", "BorrarNotaDebitoCompraAmin")>
    <InlineData("Eliminar", "N/D DEV", "BorrarNotaDebitoCompraDev")>
    <InlineData("Modificar", "N/D ADM", "ModificarNotaDebitoCompra")>
    <InlineData("Modificar", "N/D DEV", "ModificarNotaDebitoCompra")>
    <InlineData("Modificar", "DEV", "ModificarDEVCompra")>
    <InlineData("Modificar", "AJU", Nothing)>
    <InlineData("Eliminar", "OTR", Nothing)>
    Public Sub El_tipo_de_documento_elige_la_correccion(Accion As String, TipoDoc As String, Esperada As String)
        Dim Sub_ = New FullEdition.Form7().SubCorreccion(Accion, TipoDoc)
        Assert.Equal(Esperada, Sub_?.Method.Name)
    End Sub

    <Fact>
    Public Sub Documentos_de_compra_eligen_su_eliminacion_por_tipo()
        Dim F As New FullEdition.Form17()
        Assert.Equal("BorrarOrdenCompra", F.SubEliminar("O/C").Method.Name)
        Assert.Equal("BorrarDevNotaEntrega", F.SubEliminar("DEV N/E").Method.Name)
        Assert.Equal("BorrarEspera", F.SubEliminar("ESP").Method.Name)
        Assert.Null(F.SubEliminar("OTR"))
    End Sub

    <Fact>
    Public Sub Modificar_un_adelanto_llega_a_ModificarAdeCompra_con_sus_claves()
        Proveedor("C6P2")
        Cxp("C6P2", 50, "C6A201", 60201, "2026-12-03 09:30:00")
        Cxp("C6P2", 10, "C6F201", 60202, "2026-12-01 09:30:00")
        Dim F = FullEdition.My.MyProject.Forms.Form7
        Try
            F.Show()
            F.TextBox1.Text = "C6P2"
            F.Button2.PerformClick()
            Elegir(F.EdoCuenta, "C6A201")
            F.TextBox4.Text = "C6A201N"
            Dim Textos = Ambiente.Dialogos(Sub() F.Button4.PerformClick())
            Assert.DoesNotContain(Textos, Function(T) T.Contains("No tiene permiso"))
            ' The sub's batch is procedural T-SQL, refused by the stand-in after it is logged.
            Dim Batch = Ambiente.Lote("'C6A201N'")
            Assert.Contains("SET @TipoCxP='50'", Batch)
            Assert.Contains("@NumDocA = 'C6A201'", Batch)
            Assert.Contains("@NumReg = '60201'", Batch)
            Assert.Contains("@CodProv = 'C6P2'", Batch)
        Finally
            FullEdition.My.MyProject.Forms.Form7 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Un_documento_de_otro_mes_sin_permiso_no_se_modifica()
        Proveedor("C6P3")
        Cxp("C6P3", 10, "C6F301", 60301, "2026-10-05 08:00:00")
        Dim F = FullEdition.My.MyProject.Forms.Form7
        Try
            F.Show()
            F.TextBox1.Text = "C6P3"
            F.Button2.PerformClick()
            Elegir(F.EdoCuenta, "C6F301")
            F.TextBox4.Text = "C6F301N"
            Dim Textos = Ambiente.Dialogos(Sub() F.Button4.PerformClick())
            Assert.Contains("No tiene permiso para modificar documentos de otros meses", Textos)
            Assert.Null(Ambiente.Lote("'C6F301N'"))
        Finally
            FullEdition.My.MyProject.Forms.Form7 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Documentos_de_compra_del_proveedor_y_su_modificacion()
        Proveedor("C6P4")
        Ambiente.Sql("INSERT INTO SACOMP(TipoCom, NumeroD, CodProv, FechaE, FechaV, MtoTotal) VALUES ('L', 'C6OC1', 'C6P4', '2026-12-04 11:00:00', '2026-12-20 11:00:00', 50)")
        Dim F = FullEdition.My.MyProject.Forms.Form17
        Try
            F.Show()
            F.TextBox1.Text = "C6P4"
            F.Button2.PerformClick()
            Assert.Equal("O/C", CStr(Assert.Single(F.EdoCuenta.Rows.Cast(Of DataGridViewRow)).Cells("TipoDoc").Value))
            Elegir(F.EdoCuenta, "C6OC1")
            Assert.Equal(#12/20/2026#, F.DateTimePicker3.Value.Date)
            F.TextBox4.Text = "C6OC1N"
            Ambiente.Dialogos(Sub() F.Button4.PerformClick())
            Dim Batch = Ambiente.Lote("'C6OC1N'")
            Assert.Contains("UPDATE SACOMP SET", Batch)
            Assert.Contains("@NumDocA = 'C6OC1'", Batch)
            Assert.Contains("@TipoCom = 'L'", Batch)
        Finally
            FullEdition.My.MyProject.Forms.Form17 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Un_proveedor_se_crea_se_modifica_y_no_se_borra_con_documentos()
        Dim F = FullEdition.My.MyProject.Forms.Form42
        Try
            F.Show()
            Ambiente.Dialogos(Sub() F.Button7.PerformClick())
            F.TextBox2.Text = "C6PN1"
            F.TextBox3.Text = "Proveedor nuevo C6"
            F.TextBox4.Text = "101-C6-1"
            F.TextBox7.Text = "30"
            Ambiente.Dialogos(Sub() F.Button6.PerformClick())
            Dim Prov = Ambiente.Tabla("SELECT Descrip, ID3, DiasCred, Activo FROM SAPROV WHERE CodProv='C6PN1'")
            Assert.Equal("Proveedor nuevo C6", Prov.Rows(0)("Descrip"))
            Assert.Equal(30L, CLng(Prov.Rows(0)("DiasCred")))

            F.TextBox1.Text = "C6PN1"
            F.Button1.PerformClick()
            Ambiente.Dialogos(Sub() F.Button8.PerformClick())
            F.TextBox3.Text = "Proveedor cambiado C6"
            Ambiente.Dialogos(Sub() F.Button6.PerformClick())
            Assert.Equal("Proveedor cambiado C6", Ambiente.Tabla("SELECT Descrip FROM SAPROV WHERE CodProv='C6PN1'").Rows(0)(0))

            Cxp("C6PN1", 10, "C6F501", 60501, "2026-12-05 08:00:00")
            Dim Textos = Ambiente.Dialogos(Sub() F.Button9.PerformClick())
            Assert.Contains("El proveedor posee 1 documentos en su estado de cuenta no se puede eliminar", Textos)
            Assert.Equal(1, Ambiente.Tabla("SELECT CodProv FROM SAPROV WHERE CodProv='C6PN1'").Rows.Count)
        Finally
            FullEdition.My.MyProject.Forms.Form42 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Form7_lista_las_retenciones_sin_usar()
        Dim F = FullEdition.My.MyProject.Forms.Form7
        Try
            F.Show()
            Ambiente.Dialogos(Sub() F.Button11.PerformClick())
            ' Compras.MostrarCorrelFalt's batch (procedural: the stand-in answers it with an error for now).
            Assert.NotNull(Ambiente.Lote("VW_ADM_RETDISPON_SOLDANEX_FE"))
        Finally
            FullEdition.My.MyProject.Forms.Form7 = Nothing
        End Try
    End Sub
End Class
