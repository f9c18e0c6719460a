Imports FullEdition
' Issue 7: customer statement (Form9), payment split (Form10), sales documents (Form48) and the pickers Form38/Form41.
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

    Private Shared Sub Factura(CodClie As String, NumeroD As String, Optional NumeroR As String = "", Optional Total As Decimal = 100)
        Ambiente.Sql("INSERT INTO SAFACT (TipoFac,NumeroD,CodClie,Descrip,NumeroR,FechaE,FechaI,FechaV,Monto,MtoTax,MtoTotal,Contado,Credito,FromTran) " &
                     "VALUES ('A',@p0,@p1,'CLIENTE VENTAS',@p2,@p3,@p3,@p3,@p4,0,@p4,0,@p4,1)", NumeroD, CodClie, NumeroR, Now, Total)
    End Sub

    Private Shared Sub Cxc(CodClie As String, NumeroD As String)
        Ambiente.Sql("INSERT INTO SAACXC (CodClie,TipoCxc,NumeroD,Document,FechaE,Monto,MontoNeto,Saldo,FromTran) VALUES (@p0,10,@p1,'FACT',@p2,100,100,100,0)", CodClie, NumeroD, Now)
    End Sub

    Private Shared Function Estado(CodClie As String) As Form9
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
        Ambiente.Sql("DELETE FROM SSUSRS WHERE CodUsua='VTABOR'")
        Ambiente.Sql("INSERT INTO SSUSRS (CodUsua, Descrip, SData1, SData2, SData3) VALUES ('VTABOR','VENTAS',@p0,@p1,@p0)", (New String("x"c, 76) & "9").PadRight(250), (New String("x"c, 192) & "7").PadRight(250))
        Ambiente.Sql("DELETE FROM FullPreMod WHERE CodNivel=79")
        Ambiente.Sql("INSERT INTO FullPreMod (CodNivel,CodMod,CodPre,Resp,Clave) VALUES (79,10,1,1,0)")
        FullEdition.My.MySettings.Default.CodUsua = "VTABOR"
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip) VALUES ('V9C5','CLIENTE BORRAR')")
        Factura("V9C5", "V9F5") : Cxc("V9C5", "V9F5")
        Ambiente.Sql("INSERT INTO SAITEMFAC (TipoFac,NumeroD,CodItem,CodUbic,Cantidad,CantMayor,Costo,Precio,EsServ,DEsSeri,DEsLote,DEsComp,EsUnid) VALUES ('A','V9F5','P9A','D1',3,12,1,2,0,0,0,0,0)")
        Ambiente.Sql("INSERT INTO SAPROD (CodProd, Descrip, Existen) VALUES ('P9A','PRODUCTO',10)")
        Ambiente.Sql("INSERT INTO SAEXIS (CodProd, CodUbic, Existen) VALUES ('P9A','D1',4)")
        Dim F = Estado("V9C5")
        F.EdoCuenta.CurrentCell = F.EdoCuenta.Rows(0).Cells("NumeroD")
        Dim Textos = Ambiente.Dialogos(Sub() F.Button3.PerformClick(), Si:=True)
        Assert.Equal({"¿Eliminar 1 documento(s) FAC?"}, Textos)
        ' The 3 boxes of 12 go back to the product and its warehouse; the invoice stays as 'G', its receivable goes.
        Assert.Equal(46.0, CDbl(Ambiente.Tabla("SELECT Existen FROM SAPROD WHERE CodProd='P9A'").Rows(0)(0)))
        Assert.Equal(40.0, CDbl(Ambiente.Tabla("SELECT Existen FROM SAEXIS WHERE CodProd='P9A'").Rows(0)(0)))
        Assert.Equal("G", Ambiente.Tabla("SELECT TipoFac FROM SAFACT WHERE NumeroD='V9F5'").Rows(0)(0))
        Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SAACXC WHERE NumeroD='V9F5'").Rows.Count)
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

    ' ModificarSafactInstr is one procedural batch
    ' (BEGIN TRANSACTION, DECLARE, IF, EXEC ... OUTPUT) that the stand-in refuses: the test ends when it is sent.
    <Fact>
    Public Sub Form10_reparte_el_pago_y_lo_envia_a_ModificarSafactInstr()
        Factura("V10C1", "V10F1")
        Dim F = FullEdition.My.MyProject.Forms.Form10
        F.Show()
        F.TextBox1.Text = "V10F1"
        F.Button1.PerformClick()
        Application.DoEvents()
        Assert.Equal(1, F.Fact.Rows.Count)
        Assert.Equal("V10F1", F.Label9.Text)
        Assert.Equal("A", F.Label10.Text)
        F.TextBox5.Text = "40"
        Assert.Equal(Format(40D, "0.00"), F.Label13.Text)
        Assert.Equal(Format(60D, "0.00"), F.TextBox2.Text)
        Dim Textos = Ambiente.Dialogos(Sub() F.Button2.PerformClick())
        Assert.Contains(Textos, Function(t) t.Contains("BEGIN") AndAlso t.Contains("stand-in"))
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
    Public Sub Form48_lista_los_documentos_y_Modificar_envia_sus_claves()
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip) VALUES ('V48C','CLIENTE 48')")
        Ambiente.Sql("INSERT INTO SAFACT (TipoFac,NumeroD,CodClie,FechaE,FechaV,MtoTotal) VALUES ('E','V48P1','V48C',@p0,@p0,10)", Now)
        Ambiente.Sql("INSERT INTO FullPreMod (CodNivel,CodMod,CodPre,Resp,Clave) VALUES (78,30,1,1,0)")
        Dim F = FullEdition.My.MyProject.Forms.Form48
        F.Show()
        F.TextBox1.Text = "V48C"
        F.Button2.PerformClick()
        Assert.Equal("PED", CStr(Assert.Single(F.EdoCuenta.Rows.Cast(Of DataGridViewRow)).Cells("TipoDoc").Value))
        F.EdoCuenta.CurrentCell = F.EdoCuenta.Rows(0).Cells("NumeroD")
        F.TextBox4.Text = "V48P2"
        Ambiente.Dialogos(Sub() F.Button3.PerformClick())
        Dim Batch = Ambiente.Lote("'V48P2'")
        Assert.Contains("UPDATE SAFACT SET", Batch)
        Assert.Contains("'V48P1'", Batch)
        F.Close()
    End Sub

    <Fact>
    Public Sub Form57_abre_con_sus_listas()
        Dim F = FullEdition.My.MyProject.Forms.Form57
        Ambiente.Dialogos(Sub() F.Show())
        Assert.Equal("VENTAS", F.ComboBox1.SelectedValue)
        FullEdition.My.MyProject.Forms.Form57 = Nothing
    End Sub

    <Fact>
    Public Sub Form48_envia_el_documento_al_correo_de_su_cliente()
        Ambiente.Sql("INSERT INTO SACLIE (CodClie, Descrip, Email) VALUES ('V48M','CLIENTE CORREO','cliente48@dominio.com')")
        Ambiente.Sql("INSERT INTO SAFACT (TipoFac,NumeroD,CodClie,FechaE,FechaV,MtoTotal) VALUES ('F','V48M1','V48M',@p0,@p0,10)", Now)
        Reportes.RepEmail = "anterior@dominio.com"
        Dim F = FullEdition.My.MyProject.Forms.Form48
        F.Show()
        F.TextBox1.Text = "V48M"
        F.Button2.PerformClick()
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
