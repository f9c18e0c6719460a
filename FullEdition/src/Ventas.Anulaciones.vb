' Covers three sales tasks: reading a document's ten note lines, maintaining the void-type catalog
' in FullTipoAnul, and voiding a sales invoice. Every routine calls Conexion() before it uses the
' shared cnn, and closes cnn in Finally only if it is open. The query functions build their
' command in the module-level cmd. Errors are shown in a message box and swallowed, and the
' functions return Nothing after an error. AnularFacVenta reads the invoice number, client and
' register number from the current row of Form9.EdoCuenta. It then runs one serializable T-SQL
' batch that returns stock, blanks the invoice and its receivables, and commits or rolls back
' based on an accumulated error count.
Imports System.Data
Imports System.Data.SqlClient
Partial Module Ventas
#Region "NOTAS DOCUMENTO"
    ''' <summary>
    ''' Picks the source table by TipoCxC_F. "10" reads SAFACT rows of type 'A' by client and number
    ''' only, so NROUNICO is ignored. "B" reads SAFACT by client, number and NroUnico. Any other
    ''' value, including a null turned into "", reads SAACXC by client, number and NroUnico. TOP 1
    ''' limits the result to at most one row of Notas1..Notas10. TipoCxC_F is ByRef but is never
    ''' assigned.
    ''' </summary>
    Public Function MostrarNotasDocCxC(ByRef TipoCxC_F As String, ByVal NUMEROD As String, ByVal CODCLIE As String, ByVal NROUNICO As String) As Data.DataTable
        Try
            Conexion()
            cmd = New SqlClient.SqlCommand("
                 DECLARE @TIPOCXC AS VARCHAR(5)
				 DECLARE @CODCLIE AS VARCHAR(20)
				 DECLARE @NUMEROD AS VARCHAR(20)
				 DECLARE @NROUNICO AS VARCHAR(20)
				 SET @TIPOCXC=@P_TIPOCXC
				 SET @NUMEROD=@P_NUMEROD
				 SET @CODCLIE=@P_CODCLIE
				 SET @NROUNICO=@P_NROUNICO
				 IF @TIPOCXC='10' 
				 BEGIN
				 SELECT TOP 1 Notas1,Notas2,Notas3,Notas4,Notas5,Notas6,Notas7,Notas8,Notas9,Notas10 FROM SAFACT WHERE CodClie=@CODCLIE AND NumeroD=@NUMEROD AND TipoFac='A'
				 END
				 IF @TIPOCXC='B' 
				 BEGIN
				 SELECT TOP 1 Notas1,Notas2,Notas3,Notas4,Notas5,Notas6,Notas7,Notas8,Notas9,Notas10 FROM SAFACT WHERE CodClie=@CODCLIE AND NumeroD=@NUMEROD AND NroUnico=@NROUNICO		
				 END
				 IF @TIPOCXC <> 'B' AND @TIPOCXC <> '10'
				 BEGIN
				 SELECT TOP 1 Notas1,Notas2,Notas3,Notas4,Notas5,Notas6,Notas7,Notas8,Notas9,Notas10 FROM SAACXC WHERE CodClie=@CODCLIE AND NumeroD=@NUMEROD AND NroUnico=@NROUNICO		
				 END;")
            cmd.Connection = cnn
            ' Null arguments are sent as empty strings, because AddWithValue with Nothing would
            ' leave the parameter without a value.
            cmd.Parameters.AddWithValue("@P_TIPOCXC", If(TipoCxC_F, ""))
            cmd.Parameters.AddWithValue("@P_NUMEROD", If(NUMEROD, ""))
            cmd.Parameters.AddWithValue("@P_CODCLIE", If(CODCLIE, ""))
            cmd.Parameters.AddWithValue("@P_NROUNICO", If(NROUNICO, ""))
            ' For a batch of SELECTs, ExecuteNonQuery returns -1, which converts to True, so the
            ' adapter below runs the batch a second time to fill the table. The Return Nothing
            ' after the If is reached only if ExecuteNonQuery returns 0.
            If cmd.ExecuteNonQuery Then
                Using DTT As New DataTable, DAT As New SqlDataAdapter(cmd)
                    DAT.Fill(DTT)
                    Return DTT
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar Notas Doc ventas", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            ' Runs on success, on error and after the Return inside the Using, so the shared
            ' connection is not left open between calls.
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
#End Region
#Region "CONTROLES ANULACIÓN FACTURA VENTAS"
    ''' <summary>
    ''' Returns every row and column of FullTipoAnul, using the same execute-then-fill pattern as
    ''' MostrarNotasDocCxC.
    ''' </summary>
    Public Function MostrarTipoAnulaciones() As Data.DataTable
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM FullTipoAnul")
            cmd.Connection = cnn
            TiempoQuerySQL()
            If cmd.ExecuteNonQuery Then
                Using DTT As New DataTable, DAT As New SqlDataAdapter(cmd)
                    DAT.Fill(DTT)
                    Return DTT
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar Tipo de anulaciones!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Upserts one void type keyed on TipoAnul. An existing code only gets its Descrip replaced,
    ''' and a new code is inserted with both values. For example, ("03","Error de precio") inserts a
    ''' row when no "03" exists and renames it otherwise. Conexion() and the command are built
    ''' before the Try, so a failure there is not caught here.
    ''' </summary>
    Public Sub ModificarTiposAnulaciones(ByVal TipoAnul_F As String, ByVal Descrip_F As String)
        Conexion()
        Dim MODIFICAR As String = "MERGE FullTipoAnul
                 USING (SELECT @TipoAnul_F AS TipoAnul) AS SRC ON SRC.TipoAnul = FullTipoAnul.TipoAnul
                 WHEN MATCHED THEN
                 UPDATE SET Descrip = @Descrip_F
                 WHEN NOT MATCHED THEN
		         INSERT (TipoAnul,Descrip) VALUES (@TipoAnul_F,@Descrip_F);"
        Dim MODIFY As SqlCommand = New SqlCommand(MODIFICAR, cnn)
        MODIFY.Parameters.AddWithValue("@TipoAnul_F", If(TipoAnul_F, ""))
        MODIFY.Parameters.AddWithValue("@Descrip_F", If(Descrip_F, ""))
        Try
            MODIFY.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar tipos de anulaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Prefix match on either the code or the description. A filter of "AB" becomes LIKE 'AB%' on
    ''' both columns. A null or empty filter becomes LIKE '%', which returns every row whose
    ''' TipoAnul or Descrip is not NULL.
    ''' </summary>
    Public Function FiltrarTiposAnulaciones(ByRef Filtro_F As String) As DataTable
        Try
            Conexion()
            cmd = New SqlClient.SqlCommand("SELECT * FROM FullTipoAnul WHERE TipoAnul LIKE @Filtro_F + '%' OR Descrip LIKE @Filtro_F + '%'")
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@Filtro_F", If(Filtro_F, ""))
            If cmd.ExecuteNonQuery Then
                Using DTT As New DataTable, DAT As New SqlDataAdapter(cmd)
                    DAT.Fill(DTT)
                    Return DTT
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar tipos anulacioners filtradas!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Deletes the void type whose TipoAnul equals CodOper. A code with no matching row deletes
    ''' nothing and raises no error.
    ''' </summary>
    Public Sub BorrarTiposAnulaciones(ByVal CodOper As String)
        Conexion()
        Dim Borrar As String = "DELETE FullTipoAnul WHERE TipoAnul=@CodOper;"
        Dim cmdBorrar As SqlCommand = New SqlCommand(Borrar, cnn)
        cmdBorrar.Parameters.AddWithValue("@CodOper", If(CodOper, ""))
        Try
            cmdBorrar.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar tipo de anulación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

#End Region

#Region "ANULACIÓN FACTURA VENTA"
    ''' <summary>
    ''' CodAnul_F is only the void-type code written to TipoAnul. The invoice itself comes from the
    ''' grid's current row. With no current row, nothing runs and no message is shown.
    ''' </summary>
    Public Sub AnularFacVenta(ByRef CodAnul_F As String)
        Conexion()
        ' The batch is fixed to TipoFac 'A' and TipoCxC '10'. A client missing from SACLIE adds 1
        ' to @NUMERRORS, so the whole void rolls back at the end. dbo.UpdateExistencias is dropped
        ' if it exists and then rebuilt as a work list. It is loaded with the invoice's
        ' non-serial, non-service items (quantity Cantidad*CantMayor, so 2 packs of 6 return 12),
        ' plus one row per serial from SASEPRFAC with quantity CantMayor. This list must be built
        ' before SAITEMFAC is zeroed further down. The WHILE loop takes one row with HECHO='' at a
        ' time and then marks it '1'. Lot items add the quantity back to SALOTE and recompute
        ' SAEXIS and SAPROD from lot sums. Serial items insert the serial and set existence to the
        ' serial count. Plain items add the quantity directly, to ExUnidad when EsUnid=1 and to
        ' Existen otherwise.
        Dim ANULARVENTAS As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION OPERACIONCXC
SET DATEFORMAT YMD
DECLARE @NUMERRORS INT
SET @NUMERRORS=0
DECLARE @TipoCxC VARCHAR(20)
DECLARE @CodProd VARCHAR(20)
DECLARE @Cantidad Decimal (12,2)
DECLARE @CodUbic VARCHAR(20)
DECLARE @TipoFac VARCHAR(20)
DECLARE @TipoAnul VARCHAR(10)
DECLARE @NroLote VARCHAR(20)
DECLARE @NroSerial VARCHAR(20)
DECLARE @CodOper VARCHAR(6)
DECLARE @REG INT
DECLARE @DEsLote INT
DECLARE @DEsSeri INT
DECLARE @EsUnid INT
SET @TipoAnul=@CodAnul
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

IF NOT EXISTS(SELECT * FROM SACLIE WHERE CODCLIE='NULO')
BEGIN
 INSERT SACLIE (CodClie,Descrip,ID3,Activo) VALUES ('NULO','NULO','NULO','1')
 SET @NUMERRORS=@NUMERRORS+@@ERROR
END;
IF NOT EXISTS(SELECT * FROM SAPROD WHERE CODPROD='NULO')
BEGIN
 INSERT SAPROD (CodProd,Descrip,CodInst,Activo) VALUES ('NULO','NULO','1','1')
 SET @NUMERRORS=@NUMERRORS+@@ERROR
END;
IF NOT EXISTS(SELECT * FROM SAEXIS WHERE CODPROD='NULO')
BEGIN
 INSERT SAEXIS (CodProd,CodUbic) VALUES ('NULO','01')
 SET @NUMERRORS=@NUMERRORS+@@ERROR
END;
IF NOT EXISTS(SELECT * FROM SASERV WHERE CodServ='NULO')
BEGIN
 INSERT SASERV (CodServ,Descrip,CodInst,Activo,EsVenta)  VALUES ('NULO','NULO','2','1','1')
 SET @NUMERRORS=@NUMERRORS+@@ERROR
END;

UPDATE SAPAGCXC SET MontoDocA=0, Monto=0, Comision=0, Descrip='DOCUMENTO ANULADO', BaseReten=0, BaseImpo=0, TExento=0, MtoTax=0, RetenIVA=0 WHERE NroRegi=@NumReg
SET @NUMERRORS=@NUMERRORS+@@ERROR
UPDATE SAACXC SET CodClie='NULO', TipoAnul=@TipoAnul, Monto=0, Debitos=0, Creditos=0, MontoNeto=0, MtoTax=0, RetenIVA=0, OrgTax=0, Saldo=0, SaldoOrg=0, SaldoAct=0, BaseImpo=0, TExento=0, CancelI=0, CancelA=0, 
CancelE=0, CancelC=0, CancelT=0, CancelG=0, CancelP=0, CancelD=0, Comision=0, Document='DOCUMENTO ANULADO'  WHERE NumeroD=@NumDoc AND TipoCxc=@TipoCxC AND CodClie=@CodClie
SET @NUMERRORS=@NUMERRORS+@@ERROR
UPDATE SAACXC SET CodClie='NULO',TipoAnul=@TipoAnul, Monto=0, Debitos=0, Creditos=0, MontoNeto=0, MtoTax=0, RetenIVA=0, OrgTax=0, Saldo=0, SaldoOrg=0, SaldoAct=0, BaseImpo=0, TExento=0, CancelI=0, CancelA=0, 
CancelE=0, CancelC=0, CancelT=0, CancelG=0, CancelP=0, CancelD=0, Comision=0, Document='DOCUMENTO ANULADO' WHERE NumeroN=@NumDoc AND CodClie=@CodClie
SET @NUMERRORS=@NUMERRORS+@@ERROR
UPDATE SAFACT SET CodClie='NULO',TipoAnul=@TipoAnul, Descrip='CLIENTE NULO', ID3='NULO', Direc1='NULO', Direc2='NULO', Direc3='NULO', Telef='NULO', Monto=0, MtoTax=0, Fletes=0, TGravable=0, 
TExento=0, CostoPrd=0, CostoSrv=0, DesctoP=0, RetenIVA=0, MtoTotal=0, Contado=0, Credito=0, CancelI=0, CancelA=0, CancelE=0, CancelC=0, CancelT=0, CancelG=0, CancelP=0, Cambio=0,
MtoExtra=0, ValorPtos=0, Descto1=0, PctAnual=0, MtoInt1=0, Descto2=0, PctManejo=0, MtoInt2=0, SaldoAct=0, MtoPagos=0, MtoNCredito=0, MtoNDebito=0, MtoFinanc=0, TotalPrd=0,
TotalSrv=0, MtoComiVta=0, MtoComiCob=0, MtoComiVtaD=0, MtoComiCobD=0 WHERE NumeroD=@NumDoc And TipoFac=@TipoFac 
SET @NUMERRORS=@NUMERRORS+@@ERROR
UPDATE SATAXVTA SET Monto=0, TGravable=0 WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
SET @NUMERRORS=@NUMERRORS+@@ERROR
UPDATE SAITEMFAC SET CodItem='NULO', Descrip1='NULO', Descrip2='NULO', Descrip3='NULO', Descrip4='NULO', Descrip5='NULO', Descrip6='NULO', Descrip7='NULO', Refere=NULL, 
CantMayor=0, Cantidad=0, CantidadO=0, CantidadA=0, CantidadU=0, CantidadUA=0, ExistAnt=0, ExistAntU=0, Tara=0, TotalItem=0, Costo=0, Precio=0, MtoTax=0, PriceO=0, Descto=0, NroLote='NULO'
WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
SET @NUMERRORS=@NUMERRORS+@@ERROR
UPDATE SATAXITF SET CodItem='NULO', Monto=0, TGravable=0 WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
SET @NUMERRORS=@NUMERRORS+@@ERROR
DELETE FROM SAIPAVTA WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac
SET @NUMERRORS=@NUMERRORS+@@ERROR
DELETE FROM SAPAGCXC WHERE NroPpal=@NumReg
SET @NUMERRORS=@NUMERRORS+@@ERROR
DELETE FROM SAACXC WHERE NroRegi=@NumReg AND CodClie='NULO'
SET @NUMERRORS=@NUMERRORS+@@ERROR
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR

IF @NUMERRORS>0
BEGIN
ROLLBACK TRANSACTION OPERACIONCXC;
RAISERROR('No se pudo anular el documento', 16, 1);
END
ELSE
COMMIT TRANSACTION OPERACIONCXC;"
        ' After the loop, the batch makes sure placeholder 'NULO' client, product, stock row
        ' (depot '01') and service exist. It then reassigns the payments, receivables, invoice,
        ' taxes and items to 'NULO' and zeroes their amounts. SAACXC rows are moved to CodClie
        ' 'NULO' first, so the later DELETE by NroRegi and 'NULO' can find them. Each statement
        ' adds @@ERROR to @NUMERRORS, and any nonzero total rolls back everything. This local cmd
        ' shadows the module-level one.
        Dim cmd As SqlCommand = New SqlCommand(ANULARVENTAS, cnn)
        Try
            Dim vFac As DataGridViewRow
            vFac = Form9.EdoCuenta.CurrentRow
            If Not vFac Is Nothing Then
                cmd.Parameters.Clear()
                ' Convert.ToString turns a DBNull or Nothing cell into "", so a blank grid cell
                ' yields an empty parameter rather than an exception.
                cmd.Parameters.AddWithValue("@NumDoc", System.Convert.ToString(vFac.Cells("NumeroD").Value))
                cmd.Parameters.AddWithValue("@CodClie", System.Convert.ToString(vFac.Cells("CodClie").Value))
                ' The grid's NroUnico value becomes @NumReg, which the batch matches against
                ' SAPAGCXC.NroRegi and NroPpal and SAACXC.NroRegi.
                cmd.Parameters.AddWithValue("@NumReg", System.Convert.ToString(vFac.Cells("NroUnico").Value))
                cmd.Parameters.AddWithValue("@CodAnul", If(CodAnul_F, ""))
                ' On rollback, RAISERROR with severity 16 surfaces here as a SqlException. The
                ' success message is then skipped and the Catch below shows the error text.
                cmd.ExecuteNonQuery()
                MsgBox("Registros Anulados con exito", MsgBoxStyle.Information, "Documentos Anulados")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Insertar Nulos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
#End Region

End Module
