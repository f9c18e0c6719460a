' Reverses sales documents chosen in the statement grid on Form9: BorrarFacVenta undoes invoices
' and BorrarDevVenta undoes returns. Each method builds one parameterized T-SQL batch, runs it
' once per selected row and then calls ActualizarSaldosCXC. Both batches follow the same pattern.
' A serializable named transaction wraps everything, and an error counter is fed by @@ERROR. A
' work table, dbo.UpdateExistencias, lists the document's stock movements so that a loop can apply
' them one row at a time to lots, serials, per-warehouse stock and product totals. The invoice
' path puts quantities back into stock, while the return path takes them out again and restores
' the receivable balances its payments had reduced.
Imports System.Data.SqlClient
Imports System.Net.Http

Partial Module Ventas

    ''' <summary>
    ''' Undoes each selected invoice (TipoFac 'A') and its receivable entries. The invoice header
    ''' and items are not deleted but relabelled as TipoFac 'G'. Any earlier 'G' rows with the same
    ''' number are removed first, so only one 'G' copy per number remains.
    ''' </summary>
    Public Sub BorrarFacVenta()
        ' In the batch, stock rows come from non-service items. Items without serials give one row
        ' with Cantidad*CantMayor; for example, 3 packs of 2 return 6 units. Serial items give one
        ' row per serial in SASEPRFAC with quantity CantMayor. The WHILE loop handles each row in
        ' turn. Lot items add the quantity to SALOTE (CantidadU when EsUnid=1, otherwise Cantidad)
        ' and then rebuild SAEXIS and SAPROD as sums over lots. Serial items reinsert the serial
        ' and set stock to the serial count. Plain items add the quantity directly.
        Dim Sqlqry As String
        Dim Sqlcmd As SqlCommand
        Conexion()

        ' The work table is filled before SASEPRFAC is deleted and before the items are relabelled
        ' away from 'A'. Any other order would leave the loop with nothing to restore. A missing
        ' client adds 1 to @NUMERRORS, which forces a rollback even when every statement succeeds.
        ' Because the DROP and CREATE of the work table run inside the transaction, they are
        ' rolled back as well.
        Sqlqry = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION OPERACIONCXC
SET DATEFORMAT YMD
DECLARE @NUMERRORS INT
SET @NUMERRORS=0
DECLARE @TipoCxC VARCHAR(20)
DECLARE @CodProd VARCHAR(20)
DECLARE @Cantidad Decimal (12,2)
DECLARE @CodUbic VARCHAR(20)
DECLARE @TipoFac VARCHAR(20)
DECLARE @NroLote VARCHAR(20)
DECLARE @NroSerial VARCHAR(20)
DECLARE @REG INT
DECLARE @DEsLote INT
DECLARE @DEsSeri INT
DECLARE @EsUnid INT
SET @TipoFac ='A'
SET @TipoCxC='10'
   IF NOT EXISTS(SELECT * FROM SACLIE WHERE CodClie=@CodClie) 
   BEGIN 
   	 SET @NUMERRORS=@NUMERRORS+@@ERROR+1
   END;
IF EXISTS(SELECT 1 FROM sys.objects WHERE OBJECT_ID = OBJECT_ID(N'dbo.UpdateExistencias') AND type = (N'U')) 
BEGIN
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
END;
CREATE TABLE dbo.UpdateExistencias (Reg INT IDENTITY (1, 1),Codigo Varchar(20),Cantidad DECIMAL(28,4),Deposito Varchar(20),Costo DECIMAL(28,4),Precio 
DECIMAL(28,4),NroLote Varchar(20),NroSerial Varchar(20),DEsLote INT,DEsSeri INT,EsUnid INT,HECHO Varchar(20)) 
SET @NUMERRORS=@NUMERRORS+@@ERROR
INSERT INTO  dbo.UpdateExistencias (Codigo, Cantidad, Deposito, Costo, Precio, NroLote, NroSerial, DEsLote, DEsSeri, EsUnid, HECHO) (
SELECT CodItem Codigo, Cantidad*CantMayor Cantidad, CodUbic Deposito, Costo, Precio, ISNULL(NroLote,'') NroLote,'' NroSerial, DEsLote, DEsSeri, EsUnid, '' HECHO  
FROM SAITEMFAC 
WHERE EsServ='0' AND DEsSeri=0 AND DEsComp<>1 AND NumeroD=@NumDoc AND TipoFac=@TipoFac
UNION ALL
SELECT A.CodItem, A.CantMayor Cantidad, B.CodUbic, A.Costo, A.Precio, ISNULL(NroLote,'') NroLote, B.NroSerial, A.DEsLote, DEsSeri, A.EsUnid, '' HECHO  
FROM SAITEMFAC A
INNER JOIN SASEPRFAC B ON B.NumeroD=A.NumeroD AND B.TipoFac=A.TipoFac AND B.CodItem=A.CodItem
WHERE A.EsServ='0' AND A.DEsSeri=1 AND A.NumeroD=@NumDoc AND A.TipoFac=@TipoFac)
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
SET @NROSERIAL = (SELECT NroSerial FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)

  IF @DESLOTE=1
  BEGIN
   IF NOT EXISTS(SELECT * FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE) 
   BEGIN
     INSERT INTO SALOTE (CodProd,CodUbic,NroLote) VALUES (@CODPROD,@CODUBIC,@NROLOTE)
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
   IF @ESUNID=1
   BEGIN
	 UPDATE SALOTE SET CantidadU=CantidadU + @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAEXIS SET ExUnidad=(SELECT SUM(CantidadU) FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET ExUnidad=(SELECT SUM(CantidadU) FROM SALOTE WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD 
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
   IF @ESUNID=0
   BEGIN
   	 UPDATE SALOTE SET Cantidad=Cantidad + @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE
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
                  DELETE FROM SAPAGCXC WHERE NroRegi=@NumReg
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAACXC WHERE NumeroD=@NumDoc And CodClie=@CodClie AND TipoCxc=@TipoCxC
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAACXC WHERE NumeroN=@NumDoc And CodClie=@CodClie 
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXVTA WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAIPAVTA WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXITF WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE  FROM SASEPRFAC WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF EXISTS(SELECT * FROM SAFACT WHERE NumeroD=@NumDoc AND TipoFac='G')
				  BEGIN
				    DELETE SAFACT WHERE TipoFac='G' AND NumeroD=@NumDoc
	 	 		    SET @NUMERRORS=@NUMERRORS+@@ERROR
				  END;
				  IF EXISTS(SELECT * FROM SAITEMFAC WHERE NumeroD=@NumDoc AND TipoFac='G')
				  BEGIN
				    DELETE SAITEMFAC WHERE TipoFac='G' AND NumeroD=@NumDoc
	 	 		    SET @NUMERRORS=@NUMERRORS+@@ERROR
				  END;
                  UPDATE SAFACT SET TipoFac='G' WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  UPDATE SAITEMFAC SET TipoFac='G' WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
COMMIT TRANSACTION OPERACIONCXC;"
        ' The same command object is reused for every selected row; only its parameters change
        ' between executions.
        Sqlcmd = New SqlCommand(Sqlqry, cnn)

        ' These hold the values read from one grid row. NumReg is the row's NroUnico, and the
        ' batch uses it to find the payment records in SAPAGCXC through NroRegi.
        Dim NumDoc As String, CodClie As String, NumReg As String

        ' Each row runs as its own transaction. If one row raises an exception, the loop stops
        ' there, rows already committed stay committed, and ActualizarSaldosCXC is skipped.
        Try
            'Rutina de actualizacion de existencias
            For Each item As DataGridViewRow In Form9.EdoCuenta.SelectedRows
                ' The loop runs on the UI thread, so the panel is repainted before each blocking
                ' database call.
                Form9.Panel1.Refresh()
                ' Clearing is needed because AddWithValue appends; otherwise every later row would
                ' carry duplicate parameter names.
                Sqlcmd.Parameters.Clear()
                ' Convert.ToString turns DBNull into an empty string. An empty document number
                ' then matches no invoice rows.
                NumDoc = Convert.ToString(item.Cells("NumeroD").Value)
                CodClie = Convert.ToString(item.Cells("CodClie").Value)
                NumReg = Convert.ToString(item.Cells("NroUnico").Value)

                Sqlcmd.Parameters.AddWithValue("@NumDoc", NumDoc)
                Sqlcmd.Parameters.AddWithValue("@CodClie", CodClie)
                Sqlcmd.Parameters.AddWithValue("@NumReg", NumReg)
                ' If the batch finds errors only through @@ERROR, it rolls back without raising
                ' anything, so no message is shown for that row.
                Sqlcmd.ExecuteNonQuery()
            Next
            ' This runs once, after all selected rows have been processed, so balances are
            ' recomputed against the final state of the data.
            ActualizarSaldosCXC()

        Catch ex As Exception
            ' Only the exception text is shown, and the loop does not resume for the remaining
            ' selected rows.
            MessageBox.Show(ex.Message, "Error al borrar Factura", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The connection is closed whether the loop finished or failed. The state check avoids
            ' closing a connection that is not open.
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Undoes each selected return (TipoFac 'B', receivable type '31'). Unlike the invoice path, it
    ''' takes returned goods back out of stock and deletes the return document outright instead of
    ''' relabelling it.
    ''' </summary>
    Public Sub BorrarDevVenta()
        ' The stock loop mirrors the invoice one with the signs reversed. Lot quantities and plain
        ' stock are decreased by the row quantity, and serials are deleted from SASERI before
        ' stock is recounted. @NumReg is not passed in; the batch reads it from the first SAACXC
        ' record of type '31' for this document and client. If there is no such record, @NumReg is
        ' NULL and every comparison with it matches nothing.
        Dim Sqlqry As String
        Dim Sqlcmd As SqlCommand
        Conexion()

        ' TEMP_PAGO copies the payments this return applied (SAPAGCXC rows whose NroPpal is
        ' @NumReg) together with the documents they paid. It is built before those payments are
        ' deleted. Each paid document gets back Saldo = Monto + Saldo; for example, a balance of
        ' 40 that had received 60 is restored to 100. After that, the return's receivable records,
        ' payments and document rows are deleted. Invoices whose NumeroR pointed to this return
        ' have that reference cleared.
        Sqlqry = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION OPERACIONCXC
SET DATEFORMAT YMD
DECLARE @NUMERRORS INT
SET @NUMERRORS=0
DECLARE @TipoCxC VARCHAR(20)
DECLARE @CodProd VARCHAR(20)
DECLARE @Cantidad Decimal (12,2)
DECLARE @CodUbic VARCHAR(20)
DECLARE @TipoFac VARCHAR(20)
DECLARE @NroLote VARCHAR(20)
DECLARE @NroSerial VARCHAR(20)
DECLARE @REG INT
DECLARE @DEsLote INT
DECLARE @DEsSeri INT
DECLARE @EsUnid INT
DECLARE @NroUnico AS VARCHAR(20)
DECLARE @MtoOrig  AS DECIMAL(18,4)
DECLARE @NumeroD   VARCHAR(20)
DECLARE @NroNotaC  VARCHAR(20)
DECLARE @NumReg VARCHAR(20)
SET @TipoFac ='B'
SET @TipoCxC='31'
SET @NumReg=(SELECT TOP (1) NroUnico FROM SAACXC WHERE NumeroD=@NumDoc AND CodClie=@CodClie AND TipoCxC=@TipoCXC)
   IF NOT EXISTS(SELECT * FROM SACLIE WHERE CodClie=@CodClie) 
   BEGIN 
   	 SET @NUMERRORS=@NUMERRORS+@@ERROR+1
   END;
IF EXISTS(SELECT 1 FROM sys.objects WHERE OBJECT_ID = OBJECT_ID(N'dbo.UpdateExistencias') AND type = (N'U')) 
BEGIN
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
END;
CREATE TABLE dbo.UpdateExistencias (Reg INT IDENTITY (1, 1),Codigo Varchar(20),Cantidad DECIMAL(28,4),Deposito Varchar(20),Costo DECIMAL(28,4),Precio 
DECIMAL(28,4),NroLote Varchar(20),NroSerial Varchar(20),DEsLote INT,DEsSeri INT,EsUnid INT,HECHO Varchar(20)) 
SET @NUMERRORS=@NUMERRORS+@@ERROR
INSERT INTO  dbo.UpdateExistencias (Codigo, Cantidad, Deposito, Costo, Precio, NroLote, NroSerial, DEsLote, DEsSeri, EsUnid, HECHO) (
SELECT CodItem Codigo, Cantidad*CantMayor Cantidad, CodUbic Deposito, Costo, Precio, ISNULL(NroLote,'') NroLote,'' NroSerial, DEsLote, DEsSeri, EsUnid, '' HECHO  
FROM SAITEMFAC 
WHERE EsServ='0' AND DEsSeri=0 AND DEsComp<>1 AND NumeroD=@NumDoc AND TipoFac=@TipoFac
UNION ALL
SELECT A.CodItem, A.CantMayor Cantidad, B.CodUbic, A.Costo, A.Precio, ISNULL(NroLote,'') NroLote, B.NroSerial, A.DEsLote, DEsSeri, A.EsUnid, '' HECHO  
FROM SAITEMFAC A
INNER JOIN SASEPRFAC B ON B.NumeroD=A.NumeroD AND B.TipoFac=A.TipoFac AND B.CodItem=A.CodItem
WHERE A.EsServ='0' AND A.DEsSeri=1 AND A.NumeroD=@NumDoc AND A.TipoFac=@TipoFac)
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
SET @NROSERIAL = (SELECT NroSerial FROM UpdateExistencias WHERE Codigo=@CODPROD AND Reg=@REG)
  IF @DESLOTE=1
  BEGIN
   IF NOT EXISTS(SELECT * FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE) 
   BEGIN
     INSERT INTO SALOTE (CodProd,CodUbic,NroLote) VALUES (@CODPROD,@CODUBIC,@NROLOTE)
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
   IF @ESUNID=1
   BEGIN
	 UPDATE SALOTE SET CantidadU=CantidadU - @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAEXIS SET ExUnidad=(SELECT SUM(CantidadU) FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET ExUnidad=(SELECT SUM(CantidadU) FROM SALOTE WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD 
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
   IF @ESUNID=0
   BEGIN
   	 UPDATE SALOTE SET Cantidad=Cantidad - @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAEXIS SET Existen=(SELECT SUM(Cantidad) FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET Existen=(SELECT SUM(Cantidad) FROM SALOTE WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
  END; --LOTE

  IF @DESSERI=1
  BEGIN
   IF EXISTS(SELECT * FROM SASERI WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroSerial=@NROSERIAL) 
   BEGIN 
     DELETE FROM SASERI WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroSerial=@NROSERIAL
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
   	 UPDATE SAEXIS SET Existen=(SELECT COUNT(*) FROM SASERI WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET Existen=(SELECT COUNT(*) FROM SASERI WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
  END; --SERIAL

  IF @ESUNID=1 AND @DESLOTE=0 AND @DESSERI=0
  BEGIN
   	 UPDATE SAEXIS SET ExUnidad=ExUnidad - @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET ExUnidad=ExUnidad - @CANTIDAD WHERE CodProd=@CODPROD
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
  END; --ESUNIDAD

  IF @ESUNID=0 AND @DESLOTE=0 AND @DESSERI=0
  BEGIN
   	 UPDATE SAEXIS SET Existen=Existen - @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET Existen=Existen - @CANTIDAD WHERE CodProd=@CODPROD
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
  END;
UPDATE UpdateExistencias SET HECHO='1' WHERE Reg=@REG
SET @NUMERRORS=@NUMERRORS+@@ERROR
END; --WHILE
				  IF EXISTS(SELECT 1 FROM sys.objects WHERE OBJECT_ID = OBJECT_ID(N'DBO.TEMP_PAGO') AND type = (N'U')) 
				  BEGIN
                  DROP TABLE DBO.TEMP_PAGO
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  END;
				  SELECT ROW_NUMBER() OVER(ORDER BY A.NroUnico DESC) AS Reg,
				  A.NumeroD,B.NroUnico NroUnicoCxC,A.NroPpal,A.NroUnico NroUnicoPag,
				  A.TipoCxc,A.MontoDocA,A.Monto,B.Saldo,A.Monto + B.Saldo MtoOrig,'' Hecho
                  INTO TEMP_PAGO
	     		  FROM SAPAGCXC A
				  INNER JOIN SAACXC B ON B.NumeroD=A.NumeroD AND B.CodClie=@CodClie AND B.NroUnico=A.NroRegi
				  WHERE A.NroPpal = @NumReg AND A.TipoCxC=@TipoCXC
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  WHILE  EXISTS(SELECT TOP (1) REG FROM TEMP_PAGO WHERE HECHO='')
				  BEGIN
				  SET @REG=(SELECT TOP (1) REG FROM TEMP_PAGO WHERE Hecho='')
				  SET @NumeroD=(SELECT NumeroD FROM TEMP_PAGO WHERE Reg=@REG)
				  SET @NroUnico=(SELECT NroUnicoCxC FROM TEMP_PAGO WHERE Reg=@REG)
				  SET @MtoOrig=(SELECT MtoOrig FROM TEMP_PAGO WHERE Reg=@REG)
				  UPDATE SAACXC SET Saldo=@MtoOrig WHERE NumeroD=@NumeroD AND NroUnico=@NroUnico AND CodClie=@CodClie;
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
	 			  UPDATE TEMP_PAGO SET Hecho='1' WHERE Reg=@REG;
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  END;

                  DELETE SAACXC WHERE CodClie=@CodClie AND NumeroD=@NumDoc AND NroUnico=@NumReg
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE SAACXC WHERE CodClie=@CodClie AND NroRegi=@NumReg
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE SAPAGCXC WHERE NroPpal=@NumReg AND TipoCxC=@TipoCXC
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  DELETE SAIPACXC WHERE NroPpal=@NumReg
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAACXC WHERE NumeroN=@NumDoc And CodClie=@CodClie 
                  SET @NUMERRORS=@NUMERRORS+@@ERROR

                  DELETE FROM SAFACT WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXVTA WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAIPAVTA WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAITEMFAC WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXITF WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  UPDATE SAFACT SET NumeroR='' WHERE NumeroR=@NumDoc AND TipoFac='A'
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
	 	 		  DROP TABLE TEMP_PAGO
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
COMMIT TRANSACTION OPERACIONCXC;"
        ' As in BorrarFacVenta, one command object is reused and rebound for every selected row.
        Sqlcmd = New SqlCommand(Sqlqry, cnn)

        ' No NroUnico is read from the grid here, because the batch derives its own @NumReg.
        Dim NumDoc As String, CodClie As String

        ' A failure on one row stops the loop, leaves earlier rows committed and skips the balance
        ' refresh.
        Try
            'Rutina de actualizacion de existencias
            For Each item As DataGridViewRow In Form9.EdoCuenta.SelectedRows
                ' The panel is repainted before each blocking call made on the UI thread.
                Form9.Panel1.Refresh()
                ' Removing the previous row's parameters keeps exactly one value bound to each
                ' name.
                Sqlcmd.Parameters.Clear()
                ' An empty or DBNull document number becomes an empty string, which matches no
                ' return rows.
                NumDoc = Convert.ToString(item.Cells("NumeroD").Value)
                CodClie = Convert.ToString(item.Cells("CodClie").Value)

                Sqlcmd.Parameters.AddWithValue("@NumDoc", NumDoc)
                Sqlcmd.Parameters.AddWithValue("@CodClie", CodClie)
                ' Runs the whole batch for this return; commit or rollback is decided inside the
                ' batch by @NUMERRORS.
                Sqlcmd.ExecuteNonQuery()
            Next
            ' Balances are recomputed once, after every selected return has been handled.
            ActualizarSaldosCXC()

        Catch ex As Exception
            ' Only the exception message is reported, and the remaining selected rows are not
            ' processed.
            MessageBox.Show(ex.Message, "Error al borrar Devolución", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The connection is closed whether or not an exception occurred.
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try

    End Sub

End Module
