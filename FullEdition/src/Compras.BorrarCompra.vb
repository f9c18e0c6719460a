' Deletes the purchase invoices selected in Form7's EdoCuenta grid by running one T-SQL batch per
' selected row inside a serializable transaction. The batch reverses each line's stock effect,
' removes the related payable, payment, tax, serial and price records, and re-tags the purchase
' header and items with type 'M'. The number, supplier and unique number of each row are bound as
' parameters on one reused command. After every row succeeds, payable balances are refreshed once,
' and the connection is closed whether or not an error occurred.
Imports System.Data.SqlClient
Imports BunifuAnimatorNS
Imports FullEdition.Conex
Imports System.Reflection
Imports Bunifu
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports System.Security.Cryptography
Partial Module Compras
    ''' <summary>
    ''' The selected grid rows must have NumeroD, CodProv and NroUnico cells. With no rows selected
    ''' nothing is deleted, but ActualizarSaldosCXP still runs and the success message still shows.
    ''' </summary>
    Public Sub BorrarCompra()
        Dim query As String
        ' Conexion is called before the command is created on cnn, which the Finally block later
        ' closes.
        Conexion()
        ' After each statement the batch adds @@ERROR to @NUMERRORS. A missing supplier, or a
        ' missing payable with the given number and unique number, each add 1. Any of these makes
        ' the batch roll back and raise a severity-16 error instead of committing. Non-serialized
        ' lines give one work-table row with their quantity. Serialized lines give one row per
        ' serial in SASEPRCOM with quantity 1, so an item with three serials gives three rows.
        query =
"SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION OPERACIONCXP
SET DATEFORMAT YMD
DECLARE @NUMERRORS INT
SET @NUMERRORS=0
DECLARE @QUERY     NVARCHAR(MAX)
DECLARE @TipoCxP   VARCHAR(20)
DECLARE @CodProd   VARCHAR(20)
DECLARE @Cantidad  DECIMAL(28,4)
DECLARE @CodUbic   VARCHAR(20)
DECLARE @TipoCom   VARCHAR(2)
DECLARE @NroLote   VARCHAR(20)
DECLARE @NroUnicoL VARCHAR(20)
DECLARE @NroSerial VARCHAR(20)
DECLARE @REG       INT
DECLARE @DEsLote   INT
DECLARE @DEsSeri   INT
DECLARE @EsUnid    INT
SET @TipoCom ='H'
SET @TipoCxP='10'
   IF NOT EXISTS(SELECT * FROM SAPROV WHERE CodProv=@CodProv) 
   BEGIN 
   	 SET @NUMERRORS=@NUMERRORS+@@ERROR+1
   END;
      IF NOT EXISTS(SELECT * FROM SAACXP WHERE CodProv=@CodProv AND NumeroD=@NumDoc AND NroUnico=@NumReg) 
   BEGIN 
   	 SET @NUMERRORS=@NUMERRORS+@@ERROR+1
   END;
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
	 UPDATE SALOTE SET CantidadU=CantidadU - @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE AND NroUnico=@NROUNICOL
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAEXIS SET ExUnidad=(SELECT SUM(CantidadU) FROM SALOTE WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC) WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
	 UPDATE SAPROD SET ExUnidad=(SELECT SUM(CantidadU) FROM SALOTE WHERE CodProd=@CODPROD) WHERE CodProd=@CODPROD 
	 SET @NUMERRORS=@NUMERRORS+@@ERROR
   END;
   IF @ESUNID=0
   BEGIN
   	 UPDATE SALOTE SET Cantidad=Cantidad - @CANTIDAD WHERE CodProd=@CODPROD AND CodUbic=@CODUBIC AND NroLote=@NROLOTE AND NroUnico=@NROUNICOL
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
                  DELETE FROM SAPAGCXP WHERE NroRegi=@NumReg
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAACXP WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCxP=@TipoCxP AND NroUnico=@NumReg
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAACXP WHERE NumeroN=@NumDoc And CodProv=@CodProv 
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXCOM WHERE NumeroD=@NumDoc AND TipoCom=@TipoCom And CodProv=@CodProv
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXITC WHERE NumeroD=@NumDoc AND TipoCom=@TipoCom And CodProv=@CodProv
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE  FROM SASEPRCOM WHERE NumeroD=@NumDoc AND TipoCom=@TipoCom And CodProv=@CodProv
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  DELETE FROM SAPVPR WHERE NumeroD=@NumDoc AND TipoCom=@TipoCom And CodProv=@CodProv
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  IF OBJECT_ID (N'dbo.SAIPACOM', N'U') IS NOT NULL
				    BEGIN
                        SET @QUERY=N'DELETE FROM SAIPACOM WHERE NumeroD=@NumDoc AND TipoCom=@TipoCom AND CodProv=@CodProv'
						EXEC sp_executesql @QUERY, N'@NumDoc NVARCHAR(MAX), @TipoCom VARCHAR(2), @CodProv NVARCHAR(MAX)', @NumDoc, @TipoCom, @CodProv
						SET @NUMERRORS=@NUMERRORS+@@ERROR
					END;
				  IF EXISTS(SELECT * FROM SACOMP WHERE NumeroD=@NumDoc AND TipoCom='M' And CodProv=@CodProv)
				  BEGIN
				    DELETE SACOMP WHERE TipoCom='M' AND NumeroD=@NumDoc And CodProv=@CodProv
	 	 		    SET @NUMERRORS=@NUMERRORS+@@ERROR
				  END;
				  IF EXISTS(SELECT * FROM SAITEMCOM WHERE NumeroD=@NumDoc AND TipoCom='M' And CodProv=@CodProv)
				  BEGIN
				    DELETE SAITEMCOM WHERE TipoCom='M' AND NumeroD=@NumDoc And CodProv=@CodProv
	 	 		    SET @NUMERRORS=@NUMERRORS+@@ERROR
				  END;
                  UPDATE SACOMP SET TipoCom='M',NumeroR='' WHERE NumeroD=@NumDoc AND CodProv=@CodProv AND TipoCom=@TipoCom
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  UPDATE SAITEMCOM SET TipoCom='M' WHERE NumeroD=@NumDoc AND CodProv=@CodProv AND TipoCom=@TipoCom
	 	 		  SET @NUMERRORS=@NUMERRORS+@@ERROR
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
BEGIN
ROLLBACK TRANSACTION OPERACIONCXP;
RAISERROR('No se pudo borrar la factura, la operacion fue revertida.',16,1);
END
ELSE
COMMIT TRANSACTION OPERACIONCXP;"
        ' The batch loop takes one row whose HECHO is empty, reverses it and sets HECHO='1' so the
        ' row is not picked again. Lot lines subtract from SALOTE (CantidadU when EsUnid=1,
        ' otherwise Cantidad) and then recompute the SAEXIS and SAPROD totals as sums over SALOTE.
        ' If the lot row is missing it is inserted first, and a unique number of 0 becomes the
        ' current SALOTE maximum plus one. Serial lines delete the serial and set Existen to the
        ' remaining count. Plain lines subtract directly.
        Dim Operacion As New SqlCommand(query, cnn)
        'BORRAR FACTURA EN SAACXP, SATAXCOM, SATAXITC, SACOMP, SAITEMCOM
        Try

            ' Each selected row runs as its own transaction. If a later row's batch raises its
            ' error, the exception leaves the loop, earlier rows stay committed, and the balance
            ' refresh and success message are skipped.
            For Each row As DataGridViewRow In Form7.EdoCuenta.SelectedRows
                ' The command is reused, so its parameters must be cleared before the three names
                ' are added again; otherwise the second iteration would add duplicate names.
                Operacion.Parameters.Clear()
                ' @NumDoc matches SAITEMCOM, SACOMP, the tax, serial and price tables, and SAACXP
                ' by both NumeroD and NumeroN.
                Operacion.Parameters.AddWithValue("@NumDoc", Convert.ToString(row.Cells("NumeroD").Value))
                Operacion.Parameters.AddWithValue("@CodProv", Convert.ToString(row.Cells("CodProv").Value))
                ' NroUnico is compared with both SAACXP.NroUnico and SAPAGCXP.NroRegi, so the
                ' payable and its payment rows are removed together.
                Operacion.Parameters.AddWithValue("@NumReg", Convert.ToString(row.Cells("NroUnico").Value))
                ' Inside the batch, any existing type 'M' header and items with the same number
                ' and supplier are deleted before the 'H' rows are re-tagged 'M' and NumeroR is
                ' cleared. This leaves a single 'M' copy. A RAISERROR from the batch surfaces here
                ' as a SqlException.
                Operacion.ExecuteNonQuery()
            Next
            ' Balances are refreshed once, after all selected rows have been processed, not once
            ' per row.
            ActualizarSaldosCXP()
            MsgBox("Factura Eliminada Satisfactoriamente" & vbCr & "Se a guardado un documento en espera", MsgBoxStyle.Information)


        Catch ex As Exception
            ' The message includes the rollback text raised by the batch when its error count was
            ' above zero.
            MessageBox.Show(ex.Message, "Error al borrar Factura", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This runs on both success and failure, and closes the connection only if it is still
            ' open.
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

End Module
