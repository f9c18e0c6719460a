' Supplier statement (Form7), purchase documents (Form17) and suppliers (Form42).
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

    Private Shared Function EstadoDeCuenta(Cod As String) As FullEdition.Form7
        Dim F = FullEdition.My.MyProject.Forms.Form7
        F.Show()
        F.TextBox1.Text = Cod
        F.Button2.PerformClick()
        Return F
    End Function

    Private Shared Function Documentos(Cod As String) As FullEdition.Form17
        Dim F = FullEdition.My.MyProject.Forms.Form17
        F.Show()
        F.TextBox1.Text = Cod
        F.Button2.PerformClick()
        Return F
    End Function

    <Fact>
    Public Sub El_estado_de_cuenta_muestra_los_documentos_del_proveedor()
        Proveedor("C6P1")
        Proveedor("C6P1X")
        Cxp("C6P1", 10, "C6F001", 60001, "2026-12-01 10:00:00")
        Cxp("C6P1", 50, "C6A001", 60002, "2026-12-03 09:30:00")
        Cxp("C6P1X", 10, "C6F002", 60003, "2026-12-02 10:00:00")
        Ambiente.Sql("INSERT INTO SACOMP(TipoCom, NumeroD, CodProv, FechaE, NumeroN) VALUES ('I', 'C6D002', 'C6P1X', '2026-12-04 10:00:00', 'C6F002')")
        Dim F = EstadoDeCuenta("C6P1")
        Try
            Assert.Equal("Proveedor C6P1", F.Label2.Text)
            Assert.Equal({"ADE", "FAC"}, F.EdoCuenta.Rows.Cast(Of DataGridViewRow).Select(Function(R) CStr(R.Cells("TipoDoc").Value)))
            Elegir(F.EdoCuenta, "C6F001")
            Assert.Equal("C6F001", F.TextBox4.Text)
            Assert.Equal(#12/1/2026 10:00:00 AM#, F.DateTimePicker3.Value)
            ' The related-document filter finds the return of an invoice by the invoice's number.
            Dim Dev As DataTable = Nothing
            Ambiente.Dialogos(Sub() Dev = FullEdition.Compras.MostrarEdoCuentaProv("", "", "", "C6F002", "", "", ""))
            Assert.Equal("C6D002", Assert.Single(Dev.Rows.Cast(Of DataRow))("NumeroD"))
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
    Public Sub Eliminar_una_compra_saca_sus_existencias_y_la_deja_en_espera()
        Proveedor("C6P7")
        Cxp("C6P7", 10, "C6F701", 60701, "2026-12-06 10:00:00")
        Ambiente.Sql("INSERT INTO SACOMP(TipoCom, NumeroD, CodProv, FechaE, NumeroR, MtoTotal) VALUES ('H', 'C6F701', 'C6P7', '2026-12-06 10:00:00', 'C6R701', 100)")
        Ambiente.Sql("INSERT INTO SAITEMCOM(TipoCom, NumeroD, CodProv, CodItem, CodUbic, Cantidad, EsServ, DEsLote, DEsSeri, EsUnid) VALUES ('H', 'C6F701', 'C6P7', 'C6PR7', 'D1', 3, 0, 0, 0, 0)")
        Ambiente.Sql("INSERT INTO SAPROD(CodProd, Descrip, Existen) VALUES ('C6PR7', 'Producto C6', 10)")
        Ambiente.Sql("INSERT INTO SAEXIS(CodProd, CodUbic, Existen) VALUES ('C6PR7', 'D1', 4)")
        Ambiente.Sql("INSERT INTO SAPAGCXP(NroPpal, NroRegi, TipoCxP, NumeroD, Monto) VALUES (60702, 60701, 41, 'C6F701', 30)")
        ' Another supplier's invoice with the same number keeps its stock.
        Ambiente.Sql("INSERT INTO SACOMP(TipoCom, NumeroD, CodProv, FechaE, MtoTotal) VALUES ('H', 'C6F701', 'C6P7B', '2026-12-06 10:00:00', 50)")
        Ambiente.Sql("INSERT INTO SAITEMCOM(TipoCom, NumeroD, CodProv, CodItem, CodUbic, Cantidad, EsServ, DEsLote, DEsSeri, EsUnid) VALUES ('H', 'C6F701', 'C6P7B', 'C6PR7B', 'D1', 2, 0, 0, 0, 0)")
        Ambiente.Sql("INSERT INTO SAPROD(CodProd, Descrip, Existen) VALUES ('C6PR7B', 'Producto C6 B', 5)")
        Ambiente.Sql("INSERT INTO SAEXIS(CodProd, CodUbic, Existen) VALUES ('C6PR7B', 'D1', 5)")
        Dim F = EstadoDeCuenta("C6P7")
        Try
            Elegir(F.EdoCuenta, "C6F701")
            Dim Textos = Ambiente.Dialogos(Sub() F.Button3.PerformClick(), Si:=True)
            Assert.Equal({"¿Eliminar los documentos seleccionados?", "Factura Eliminada Satisfactoriamente" & vbCr & "Se a guardado un documento en espera"}, Textos)
            ' The 3 units bought leave the product and its warehouse; the purchase and its lines stay as a
            ' held document ('M', no withholding number), its payable and the payments to it go.
            Assert.Equal(7.0, CDbl(Ambiente.Tabla("SELECT Existen FROM SAPROD WHERE CodProd='C6PR7'").Rows(0)(0)))
            Assert.Equal(1.0, CDbl(Ambiente.Tabla("SELECT Existen FROM SAEXIS WHERE CodProd='C6PR7'").Rows(0)(0)))
            Assert.Equal({5.0, 5.0}, {CDbl(Ambiente.Tabla("SELECT Existen FROM SAPROD WHERE CodProd='C6PR7B'").Rows(0)(0)), CDbl(Ambiente.Tabla("SELECT Existen FROM SAEXIS WHERE CodProd='C6PR7B'").Rows(0)(0))})
            Dim Compra = Ambiente.Tabla("SELECT TipoCom, NumeroR FROM SACOMP WHERE NumeroD='C6F701' AND CodProv='C6P7'").Rows(0)
            Assert.Equal({"M", ""}, {Compra("TipoCom"), Compra("NumeroR")})
            Assert.Equal("M", Ambiente.Tabla("SELECT TipoCom FROM SAITEMCOM WHERE NumeroD='C6F701' AND CodProv='C6P7'").Rows(0)(0))
            Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAACXP WHERE NumeroD='C6F701'").Rows.Count)
            Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAPAGCXP WHERE NroRegi=60701").Rows.Count)
            Assert.Equal(0, F.EdoCuenta.Rows.Count)
        Finally
            FullEdition.My.MyProject.Forms.Form7 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Modificar_una_retencion_de_IVA_cambia_su_numero_y_fecha_tambien_en_la_compra()
        Proveedor("C6P8")
        Cxp("C6P8", 10, "C6F801", 60801, "2026-12-07 10:00:00")
        Ambiente.Sql("INSERT INTO SAACXP(CodProv, TipoCxP, NumeroD, NumeroN, NroUnico, FechaE, Monto, Saldo, EsReten) VALUES ('C6P8', 81, 'C6R801', 'C6F801', 60802, '2026-12-07 11:00:00', 12, 0, 1)")
        Ambiente.Sql("INSERT INTO SACOMP(TipoCom, NumeroD, CodProv, FechaE, NumeroR) VALUES ('H', 'C6F801', 'C6P8', '2026-12-07 10:00:00', 'C6R801')")
        Ambiente.Sql("INSERT INTO SAPAGCXP(NroPpal, NroRegi, TipoCxP, NumeroD, EsReten, FechaE, Monto) VALUES (60802, 60801, 81, 'C6F801', 1, '2026-12-07 11:00:00', 12)")
        Dim F = EstadoDeCuenta("C6P8")
        Try
            Elegir(F.EdoCuenta, "C6R801")
            F.TextBox4.Text = "C6R801N"
            F.DateTimePicker3.Value = #12/9/2026#
            Dim Textos = Ambiente.Dialogos(Sub() F.Button4.PerformClick())
            Assert.Equal({"Retención de IVA Modificado Satisfactoriamente"}, Textos)
            ' The withholding takes the new number and day (keeping its time); the purchase that recorded
            ' it (NumeroR, FechaR), the invoice's payable (FechaR) and its payment row follow.
            Dim Reten = Ambiente.Tabla("SELECT NumeroD, FechaE FROM SAACXP WHERE NroUnico=60802").Rows(0)
            Assert.Equal("C6R801N", Reten("NumeroD"))
            Assert.Equal(#12/9/2026 11:00:00 AM#, CDate(Reten("FechaE")))
            Dim Compra = Ambiente.Tabla("SELECT NumeroR, FechaR FROM SACOMP WHERE NumeroD='C6F801'").Rows(0)
            Assert.Equal("C6R801N", Compra("NumeroR"))
            Assert.Equal(#12/9/2026#, CDate(Compra("FechaR")).Date)
            Assert.Equal(#12/9/2026#, CDate(Ambiente.Tabla("SELECT FechaR FROM SAACXP WHERE NroUnico=60801").Rows(0)(0)).Date)
            Assert.Equal(#12/9/2026#, CDate(Ambiente.Tabla("SELECT FechaE FROM SAPAGCXP WHERE NroPpal=60802").Rows(0)(0)).Date)
        Finally
            FullEdition.My.MyProject.Forms.Form7 = Nothing
            ' Form34 opens on today's month, where a withholding without its invoice's amounts stops its Load.
            Ambiente.Sql("DELETE FROM SAACXP WHERE CodProv='C6P8'")
        End Try
    End Sub

    <Fact>
    Public Sub Eliminar_una_retencion_de_ISLR_devuelve_el_monto_a_la_compra()
        ' A purchase of 100 with 5 withheld (CancelI), its payable at 95, and the withholding with its payment row.
        Proveedor("C6P9")
        Ambiente.Sql("INSERT INTO SAACXP(CodProv, TipoCxP, NumeroD, NroUnico, FechaE, Monto, Saldo, EsReten, FromTran) VALUES ('C6P9', 10, 'C6F901', 60901, '2026-12-08 10:00:00', 100, 95, 0, 0)")
        Ambiente.Sql("INSERT INTO SAACXP(CodProv, TipoCxP, NumeroD, NumeroN, NroUnico, FechaE, Monto, Saldo, EsReten) VALUES ('C6P9', 21, 'C6R901', 'C6F901', 60902, '2026-12-08 11:00:00', 5, 0, 1)")
        Ambiente.Sql("INSERT INTO SACOMP(TipoCom, NumeroD, CodProv, FechaE, CancelI, Credito) VALUES ('H', 'C6F901', 'C6P9', '2026-12-08 10:00:00', 5, 95)")
        Ambiente.Sql("INSERT INTO SAPAGCXP(NroPpal, NroRegi, TipoCxP, NumeroD, EsReten, FechaE, Monto) VALUES (60902, 60901, 21, 'C6F901', 1, '2026-12-08 11:00:00', 5)")
        Dim F = EstadoDeCuenta("C6P9")
        Try
            Elegir(F.EdoCuenta, "C6R901")
            Dim Textos = Ambiente.Dialogos(Sub() F.Button3.PerformClick(), Si:=True)
            Assert.Equal({"¿Eliminar los documentos seleccionados?", "Retención de ISLR Eliminada Satisfactoriamente"}, Textos)
            Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAACXP WHERE NroUnico=60902").Rows.Count)
            Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAPAGCXP WHERE NroPpal=60902").Rows.Count)
            Assert.Equal({100.0, 0.0}, Ambiente.Tabla("SELECT Credito, CancelI FROM SACOMP WHERE NumeroD='C6F901'").Rows(0).ItemArray.Select(Function(V) CDbl(V)))
            Assert.Equal(100.0, CDbl(Ambiente.Tabla("SELECT Saldo FROM SAACXP WHERE NroUnico=60901").Rows(0)(0)))
        Finally
            FullEdition.My.MyProject.Forms.Form7 = Nothing
            Ambiente.Sql("DELETE FROM SAACXP WHERE CodProv='C6P9'")
        End Try
    End Sub

    <Fact>
    Public Sub Modificar_un_adelanto_le_cambia_el_numero()
        Proveedor("C6P2")
        Cxp("C6P2", 50, "C6A201", 60201, "2026-12-03 09:30:00")
        Cxp("C6P2", 10, "C6F201", 60202, "2026-12-01 09:30:00")
        Dim F = EstadoDeCuenta("C6P2")
        Try
            Elegir(F.EdoCuenta, "C6A201")
            F.TextBox4.Text = "C6A201N"
            Dim Textos = Ambiente.Dialogos(Sub() F.Button4.PerformClick())
            Assert.DoesNotContain(Textos, Function(T) T.Contains("No tiene permiso"))
            Assert.Equal("C6A201N", Ambiente.Tabla("SELECT NumeroD FROM SAACXP WHERE NroUnico=60201").Rows(0)(0))
            Assert.Equal("C6F201", Ambiente.Tabla("SELECT NumeroD FROM SAACXP WHERE NroUnico=60202").Rows(0)(0))
        Finally
            FullEdition.My.MyProject.Forms.Form7 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Un_documento_de_otro_mes_sin_permiso_no_se_modifica()
        Proveedor("C6P3")
        Cxp("C6P3", 10, "C6F301", 60301, "2026-10-05 08:00:00")
        Dim F = EstadoDeCuenta("C6P3")
        Try
            Elegir(F.EdoCuenta, "C6F301")
            F.TextBox4.Text = "C6F301N"
            Dim Textos = Ambiente.Dialogos(Sub() F.Button4.PerformClick())
            Assert.Contains("No tiene permiso para modificar documentos de otros meses", Textos)
            Assert.Equal("C6F301", Ambiente.Tabla("SELECT NumeroD FROM SAACXP WHERE NroUnico=60301").Rows(0)(0))
        Finally
            FullEdition.My.MyProject.Forms.Form7 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Documentos_de_compra_del_proveedor_y_su_modificacion()
        Proveedor("C6P4")
        Ambiente.Sql("INSERT INTO SACOMP(TipoCom, NumeroD, CodProv, FechaE, FechaV, MtoTotal) VALUES ('L', 'C6OC1', 'C6P4', '2026-12-04 11:00:00', '2026-12-20 11:00:00', 50)")
        Ambiente.Sql("INSERT INTO SACOMP(TipoCom, NumeroD, CodProv, FechaE, NumeroN) VALUES ('K', 'C6DN4', 'C6P4X', '2026-12-04 12:00:00', 'C6NE4')")
        Dim F = Documentos("C6P4")
        Try
            Assert.Equal("O/C", CStr(Assert.Single(F.EdoCuenta.Rows.Cast(Of DataGridViewRow)).Cells("TipoDoc").Value))
            ' The related-document filter finds the return of a delivery note by the note's number.
            Dim Dev As DataTable = Nothing
            Ambiente.Dialogos(Sub() Dev = FullEdition.DocumentosCompra.MostrarEdoCuentaProvDC("", "", "", "C6NE4", "", "", ""))
            Assert.Equal("C6DN4", Assert.Single(Dev.Rows.Cast(Of DataRow))("NumeroD"))
            Elegir(F.EdoCuenta, "C6OC1")
            Assert.Equal(#12/20/2026#, F.DateTimePicker3.Value.Date)
            F.TextBox4.Text = "C6OC1N"
            F.DateTimePicker3.Value = #12/22/2026#
            Ambiente.Dialogos(Sub() F.Button4.PerformClick())
            Dim Orden = Ambiente.Tabla("SELECT NumeroD, FechaV FROM SACOMP WHERE CodProv='C6P4' AND TipoCom='L'").Rows
            Assert.Equal("C6OC1N", Assert.Single(Orden)("NumeroD"))
            Assert.Equal(#12/22/2026 11:00:00 AM#, CDate(Orden(0)("FechaV")))
        Finally
            FullEdition.My.MyProject.Forms.Form17 = Nothing
        End Try
    End Sub

    <Fact>
    Public Sub Eliminar_una_orden_de_compra_descuenta_lo_pedido()
        Proveedor("C6P9")
        Ambiente.Sql("INSERT INTO SACOMP(TipoCom, NumeroD, CodProv, FechaE, MtoTotal) VALUES ('L', 'C6OC9', 'C6P9', '2026-12-08 10:00:00', 50)")
        Ambiente.Sql("INSERT INTO SAITEMCOM(TipoCom, NumeroD, CodProv, CodItem, CodUbic, Cantidad, EsServ, EsUnid) VALUES ('L', 'C6OC9', 'C6P9', 'C6PR9', 'D1', 5, 0, 0)")
        Ambiente.Sql("INSERT INTO SAPROD(CodProd, Descrip, Pedido) VALUES ('C6PR9', 'Producto C6 pedido', 8)")
        Ambiente.Sql("INSERT INTO SAEXIS(CodProd, CodUbic, CantPed) VALUES ('C6PR9', 'D1', 6)")
        Dim F = Documentos("C6P9")
        Try
            Elegir(F.EdoCuenta, "C6OC9")
            Dim Textos = Ambiente.Dialogos(Sub() F.Button3.PerformClick(), Si:=True)
            Assert.Equal("¿Eliminar los documentos seleccionados?", Textos(0))
            ' The 5 units on order leave the product's and the warehouse's quantities on order; the order goes.
            Assert.Equal(3.0, CDbl(Ambiente.Tabla("SELECT Pedido FROM SAPROD WHERE CodProd='C6PR9'").Rows(0)(0)))
            Assert.Equal(1.0, CDbl(Ambiente.Tabla("SELECT CantPed FROM SAEXIS WHERE CodProd='C6PR9'").Rows(0)(0)))
            Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SACOMP WHERE NumeroD='C6OC9'").Rows.Count)
            Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAITEMCOM WHERE NumeroD='C6OC9'").Rows.Count)
            Assert.Equal(0, F.EdoCuenta.Rows.Count)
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
        ' IVA withholdings 7701, 7702 and 7704 of the working month (the number is digits 7-14 of NumeroD): 7703 is unused.
        Proveedor("C6P6")
        For Each N In {7701, 7702, 7704}
            Ambiente.Sql("INSERT INTO SAACXP(CodProv, TipoCxP, NumeroD, NroUnico, FechaE, Monto, Saldo, EsReten) VALUES ('C6P6', 81, @p0, @p1, @p2, 10, 0, 1)",
                         Format(Today, "yyyyMM") & N.ToString("00000000"), 60000 + N, Today)
        Next
        FullEdition.Conex.PaisAct = "Venezuela" ' as the sign-in sets it
        Dim F = FullEdition.My.MyProject.Forms.Form7
        Try
            F.Show()
            Dim Texto = Assert.Single(Ambiente.Dialogos(Sub() F.Button11.PerformClick()))
            Assert.StartsWith("Retenciones sin usar: ", Texto)
            Dim Libres = Split(Texto.Substring("Retenciones sin usar: ".Length), ", ")
            Assert.Contains("7703", Libres)
            Assert.DoesNotContain("7702", Libres)
            Assert.DoesNotContain("7704", Libres)
            ' Its view comes with the Venezuelan package only.
            FullEdition.My.MyProject.Forms.Form7 = Nothing
            FullEdition.Conex.PaisAct = "República Dominicana"
            F = FullEdition.My.MyProject.Forms.Form7
            F.Show()
            Assert.False(F.Button11.Visible)
        Finally
            FullEdition.Conex.PaisAct = "Venezuela"
            FullEdition.My.MyProject.Forms.Form7 = Nothing
            Ambiente.Sql("DELETE FROM SAACXP WHERE CodProv='C6P6'") ' as above
        End Try
    End Sub
End Class
