' Deletes accounts-payable records picked in the EdoCuenta grid of Form7 and undoes their effect
' on stock and balances. Three kinds of record are handled: a purchase document of type 'I' with
' its lines and applied payments, a payment with its applied amounts, and a VAT withholding. Each
' routine calls Conexion for the shared connection cnn and runs one T-SQL batch once per selected
' row, with parameters read from that row's cells. It then calls ActualizarSaldosCXP and closes
' cnn. Every batch runs in a serializable transaction, adds @@ERROR to @NUMERRORS after each
' statement, and commits only when that total stays zero.
Imports System.Data.SqlClient

Partial Module Compras

    ''' <summary>
    ''' Each run reverses one type 'I' purchase document of a provider: its stock goes back in, the
    ''' payables it paid get their balance back, and its documents and lines are deleted. A provider
    ''' missing from SAPROV counts as an error, and this is the only batch that raises an error when
    ''' it rolls back.
    ''' </summary>
    Public Sub BorrarDevCompra()
        Conexion()
        ' @NumReg takes the NroUnico of a type 21 SAACXP row for the document. The work table
        ' holds one row per non-service line without serials and one row of quantity 1 per serial
        ' in SASEPRCOM, so a line with 3 serials gives 3 rows. Each pass takes a row with HECHO=''
        ' and marks it '1', which ends the loop. EsUnid 1 sends quantities to CantidadU and
        ' ExUnidad instead of Cantidad and Existen. Lot rows add to SALOTE, creating the lot with
        ' NroUnico MAX+1 when NroUnicoL is 0, then stock takes the lot sums; serial rows set stock
        ' to the serial count; plain rows add the quantity.
        Dim Query As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION OPERACIONCXP
SET DATEFORMAT YMD
DECLARE @NUMERRORS INT
SET @NUMERRORS=0
DECLARE @QUERY     NVARCHAR(MAX)
DECLARE @TipoCxP   VARCHAR(20)
DECLARE @CodProd   VARCHAR(20)
DECLARE @Cantidad  Decimal (12,2)
DECLARE @CodUbic   VARCHAR(20)
DECLARE @TipoCom   VARCHAR(20)
DECLARE @NroLote   VARCHAR(20)
DECLARE @NroSerial VARCHAR(20)
DECLARE @REG       INT
DECLARE @DEsLote   INT
DECLARE @DEsSeri   INT
DECLARE @EsUnid    INT
DECLARE @NroUnico  VARCHAR(20)
DECLARE @NroUnicoL VARCHAR(20)
DECLARE @MtoOrig   DECIMAL(18,4)
DECLARE @NumeroD   VARCHAR(20)
DECLARE @NroNotaC  VARCHAR(20)
DECLARE @NumReg    VARCHAR(20)
SET @TipoCom ='I'
SET @TipoCxP='21'
SET @NumReg=(SELECT TOP (1) NroUnico FROM SAACXP WHERE NumeroD=@NumDoc AND CodProv=@CodProv AND TipoCxP=@TipoCXP)
   IF NOT EXISTS(SELECT * FROM SAPROV WHERE CodProv=@CodProv) 
   BEGIN 
   	 SET @NUMERRORS=@NUMERRORS+@@ERROR+1
   END;
 /*
      IF NOT EXISTS(SELECT * FROM SAACXP WHERE CodProv=@CodProv AND NumeroD=@NumDoc AND NroUnico=@NumReg) 
   BEGIN 
   	 SET @NUMERRORS=@NUMERRORS+@@ERROR+1
   END;
*/
IF EXISTS(SELECT 1 FROM sys.objects WHERE OBJECT_ID = OBJECT_ID(N'dbo.UpdateExistencias') AND type = (N'U')) 
BEGIN
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
END;
CREATE TABLE dbo.UpdateExistencias (Reg INT IDENTITY (1, 1),Codigo Varchar(20),Cantidad DECIMAL(28,4),Deposito Varchar(20),Costo DECIMAL(28,4),Precio 
DECIMAL(28,4),NroLote Varchar(20),NroUnicoL Varchar(20),NroSerial Varchar(20),DEsLote INT,DEsSeri INT,EsUnid INT,HECHO Varchar(20)) 
SET @NUMERRORS=@NUMERRORS+@@ERROR
INSERT INTO  dbo.UpdateExistencias (Codigo, Cantidad, Deposito, Costo, Precio, NroLote, NroUnicoL, NroSerial, DEsLote, DEsSeri, EsUnid, HECHO) (
SELECT CodItem Codigo, Cantidad, CodUbic Deposito, Costo, Precio, ISNULL(NroLote,'') NroLote, CASE WHEN DEsLote=1 THEN NroUnicoL ELSE '' END, '' NroSerial, DEsLote, DEsSeri, EsUnid, '' HECHO  
FROM SAITEMCOM 
WHERE EsServ='0' AND DEsSeri=0 AND NumeroD=@NumDoc AND TipoCom=@TipoCom AND CodProv=@CodProv
UNION ALL
SELECT A.CodItem, 1, B.CodUbic, A.Costo, A.Precio, '', '', B.NroSerial, A.DEsLote, DEsSeri, A.EsUnid, '' HECHO  
FROM SAITEMCOM A
INNER JOIN SASEPRCOM B ON B.NumeroD=A.NumeroD AND B.TipoCom=A.TipoCom AND B.CodProv=A.CodProv AND B.CodItem=A.CodItem
WHERE A.EsServ='0' AND A.DEsSeri=1 AND A.NumeroD=@NumDoc  AND A.TipoCom=@TipoCom AND A.CodProv=@CodProv )
SET @NUMERRORS=@NUMERRORS+@@ERROR
WHILE  EXISTS (SELECT TOP (1) REG FROM UpdateExistencias WHERE HECHO='')
BEGIN
SET @REG       = (SELECT TOP (1) REG FROM UpdateExistencias WHERE HECHO='')
SET @CODPROD   = (SELECT Codigo FROM UpdateExistencias WHERE Reg=@REG)
SET @CANTIDAD  = (SELECT Cantidad FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)
SET @CODUBIC   = (SELECT Deposito FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)
SET @DESLOTE   = (SELECT DEsLote FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)
SET @DESSERI   = (SELECT DEsSeri FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)
SET @ESUNID    = (SELECT EsUnid FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)
SET @NROLOTE   = (SELECT NroLote FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)
SET @NROUNICOL = (SELECT NroUnicoL FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)
SET @NROSERIAL = (SELECT NroSerial FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)
  IF @DESLOTE=1
  BEGIN
   IF NOT EXISTS(SELECT * FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE AND NroUnico=@NROUNICOL) 
   BEGIN
     IF @NROUNICOL= 0 BEGIN SET @NROUNICOL=(SELECT MAX(NROUNICO)+1 FROM SALOTE) END 
	 SET IDENTITY_INSERT SALOTE ON
	 INSERT INTO SALOTE (CodProd,CodUbic,NroLote,NroUnico) VALUES (@CODPROD,@CODUBIC,@NROLOTE,@NROUNICOL)
	 SET IDENTITY_INSERT SALOTE OFF
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
   IF @ESUNID=1
   BEGIN
	 UPDATE SALOTE SET CantidadU=CantidadU + @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE AND NroUnico=@NROUNICOL
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAEXIS SET ExUnidad=(SELECT SUM(CantidadU) FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET ExUnidad=(SELECT SUM(CantidadU) FROM SALOTE WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD 
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
   IF @ESUNID=0
   BEGIN
   	 UPDATE SALOTE SET Cantidad=Cantidad + @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE AND NroUnico=@NROUNICOL
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAEXIS SET Existen=(SELECT SUM(Cantidad) FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET Existen=(SELECT SUM(Cantidad) FROM SALOTE WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
  END; --LOTE
  IF @DESSERI=1
  BEGIN
   IF NOT EXISTS(SELECT * FROM SASERI WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroSerial=@NROSERIAL) 
   BEGIN 
     INSERT INTO SASERI (CodProd,CodUbic,NroSerial) VALUES (@CODPROD,@CODUBIC,@NROSERIAL)
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
   	 UPDATE SAEXIS SET Existen=(SELECT COUNT(*) FROM SASERI WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET Existen=(SELECT COUNT(*) FROM SASERI WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
  END; --SERIAL
  IF @ESUNID=1 AND @DESLOTE=0 AND @DESSERI=0
  BEGIN
   	 UPDATE SAEXIS SET ExUnidad=ExUnidad + @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET ExUnidad=ExUnidad + @CANTIDAD WHERE CodProd=@CODPROD
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
  END; --ESUNIDAD
  IF @ESUNID=0 AND @DESLOTE=0 AND @DESSERI=0
  BEGIN
   	 UPDATE SAEXIS SET Existen=Existen + @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET Existen=Existen + @CANTIDAD WHERE CodProd=@CODPROD
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
  END;
UPDATE UpdateExistencias SET HECHO='1' WHERE Reg=@REG
SET @NUMERRORS=@NUMERRORS+@@ERROR
END; --WHILE
				  IF OBJECT_ID (N'dbo.TEMP_PAGO', N'U') IS NOT NULL 
				  BEGIN
                  DROP TABLE DBO.TEMP_PAGO
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  END;
				  SELECT ROW_NUMBER() OVER(ORDER BY A.NroUnico DESC) AS Reg,
				  A.NumeroD,B.NroUnico NroUnicoCxP,A.NroPpal,A.NroUnico NroUnicoPag,
				  A.TipoCxP,A.MontoDocA,A.Monto,B.Saldo,A.Monto + B.Saldo MtoOrig,'' Hecho
                  INTO TEMP_PAGO
	     		  FROM SAPAGCXP A
				  INNER JOIN SAACXP B ON B.NumeroD=A.NumeroD AND B.CodProv=@CodProv AND B.NroUnico=A.NroRegi
				  WHERE A.NroPpal = @NumReg AND A.TipoCxP=@TipoCXP
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  WHILE  EXISTS(SELECT TOP (1) REG FROM TEMP_PAGO WHERE HECHO='')
				  BEGIN
				  SET @REG=(SELECT TOP (1) REG FROM TEMP_PAGO WHERE Hecho='')
				  SET @NumeroD=(SELECT NumeroD FROM TEMP_PAGO WHERE Reg=@REG)
				  SET @NroUnico=(SELECT NroUnicoCxP FROM TEMP_PAGO WHERE Reg=@REG)
				  SET @MtoOrig=(SELECT MtoOrig FROM TEMP_PAGO WHERE Reg=@REG)
				  UPDATE SAACXP SET Saldo=@MtoOrig WHERE NumeroD=@NumeroD AND NroUnico=@NroUnico AND CodProv=@CodProv;
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
	 			  UPDATE TEMP_PAGO SET Hecho='1' WHERE Reg=@REG;
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  END;
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE SAACXP WHERE CodProv=@CodProv AND NumeroD=@NumDoc AND NroUnico=@NumReg
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE SAACXP WHERE CodProv=@CodProv AND NroRegi=@NumReg
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE SAPAGCXP WHERE NroPpal=@NumReg 
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAACXP WHERE NumeroN=@NumDoc And CodProv=@CodProv 
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SACOMP WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXCOM WHERE NumeroD=@NumDoc AND TipoCom=@TipoCom And CodProv=@CodProv
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAITEMCOM WHERE NumeroD=@NumDoc AND TipoCom=@TipoCom And CodProv=@CodProv
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXITC WHERE NumeroD=@NumDoc AND TipoCom=@TipoCom And CodProv=@CodProv
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  DELETE FROM SAPVPR WHERE NumeroD=@NumDoc AND TipoCom=@TipoCom And CodProv=@CodProv
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  IF OBJECT_ID (N'dbo.SAIPACOM', N'U') IS NOT NULL
				    BEGIN
                        SET @QUERY=N'DELETE FROM SAIPACOM WHERE NumeroD=@P1 AND TipoCom=@P2 AND CodProv=@P3'
						EXEC sp_executesql @QUERY, N'@P1 NVARCHAR(100), @P2 NVARCHAR(100), @P3 NVARCHAR(100)', @NumDoc, @TipoCom, @CodProv
						SET @NUMERRORS=@NUMERRORS+@@ERROR
					END;
                  UPDATE SACOMP SET NumeroN='' WHERE NumeroN=@NumDoc AND CodProv=@CodProv
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
	 	 		  DROP TABLE TEMP_PAGO
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
BEGIN
ROLLBACK TRANSACTION OPERACIONCXP;
RAISERROR('No se pudo borrar la devolución, la operacion fue revertida.',16,1);
END
ELSE
COMMIT TRANSACTION OPERACIONCXP;"

        ' After the stock loop, the batch lists the SAPAGCXP lines whose NroPpal is @NumReg and
        ' sets each settled payable's Saldo to its current Saldo plus the applied Monto, e.g. 40
        ' left plus 60 applied restores 100. It then deletes the type 21 row and the rows linked
        ' to it by NroRegi. It also deletes its payment lines and the rows whose NumeroN is the
        ' document. The SACOMP header goes with its tax, item and SAPVPR rows, and SAIPACOM rows
        ' go when that table exists; NumeroN is cleared in SACOMP. UpdateExistencias and TEMP_PAGO
        ' are ordinary dbo tables with fixed names, dropped if present before being built and
        ' again at the end.
        Dim SqlCom As New SqlCommand(Query, cnn)

        Try
            ' Each selected row runs the whole batch as its own transaction, so rows finished
            ' before a failing one stay committed.
            For Each drow As DataGridViewRow In My.Forms.Form7.EdoCuenta.SelectedRows
                ' The same command is reused for every row, so the previous row's parameters are
                ' cleared first; adding them again would repeat the names.
                SqlCom.Parameters.Clear()
                ' A DBNull cell becomes an empty string through Convert.ToString, so the batch
                ' then looks for an empty document number.
                SqlCom.Parameters.AddWithValue("@NumDoc", Convert.ToString(drow.Cells("NumeroD").Value))
                SqlCom.Parameters.AddWithValue("@CodProv", Convert.ToString(drow.Cells("CodProv").Value))
                SqlCom.ExecuteNonQuery()
            Next
            ' Reached only when every selected row ran without an exception.
            ActualizarSaldosCXP()
            MsgBox("Devolución Eliminada con Exito", MsgBoxStyle.Information)
        Catch ex As Exception
            ' The RAISERROR in the batch arrives here as a SqlException carrying its message; the
            ' remaining selected rows are not processed and ActualizarSaldosCXP is skipped.
            MessageBox.Show(ex.Message, "Error al borrar Devolución", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closes the shared cnn on both paths, so it is not left open after a failed row.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Each run removes one payment of a provider: its applied amounts go back onto the payables
    ''' they settled, its lines are deleted, and its own SAACXP row is removed once no lines remain.
    ''' </summary>
    Public Sub BorrarPag()
        Conexion()
        ' Every SAPAGCXP line under payment @NumReg adds its amount back to the Saldo of the
        ' payable it settled. In the same statement, the foreign-currency columns become Monto and
        ' the restored Saldo divided by Factor when Factor is above 1, and 0 otherwise.
        Dim Query As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION OPERACIONCXP
	SET DATEFORMAT YMD
	DECLARE @NUMERRORS INT
    DECLARE @QUERY NVARCHAR(MAX)
	SET @NUMERRORS=0
IF EXISTS(SELECT TOP 1 * FROM SAPAGCXP WHERE NroPpal=@NumReg)
	BEGIN
		DECLARE @TipoCxP AS VARCHAR(10)
		DECLARE @MtoPago AS DECIMAL(28,4)
		DECLARE @NroUnico AS VARCHAR(10)
        DECLARE @NumeroD AS VARCHAR(20)
		DECLARE @NroRegiD SYSNAME
        DECLARE Cur_Sor CURSOR FOR
			SELECT A.NroRegi,A.TipoCxP,A.Monto,NroUnico,NumeroD FROM SAPAGCXP A WHERE A.NroPpal=@NumReg
        OPEN Cur_Sor  
			FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxP,@MtoPago,@NroUnico,@NumeroD
			WHILE @@fetch_status = 0 
				BEGIN
					UPDATE SAACXP SET 
									Saldo= Saldo + @MtoPago,
									MontoMEx= IIF(Factor>1,Monto/Factor,0),
									SaldoMEx= IIF(Factor>1,(Saldo + @MtoPago)/Factor,0)
								WHERE NroUnico=@NroRegiD AND TipoCxP=@TipoCxP AND CodProv=@CodProv
								SET @NUMERRORS=@NUMERRORS+@@ERROR
                    IF @TipoCxP= 10
                        BEGIN
					        UPDATE A SET 
                                        A.Contado = A.MtoTotal-(B.Saldo), 
                                        A.Credito = B.Saldo, 
                                        A.CancelE = A.MtoTotal-(B.Saldo), A.CancelC = 0, A.CancelT = 0 
                                    FROM SACOMP A 
                                    INNER JOIN SAACXP B ON B.NumeroD=A.NumeroD AND B.CodProv=A.CodProv AND B.TipoCxP=10
                                    WHERE A.CodProv=@CodProv AND A.NumeroD=@NumeroD AND A.TipoCom='H'
                                    SET @NUMERRORS=@NUMERRORS+@@ERROR
									IF OBJECT_ID (N'dbo.SAIPACOM', N'U') IS NOT NULL
										BEGIN
											SET @QUERY=N'DELETE SAIPACOM WHERE NumeroD=@P1 AND TipoCom=''H'''
											EXEC sp_executesql @QUERY, N'@P1 NVARCHAR(100)', @NumeroD
											SET @NUMERRORS=@NUMERRORS+@@ERROR
										END;
                        END;
					DELETE SAPAGCXP WHERE NroUnico=@NroUnico 
					SET @NUMERRORS=@NUMERRORS+@@ERROR
					FETCH NEXT FROM Cur_Sor INTO @NroRegiD,@TipoCxP,@MtoPago,@NroUnico,@NumeroD
				END;
		CLOSE Cur_Sor 
		DEALLOCATE Cur_Sor;
	END;
		UPDATE SAACXP SET 
			Monto = (SELECT ISNULL(SUM(Monto),0) FROM SAPAGCXP WHERE NroPpal = @NumReg) 
			WHERE NroUnico=@NumReg
			SET @NUMERRORS=@NUMERRORS+@@ERROR
		IF (SELECT ISNULL(Monto,0) FROM SAACXP WHERE NroUnico=@NumReg)=0
			BEGIN
				DELETE FROM SAACXP WHERE NroUnico=@NumReg 
				SET @NUMERRORS=@NUMERRORS+@@ERROR
				IF OBJECT_ID (N'dbo.SAIPACXP', N'U') IS NOT NULL
					BEGIN
						SET @QUERY=N'DELETE SAIPACXP WHERE NroPpal=@P1'
						EXEC sp_executesql @QUERY, N'@P1 NVARCHAR(100)', @NumReg
						SET @NUMERRORS=@NUMERRORS+@@ERROR
					END;
			END;
IF @NUMERRORS>0
	ROLLBACK TRANSACTION OPERACIONCXP;
ELSE
COMMIT TRANSACTION OPERACIONCXP;"
        ' For type 10 payables, the matching type 'H' SACOMP purchase is rebuilt from the restored
        ' Saldo, e.g. MtoTotal 100 with Saldo 30 gives Contado and CancelE 70 and Credito 30, and
        ' its SAIPACOM rows are removed. SaldoMEx repeats Saldo + @MtoPago because every right
        ' side of an UPDATE reads the row as it was before the statement. After the cursor, the
        ' payment row's Monto becomes the sum of its remaining lines, which is 0 once all were
        ' deleted. A Monto of 0 deletes that row and its SAIPACXP rows.
        Dim SqlCom As New SqlCommand(Query, cnn)
        Try
            For Each drow As DataGridViewRow In My.Forms.Form7.EdoCuenta.SelectedRows
                SqlCom.Parameters.Clear()
                SqlCom.Parameters.AddWithValue("@NumDoc", Convert.ToString(drow.Cells("NumeroD").Value))
                SqlCom.Parameters.AddWithValue("@CodProv", Convert.ToString(drow.Cells("CodProv").Value))
                ' The grid row's NroUnico serves the batch both as the payment's own SAACXP
                ' NroUnico and as the NroPpal of its SAPAGCXP lines.
                SqlCom.Parameters.AddWithValue("@NumReg", Convert.ToString(drow.Cells("NroUnico").Value))
                SqlCom.ExecuteNonQuery()
            Next
            ActualizarSaldosCXP()
            MsgBox("Pago Eliminado Satisfactoriamente", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Pago", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Each run removes a VAT withholding of a provider and moves the withheld amount back onto the
    ''' original purchase and its type 10 payable.
    ''' </summary>
    Public Sub BorrarRetenIvaCompra()
        Conexion()
        ' Right sides of an UPDATE read the values from before the statement, so Credito gains the
        ' old RetenIVA before RetenIVA becomes 0; likewise RetenIVA 12 on a Saldo of 88 gives
        ' Saldo 100. MtoTotal is rebuilt as TGravable + MtoTax, leaving the withholding out. Then
        ' the retention lines (EsReten=1) under payment @NumReg and the withholding's own SAACXP
        ' rows of types 81 and 82 are deleted.
        Dim Query As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONCXP
                  SET DATEFORMAT YMD
				  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
                  DECLARE @TipoCom  VARCHAR(2)
                  DECLARE @TipoCxPO VARCHAR(5)
                  DECLARE @TipoCxPC VARCHAR(5)
				  DECLARE @TipoCxPD VARCHAR(5)
                  SET @TipoCom='H'
                  SET @TipoCxPO='10'
                  SET @TipoCxPC='81'
				  SET @TipoCxPD='82'
                  UPDATE SACOMP SET NumeroR='', MtoTotal=TGravable+MtoTax, Credito=Credito+RetenIVA, RetenIVA=0 WHERE NumeroD=@NumDocO AND CodProv=@CodProv AND TipoCom IN('H','I')
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  UPDATE SAACXP SET Saldo=Saldo+RetenIVA, RetenIVA=0 WHERE NumeroD=@NumDocO AND CodProv=@CodProv AND TipoCxP=@TipoCxPO
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAPAGCXP WHERE NroPpal=@NumReg AND EsReten=1
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAACXP WHERE NumeroD=@NumDoc AND CodProv=@CodProv AND TipoCxP IN(@TipoCxPC,@TipoCxPD)
				  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONCXP;
                  ELSE
                  COMMIT TRANSACTION OPERACIONCXP;"
        Dim SqlCom As New SqlCommand(Query, cnn)
        Try
            For Each drow As DataGridViewRow In My.Forms.Form7.EdoCuenta.SelectedRows
                SqlCom.Parameters.Clear()
                ' The grid row's NumeroN names the original purchase the withholding was applied
                ' to, while NumeroD names the withholding document itself.
                SqlCom.Parameters.AddWithValue("@NumDocO", Convert.ToString(drow.Cells("NumeroN").Value))
                SqlCom.Parameters.AddWithValue("@NumDoc", Convert.ToString(drow.Cells("NumeroD").Value))
                SqlCom.Parameters.AddWithValue("@CodProv", Convert.ToString(drow.Cells("CodProv").Value))
                SqlCom.Parameters.AddWithValue("@NumReg", Convert.ToString(drow.Cells("NroUnico").Value))
                SqlCom.ExecuteNonQuery()
            Next
            ActualizarSaldosCXP()
            MsgBox("Retención de IVA Eliminada Satisfactoriamente", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Retención", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

End Module
