Imports FullEdition
' Customer statement (Form9), payment split (Form10), sales documents (Form48) and the pickers Form38/Form41.
Public Class VentasTests
    ' User VTAUSR has level 78 (SData2 char 193 = "7", SData1 char 77 = "8"): module 10 question 7 (Liberar) and
    ' module 11 question 1 (Guardar) answer yes, module 10 questions 1/2 (Eliminar) answer no.
    Sub New()
        Ambiente.UsarBaseDatos()
        Ambiente.Sql("DELETE FROM SSUSRS WHERE CodUsua='VTAUSR'")
        Ambiente.Sql("INSERT INTO SSUSRS (CodUsua, Descrip, SData1, SData2, SData3) VALUES ('VTAUSR','VENTAS',@p0,@p1,@p0)", (New String("x"c, 76) & "8").PadRight(250), (New String("x"c, 192) & "7").PadRight(250))
        Ambiente.Sql("DELETE FROM FullPreMod WHERE CodNivel=78")
        Ambiente.Sql("INSERT INTO FullPreMod (CodNivel,CodMod,CodPre,Resp,Clave) VALUES (78,10,7,1,0),(78,10,1,0,0),(78,10,2,0,0),(78,11,1,1,0)")
        FullEdition.My.MySettings.Default.CodUsua = "VTAUSR"
        FullEdition.My.MySettings.Default.MesCurso = Now.ToString("yyyyMM")
    End Sub

    Private Shared Sub Factura(CodClie As String, NumeroD As String, Optional NumeroR As String = "", Optional Total As Decimal = 100, Optional FromTran As Integer = 1)
        Ambiente.Sql("INSERT INTO SAFACT (TipoFac,NumeroD,CodClie,Descrip,NumeroR,FechaE,FechaI,FechaV,Monto,MtoTax,MtoTotal,Contado,Credito,FromTran) " &
                     "VALUES ('A',@p0,@p1,'CLIENTE VENTAS',@p2,@p3,@p3,@p3,@p4,0,@p4,0,@p4,@p5)", NumeroD, CodClie, NumeroR, Now, Total, FromTran)
    End Sub

    ''' <summary>
    ''' Signs in as VTABOR, of level 79, whose only yes answers are the given questions ("module,question").
    ''' </summary>
    Private Shared Sub Supervisor(ParamArray Preguntas() As String)
        Ambiente.Sql("DELETE FROM SSUSRS WHERE CodUsua='VTABOR'")
        Ambiente.Sql("INSERT INTO SSUSRS (CodUsua, Descrip, SData1, SData2, SData3) VALUES ('VTABOR','VENTAS',@p0,@p1,@p0)", (New String("x"c, 76) & "9").PadRight(250), (New String("x"c, 192) & "7").PadRight(250))
        Ambiente.Sql("DELETE FROM FullPreMod WHERE CodNivel=79")
        For Each P In Preguntas
            Ambiente.Sql("INSERT INTO FullPreMod (CodNivel,CodMod,CodPre,Resp,Clave) VALUES (79," & P & ",1,0)")
        Next
        FullEdition.My.MySettings.Default.CodUsua = "VTABOR"
    End Sub

    ''' <summary>A stock item: the product with Total units and its warehouse D1 with Deposito of them.</summary>
    Private Shared Sub Producto(CodProd As String, Total As Decimal, Deposito As Decimal)
        Ambiente.Sql("INSERT INTO SAPROD (CodProd, Descrip, Existen) VALUES (@p0,'PRODUCTO',@p1)", CodProd, Total)
        Ambiente.Sql("INSERT INTO SAEXIS (CodProd, CodUbic, Existen) VALUES (@p0,'D1',@p1)", CodProd, Deposito)
    End Sub

    Private Shared Function Existencias(CodProd As String) As Double()
        Return {CDbl(Ambiente.Tabla("SELECT Existen FROM SAPROD WHERE CodProd=@p0", CodProd).Rows(0)(0)),
                CDbl(Ambiente.Tabla("SELECT Existen FROM SAEXIS WHERE CodProd=@p0 AND CodUbic='D1'", CodProd).Rows(0)(0))}
    End Function

    ''' <summary>Form48 anew, so its Load sets module 30 again and nothing of an earlier test stays on it.</summary>
    Private Shared Function Documentos(CodClie As String) As Form48
        FullEdition.My.MyProject.Forms.Form48 = Nothing
        Dim F = FullEdition.My.MyProject.Forms.Form48
        F.Show()
        F.TextBox1.Text = CodClie
        F.Button2.PerformClick()
        Application.DoEvents()
        Return F
    End Function

    Private Shared Function Fila(Grilla As DataGridView, NumeroD As String) As DataGridViewRow
        Return Grilla.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("NumeroD").Value) = NumeroD)
    End Function

    Private Shared Sub Cxc(CodClie As String, NumeroD As String)
        Ambiente.Sql("INSERT INTO SAACXC (CodClie,TipoCxc,NumeroD,Document,FechaE,Monto,MontoNeto,Saldo,FromTran) VALUES (@p0,10,@p1,'FACT',@p2,100,100,100,0)", CodClie, NumeroD, Now)
    End Sub

    ''' <summary>Form9 anew (its Load sets module 10, which Form48 or Form10 may have changed since) with the customer's statement.</summary>
    Friend Shared Function Estado(CodClie As String) As Form9
        FullEdition.My.MyProject.Forms.Form9 = Nothing
        Dim F = FullEdition.My.MyProject.Forms.Form9
        F.Show()
        F.TextBox1.Text = CodClie
        F.Button2.PerformClick()
        Application.DoEvents()
        Return F
    End Function

    <Fact>
    Public Sub Form9_muestra_el_estado_de_cuenta_del_cliente()
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip) VALUES ('V9C1','CLIENTE NUEVE')")
        Ambiente.Sql("INSERT INTO SAACXC (CodClie,TipoCxc,NumeroD,Document,FechaE,Monto,MontoNeto,Saldo) VALUES ('V9C1','10','V9F1','FACT V9F1',@p0,100,100,100),('V9C1','41','V9R1','PAGO',@p0,40,40,0)", Now)
        Dim F = Estado("V9C1")
        Assert.Equal(2, F.EdoCuenta.Rows.Count)
        Dim Tipos = F.EdoCuenta.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("TipoDoc").Value)).OrderBy(Function(t) t).ToList()
        Assert.Equal({"FAC", "PAG"}, Tipos)
        Assert.Equal("CLIENTE NUEVE", F.EdoCuenta.Rows(0).Cells("DesClie").Value)
        F.EdoCuenta.CurrentCell = F.EdoCuenta.Rows(1).Cells("NumeroD")
        Assert.Equal(CStr(F.EdoCuenta.Rows(1).Cells("NumeroD").Value), F.TextBox4.Text)
        ' The date range ("Fechas") keeps only the documents inside it.
        F.CheckBox1.Checked = True
        F.DateTimePicker1.Value = Today.AddDays(-1) : F.DateTimePicker2.Value = Today.AddDays(1)
        F.Button2.PerformClick()
        Assert.Equal(2, F.EdoCuenta.Rows.Count)
        F.DateTimePicker1.Value = Today.AddMonths(-2) : F.DateTimePicker2.Value = Today.AddMonths(-1)
        F.Button2.PerformClick()
        Assert.Equal(0, F.EdoCuenta.Rows.Count)
        F.CheckBox1.Checked = False
    End Sub

    <Fact>
    Public Sub Form9_Liberar_factura_limpia_NumeroR_de_la_factura_elegida()
        Factura("V9C2", "V9F2", "NC77") : Cxc("V9C2", "V9F2")
        Factura("V9C2", "V9F3", "NC78") : Cxc("V9C2", "V9F3")
        Dim F = Estado("V9C2")
        Dim Fila = F.EdoCuenta.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("NumeroD").Value) = "V9F2")
        F.EdoCuenta.CurrentCell = Fila.Cells("NumeroD")
        Dim Textos = Ambiente.Dialogos(Sub() F.Button6.PerformClick())
        Assert.Contains("Se libero factura con Exito", Textos)
        Assert.Equal("", Ambiente.Tabla("SELECT NumeroR FROM SAFACT WHERE NumeroD='V9F2'").Rows(0)(0))
        Assert.Equal("NC78", Ambiente.Tabla("SELECT NumeroR FROM SAFACT WHERE NumeroD='V9F3'").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Form9_Eliminar_rechazado_por_permiso_no_borra()
        Factura("V9C3", "V9F4") : Cxc("V9C3", "V9F4")
        Dim F = Estado("V9C3")
        F.EdoCuenta.CurrentCell = F.EdoCuenta.Rows(0).Cells("NumeroD")
        Dim Textos = Ambiente.Dialogos(Sub() F.Button3.PerformClick())
        Assert.Equal({"No tiene permiso para esta operación"}, Textos)
        Assert.Equal(1, Ambiente.Tabla("SELECT * FROM SAFACT WHERE NumeroD='V9F4'").Rows.Count)
    End Sub

    <Fact>
    Public Sub Form9_Eliminar_factura_devuelve_existencias_y_la_deja_en_G()
        Supervisor("10,1")
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip) VALUES ('V9C5','CLIENTE BORRAR')")
        Factura("V9C5", "V9F5") : Cxc("V9C5", "V9F5")
        Ambiente.Sql("INSERT INTO SAITEMFAC (TipoFac,NumeroD,CodItem,CodUbic,Cantidad,CantMayor,Costo,Precio,EsServ,DEsSeri,DEsLote,DEsComp,EsUnid) VALUES ('A','V9F5','P9A','D1',3,12,1,2,0,0,0,0,0)")
        Producto("P9A", 10, 4)
        Dim F = Estado("V9C5")
        F.EdoCuenta.CurrentCell = F.EdoCuenta.Rows(0).Cells("NumeroD")
        Dim Textos = Ambiente.Dialogos(Sub() F.Button3.PerformClick(), Si:=True)
        Assert.Equal({"¿Eliminar 1 documento(s) FAC?"}, Textos)
        ' The 3 boxes of 12 go back to the product and its warehouse; the invoice stays as 'G', its receivable goes.
        Assert.Equal({46.0, 40.0}, Existencias("P9A"))
        Assert.Equal("G", Ambiente.Tabla("SELECT TipoFac FROM SAFACT WHERE NumeroD='V9F5'").Rows(0)(0))
        Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAACXC WHERE NumeroD='V9F5'").Rows.Count)
        Assert.Equal(0, F.EdoCuenta.Rows.Count)
    End Sub

    <Fact>
    Public Sub Form9_Modificar_pago_cambia_su_fecha_y_la_de_sus_aplicaciones()
        Supervisor("10,3")
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip) VALUES ('V9C7','CLIENTE PAGO')")
        Dim Hoy = Today.AddHours(10)
        Ambiente.Sql("INSERT INTO SAACXC (CodClie,TipoCxc,NumeroD,Document,FechaE,FechaI,FechaV,Monto,MontoNeto,Saldo) VALUES " &
                     "('V9C7',10,'V9F7','FACT V9F7',@p0,@p0,@p0,100,100,60),('V9C7',41,'V9R7','PAGO',@p0,@p0,@p0,40,40,0)", Hoy)
        Dim Fac = CInt(Ambiente.Tabla("SELECT NroUnico FROM SAACXC WHERE NumeroD='V9F7'").Rows(0)(0))
        Dim Pag = CInt(Ambiente.Tabla("SELECT NroUnico FROM SAACXC WHERE NumeroD='V9R7'").Rows(0)(0))
        Ambiente.Sql("INSERT INTO SAPAGCXC (NroPpal,NroRegi,CodClie,TipoCxc,MontoDocA,Monto,NumeroD,Descrip,FechaE,FechaO) VALUES (@p0,@p1,'V9C7',10,100,40,'V9F7','PAGO FACTURA',@p2,@p2)", Pag, Fac, Hoy)
        Dim F = Estado("V9C7")
        F.EdoCuenta.CurrentCell = Fila(F.EdoCuenta, "V9R7").Cells("NumeroD")
        ' A new date three days back, its time kept; an empty Document is rebuilt from the invoices the payment settles.
        F.DateTimePicker3.Value = Today.AddDays(-3)
        F.TextBox3.Text = ""
        Dim Textos = Ambiente.Dialogos(Sub() F.Button4.PerformClick())
        Assert.Equal({"Pago de Factura Modificada con Exito"}, Textos)
        Dim P = Ambiente.Tabla("SELECT FechaE, Document, SaldoAct FROM SAACXC WHERE NroUnico=@p0", Pag).Rows(0)
        Assert.Equal(Hoy.AddDays(-3), CDate(P("FechaE")))
        Assert.Equal("PAGO FAC:.V9F7", P("Document"))
        Dim A = Ambiente.Tabla("SELECT FechaE, FechaO FROM SAPAGCXC WHERE NroPpal=@p0", Pag).Rows(0)
        Assert.Equal(Hoy.AddDays(-3), CDate(A("FechaE")))
        Assert.Equal(Hoy.AddDays(-3), CDate(A("FechaO")))
        ' The invoice keeps its date; the balances, walked again by date, now meet the payment first.
        Dim I = Ambiente.Tabla("SELECT FechaE, SaldoAct FROM SAACXC WHERE NroUnico=@p0", Fac).Rows(0)
        Assert.Equal(Hoy, CDate(I("FechaE")))
        Assert.Equal(-40.0, CDbl(P("SaldoAct")))
        Assert.Equal(60.0, CDbl(I("SaldoAct")))
    End Sub

    <Fact>
    Public Sub Form9_Anular_factura_la_pasa_a_NULO_con_su_motivo_y_devuelve_existencias()
        Supervisor("10,5")
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip) VALUES ('V9C8','CLIENTE ANULAR')")
        Factura("V9C8", "V9F8", FromTran:=0) : Cxc("V9C8", "V9F8")
        Ambiente.Sql("INSERT INTO SAITEMFAC (TipoFac,NumeroD,CodItem,CodUbic,Cantidad,CantMayor,Costo,Precio,EsServ,DEsSeri,DEsLote,DEsComp,EsUnid) VALUES ('A','V9F8','P9B','D1',2,1,1,2,0,0,0,0,0)")
        Ambiente.Sql("INSERT INTO SAIPAVTA (CodSucu,TipoFac,NumeroD,CodTarj,Descrip,TipoPag,FechaE,Monto) VALUES ('00000','A','V9F8','-EFE-','EFECTIVO',0,@p0,100)", Now)
        Producto("P9B", 10, 4)
        Dim F = Estado("V9C8")
        F.EdoCuenta.CurrentCell = Assert.Single(F.EdoCuenta.Rows.Cast(Of DataGridViewRow)).Cells("NumeroD")
        F.TextBox10.Text = "04"
        Dim Textos = Ambiente.Dialogos(Sub() F.Button5.PerformClick(), Si:=True)
        Assert.Equal({"¿Anular el documento FAC V9F8?", "Registros Anulados con exito"}, Textos)
        ' The invoice and its receivable go to customer NULO with the reason and no amounts; its line to item NULO.
        Dim Fac = Ambiente.Tabla("SELECT CodClie, TipoAnul, Descrip, MtoTotal, Credito FROM SAFACT WHERE NumeroD='V9F8' AND TipoFac='A'").Rows(0)
        Assert.Equal({"NULO", "04", "CLIENTE NULO"}, {Fac("CodClie"), Fac("TipoAnul"), Fac("Descrip")})
        Assert.Equal({0.0, 0.0}, {CDbl(Fac("MtoTotal")), CDbl(Fac("Credito"))})
        Dim Cuenta = Ambiente.Tabla("SELECT CodClie, TipoAnul, Document, Monto, Saldo FROM SAACXC WHERE NumeroD='V9F8' AND TipoCxc=10").Rows(0)
        Assert.Equal({"NULO", "04", "DOCUMENTO ANULADO"}, {Cuenta("CodClie"), Cuenta("TipoAnul"), Cuenta("Document")})
        Assert.Equal({0.0, 0.0}, {CDbl(Cuenta("Monto")), CDbl(Cuenta("Saldo"))})
        Dim Linea = Ambiente.Tabla("SELECT CodItem, Cantidad FROM SAITEMFAC WHERE NumeroD='V9F8' AND TipoFac='A'").Rows(0)
        Assert.Equal("NULO", Linea("CodItem"))
        Assert.Equal(0.0, CDbl(Linea("Cantidad")))
        Assert.Equal({12.0, 6.0}, Existencias("P9B"))
        Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAIPAVTA WHERE NumeroD='V9F8'").Rows.Count)
        Assert.Equal(1, Ambiente.Tabla("SELECT * FROM SACLIE WHERE CodClie='NULO'").Rows.Count)
        Assert.Equal(0, F.EdoCuenta.Rows.Count)
    End Sub

    <Fact>
    Public Sub Form9_elige_la_rutina_por_tipo_de_documento()
        Dim F = FullEdition.My.MyProject.Forms.Form9
        Assert.Equal("BorrarPagVenta", F.SubBorrar("PAG").Method.Name)
        Assert.Equal("BorrarNotaCreditoVentaDev", F.SubBorrar("N/C DEV").Method.Name)
        Assert.Equal("ModificarNotaCreditoAdminVenta", F.SubModificar("N/C ADM").Method.Name)
        Assert.Equal("ModificarAjustesVenta", F.SubModificar("AJU").Method.Name)
        Assert.Null(F.SubBorrar("vPAG"))
        Assert.Null(F.SubModificar("DevRetIVA"))
    End Sub

    ''' <summary>Form10 anew on the customer's 100 invoice NumeroD, with module 11's question 2 allowed.</summary>
    Private Shared Function Pagos(CodClie As String, NumeroD As String) As Form10
        Ambiente.Sql("INSERT INTO FullPreMod (CodNivel,CodMod,CodPre,Resp,Clave) VALUES (78,11,2,1,0)")
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip) VALUES (@p0,'CLIENTE PAGOS')", CodClie)
        Factura(CodClie, NumeroD)
        ' Form11 shows the company's reference currency factor, which the stand-in's company row leaves empty.
        Ambiente.Sql("UPDATE SACONF SET FactorM=ISNULL(FactorM,1), UsaFactorM=ISNULL(UsaFactorM,0)")
        FullEdition.My.MyProject.Forms.Form10 = Nothing
        Dim F = FullEdition.My.MyProject.Forms.Form10
        F.Show()
        F.TextBox1.Text = NumeroD
        F.Button1.PerformClick()
        Application.DoEvents()
        Return F
    End Function

    ' Form10 splits a 100 invoice into 30 by card (detailed in Form11) and 40 cash; FormasPagos.ModificarSafactInstr saves it.
    <Fact>
    Public Sub Form10_guarda_el_pago_con_los_instrumentos_de_Form11()
        Ambiente.Sql("INSERT INTO SATARJ (CodTarj,Descrip,Activo,TipoIns,Impuesto,Monto,TipoTra,ImpuestoD) VALUES ('TDB10','TARJETA DEBITO',1,2,0,0,0,0)")
        Dim F = Pagos("V10C1", "V10F1")
        Assert.Equal(1, F.Fact.Rows.Count)
        Assert.Equal("V10F1", F.Label9.Text)
        Assert.Equal("A", F.Label10.Text)
        ' Form11 takes the card amount; its instrument's code is typed in the empty row, which then takes the whole 30.
        F.TextBox3.Text = "30"
        Dim Abiertos As New List(Of String)
        Dim Fallo As Exception = Nothing
        Ambiente.Dialogos(Sub() F.Button3.PerformClick(),
                          Sub(d)
                              Abiertos.Add(d.Name)
                              Try
                                  Dim I = CType(d, Form11)
                                  Assert.Equal(Format(30D, "0.00"), I.Label2.Text)
                                  I.DataPago.CurrentCell = I.DataPago.Rows(0).Cells("CodTarj")
                                  I.DataPago.BeginEdit(True)
                                  I.DataPago.EditingControl.Text = "TDB10"
                                  I.DataPago.EndEdit()
                                  Assert.Equal(Format(30D, "0.00"), I.Label7.Text)
                                  I.Button1.PerformClick()
                              Catch ex As Exception
                                  Fallo = ex
                                  d.Close()
                              End Try
                          End Sub)
        Assert.Null(Fallo)
        Assert.Equal({"Form11"}, Abiertos)
        F.TextBox3.Text = "30" : F.TextBox4.Text = "0" : F.TextBox5.Text = "40"
        Assert.Equal(Format(70D, "0.00"), F.Label13.Text)
        Assert.Equal(Format(30D, "0.00"), F.TextBox2.Text)
        Dim Textos = Ambiente.Dialogos(Sub() F.Button2.PerformClick())
        Assert.Equal({"Cambio de instrumentos exitoso"}, Textos)
        Dim Fac = Ambiente.Tabla("SELECT Contado, Credito, CancelT, CancelC, CancelE, FromTran FROM SAFACT WHERE NumeroD='V10F1'").Rows(0)
        Assert.Equal({70.0, 30.0, 30.0, 0.0, 40.0, 0.0}, Fac.ItemArray.Select(Function(v) CDbl(v)).ToArray())
        Dim Instr = Ambiente.Tabla("SELECT CodTarj, TipoPag, Monto FROM SAIPAVTA WHERE NumeroD='V10F1' AND TipoFac='A' ORDER BY CodTarj")
        Assert.Equal({"-EFE-|0|40", "TDB10|2|30"}, Instr.Rows.Cast(Of DataRow).Select(Function(r) r("CodTarj") & "|" & CInt(r("TipoPag")) & "|" & CDbl(r("Monto"))).ToArray())
        ' The invoice becomes a receivable of 30 and the 70 paid a receipt (type 41) applied to it.
        Dim Cuenta = Ambiente.Tabla("SELECT NroUnico, Monto, Saldo FROM SAACXC WHERE NumeroD='V10F1' AND TipoCxc=10").Rows(0)
        Assert.Equal({100.0, 30.0}, {CDbl(Cuenta("Monto")), CDbl(Cuenta("Saldo"))})
        Dim Recibo = Ambiente.Tabla("SELECT NroUnico, NumeroD, Monto FROM SAACXC WHERE NumeroN='V10F1' AND TipoCxc=41").Rows(0)
        Assert.Equal(70.0, CDbl(Recibo("Monto")))
        Assert.Equal(CInt(Recibo("NumeroD")) + 1, CInt(Ambiente.Tabla("SELECT ValueInt FROM SACORRELSIS WHERE FieldName='PrxRecibo'").Rows(0)(0)))
        Dim Aplicado = Ambiente.Tabla("SELECT NroRegi, Monto FROM SAPAGCXC WHERE NroPpal=@p0", Recibo("NroUnico")).Rows(0)
        Assert.Equal(CInt(Cuenta("NroUnico")), CInt(Aplicado("NroRegi")))
        Assert.Equal(70.0, CDbl(Aplicado("Monto")))
        F.Close()
    End Sub

    ' Form11 from Form10 on an invoice paid by debit card: "Borrar" takes the card off, "Instrumentos" adds the one
    ' picked in Form32 with the amount left, and "Aceptar" saves what stays (SAIPAVTA).
    <Fact>
    Public Sub Form11_cambia_un_instrumento_por_otro()
        Ambiente.Sql("INSERT INTO SATARJ (CodTarj,Descrip,Activo,TipoIns,Impuesto,Monto,TipoTra,ImpuestoD) VALUES ('TDB11','DEBITO 11',1,2,0,0,0,0),('TRF11','TRANSFERENCIA 11',1,3,0,0,0,0)")
        Ambiente.Sql("INSERT INTO SAIPAVTA (CodSucu,TipoFac,NumeroD,CodTarj,Descrip,TipoPag,FechaE,Monto,Impuesto,RetencT,MontoMEx,ImpuestoD,Factor,TipoTra) VALUES ('00000','A','V11F1','TDB11','DEBITO 11',2,@p0,30,0,0,0,0,0,0)", Now)
        Dim F = Pagos("V11C1", "V11F1")
        F.TextBox3.Text = "30"
        Dim Montos As New List(Of String), Fallo As Exception = Nothing
        Ambiente.Dialogos(Sub() F.Button3.PerformClick(),
                          Sub(d)
                              If TypeOf d Is Form32 Then
                                  Dim L = CType(d, Form32).MultiData
                                  L.CurrentCell = L.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells("CodTarj").Value) = "TRF11").Cells("CodTarj")
                                  CType(d, Form32).Button1.PerformClick()
                                  Return
                              End If
                              Dim I = CType(d, Form11)
                              Try
                                  I.DataPago.CurrentCell = I.DataPago.Rows(0).Cells("CodTarj")
                                  I.Button4.PerformClick()
                                  Montos.Add(I.Label7.Text)
                                  I.Button3.PerformClick()
                                  Montos.Add(I.Label7.Text)
                                  I.Button1.PerformClick()
                              Catch ex As Exception
                                  Fallo = ex
                                  d.Close()
                              End Try
                          End Sub)
        F.Close()
        Assert.Null(Fallo)
        Assert.Equal({Format(0D, "0.00"), Format(30D, "0.00")}, Montos)
        Dim Instr = Ambiente.Tabla("SELECT CodTarj, Monto FROM SAIPAVTA WHERE NumeroD='V11F1' AND TipoFac='A'")
        Assert.Equal({"TRF11|30"}, Instr.Rows.Cast(Of DataRow).Select(Function(r) r("CodTarj") & "|" & CDbl(r("Monto"))).ToArray())
    End Sub

    <Fact>
    Public Sub Form41_devuelve_la_zona_elegida()
        Ambiente.Sql("INSERT INTO SAZONA (CodZona, Descrip) VALUES ('Z41A','ZONA UNO'),('Z41B','ZONA DOS')")
        Utilitarios.BotonPres = "Zonas"
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form41.ShowDialog(),
                          Sub(f)
                              Dim P = CType(f, Form41)
                              P.TextBox1.Text = "Z41B"
                              P.Button1.PerformClick()
                          End Sub)
        Assert.Equal("Z41B|ZONA DOS", Clientes.Seleccion)
        Assert.Equal("", Utilitarios.BotonPres)
    End Sub

    <Fact>
    Public Sub Form38_devuelve_el_contribuyente_consultado()
        ApiDGII.API_RNC_DET.RNC = "131999999"
        ApiDGII.API_RNC_DET.NOMBRE_SOCIAL = "EMPRESA DE PRUEBA"
        Ambiente.Dialogos(Sub() FullEdition.My.MyProject.Forms.Form38.ShowDialog(),
                          Sub(f) CType(f, Form38).Button1.PerformClick())
        Assert.Equal("131999999|EMPRESA DE PRUEBA", Clientes.Seleccion)
    End Sub
    <Fact>
    Public Sub Form48_Modificar_renumera_el_pedido_y_sus_lineas()
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip) VALUES ('V48C','CLIENTE 48')")
        Ambiente.Sql("INSERT INTO SAFACT (TipoFac,NumeroD,CodClie,FechaE,FechaV,MtoTotal) VALUES ('E','V48P1','V48C',@p0,@p0,10)", Now)
        Ambiente.Sql("INSERT INTO SAITEMFAC (TipoFac,NumeroD,CodItem,CodUbic,Cantidad,CantMayor,FechaE) VALUES ('E','V48P1','P48A','D1',1,1,@p0)", Now)
        Ambiente.Sql("INSERT INTO FullPreMod (CodNivel,CodMod,CodPre,Resp,Clave) VALUES (78,30,1,1,0)")
        Dim F = Documentos("V48C")
        F.EdoCuenta.CurrentCell = Fila(F.EdoCuenta, "V48P1").Cells("NumeroD")
        Assert.Equal("PED", CStr(F.EdoCuenta.CurrentRow.Cells("TipoDoc").Value))
        F.TextBox4.Text = "V48P2"
        F.TextBox5.Text = "CTRL48"
        F.DateTimePicker3.Value = Today.AddDays(-2)
        Dim Textos = Ambiente.Dialogos(Sub() F.Button3.PerformClick())
        Assert.Equal({"Documento Modificado con Exito"}, Textos)
        Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAFACT WHERE NumeroD='V48P1'").Rows.Count)
        Dim Doc = Ambiente.Tabla("SELECT NroCtrol, FechaE FROM SAFACT WHERE NumeroD='V48P2' AND TipoFac='E'").Rows(0)
        Assert.Equal("CTRL48", Doc("NroCtrol"))
        Assert.Equal(Today.AddDays(-2), CDate(Doc("FechaE")).Date)
        ' Its lines follow it, with the new date.
        Dim Linea = Ambiente.Tabla("SELECT NumeroD, FechaE FROM SAITEMFAC WHERE CodItem='P48A'").Rows(0)
        Assert.Equal("V48P2", Linea("NumeroD"))
        Assert.Equal(Today.AddDays(-2), CDate(Linea("FechaE")).Date)
        Assert.Equal("V48P2", CStr(Assert.Single(F.EdoCuenta.Rows.Cast(Of DataGridViewRow)).Cells("NumeroD").Value))
        FullEdition.My.MyProject.Forms.Form48 = Nothing
    End Sub

    <Fact>
    Public Sub Form48_Eliminar_nota_de_entrega_devuelve_existencias_y_la_borra()
        Supervisor("30,2")
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip) VALUES ('V48E','CLIENTE ENTREGA')")
        Ambiente.Sql("INSERT INTO SAFACT (TipoFac,NumeroD,CodClie,FechaE,FechaV,MtoTotal) VALUES ('C','V48N1','V48E',@p0,@p0,20)", Now)
        Ambiente.Sql("INSERT INTO SAFACT (TipoFac,NumeroD,NumeroR,CodClie,FechaE,FechaV,MtoTotal) VALUES ('D','V48D1','V48N1','V48E',@p0,@p0,5)", Now.AddMinutes(-1))
        Ambiente.Sql("INSERT INTO SAITEMFAC (TipoFac,NumeroD,CodItem,CodUbic,Cantidad,CantMayor,Costo,Precio,EsServ,DEsSeri,DEsLote,DEsComp,EsUnid) VALUES ('C','V48N1','P48B','D1',2,6,1,2,0,0,0,0,0)")
        Producto("P48B", 10, 4)
        Dim F = Documentos("V48E")
        F.EdoCuenta.CurrentCell = Fila(F.EdoCuenta, "V48N1").Cells("NumeroD")
        Assert.Equal("N/E", CStr(F.EdoCuenta.CurrentRow.Cells("TipoDoc").Value))
        Dim Textos = Ambiente.Dialogos(Sub() F.Button4.PerformClick(), Si:=True)
        Assert.Equal({"¿Eliminar NOTA ENTREGA Nº  V48N1?", "Documento Eliminado con Exito"}, Textos)
        ' The 2 boxes of 6 go back to stock; the note and its lines go; its return stays.
        Assert.Equal({22.0, 16.0}, Existencias("P48B"))
        Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAFACT WHERE NumeroD='V48N1'").Rows.Count)
        Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAITEMFAC WHERE NumeroD='V48N1'").Rows.Count)
        Assert.Equal("DEV N/E", CStr(Assert.Single(F.EdoCuenta.Rows.Cast(Of DataGridViewRow)).Cells("TipoDoc").Value))
        FullEdition.My.MyProject.Forms.Form48 = Nothing
    End Sub

    <Fact>
    Public Sub Form57_abre_con_sus_listas()
        ' Its Load preselects the cash instrument '-EFE-' and reads it back (ComboBox2.SelectedValue.ToString): without one
        ' the Load throws, Mono closes the form, and the next modal dialog opened (as Form48's Imprimir / Enviar) shuts at once.
        Ambiente.Sql("INSERT INTO SATARJ (CodTarj,Descrip,Activo,TipoIns) VALUES ('-EFE-','EFECTIVO',1,0)")
        Dim F = FullEdition.My.MyProject.Forms.Form57
        Ambiente.Dialogos(Sub() F.Show())
        Assert.Equal("VENTAS", F.ComboBox1.SelectedValue)
        Assert.Equal("-EFE-", F.ComboBox2.SelectedValue)
        Assert.True(F.Visible)
        FullEdition.My.MyProject.Forms.Form57 = Nothing
    End Sub

    <Fact>
    Public Sub Form48_envia_el_documento_al_correo_de_su_cliente()
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip, Email) VALUES ('V48M','CLIENTE CORREO','cliente48@dominio.com')")
        Ambiente.Sql("INSERT INTO SAFACT (TipoFac,NumeroD,CodClie,FechaE,FechaV,MtoTotal) VALUES ('F','V48M1','V48M',@p0,@p0,10)", Now)
        Reportes.RepEmail = "anterior@dominio.com"
        Dim F = Documentos("V48M")
        F.EdoCuenta.CurrentCell = F.EdoCuenta.Rows(0).Cells("NumeroD")
        Dim Correo As String = ""
        Ambiente.Dialogos(Sub() F.Button7.PerformClick(), Sub(d)
                                                             Correo = Reportes.RepEmail
                                                             d.Close()
                                                         End Sub)
        Assert.Equal("cliente48@dominio.com", Correo)
        FullEdition.My.MyProject.Forms.Form48 = Nothing
    End Sub
End Class
