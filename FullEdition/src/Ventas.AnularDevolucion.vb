' Voids one sales document, chosen in a grid, by running a single T-SQL batch inside a
' serializable transaction on the shared connection. The batch first reverses the document's stock
' movements line by line. It then restores the balances of the receivables its payment rows had
' settled. Finally it reassigns the document, its receivables, items and taxes to placeholder
' 'NULO' records and zeroes their amounts. Every statement adds @@ERROR to a counter, and a
' nonzero total rolls everything back and raises an error that the Catch block shows.
Imports System.Data
Imports System.Data.SqlClient

Partial Module Ventas


    ''' <summary>
    ''' Voids the document of type 'B' identified by the NumeroD, CodClie and NroUnico cells of the
    ''' current EdoCuenta row, and tags the voided records with CodAnul_F as TipoAnul. The order
    ''' inside the batch matters. Stock is reversed and payments are undone while SAITEMFAC and
    ''' SAPAGCXC still hold their original quantities and links. Only after that are items zeroed
    ''' and payment rows deleted; the other way round there would be nothing left to reverse.
    ''' CodAnul_F is passed ByRef but is never assigned here.
    ''' </summary>
    Public Sub AnularDevolucion(ByRef CodAnul_F As String)
        ' Conexion is expected to leave the module-level cnn usable by the command below; the
        ' Finally block closes it afterwards if it is open.
        Conexion()
        ' The worklist tables UpdateExistencias and TEMP_PAGO are ordinary dbo tables, dropped if
        ' left over and dropped again before commit. Each WHILE loop takes the first row with an
        ' empty HECHO, processes it and marks it '1', so every row is visited once. Non-serial
        ' lines subtract Cantidad*CantMayor, e.g. 2 x 3 = 6 units, while serial lines give one row
        ' per serial from SASEPRFAC. Lot items adjust SALOTE and then recompute SAEXIS and SAPROD
        ' as lot sums. Serials are deleted and recounted, and plain items are decremented
        ' directly; EsUnid picks ExUnidad or Existen. A missing customer adds @@ERROR+1, forcing
        ' rollback.
        Dim TSQL As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE" & vbCrLf &
            "BEGIN TRANSACTION OPERACIONCXC" & vbCrLf &
            "SET DATEFORMAT YMD" & vbCrLf &
            "DECLARE @NUMERRORS INT" & vbCrLf &
            "SET @NUMERRORS=0" & vbCrLf &
            "DECLARE @TipoCxC VARCHAR(20)" & vbCrLf &
            "DECLARE @CodProd VARCHAR(20)" & vbCrLf &
            "DECLARE @Cantidad Decimal (12,2)" & vbCrLf &
            "DECLARE @CodUbic VARCHAR(20)" & vbCrLf &
            "DECLARE @TipoFac VARCHAR(20)" & vbCrLf &
            "DECLARE @NroLote VARCHAR(20)" & vbCrLf &
            "DECLARE @NroSerial VARCHAR(20)" & vbCrLf &
            "DECLARE @NroUnico AS VARCHAR(20)" & vbCrLf &
            "DECLARE @MtoOrig  AS DECIMAL(18,4)" & vbCrLf &
            "DECLARE @NumeroD   VARCHAR(20)" & vbCrLf &
            "DECLARE @REG INT" & vbCrLf &
            "DECLARE @DEsLote INT" & vbCrLf &
            "DECLARE @DEsSeri INT" & vbCrLf &
            "DECLARE @EsUnid INT" & vbCrLf &
            "DECLARE @TipoAnul VARCHAR(10)" & vbCrLf &
            "SET @TipoAnul=@CodAnul" & vbCrLf &
            "SET @TipoFac ='B'" & vbCrLf &
            "SET @TipoCxC='31'" & vbCrLf &
            "   IF NOT EXISTS(SELECT * FROM SACLIE WHERE CodClie=@CodClie) " & vbCrLf &
            "   BEGIN " & vbCrLf &
            "   	 SET @NUMERRORS=@NUMERRORS+@@ERROR+1" & vbCrLf &
            "   END;" & vbCrLf &
            "IF EXISTS(SELECT 1 FROM sys.objects WHERE OBJECT_ID = OBJECT_ID(N'dbo.UpdateExistencias') AND type = (N'U')) " & vbCrLf &
            "BEGIN" & vbCrLf &
            "DROP TABLE dbo.UpdateExistencias" & vbCrLf &
            "SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "END;" & vbCrLf &
            "CREATE TABLE dbo.UpdateExistencias (Reg INT IDENTITY (1, 1)," &
            "Codigo Varchar(20)," &
            "Cantidad DECIMAL(28,4)," &
            "Deposito Varchar(20)," &
            "Costo DECIMAL(28,4)," &
            "Precio " & vbCrLf &
            "DECIMAL(28,4)," &
            "NroLote Varchar(20)," &
            "NroSerial Varchar(20)," &
            "DEsLote INT," &
            "DEsSeri INT," &
            "EsUnid INT," &
            "HECHO Varchar(20)) " & vbCrLf &
            "SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "INSERT INTO  dbo.UpdateExistencias (Codigo, Cantidad, Deposito, Costo, Precio, NroLote, NroSerial, DEsLote, DEsSeri, EsUnid, HECHO) (" & vbCrLf &
            "SELECT CodItem Codigo, Cantidad*CantMayor Cantidad, CodUbic Deposito, Costo, Precio, ISNULL(NroLote,'') NroLote,'' NroSerial, DEsLote, DEsSeri, EsUnid, '' HECHO  " & vbCrLf &
            "FROM SAITEMFAC " & vbCrLf &
            "WHERE EsServ='0' AND DEsSeri=0 AND DEsComp<>1 AND NumeroD=@NumDoc AND TipoFac=@TipoFac" & vbCrLf &
            "UNION ALL" & vbCrLf &
            "SELECT A.CodItem, A.CantMayor Cantidad, B.CodUbic, A.Costo, A.Precio, ISNULL(NroLote,'') NroLote, B.NroSerial, A.DEsLote, DEsSeri, A.EsUnid, '' HECHO  " & vbCrLf &
            "FROM SAITEMFAC A" & vbCrLf &
            "INNER JOIN SASEPRFAC B ON B.NumeroD=A.NumeroD AND B.TipoFac=A.TipoFac AND B.CodItem=A.CodItem" & vbCrLf &
            "WHERE A.EsServ='0' AND A.DEsSeri=1 AND A.NumeroD=@NumDoc AND A.TipoFac=@TipoFac)" & vbCrLf &
            "SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "WHILE  EXISTS (SELECT TOP (1) REG FROM UpdateExistencias WHERE HECHO='')" & vbCrLf &
            "BEGIN" & vbCrLf &
            "SET @REG       = (SELECT TOP (1) REG FROM UpdateExistencias WHERE HECHO='')" & vbCrLf &
            "SET @CODPROD   = (SELECT Codigo FROM UpdateExistencias WHERE Reg=@REG)" & vbCrLf &
            "SET @CANTIDAD  = (SELECT Cantidad FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)" & vbCrLf &
            "SET @CODUBIC   = (SELECT Deposito FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)" & vbCrLf &
            "SET @DESLOTE   = (SELECT DEsLote FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)" & vbCrLf &
            "SET @DESSERI   = (SELECT DEsSeri FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)" & vbCrLf &
            "SET @ESUNID    = (SELECT EsUnid FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)" & vbCrLf &
            "SET @NROLOTE   = (SELECT NroLote FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)" & vbCrLf &
            "SET @NROSERIAL = (SELECT NroSerial FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)" & vbCrLf &
            "--SELECT @REG,@CODPROD,@CANTIDAD,@CODUBIC,@DESLOTE,@DESSERI,@ESUNID,@NROLOTE,@NROSERIAL" & vbCrLf &
            "  IF @DESLOTE=1" & vbCrLf &
            "  BEGIN" & vbCrLf &
            "   IF NOT EXISTS(SELECT * FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE) " & vbCrLf &
            "   BEGIN" & vbCrLf &
            "     INSERT INTO SALOTE (CodProd,CodUbic,NroLote) VALUES (@CODPROD,@CODUBIC,@NROLOTE)" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "   END;" & vbCrLf &
            "   IF @ESUNID=1" & vbCrLf &
            "   BEGIN" & vbCrLf &
            "	 UPDATE SALOTE SET CantidadU=CantidadU - @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "	 UPDATE SAEXIS SET ExUnidad=(SELECT SUM(CantidadU) FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "	 UPDATE SAPROD SET ExUnidad=(SELECT SUM(CantidadU) FROM SALOTE WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD " & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "   END;" & vbCrLf &
            "   IF @ESUNID=0" & vbCrLf &
            "   BEGIN" & vbCrLf &
            "   	 UPDATE SALOTE SET Cantidad=Cantidad - @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "	 UPDATE SAEXIS SET Existen=(SELECT SUM(Cantidad) FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "	 UPDATE SAPROD SET Existen=(SELECT SUM(Cantidad) FROM SALOTE WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "   END;" & vbCrLf &
            "  END; --LOTE" & vbCrLf &
            vbCrLf &
            "  IF @DESSERI=1" & vbCrLf &
            "  BEGIN" & vbCrLf &
            "   IF EXISTS(SELECT * FROM SASERI WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroSerial=@NROSERIAL) " & vbCrLf &
            "   BEGIN " & vbCrLf &
            "     DELETE FROM SASERI WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroSerial=@NROSERIAL" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "   END;" & vbCrLf &
            "   	 UPDATE SAEXIS SET Existen=(SELECT COUNT(*) FROM SASERI WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "	 UPDATE SAPROD SET Existen=(SELECT COUNT(*) FROM SASERI WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "  END; --SERIAL" & vbCrLf &
            vbCrLf &
            "  IF @ESUNID=1 AND @DESLOTE=0 AND @DESSERI=0" & vbCrLf &
            "  BEGIN" & vbCrLf &
            "   	 UPDATE SAEXIS SET ExUnidad=ExUnidad - @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "	 UPDATE SAPROD SET ExUnidad=ExUnidad - @CANTIDAD WHERE CodProd=@CODPROD" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "  END; --ESUNIDAD" & vbCrLf &
            vbCrLf &
            "  IF @ESUNID=0 AND @DESLOTE=0 AND @DESSERI=0" & vbCrLf &
            "  BEGIN" & vbCrLf &
            "   	 UPDATE SAEXIS SET Existen=Existen - @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "	 UPDATE SAPROD SET Existen=Existen - @CANTIDAD WHERE CodProd=@CODPROD" & vbCrLf &
            "	 SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "  END;" & vbCrLf &
            "UPDATE UpdateExistencias SET HECHO='1' WHERE Reg=@REG" & vbCrLf &
            "SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "END; --WHILE" & vbCrLf &
            "        IF NOT EXISTS(SELECT * FROM SACLIE WHERE CODCLIE='NULO')" & vbCrLf &
            "        BEGIN" & vbCrLf &
            "         INSERT SACLIE (CodClie,Descrip,ID3,Activo) VALUES ('NULO','NULO','NULO','1')" & vbCrLf &
            "         SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        END;" & vbCrLf &
            "        IF NOT EXISTS(SELECT * FROM SAPROD WHERE CODPROD='NULO')" & vbCrLf &
            "        BEGIN" & vbCrLf &
            "         INSERT SAPROD (CodProd,Descrip,CodInst,Activo) VALUES ('NULO','NULO','1','1')" & vbCrLf &
            "         SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        END;" & vbCrLf &
            "        IF NOT EXISTS(SELECT * FROM SAEXIS WHERE CODPROD='NULO')" & vbCrLf &
            "        BEGIN" & vbCrLf &
            "         INSERT SAEXIS (CodProd,CodUbic) VALUES ('NULO','01')" & vbCrLf &
            "         SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        END;" & vbCrLf &
            "        IF NOT EXISTS(SELECT * FROM SASERV WHERE CodServ='NULO')" & vbCrLf &
            "        BEGIN" & vbCrLf &
            "         INSERT SASERV (CodServ,Descrip,CodInst,Activo,EsVenta)  VALUES ('NULO','NULO','2','1','1')" & vbCrLf &
            "         SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        END;" & vbCrLf &
            "                  IF OBJECT_ID (N'dbo.TEMP_PAGO', N'U') IS NOT NULL" & vbCrLf &
            "                  BEGIN" & vbCrLf &
            "                  DROP TABLE DBO.TEMP_PAGO" & vbCrLf &
            "                  SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "				  END;" & vbCrLf &
            "				  SELECT ROW_NUMBER() OVER(ORDER BY A.NroUnico DESC) AS Reg," & vbCrLf &
            "				  A.NumeroD,B.NroUnico NroUnicoCxC,A.NroPpal,A.NroUnico NroUnicoPag," & vbCrLf &
            "				  A.TipoCxc,A.MontoDocA,A.Monto,B.Saldo,A.Monto + B.Saldo MtoOrig,'' Hecho" & vbCrLf &
            "                  INTO TEMP_PAGO" & vbCrLf &
            "	     		  FROM SAPAGCXC A" & vbCrLf &
            "				  INNER JOIN SAACXC B ON B.NumeroD=A.NumeroD AND B.CodClie=@CodClie AND B.NroUnico=A.NroRegi" & vbCrLf &
            "				  WHERE A.NroPpal = @NumReg AND A.TipoCxC=@TipoCXC" & vbCrLf &
            "                  SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "				  WHILE  EXISTS(SELECT TOP (1) REG FROM TEMP_PAGO WHERE HECHO='')" & vbCrLf &
            "				  BEGIN" & vbCrLf &
            "				  SET @REG=(SELECT TOP (1) REG FROM TEMP_PAGO WHERE Hecho='')" & vbCrLf &
            "				  SET @NumeroD=(SELECT NumeroD FROM TEMP_PAGO WHERE Reg=@REG)" & vbCrLf &
            "				  SET @NroUnico=(SELECT NroUnicoCxC FROM TEMP_PAGO WHERE Reg=@REG)" & vbCrLf &
            "				  SET @MtoOrig=(SELECT MtoOrig FROM TEMP_PAGO WHERE Reg=@REG)" & vbCrLf &
            "				  UPDATE SAACXC SET Saldo=@MtoOrig WHERE NumeroD=@NumeroD AND NroUnico=@NroUnico AND CodClie=@CodClie;" & vbCrLf &
            "                  SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "	 			  UPDATE TEMP_PAGO SET Hecho='1' WHERE Reg=@REG;" & vbCrLf &
            "                  SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "				  END;" & vbCrLf &
            "        UPDATE SAACXC SET CodClie='NULO',TipoAnul=@TipoAnul, Monto=0, Debitos=0, Creditos=0, MontoNeto=0, MtoTax=0, RetenIVA=0, OrgTax=0, Saldo=0, SaldoOrg=0, SaldoAct=0, BaseImpo=0, TExento=0, CancelI=0, CancelA=0, " & vbCrLf &
            "        CancelE=0, CancelC=0, CancelT=0, CancelG=0, CancelP=0, CancelD=0, Comision=0, Document='DOCUMENTO ANULADO' WHERE NumeroD=@NumDoc AND NroUnico=@NumReg AND CodClie=@CodClie" & vbCrLf &
            "        SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        UPDATE SAACXC SET CodClie='NULO',TipoAnul=@TipoAnul, Monto=0, Debitos=0, Creditos=0, MontoNeto=0, MtoTax=0, RetenIVA=0, OrgTax=0, Saldo=0, SaldoOrg=0, SaldoAct=0, BaseImpo=0, TExento=0, CancelI=0, CancelA=0, " & vbCrLf &
            "        CancelE=0, CancelC=0, CancelT=0, CancelG=0, CancelP=0, CancelD=0, Comision=0, Document='DOCUMENTO ANULADO' WHERE NumeroN=@NumDoc AND CodClie=@CodClie" & vbCrLf &
            "        SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        UPDATE SAFACT SET CodClie='NULO',TipoAnul=@TipoAnul, Descrip='CLIENTE NULO', ID3='NULO', Direc1='NULO', Direc2='NULO', Direc3='NULO', Telef='NULO', Monto=0, MtoTax=0, Fletes=0, TGravable=0, " & vbCrLf &
            "        TExento=0, CostoPrd=0, CostoSrv=0, DesctoP=0, RetenIVA=0, MtoTotal=0, Contado=0, Credito=0, CancelI=0, CancelA=0, CancelE=0, CancelC=0, CancelT=0, CancelG=0, CancelP=0, Cambio=0," & vbCrLf &
            "        MtoExtra=0, ValorPtos=0, Descto1=0, PctAnual=0, MtoInt1=0, Descto2=0, PctManejo=0, MtoInt2=0, SaldoAct=0, MtoPagos=0, MtoNCredito=0, MtoNDebito=0, MtoFinanc=0, TotalPrd=0," & vbCrLf &
            "        TotalSrv=0, MtoComiVta=0, MtoComiCob=0, MtoComiVtaD=0, MtoComiCobD=0 WHERE NumeroD=@NumDoc And TipoFac=@TipoFac" & vbCrLf &
            "        SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        UPDATE SATAXVTA SET Monto=0, TGravable=0 WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac" & vbCrLf &
            "        SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        UPDATE SAITEMFAC SET CodItem='NULO', Descrip1='NULO', Descrip2='NULO', Descrip3='NULO', Descrip4='NULO', Descrip5='NULO', Descrip6='NULO', Descrip7='NULO', Refere=NULL, " & vbCrLf &
            "        CantMayor=0, Cantidad=0, CantidadO=0, CantidadA=0, CantidadU=0, CantidadUA=0, ExistAnt=0, ExistAntU=0, Tara=0, TotalItem=0, Costo=0, Precio=0, MtoTax=0, PriceO=0, Descto=0, NroLote='NULO'" & vbCrLf &
            "        WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac" & vbCrLf &
            "        SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        UPDATE SATAXITF SET CodItem='NULO', Monto=0, TGravable=0 WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac" & vbCrLf &
            "        SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        DELETE FROM SAIPAVTA WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac" & vbCrLf &
            "        SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        DELETE FROM SAPAGCXC WHERE NroPpal=@NumReg" & vbCrLf &
            "        SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "        UPDATE SAFACT SET NumeroR='' WHERE NumeroR=@NumDoc AND CodClie=@CodClie AND TipoFac='A'" & vbCrLf &
            "        SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "DROP TABLE dbo.UpdateExistencias" & vbCrLf &
            "SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "DROP TABLE DBO.TEMP_PAGO" & vbCrLf &
            "SET @NUMERRORS=@NUMERRORS+@@ERROR" & vbCrLf &
            "IF @NUMERRORS>0" & vbCrLf &
            "BEGIN" & vbCrLf &
            "ROLLBACK TRANSACTION OPERACIONCXC;" & vbCrLf &
            "RAISERROR('No se pudieron anular los registros.',16,1);" & vbCrLf &
            "END" & vbCrLf &
            "ELSE" & vbCrLf &
            "COMMIT TRANSACTION OPERACIONCXC;"
        ' The four parameters bound below are the only variables the batch reads without declaring
        ' them; @TipoFac and @TipoCxC are set inside the script to 'B' and '31'. For each SAPAGCXC
        ' row whose NroPpal equals @NumReg, TEMP_PAGO stores MtoOrig as Monto + Saldo. So a linked
        ' SAACXC row with Saldo 20 and a payment Monto of 50 gets Saldo 70 back before the payment
        ' rows are deleted.
        Dim cmd As New SqlCommand(TSQL, cnn)
        ' Reading the grid row and executing the batch both sit inside the Try. A failed
        ' conversion, a connection error or the batch's RAISERROR (severity 16, raised after the
        ' rollback) all arrive in the Catch and skip the success message.
        Try
            ' The selected row of the EdoCuenta grid on Form9 is the only source of the document,
            ' customer and register numbers used by the batch.
            Dim f = Form9.EdoCuenta.CurrentRow
            ' With no current row the command is never executed and no message is shown, but the
            ' connection is still closed in Finally.
            If (Not f Is Nothing) Then
                ' The command was just created, so Clear only guarantees that the four values
                ' below form the whole parameter set.
                cmd.Parameters.Clear()
                ' A Nothing void code becomes an empty string. It is assigned to @TipoAnul,
                ' declared VARCHAR(10), so a longer code is cut to ten characters before it is
                ' written to SAACXC and SAFACT.
                cmd.Parameters.AddWithValue("@CodAnul", If(CodAnul_F, ""))
                ' Convert.ToString turns a DBNull cell into an empty string instead of throwing,
                ' so the batch still runs with that value as the document number.
                cmd.Parameters.AddWithValue("@NumDoc", Convert.ToString(f.Cells("NumeroD").Value))
                ' The customer code drives the existence check at the start of the batch, where an
                ' unknown code forces a rollback. It is also the CodClie filter on the SAACXC
                ' updates, on the SAPAGCXC-to-SAACXC join and on the type 'A' SAFACT rows whose
                ' NumeroR is cleared.
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(f.Cells("CodClie").Value))
                ' NroUnico serves twice: as the NroUnico of the document's own SAACXC row, and as
                ' the NroPpal that links the SAPAGCXC payment rows that are restored and then
                ' deleted.
                cmd.Parameters.AddWithValue("@NumReg", Convert.ToString(f.Cells("NroUnico").Value))
                ' One round trip runs the whole batch; because the rollback branch raises an
                ' error, a counted failure throws here instead of returning normally.
                cmd.ExecuteNonQuery()
                ' Reached only when the batch committed without raising an error.
                MsgBox("Registros Anulados con exito", vbInformation + vbOKOnly, "Documentos Anulados")

            End If

        Catch ex As Exception
            ' Shows the exception text. When the batch counted an error this is 'No se pudieron
            ' anular los registros.'; otherwise it is the server or client message.
            MessageBox.Show(ex.Message, "Error al anular registros", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success, on failure and on the no-row path, so the shared connection is
            ' closed after every call that found it open.
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
End Module
