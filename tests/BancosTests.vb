' Banks: the instruments of sales payments posted to a bank (Form57 with Form58's confirmation) and that posting reversed
' (Form59), from data laid out in the host's tables.
Public Class BancosTests
    ' User BANC1 has level 75 (SData2 char 193 & SData1 char 77): module 37 questions 1 to 3 answer yes.
    Sub New()
        Ambiente.UsarBaseDatos()
        Ambiente.Sql("DELETE FROM SSUSRS WHERE CodUsua='BANC1'")
        Ambiente.Sql("INSERT INTO SSUSRS(CodUsua, Descrip, SData1, SData2, SData3) VALUES ('BANC1', 'Bancos', @p0, @p1, @p0)", (New String(" "c, 76) & "5").PadRight(250), (New String(" "c, 192) & "7").PadRight(250))
        Ambiente.Sql("DELETE FROM FullPreMod WHERE CodNivel=75")
        Ambiente.Sql("INSERT INTO FullPreMod(CodNivel, CodMod, CodPre, Resp, Clave) VALUES (75, 37, 1, 1, 0), (75, 37, 2, 1, 0), (75, 37, 3, 1, 0)")
        FullEdition.My.Settings.CodUsua = "BANC1"
    End Sub

    <Fact>
    Public Sub Form57_lleva_los_pagos_en_efectivo_al_banco_y_Form59_los_reversa()
        ' The host's cash instrument tied to a bank and its account, and two invoices paid in cash today.
        Ambiente.Sql("INSERT INTO SBBANC(CodBanc, Descripcion, NoCuenta, SaldoAct) VALUES ('BNC57', 'BANCO 57', '0102-57', 1000)")
        Ambiente.Sql("INSERT INTO SBCTAS(CodCta, Descripcion, CtaMov, CtaTer) VALUES ('CTA57', 'CAJA DEL BANCO 57', 1, 0)")
        Ambiente.Sql("IF NOT EXISTS (SELECT * FROM SATARJ WHERE CodTarj='-EFE-') INSERT INTO SATARJ(CodTarj, Descrip, Activo, TipoIns) VALUES ('-EFE-', 'EFECTIVO', 1, 0)")
        Ambiente.Sql("DELETE FROM SATARJ_50 WHERE CodTarj='-EFE-'")
        Ambiente.Sql("INSERT INTO SATARJ_50(CodTarj, CodBanc, CtaCr, CtaDb) VALUES ('-EFE-', 'BNC57', 'CTA57', 'CTA57')")
        Ambiente.Sql("INSERT INTO SACLIE(CodClie, Descrip) VALUES ('BCLI57', 'CLIENTE BANCOS')")
        Ambiente.Sql("INSERT INTO SAFACT(TipoFac, NumeroD, CodClie, Descrip, FechaE, MtoTotal) VALUES ('A', 'BF5701', 'BCLI57', 'CLIENTE BANCOS', @p0, 100), ('A', 'BF5702', 'BCLI57', 'CLIENTE BANCOS', @p0, 50)", Today)
        Ambiente.Sql("INSERT INTO SAIPAVTA(TipoFac, NumeroD, CodTarj, Monto, FechaE) VALUES ('A', 'BF5701', '-EFE-', 100, @p0), ('A', 'BF5702', '-EFE-', 50, @p0)", Today)
        Dim F = FullEdition.My.MyProject.Forms.Form57
        Try
            Ambiente.Dialogos(Sub() F.Show())
            F.TextBox1.Text = "BF57"
            F.FiltroDataFact() ' as Enter in the search box does
            Assert.Equal(2, F.MultiData.Rows.Count)
            Dim Msgs = Ambiente.Dialogos(Sub() F.Button1.PerformClick(),
                Sub(d)
                    Dim C = CType(d, FullEdition.Form58)
                    C.TextBox1.Text = "BCO57"
                    C.Button1.PerformClick()
                End Sub)
            Assert.Contains(Msgs, Function(m) m.StartsWith("Ultima transacción exitosa"))
            ' One bank operation for both payments: its header line against the bank, one line per payment on the account.
            Dim Tran = Ambiente.Tabla("SELECT NOpe, CodOper, CRefer, AOD, Monto, MtoCr, NumeroT FROM SBTRAN WHERE CodBanc='BNC57'").Rows.Cast(Of DataRow).Single()
            Assert.Equal({"BCO57", "CTA57", "+"}, {"CodOper", "CRefer", "AOD"}.Select(Function(c) CStr(Tran(c))))
            Assert.Equal({150D, 150D}, {CDec(Tran("Monto")), CDec(Tran("MtoCr"))})
            Dim Lineas = Ambiente.Tabla("SELECT NLinea, CodCta, Monto, CodTercero, NumeroT FROM SBDTRN WHERE CodBanc='BNC57' AND NOpe=@p0", Tran("NOpe")).Rows.Cast(Of DataRow)
            Assert.Equal({"0 BNC57 -150 ", "1 CTA57 100 BCLI57", "2 CTA57 50 BCLI57"},
                         Lineas.Select(Function(r) r("NLinea") & " " & r("CodCta") & " " & CDec(r("Monto")) & " " & r("CodTercero")).OrderBy(Function(l) l))
            Assert.All(Lineas, Sub(r) Assert.Equal(Tran("NumeroT"), r("NumeroT")))
            Assert.Equal(1150D, CDec(Ambiente.Tabla("SELECT SaldoAct FROM SBBANC WHERE CodBanc='BNC57'").Rows(0)(0)))
            ' Form57's "Operaciones bancarias" opens Form59, which reverses the chosen operation.
            Ambiente.Dialogos(Sub() F.Button3.PerformClick())
            Dim O = FullEdition.My.MyProject.Forms.Form59
            O.ComboBox1.SelectedValue = "BNC57"
            O.Button2.PerformClick()
            O.Transacciones.Rows.Cast(Of DataGridViewRow).Single().Selected = True
            Assert.Contains(Ambiente.Dialogos(Sub() O.Button1.PerformClick()), Function(m) m.StartsWith("Operaciones reversadas"))
            Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SBTRAN WHERE CodBanc='BNC57'").Rows.Count)
            Assert.Equal(0, Ambiente.Tabla("SELECT * FROM SBDTRN WHERE CodBanc='BNC57'").Rows.Count)
            Assert.Equal(1000D, CDec(Ambiente.Tabla("SELECT SaldoAct FROM SBBANC WHERE CodBanc='BNC57'").Rows(0)(0)))
        Finally
            FullEdition.My.MyProject.Forms.Form59 = Nothing
            FullEdition.My.MyProject.Forms.Form57 = Nothing
        End Try
    End Sub
End Class
