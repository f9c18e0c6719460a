Imports System
Imports System.IO.Compression
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Data.SqlClient
Imports System.Globalization

Module FormasPagos
    Public Date_MonthC As Date
    Public TipoTabla As String
    ''' <summary>
    ''' Runs on the shared cnn after Conexion and closes it in Finally, so the connection is closed
    ''' again whether the drop ran or failed; anything that needs cnn afterwards has to open it
    ''' again.
    ''' </summary>
    Sub Borrar_VW_ADM_TRANS_VENTAS_INST_PAGO_FE()
        Conexion()
        ' The OBJECT_ID guard makes the drop do nothing when the view is absent. It must run
        ' before the matching Crear call, because CREATE VIEW fails when the view already exists.
        ' Errors are only shown, so the caller carries on.
        Dim SQL As String = "IF OBJECT_ID('dbo.VW_ADM_TRANS_VENTAS_INST_PAGO_FE') IS NOT NULL 
    BEGIN
        DROP VIEW [dbo].[VW_ADM_TRANS_VENTAS_INST_PAGO_FE];
    END;"

        Dim cmd As New SqlCommand(SQL, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch xc As Exception
            MessageBox.Show(xc.Message, "Error al borrar VW_ADM_TRANS_VENTAS_INST_PAGO_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Works like the sales drop. MostrarTransDetalladasInstPag reads both views in one query, so
    ''' both must exist again before that listing runs.
    ''' </summary>
    Sub Borrar_VW_ADM_TRANS_COMPRA_INST_PAGO_FE()
        Conexion()
        ' Same guard for the purchase view. Run this before
        ' Crear_VW_ADM_TRANS_COMPRA_INST_PAGO_FE.
        Dim SQL As String = "IF OBJECT_ID('dbo.VW_ADM_TRANS_COMPRA_INST_PAGO_FE') IS NOT NULL 
    BEGIN
        DROP VIEW [dbo].[VW_ADM_TRANS_COMPRA_INST_PAGO_FE];
    END;"

        Dim cmd As New SqlCommand(SQL, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch xc As Exception
            MessageBox.Show(xc.Message, "Error al borrar VW_ADM_TRANS_COMPRA_INST_PAGO_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the sales side of the payment listing. Rows are summed per group: two SAIPAVTA rows
    ''' for the same invoice, instrument, description, reference and day, with Monto 50 and 30,
    ''' become one row with Monto 80. MtoFac keeps the invoice total through MAX rather than adding
    ''' it twice.
    ''' </summary>
    Sub Crear_VW_ADM_TRANS_VENTAS_INST_PAGO_FE()
        ' The column name is read before Conexion because VerCampCodTarj closes the shared cnn in
        ' its Finally. Reading it after opening would leave the CREATE VIEW to run on a closed
        ' connection.
        Dim CodTarj As String = VerCampCodTarj()
        Conexion()
        ' Every sales payment appears as one row per document, instrument, description and day.
        ' Invoice payments come from SAIPAVTA (only TipoFac 'A'), and receivable payments come
        ' from SAIPACXC through the parent's NroUnico. TipoCxc 41 becomes 'COB', 50 becomes 'ANT',
        ' and anything else also becomes 'COB'. The date is the payment's date, or the document's
        ' when null, truncated to midnight through FLOOR on its float form so that a day groups
        ' together. Descrip is the payment text alone when it equals the instrument name;
        ' otherwise it is "instrument - text", for example 'TARJETA - REF 123'. Columns must keep
        ' the same count and order as the purchase view, because the listing query UNION ALLs
        ' SELECT * from both.
        Dim SQL As String = "CREATE VIEW [dbo].[VW_ADM_TRANS_VENTAS_INST_PAGO_FE]
AS
WITH FormasPago AS(
	--SELECT '-EFE-' CodTarj,'EFECTIVO'Descrip,'EFECTIVO' DesTarj,CancelE + Cambio Monto,0 IGTF,Factor,NumeroD,TipoFac,NroTurno FROM SAFACT UNION ALL
	SELECT
		'PAG' TipoDoc,F.CodClie,F.Descrip Cliente,
		A.NumeroD,A.TipoFac,A." & CodTarj & " CodTarj,B.Descrip DesTarj,
		CASE WHEN 
		ISNULL(B.Descrip,A.Descrip)=ISNULL(A.Descrip,'') THEN A.Descrip ELSE
		ISNULL(B.Descrip,A.Descrip) + IIF(ISNULL(A.Descrip,'')='','',' - ' + ISNULL(A.Descrip,'')) END Descrip,
		A.Descrip Refere,
		A.Monto,
		A.ImpuestoD,A.Factor,A.TipoTra,F.MtoTotal MtoFac,
		CAST(FLOOR(CAST(ISNULL(A.FechaE,F.FechaE) AS FLOAT)) AS DATETIME) FechaE
	FROM SAIPAVTA A
		LEFT JOIN SATARJ B ON B.CodTarj=A." & CodTarj & "
		INNER JOIN SAFACT F ON F.NumeroD=A.NumeroD AND F.TipoFac=A.TipoFac
	WHERE A.TipoFac='A'
UNION ALL
	SELECT
		CASE
			WHEN F.TipoCxc=41 THEN 'COB'
			WHEN F.TipoCxc=50 THEN 'ANT'
		ELSE 'COB' END TipoDoc,
		F.CodClie,C.Descrip Cliente,
		F.NumeroD,F.TipoCxc,A.CodTarj,B.Descrip DesTarj,
		CASE WHEN 
		ISNULL(B.Descrip,A.Descrip)=ISNULL(A.Descrip,'') THEN A.Descrip ELSE
		ISNULL(B.Descrip,A.Descrip) + IIF(ISNULL(A.Descrip,'')='','',' - ' + ISNULL(A.Descrip,'')) END Descrip,
		A.Descrip Refere,
		A.Monto,
		0 ImpuestoD,A.Factor,A.TipoTra,F.Monto MtoDoc,
		CAST(FLOOR(CAST(ISNULL(A.FechaE,F.FechaE) AS FLOAT)) AS DATETIME) FechaE
	FROM SAIPACXC A
		LEFT JOIN SATARJ B ON B.CodTarj=A.CodTarj
		INNER JOIN SAACXC F ON F.NroUnico=A.NroPpal 
		LEFT JOIN SACLIE C ON C.CodClie=F.CodClie )
SELECT A.TipoDoc,
	A.CodClie AS Codigo,A.Cliente AS Nombre,A.NumeroD,A.TipoFac,A.CodTarj,A.DesTarj,A.Descrip,A.Refere,
	SUM(A.Monto)Monto,
	MAX(A.MtoFac)MtoFac,
	SUM(A.ImpuestoD)ImpuestoD,
	MAX(A.Factor)Factor,
	MAX(A.TipoTra)TipoTra,
	A.FechaE,
    'VENTAS' AS Tabla
FROM FormasPago A
--WHERE A.CodTarj='-EFE-' AND A.FechaE BETWEEN '20230501' AND '20230531'
GROUP BY A.TipoDoc,A.CodClie,A.Cliente,A.NumeroD,A.TipoFac,A.CodTarj,A.DesTarj,A.Descrip,A.Refere,A.FechaE
--ORDER BY A.CodTarj,A.FechaE"

        ' CREATE VIEW must be the only statement in its batch, which is why the drop runs as a
        ' separate command beforehand.
        Dim cmd As New SqlCommand(SQL, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch xc As Exception
            MessageBox.Show(xc.Message, "Error al crear VW_ADM_TRANS_VENTAS_INST_PAGO_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the purchase side with the same columns in the same order. SAIPACOM and SAIPACXP are
    ''' read by the fixed column name CodTarj; only the SAIPAVTA column name is looked up. For
    ''' example, an 'H' purchase with CancelE 100 and one SAIPACOM row of 40 yields a '-EFE-' row of
    ''' 100 plus a separate row of 40 for the other instrument.
    ''' </summary>
    Sub Crear_VW_ADM_TRANS_COMPRA_INST_PAGO_FE()
        Conexion()
        ' Same shape as the sales view, tagged 'COMPRAS'. It also adds one '-EFE-' row with factor
        ' 1 for each purchase of type 'H' whose CancelE is above 0. That row keeps the document's
        ' FechaE as stored instead of truncating it.
        Dim SQL As String = "CREATE VIEW [dbo].[VW_ADM_TRANS_COMPRA_INST_PAGO_FE]
AS
WITH FormasPago AS(
	SELECT 'PAG' TipoDoc,CodProv,Descrip Proveedor,NumeroD,TipoCom,'-EFE-' CodTarj,'EFECTIVO'DesTarj ,'EFECTIVO' Descrip,'' Refere,CancelE Monto,0 ImpuestoD,1 Factor,0 TipoTra,MtoTotal MtoFac,FechaE FROM SACOMP WHERE CancelE>0 AND TipoCom='H' UNION ALL
	SELECT
		'PAG' TipoDoc,F.CodProv,F.Descrip Proveedor,
		A.NumeroD,A.TipoCom,A.CodTarj,B.Descrip DesTarj,
		CASE WHEN 
		ISNULL(B.Descrip,A.Descrip)=ISNULL(A.Descrip,'') THEN A.Descrip ELSE
		ISNULL(B.Descrip,A.Descrip) + IIF(ISNULL(A.Descrip,'')='','',' - ' + ISNULL(A.Descrip,'')) END Descrip,
		A.Descrip Refere,
		A.Monto,
		0 ImpuestoD,A.Factor,A.TipoTra,F.MtoTotal MtoFac,
		CAST(FLOOR(CAST(ISNULL(A.FechaE,F.FechaE) AS FLOAT)) AS DATETIME) FechaE
	FROM SAIPACOM A
		LEFT JOIN SATARJ B ON B.CodTarj=A.CodTarj
		INNER JOIN SACOMP F ON F.NumeroD=A.NumeroD AND F.TipoCom=A.TipoCom
	WHERE A.TipoCom='H'
UNION ALL
	SELECT
		CASE
			WHEN F.TipoCxP=41 THEN 'COB'
			WHEN F.TipoCxP=50 THEN 'ANT'
		ELSE 'COB' END TipoDoc,
		F.CodProv,C.Descrip Proveedor,
		F.NumeroD,F.TipoCxP,A.CodTarj,B.Descrip DesTarj,
		CASE WHEN 
		ISNULL(B.Descrip,A.Descrip)=ISNULL(A.Descrip,'') THEN A.Descrip ELSE
		ISNULL(B.Descrip,A.Descrip) + IIF(ISNULL(A.Descrip,'')='','',' - ' + ISNULL(A.Descrip,'')) END Descrip,
		A.Descrip Refere,
		A.Monto,
		0 ImpuestoD,A.Factor,A.TipoTra,F.Monto MtoDoc,
		CAST(FLOOR(CAST(ISNULL(A.FechaE,F.FechaE) AS FLOAT)) AS DATETIME) FechaE
	FROM SAIPACXP A
		LEFT JOIN SATARJ B ON B.CodTarj=A.CodTarj
		INNER JOIN SAACXP F ON F.NroUnico=A.NroPpal 
		LEFT JOIN SAPROV C ON C.CodProv=F.CodProv )
SELECT A.TipoDoc,
	A.CodProv AS Codigo,A.Proveedor AS Nombre,A.NumeroD,A.TipoCom,A.CodTarj,A.DesTarj,A.Descrip,A.Refere,
	SUM(A.Monto)Monto,
	MAX(A.MtoFac)MtoFac,
	SUM(A.ImpuestoD)ImpuestoD,
	MAX(A.Factor)Factor,
	MAX(A.TipoTra)TipoTra,
	A.FechaE,
    'COMPRAS' AS Tabla
FROM FormasPago A
--WHERE A.CodTarj='-EFE-' AND A.FechaE BETWEEN '20230501' AND '20230531'
GROUP BY A.TipoDoc,A.CodProv,A.Proveedor,A.NumeroD,A.TipoCom,A.CodTarj,A.DesTarj,A.Descrip,A.Refere,A.FechaE
--ORDER BY A.CodTarj,A.FechaE"

        ' Errors here, such as the view still existing because the drop did not run, are only
        ' shown, and the caller is not told.
        Dim cmd As New SqlCommand(SQL, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch xc As Exception
            MessageBox.Show(xc.Message, "Error al crear VW_ADM_TRANS_COMPRA_INST_PAGO_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Each filter is added only when its argument is not empty. The date range applies only when
    ''' both ends are given. Every parameter is always supplied, so the command keeps one fixed
    ''' parameter set whichever clauses are present. Dates are expected as year-month-day text.
    ''' </summary>
    Function MostrarTransDetalladasInstPag(ByRef Filtro_F As String, NumeroD_F As String, CodTarj_F As String, FechaDesde As String, FechaHasta As String, Tabla_F As String) As DataTable
        ' Each fragment starts with AND so it can follow the fixed WHERE (1=1) in any combination.
        ' An empty fragment adds nothing to the query text.
        Dim comand_F1 As String = ""
        Dim comand_F2 As String = ""
        Dim comand_F3 As String = ""
        Dim comand_F4 As String = ""
        Dim comand_F5 As String = ""
        ' In VB a Nothing string compares equal to "", so a Nothing argument skips its clause just
        ' like an empty one. Tabla is matched against the constant each view adds, 'VENTAS' or
        ' 'COMPRAS'.
        If Tabla_F <> "" Then
            comand_F4 = "AND A.Tabla=@Tabla "
        End If
        ' Prefix match on four columns. Filtro 'COB' keeps every receivable row tagged COB and any
        ' row whose number, name or code starts with COB. Percent or underscore characters in
        ' Filtro act as LIKE wildcards.
        If Filtro_F <> "" Then
            comand_F1 = "AND (A.NumeroD LIKE @Filtro + '%' OR A.Nombre LIKE @Filtro + '%' OR A.Codigo LIKE @Filtro + '%' OR A.TipoDoc LIKE @Filtro + '%') "
        End If
        ' NumeroD and CodTarj are exact matches and can be combined with the prefix filter and
        ' with each other.
        If NumeroD_F <> "" Then
            comand_F2 = "AND A.NumeroD=@NumeroD "
        End If
        If CodTarj_F <> "" Then
            comand_F3 = "AND A.CodTarj=@CodTarj "
        End If
        ' The ends are joined to fixed times, so a FechaDesde equal to FechaHasta selects that
        ' single day. Rows whose FechaE the views truncated to midnight fall inside that day.
        If FechaDesde <> "" And FechaHasta <> "" Then
            comand_F5 = "AND A.FechaE BETWEEN @FechaDesde + ' 00:00:00' AND @FechaHasta + ' 23:59:59' "
        End If
        Try
            ' The local cnn shadows the shared connection. This query therefore neither needs
            ' Conexion nor closes the connection the other methods use; the Using closes its own.
            Using cnn As New SqlConnection(ConxSQL)
                cnn.Open()
                ' DATEFORMAT YMD makes the concatenated 'date 00:00:00' text parse year first when
                ' it is compared with FechaE. The output column names come from the sales view, so
                ' TipoFac also holds TipoCom for purchase rows.
                cmd = New SqlCommand("SET DATEFORMAT YMD;
;WITH FORMAS_PAGO AS( 
	SELECT * FROM VW_ADM_TRANS_VENTAS_INST_PAGO_FE
UNION ALL
    SELECT * FROM VW_ADM_TRANS_COMPRA_INST_PAGO_FE)
SELECT * FROM FORMAS_PAGO A
WHERE (1=1) " & comand_F4 & comand_F1 & comand_F2 & comand_F3 & comand_F5 & "
ORDER BY FechaE")
                ' cmd is not declared in this function. It is the same command variable that
                ' MostrarSafactPago, MostrarPagosCancelT and the instrument listings reassign, so
                ' it points to this query only until one of them runs.
                cmd.Connection = cnn
                ' If(..., "") sends an empty string rather than Nothing. A parameter whose value
                ' is Nothing counts as not supplied, and the server would reject the query.
                cmd.Parameters.AddWithValue("@Tabla", If(Tabla_F, ""))
                cmd.Parameters.AddWithValue("@Filtro", If(Filtro_F, ""))
                cmd.Parameters.AddWithValue("@NumeroD", If(NumeroD_F, ""))
                cmd.Parameters.AddWithValue("@CodTarj", If(CodTarj_F, ""))
                cmd.Parameters.AddWithValue("@FechaDesde", If(FechaDesde, ""))
                cmd.Parameters.AddWithValue("@FechaHasta", If(FechaHasta, ""))
                ' ExecuteNonQuery returns -1 for a SELECT, so this branch is taken, and Fill then
                ' runs the query a second time.
                If cmd.ExecuteNonQuery <> 0 Then
                    Using tbl As New DataTable
                        Using adp As New SqlDataAdapter(cmd)
                            adp.Fill(tbl)
                            MostrarTransDetalladasInstPag = tbl
                        End Using
                    End Using
                Else
                    MostrarTransDetalladasInstPag = Nothing
                End If
            End Using
        Catch XC As Exception
            ' Any error, including a missing view, ends here with a message and a Nothing result.
            ' Callers must check for Nothing before binding the result.
            MessageBox.Show(XC.Message, "Error al mostrar movimientos de RapidPag ! ! !", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MostrarTransDetalladasInstPag = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Lists sales invoices ('A' as FAC) and returns ('B' as DEV) with customer data. The range
    ''' ends at 23:59:00 of the last day. NOLOCK reads rows that are not yet committed.
    ''' </summary>
    Function MostrarSafactPago(Filtro_F As String, Fdesde_F As String, Fhasta_F As String) As DataTable
        Dim comand_F1 As String = ""
        ' Prefix match on the customer name stored on the invoice, on the document number or on
        ' NumeroF. An empty Filtro adds no clause.
        If Filtro_F <> "" Then
            comand_F1 = "AND (A.Descrip LIKE @Filtro + '%' OR A.NumeroD LIKE @Filtro + '%' OR A.NumeroF LIKE @Filtro + '%') "
        End If
        Try
            ' Conexion prepares the shared cnn, and the Finally below closes it.
            Conexion()
            cmd = New SqlCommand("SET DATEFORMAT YMD;
	SELECT 
		CASE 
			WHEN TipoFac='A' THEN 'FAC' 
			WHEN TipoFac='B' THEN 'DEV' 
		END AS TipoDoc,
		A.FechaE,A.NumeroD,A.NumeroF,A.Descrip,
		C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
		CAST(A.MtoTotal AS decimal (16,2)) AS MtoTotal,
		A.Contado,A.Credito,
		A.CancelA,A.CancelE,A.CancelC,A.CancelT,
		A.TipoFac,A.CodClie 
	FROM SAFACT A WITH(NOLOCK) 
	    LEFT JOIN SACLIE C WITH(NOLOCK) ON C.CodClie=A.CodClie
	WHERE A.TipoFac IN('A','B') AND A.FechaE BETWEEN @Fdesde + ' 00:00' AND @Fhasta + ' 23:59' " & comand_F1)
            ' Unlike the detailed listing, the date range is always in the WHERE, so both dates
            ' must be given as year-month-day text. An Fdesde equal to Fhasta returns that one
            ' day. MtoTotal is cast to two decimals, so a stored 12.345 comes back as 12.35.
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@Filtro", If(Filtro_F, ""))
            cmd.Parameters.AddWithValue("@Fdesde", If(Fdesde_F, ""))
            cmd.Parameters.AddWithValue("@Fhasta", If(Fhasta_F, ""))
            With cmd
                .CommandType = CommandType.Text
                ' 1800 seconds is a thirty-minute limit.
                .CommandTimeout = 1800
            End With
            If cmd.ExecuteNonQuery <> 0 Then
                Using tbl As New DataTable
                    Using adp As New SqlDataAdapter(cmd)
                        adp.Fill(tbl)
                        MostrarSafactPago = tbl
                    End Using
                End Using
            Else
                MostrarSafactPago = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar formas de pago ! ! !", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MostrarSafactPago = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Rewrites how the selected invoices were paid, using the amounts typed on Form10. For each
    ''' invoice the batch makes sure a TipoCxc 10 receivable exists, and it replaces or creates the
    ''' TipoCxc 41 payment document and its SAPAGCXC link with the new paid total. It then copies
    ''' the amounts into SAFACT and the receivable, rebuilds the cash and cheque rows in SAIPAVTA
    ''' and recomputes SAFACT.ImpuestoD.
    ''' </summary>
    Sub ModificarSafactInstr()
        ' SAIPAVTA names its payment code column CodPago or CodTarj depending on the database. The
        ' name is read first and spliced into the batch text, because a parameter cannot stand for
        ' a column name.
        Dim CodTarj As String = VerCampCodTarj()
        ' The connection opens only after the column name is known. The batch then runs on this
        ' one connection for every selected row.
        Conexion()
        Dim SQL As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION OPERACIONCXC
	SET DATEFORMAT YMD
	DECLARE @NUMERRORS INT
	SET @NUMERRORS=0
    DECLARE @CODSUCU VARCHAR(10),@NumReg VARCHAR(20),@NRORECIBOP VARCHAR(20),@MTOPAGADO DECIMAL(28,4),@NROUNICOCXC INT,@MTODEDU DECIMAL(28,4),@NROPPAL INT,@FECHACXC DATETIME
    SET @CODSUCU=(SELECT TOP 1 CodSucu FROM SACONF WITH (NOLOCK))
    SET @MTOPAGADO=@CancelT+@CancelC+@CancelE
IF NOT EXISTS(SELECT * FROM SAACXC WHERE CodClie=@CodClie AND NumeroD=@NumeroD AND TipoCxc=10)
	BEGIN
		INSERT INTO SAACXC 
            (CodSucu,CodClie,FechaI,FechaE,FechaV,FechaT,FechaR,CodEsta,CodUsua,CodOper,CodVend,NumeroD,NumeroT,NroCtrol,
		    TipoCxc,Document,Notas1,Notas2,Notas3,Notas4,Notas5,Notas6,Notas7,Notas8,Notas9,Notas10,
            Monto,MontoNeto,MtoTax,RetenIVA,OrgTax,Saldo,SaldoOrg,MontoMEx,SaldoMEx,
		    BaseImpo,TExento,CancelI,CancelA,CancelE,CancelC,CancelT,CancelG,CancelP,Factor)
            SELECT 
		        CodSucu,CodClie,FechaI,FechaE,FechaV,FechaT,FechaR,CodEsta,CodUsua,CodOper,CodVend,NumeroD,NumeroT,NroCtrol,
		        10,'FACT. ' + NumeroD,Notas1,Notas2,Notas3,Notas4,Notas5,Notas6,Notas7,Notas8,Notas9,Notas10,
		        MtoTotal,Monto,MtoTax,RetenIVA,MtoTax,@Credito,MtoTotal,IIF(Factor>1,MtoTotal/Factor,0),IIF(Factor>1,@Credito/Factor,0),
		        TGravable,TExento,CancelI,CancelA,CancelE,CancelC,CancelT,CancelG,CancelP,Factor
		        FROM SAFACT WHERE TipoFac='A' AND CodClie=@CodClie AND NumeroD=@NumeroD
                SET @NUMERRORS=@NUMERRORS+@@ERROR
		        UPDATE SAFACT SET FromTran=0 WHERE CodClie=@CodClie AND NumeroD=@NumeroD AND TipoFac='A'
                SET @NUMERRORS=@NUMERRORS+@@ERROR
	END;
            SET @NumReg=(SELECT NroUnico FROM SAACXC WITH (NOLOCK) WHERE CodClie=@CodClie AND NumeroD=@NumeroD AND TipoCxC=10)
            SET @NUMERRORS=@NUMERRORS+@@ERROR
            SET @NROPPAL=(SELECT NroUnico FROM SAACXC WHERE CodClie=@CodClie AND NumeroN = @NumeroD AND TipoCxc=41)
            SET @NUMERRORS=@NUMERRORS+@@ERROR
IF EXISTS(SELECT * FROM SAPAGCXC WHERE NroRegi = @NumReg) 
	BEGIN
        SELECT @NROPPAL=NroPpal,@FECHACXC=FechaE FROM SAPAGCXC WHERE NroRegi = @NumReg
        DELETE FROM SAPAGCXC WHERE NroRegi = @NumReg
        SET @NUMERRORS=@NUMERRORS+@@ERROR
        UPDATE SAACXC SET Monto = (SELECT ISNULL(SUM(Monto),0) FROM SAPAGCXC WHERE NroPpal = @NROPPAL) WHERE NroUnico=@NROPPAL
        SET @NUMERRORS=@NUMERRORS+@@ERROR

        IF @MTOPAGADO>0
            BEGIN
                INSERT INTO SAPAGCXC 
                    (CodSucu,NroPpal,NroRegi,CodClie,TipoCxc,MontoDocA,Monto,NumeroD,Descrip,FechaE,FechaO,BaseImpo)
                    VALUES (@CODSUCU,@NROPPAL,@NumReg,@CodClie,'10',@Contado, @MTOPAGADO,@NumeroD,'PAGO FACTURA NRO. '+ @NumeroD,@FECHACXC,@FECHACXC,@MTOPAGADO);
                    SET @NUMERRORS=@NUMERRORS+@@ERROR;
            END;
    END;
IF NOT EXISTS(SELECT * FROM SAACXC WHERE CodClie=@CodClie AND NumeroN=@NumeroD AND TipoCxc=41) AND
   NOT EXISTS(SELECT * FROM SAPAGCXC WHERE NroRegi = @NumReg) AND (@MTOPAGADO>0)
	BEGIN
        EXEC SP_DMX_PROXCORREL @CODSUCU,'PrxRecibo',@NRORECIBOP OUTPUT
        SET @NUMERRORS=@NUMERRORS+@@ERROR
		INSERT INTO SAACXC 
            (CodSucu,CodClie,FechaI,FechaE,FechaV,FechaT,FechaR,CodEsta,CodUsua,CodOper,CodVend,
            NumeroD,NumeroN,TipoCxc,Document,
            Monto,MontoNeto,BaseImpo,TExento,
            CancelI,CancelA,CancelE,CancelC,CancelT,CancelG,CancelP)
            SELECT 
		        CodSucu,CodClie,FechaI,FechaE,FechaV,FechaT,FechaR,CodEsta,CodUsua,CodOper,CodVend,
                @NRORECIBOP,NumeroD,41,'PAG FACT ' + NumeroD,
		        @MTOPAGADO,@MTOPAGADO,TGravable,TExento,
                CancelI,CancelA,CancelE,CancelC,CancelT,CancelG,CancelP
		        FROM SAFACT WHERE TipoFac='A' AND CodClie=@CodClie AND NumeroD=@NumeroD
                SET @NUMERRORS=@NUMERRORS+@@ERROR
                SET @NROUNICOCXC=SCOPE_IDENTITY();
        INSERT INTO SAPAGCXC 
            (CodSucu,NroPpal,NroRegi,CodClie,TipoCxc,MontoDocA,Monto,NumeroD,Descrip,FechaE,FechaO,BaseImpo)
            VALUES (@CODSUCU,@NROUNICOCXC,@NumReg,@CodClie,'10',@Contado, @MTOPAGADO,@NumeroD,'PAGO FACTURA NRO. '+ @NumeroD,@FechaE,@FechaE,@MTOPAGADO);
            SET @NUMERRORS=@NUMERRORS+@@ERROR;
            SET @NROPPAL=@NROUNICOCXC 
	END;

    UPDATE SAFACT SET 
        Credito = @Credito, Contado = @MTOPAGADO, CancelE = @CancelE, CancelC = @CancelC, CancelT = @CancelT 
        WHERE CodClie=@CodClie AND NumeroD = @NumeroD AND TipoFac = @TipoFac
        SET @NUMERRORS=@NUMERRORS+@@ERROR
    UPDATE SAACXC SET 
        Saldo = @Credito, CancelE = @CancelE, CancelC = @CancelC, CancelT = @CancelT 
        WHERE CodClie=@CodClie AND NumeroD = @NumeroD AND TipoCxc = '10'
        SET @NUMERRORS=@NUMERRORS+@@ERROR
    UPDATE SAACXC SET 
        Monto = (SELECT ISNULL(SUM(Monto),0) FROM SAPAGCXC WHERE NroPpal = @NROPPAL), 
        CancelE = @CancelE, CancelC = @CancelC, CancelT = @CancelT  
        WHERE NroUnico=@NROPPAL
        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF (SELECT ISNULL(Monto,0) FROM SAACXC WHERE NroUnico=@NROPPAL)=0
        BEGIN
            DELETE FROM SAACXC WHERE NroUnico=@NROPPAL AND TipoCxc = 41
            SET @NUMERRORS=@NUMERRORS+@@ERROR
        END;
    IF @CancelT=0
        BEGIN
            DELETE FROM SAIPAVTA WHERE NumeroD = @NumeroD AND TipoFac=@TipoFac
            SET @NUMERRORS=@NUMERRORS+@@ERROR
            DELETE FROM SAIPACXC WHERE NroPpal = @NumReg
            SET @NUMERRORS=@NUMERRORS+@@ERROR
            UPDATE SAFACT SET ImpuestoD=0 WHERE NumeroD = @NumeroD AND TipoFac=@TipoFac
            SET @NUMERRORS=@NUMERRORS+@@ERROR
        END;
    IF @CancelE>0
        BEGIN
            DELETE FROM SAIPAVTA WHERE NumeroD = @NumeroD AND TipoFac=@TipoFac AND " & CodTarj & "='-EFE-'
            SET @NUMERRORS=@NUMERRORS+@@ERROR
		    INSERT INTO SAIPAVTA (CodSucu,TipoFac,NumeroD," & CodTarj & ",Descrip,TipoPag,TipoTra,FechaE,Monto,Factor)
		                   VALUES('00000',@TipoFac,@NumeroD,'-EFE-','EFECTIVO',0,0,@FechaE,@CancelE,1)
            SET @NUMERRORS=@NUMERRORS+@@ERROR
        END
    ELSE
        BEGIN
            DELETE FROM SAIPAVTA WHERE NumeroD = @NumeroD AND TipoFac=@TipoFac AND " & CodTarj & "='-EFE-'
            SET @NUMERRORS=@NUMERRORS+@@ERROR
        END;
    DECLARE @CODTARJ AS VARCHAR(20)
    SET @CODTARJ=(SELECT TOP 1 CodTarj FROM SATARJ WITH (NOLOCK) WHERE TipoIns='5')
    IF @CancelC>0
        BEGIN
            DELETE FROM SAIPAVTA WHERE NumeroD = @NumeroD AND TipoFac=@TipoFac AND TipoPag='5'
            SET @NUMERRORS=@NUMERRORS+@@ERROR
		    INSERT INTO SAIPAVTA (CodSucu,TipoFac,NumeroD," & CodTarj & ",Descrip,TipoPag,TipoTra,FechaE,Monto,Factor)
		                   VALUES('00000',@TipoFac,@NumeroD,IIF(ISNULL(@CODTARJ,'')='','-CHE-',@CODTARJ),'CHEQUE',5,0,@FechaE,@CancelC,1)
            SET @NUMERRORS=@NUMERRORS+@@ERROR
        END
    ELSE
        BEGIN
            DELETE FROM SAIPAVTA WHERE NumeroD = @NumeroD AND TipoFac=@TipoFac AND TipoPag='5'
            SET @NUMERRORS=@NUMERRORS+@@ERROR
        END;
    DECLARE @IMPUESTOD AS DECIMAL(28,4)
    SET @IMPUESTOD=(SELECT SUM(ImpuestoD) FROM SAIPAVTA  WHERE NumeroD = @NumeroD AND TipoFac = @TipoFac)
        UPDATE SAFACT SET ImpuestoD=ISNULL(@IMPUESTOD,0) WHERE NumeroD = @NumeroD AND TipoFac = @TipoFac
        SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
	ROLLBACK TRANSACTION OPERACIONCXC;
ELSE
COMMIT TRANSACTION OPERACIONCXC;"
        ' Each statement adds @@ERROR to @NUMERRORS, and the batch commits only when the total is
        ' 0. Worked trace: CancelT 0, CancelC 20, CancelE 80 and Credito 0 give @MTOPAGADO 100 and
        ' SAFACT Contado 100. With CancelT 0, all SAIPAVTA rows are removed, then a '-EFE-' row of
        ' 80 and a cheque row of 20 are inserted. The cheque code is the first SATARJ entry with
        ' TipoIns '5', or '-CHE-' when there is none.
        Dim comando As SqlCommand
        comando = New SqlCommand(SQL, cnn)
        ' The receipt number for a new 41 document comes from SP_DMX_PROXCORREL with 'PrxRecibo'.
        ' The new document's NroUnico is taken with SCOPE_IDENTITY and becomes NroPpal of its
        ' SAPAGCXC link.
        With comando
            .CommandType = CommandType.Text
            .CommandTimeout = 1800
        End With
        ' After the amounts are copied, the Monto of the 41 document is the sum of its SAPAGCXC
        ' links. When that sum is 0 the document is deleted. When no such document exists, the IF
        ' compares NULL and deletes nothing.
        Try
            ' Every selected invoice runs the batch as its own transaction with the same amounts
            ' from the form. An exception on one row leaves the earlier invoices committed and
            ' skips the rest. The text boxes are parsed with the current culture.
            For i As Integer = 0 To Form10.Fact.SelectedRows.Count - 1
                With Form10.Fact.SelectedRows(i)
                    ' Clearing comes first because the command is reused; adding the same names
                    ' again would make the command fail from the second invoice on.
                    comando.Parameters.Clear()
                    ' TipoFac from the grid selects which SAFACT row receives the new amounts. A
                    ' receivable created by the batch, however, is always copied from the TipoFac
                    ' 'A' invoice.
                    comando.Parameters.AddWithValue("@CodClie", Convert.ToString(.Cells("CodClie").Value))
                    comando.Parameters.AddWithValue("@NumeroD", Convert.ToString(.Cells("NumeroD").Value))
                    comando.Parameters.AddWithValue("@TipoFac", Convert.ToString(.Cells("TipoFac").Value))
                    ' FechaE becomes the date of the inserted cash and cheque rows and of a newly
                    ' created payment link. An existing link is re-inserted with its own earlier
                    ' date.
                    comando.Parameters.AddWithValue("@FechaE", Convert.ToDateTime(.Cells("FechaE").Value))
                    ' @Contado only goes into MontoDocA of the payment link. SAFACT.Contado is set
                    ' to the computed paid total instead.
                    comando.Parameters.AddWithValue("@Contado", Convert.ToDecimal(Form10.Label13.Text))
                    ' @Credito becomes SAFACT.Credito and the Saldo of the 10 receivable. When
                    ' that receivable is first created with a Factor above 1, SaldoMEx is Credito
                    ' over Factor, so Credito 300 at Factor 30 gives 10.
                    comando.Parameters.AddWithValue("@Credito", Convert.ToDecimal(Form10.TextBox2.Text))
                    ' A zero CancelT removes every SAIPAVTA row of the invoice and the SAIPACXC
                    ' rows under its receivable, and then the cash and cheque rows are rebuilt. A
                    ' nonzero value leaves the other instrument rows in place.
                    comando.Parameters.AddWithValue("@CancelT", Convert.ToDecimal(Form10.TextBox3.Text))
                    ' A positive CancelC replaces any TipoPag 5 rows with one cheque row for that
                    ' amount. Zero only deletes them.
                    comando.Parameters.AddWithValue("@CancelC", Convert.ToDecimal(Form10.TextBox4.Text))
                    ' CancelE works the same way for the '-EFE-' row with factor 1. The paid total
                    ' is CancelT plus CancelC plus CancelE, so 50, 20 and 30 give 100. When the
                    ' total is 0, no new 41 document is created.
                    comando.Parameters.AddWithValue("@CancelE", Convert.ToDecimal(Form10.TextBox5.Text))
                    comando.ExecuteNonQuery()
                End With
            Next
            ' The message appears only after the loop has run every selected row without an
            ' exception.
            MsgBox("Cambio de instrumentos exitoso", MsgBoxStyle.Information, "Insertar")
        Catch xc As Exception
            MessageBox.Show(xc.Message, "Error al Modificar Instrumento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' The dynamic column is aliased back to CodTarj, so callers always see one column name. The
    ''' INNER JOIN drops payment rows whose code has no SATARJ entry. Factor is SATARJ.Monto, and
    ''' IGTF is the payment's own ImpuestoD. On failure only a generic message is shown and Nothing
    ''' is returned.
    ''' </summary>
    Function MostrarPagosCancelT(TipoFac_F As String, NumeroD_F As String) As DataTable
        ' The name is read before opening, because VerCampCodTarj closes the shared cnn when it
        ' returns.
        Dim CodTarj As String = VerCampCodTarj()
        Try
            Conexion()
            cmd = New SqlCommand("		
        SELECT 
			A." & CodTarj & " CodTarj,A.Descrip,
			ISNULL(A.Monto,0) AS Monto,
            ISNULL(A.ImpuestoD,0) AS IGTF,
			CAST(FLOOR(CAST(A.FechaE AS FLOAT))AS DATETIME) FechaE,
			TipoFac,NumeroD,B.Descrip AS DesTarj,A.NroUnico,A.Impuesto,A.RetencT,B.TipoIns,ISNULL(B.Monto,0) Factor,B.TipoTra,ISNULL(A.MontoMEx,0) MontoMEx,ISNULL(B.ImpuestoD,0) ImpuestoD
		FROM SAIPAVTA A
		INNER JOIN SATARJ B on B.CodTarj = A." & CodTarj & "
		WHERE NumeroD=@NumeroD AND TipoFac=@TipoFac")
            ' FechaE is truncated to midnight, so a payment at 15:30 shows the start of its day.
            ' Monto, IGTF, Factor, MontoMEx and the instrument's ImpuestoD come back as 0 instead
            ' of NULL.
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@NumeroD", If(NumeroD_F, ""))
            cmd.Parameters.AddWithValue("@TipoFac", If(TipoFac_F, ""))
            If cmd.ExecuteNonQuery <> 0 Then
                Using tbl As New DataTable
                    Using adp As New SqlDataAdapter(cmd)
                        adp.Fill(tbl)
                        MostrarPagosCancelT = tbl
                    End Using
                End Using
            Else
                MostrarPagosCancelT = Nothing
            End If
        Catch ex As Exception
            MsgBox("Error al ejecutar Query Mostrar SAEMEC!", MsgBoxStyle.Exclamation, "Alerta de comando")
            MostrarPagosCancelT = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns 'CodPago' when SAIPAVTA has that column and 'CodTarj' otherwise. On failure it
    ''' returns Nothing, which concatenates as an empty string, so the SQL it is spliced into lacks
    ''' a column name.
    ''' </summary>
    Function VerCampCodTarj() As String
        Try
            ' This opens the shared cnn and closes it again in Finally, so every caller reads the
            ' name before opening its own connection.
            Conexion()
            ' The value stays empty only if no row is read. The IF/ELSE always sets @CAMPO, so the
            ' query returns one row.
            Dim CodTarjV As String = ""
            Dim com As String = "DECLARE @CAMPO VARCHAR(10)
IF EXISTS(SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodPago' AND TABLE_NAME ='SAIPAVTA')
	SET @CAMPO='CodPago' ELSE SET @CAMPO='CodTarj'
SELECT @CAMPO CodTarj"
            Dim cmd As New SqlCommand(com, cnn)
            ' Closing cnn in Finally also ends this reader.
            Dim dr As SqlDataReader = cmd.ExecuteReader
            If dr.Read() Then
                CodTarjV = dr("CodTarj").ToString
            End If
            VerCampCodTarj = CodTarjV
        Catch XC As Exception
            MessageBox.Show(XC.Message, "Error mostrando version de SAIPAVTA", MessageBoxButtons.OK, MessageBoxIcon.Error)
            VerCampCodTarj = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Active instruments except TipoIns 7 and 8.
    ''' </summary>
    Function MostrarInstrumentosPagos(ByRef CodTarj_F As String, Filtro_F As String) As Data.DataTable
        Dim comand_F1 As String = ""
        Dim comand_F2 As String = ""
        ' CodTarj is an exact match and Filtro a prefix on code or description. Both can apply
        ' together, so CodTarj 'X' with Filtro 'Y' returns nothing unless that row's code or
        ' description also starts with Y.
        If CodTarj_F <> "" Then
            comand_F1 = "AND CodTarj=@CodTarj "
        End If
        If Filtro_F <> "" Then
            comand_F2 = "AND (CodTarj LIKE @Filtro + '%' OR Descrip LIKE @Filtro + '%') "
        End If
        Try
            Conexion()
            ' TipoIns 7 and 8 are the types the detailed bank postings label RET-IVA and RET-ISLR.
            cmd = New SqlCommand("SELECT * FROM SATARJ WHERE Activo=1 AND (TipoIns NOT IN(7,8)) " & comand_F1 & comand_F2)
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@CodTarj", If(CodTarj_F, ""))
            cmd.Parameters.AddWithValue("@Filtro", If(Filtro_F, ""))
            If cmd.ExecuteNonQuery <> 0 Then
                Using tbl As New Data.DataTable
                    Using adp As New SqlDataAdapter(cmd)
                        adp.Fill(tbl)
                        MostrarInstrumentosPagos = tbl
                    End Using
                End Using
            Else
                MostrarInstrumentosPagos = Nothing
            End If
        Catch XC As Exception
            MessageBox.Show(XC.Message, "Error al Mostrar SATARJ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MostrarInstrumentosPagos = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Active instruments of TipoIns 0 only.
    ''' </summary>
    Function MostrarMonedasInstPagos(ByRef CodTarj_F As String, Filtro_F As String) As Data.DataTable
        Dim comand_F1 As String = ""
        Dim comand_F2 As String = ""
        If CodTarj_F <> "" Then
            comand_F1 = "AND CodTarj=@CodTarj "
        End If
        If Filtro_F <> "" Then
            comand_F2 = "AND (CodTarj LIKE @Filtro + '%' OR Descrip LIKE @Filtro + '%') "
        End If
        Try
            Conexion()
            ' TipoIns 0 is one of the types 0, 1 and 2 that the grouped bank postings accept.
            cmd = New SqlCommand("SELECT * FROM SATARJ WHERE Activo=1 AND TipoIns=0 " & comand_F1 & comand_F2)
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@CodTarj", If(CodTarj_F, ""))
            cmd.Parameters.AddWithValue("@Filtro", If(Filtro_F, ""))
            If cmd.ExecuteNonQuery <> 0 Then
                Using tbl As New Data.DataTable
                    Using adp As New SqlDataAdapter(cmd)
                        adp.Fill(tbl)
                        MostrarMonedasInstPagos = tbl
                    End Using
                End Using
            Else
                MostrarMonedasInstPagos = Nothing
            End If
        Catch XC As Exception
            MessageBox.Show(XC.Message, "Error al Mostrar SATARJ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MostrarMonedasInstPagos = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' All current payment rows of the invoice are deleted first, in a separate command. A failure
    ''' partway through the inserts leaves only the rows inserted so far. Grid rows with Monto 0 or
    ''' less are skipped. Impuesto and RetencT are the amount times the instrument's rate over 100,
    ''' so 200 at 3 gives 6. A missing rate row leaves them NULL. Cell values are parsed from their
    ''' formatted text with the current culture.
    ''' </summary>
    Sub InsertarInstrumentoPago(ByRef TipoFac_F As String, NumeroD_F As String)
        ' Three steps in order: the column name, the delete, then Conexion. The first two each
        ' close the shared cnn when they finish, so the connection for the inserts has to be
        ' opened last.
        Dim CodTarj As String = VerCampCodTarj()
        BorrarInstrumentoPago(TipoFac_F, NumeroD_F)
        Conexion()
        Dim SQL As String = "SET DATEFORMAT YMD;
    DECLARE @COMI Decimal (12,2)
	DECLARE @ISLR Decimal (12,2)
        SET @COMI=(SELECT TOP 1 Impuesto FROM SATARJ   WITH (NOLOCK) WHERE CodTarj=@CodPago)
		SET @ISLR=(SELECT TOP 1 Monto    FROM SARGOTJT WITH (NOLOCK) WHERE CodTarj=@CodPago AND NroUnico=1)
            INSERT INTO SAIPAVTA(CodSucu,TipoFac,NumeroD," & CodTarj & ",Descrip,Monto,FechaE,Impuesto,RetencT,TipoPag,Factor,TipoTra,MontoMEx,ImpuestoD) 
				         VALUES ('00000',@TipoFac_F,@NumeroD_F,@CodPago,@Descrip,@Monto,@FechaE,@Monto*(@COMI/100),@Monto*(@ISLR/100),@TipoPag,@Factor,@TipoTra,@MontoMEx,@ImpuestoD);"
        ' @COMI and @ISLR are declared as decimal(12,2), so a rate of 2.555 is used as 2.56. Each
        ' row is stored under the method's TipoFac_F and NumeroD_F arguments, not under the
        ' TipoFac and NumeroD cells.
        Dim cmd As New SqlCommand(SQL, cnn)
        Try
            For i As Integer = 0 To Form11.DataPago.Rows.Count - 1
                With Form11.DataPago.Rows(i)
                    ' The test reads the raw Value, while the inserted amount is parsed from
                    ' FormattedValue. A Monto of 0 or less, such as a cleared line, is never sent.
                    If CDec(.Cells("Monto").Value) > 0 Then
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@TipoFac_F", If(TipoFac_F, ""))
                        cmd.Parameters.AddWithValue("@NumeroD_F", If(NumeroD_F, ""))
                        ' The grid column CodTarj feeds @CodPago. That value is written into
                        ' whichever column VerCampCodTarj reported, and it is also the key for
                        ' both rate lookups.
                        cmd.Parameters.AddWithValue("@CodPago", Convert.ToString(.Cells("CodTarj").FormattedValue))
                        cmd.Parameters.AddWithValue("@Descrip", Convert.ToString(.Cells("Descrip").FormattedValue))
                        cmd.Parameters.AddWithValue("@Monto", Convert.ToDecimal(.Cells("Monto").FormattedValue))
                        cmd.Parameters.AddWithValue("@FechaE", Convert.ToDateTime(.Cells("FechaE").FormattedValue))
                        cmd.Parameters.AddWithValue("@TipoFac", Convert.ToString(.Cells("TipoFac").FormattedValue))
                        cmd.Parameters.AddWithValue("@NumeroD", Convert.ToString(.Cells("NumeroD").FormattedValue))
                        ' The instrument type from the TipoIns cell is stored as TipoPag.
                        cmd.Parameters.AddWithValue("@TipoPag", Convert.ToString(.Cells("TipoIns").FormattedValue))
                        cmd.Parameters.AddWithValue("@Factor", Convert.ToDecimal(.Cells("Factor").FormattedValue))
                        cmd.Parameters.AddWithValue("@MontoMEx", Convert.ToDecimal(.Cells("MontoMEx").FormattedValue))
                        cmd.Parameters.AddWithValue("@TipoTra", Convert.ToString(.Cells("TipoTra").FormattedValue))
                        ' IGTF becomes the row's ImpuestoD, which ActualizarImpuestoD then totals
                        ' into SAFACT.
                        cmd.Parameters.AddWithValue("@ImpuestoD", Convert.ToDecimal(.Cells("IGTF").FormattedValue))
                        cmd.ExecuteNonQuery()
                    End If
                End With
            Next i
            ' Runs after all inserts so that SAFACT.ImpuestoD equals the sum of the new rows.
            ActualizarImpuestoD(TipoFac_F, NumeroD_F)
        Catch xc As Exception
            MessageBox.Show(xc.Message, "Error al Insertar Instrumento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Sets SAFACT.ImpuestoD to the total of the invoice's SAIPAVTA ImpuestoD values, so rows of 3
    ''' and 1.5 give 4.5. It opens and closes the shared cnn itself, so the caller's connection is
    ''' closed when it returns.
    ''' </summary>
    Sub ActualizarImpuestoD(ByRef TipoFac_F As String, NumeroD_F As String)
        Conexion()
        ' SUM over no rows is NULL, and ISNULL turns that into 0. An invoice with no payment rows
        ' therefore ends with ImpuestoD 0.
        Dim SQL As String = "DECLARE @MTO_IMPD AS DECIMAL(28,4)
    SET @MTO_IMPD=(SELECT SUM(ImpuestoD) FROM SAIPAVTA WHERE NumeroD =@NumeroD AND TipoFac =@TipoFac)
        UPDATE SAFACT SET ImpuestoD=ISNULL(@MTO_IMPD,0)
        WHERE NumeroD =@NumeroD AND TipoFac =@TipoFac"
        Dim cmd As New SqlCommand(SQL, cnn)
        cmd.Parameters.AddWithValue("@NumeroD", If(NumeroD_F, ""))
        cmd.Parameters.AddWithValue("@TipoFac", If(TipoFac_F, ""))
        Try
            cmd.ExecuteNonQuery()
        Catch xc As Exception
            MessageBox.Show(xc.Message, "Error al modificar ImpuestoD", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Opens and closes the shared cnn itself. A failure is only shown, and InsertarInstrumentoPago
    ''' goes on to insert anyway.
    ''' </summary>
    Sub BorrarInstrumentoPago(ByRef TipoFac_F As String, NumeroD_F As String)
        Conexion()
        ' Removes every payment row of the invoice regardless of instrument.
        Dim SQL As String = "DELETE FROM SAIPAVTA WHERE NumeroD =@NumeroD AND TipoFac =@TipoFac"
        Dim cmd As New SqlCommand(SQL, cnn)
        cmd.Parameters.AddWithValue("@NumeroD", If(NumeroD_F, ""))
        cmd.Parameters.AddWithValue("@TipoFac", If(TipoFac_F, ""))
        Try
            cmd.ExecuteNonQuery()
        Catch xc As Exception
            MessageBox.Show(xc.Message, "Error al Borrar Instrumento pago", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    Function Ejecutar_SP_Bancos_Ventas_Agrupados(ByRef DGV As DataGridView, FechaE_F As String, CodTarj_F As String, CodOper_F As String, CodBanc_F As String, CtaCred_F As String, Panel As Panel, ProgresBar As ProgressBar, Label1 As Label, Label2 As Label, Label3 As Label, Boton1 As Button, Boton2 As Button) As String
        Dim ERRORES As Integer = 0, DetaER As String = ""
        Try
            ' x drives both the progress maximum and the percentage. With 0 rows the loop never
            ' runs, so 100 / x is never evaluated.
            Dim x As Integer = DGV.RowCount, y As Integer = 0
            'Asignando valores al progresbar
            ProgresBar.Maximum = x
            ProgresBar.Minimum = 0
            Conexion()
            Dim SQL As String = "", SQL_IT As String = "", SQL_CM As String = ""
            ' These values go into the batch text as literals, not parameters, so single quotes
            ' are doubled to keep them inside their string.
            Dim FechaEv As String = Replace(FechaE_F, "'", "''"), CodTarjv As String = Replace(CodTarj_F, "'", "''"), CodUsuav As String = Replace(My.Settings.CodUsua, "'", "''")
            Dim CodEstav As String = Replace(Estacion, "'", "''"), CodOperv As String = Replace(CodOper_F, "'", "''"), CodBancv As String = Replace(CodBanc_F, "'", "''"), CtaCredv As String = Replace(CtaCred_F, "'", "''")
            Dim Movimiento As Integer = 0
            ' Movimiento numbers the row lines from 1, which leaves NLinea 0 for the bank line.
            ' The final total sums only NLinea above 0.
            For i As Integer = 0 To DGV.Rows.Count - 1
                Dim Row As DataGridViewRow = DGV.Rows(i)
                Panel.Refresh()
                Label1.Refresh()
                Label2.Refresh()
                ProgresBar.Refresh()
                ProgresBar.Value = i + 1
                Movimiento += 1
                Dim NumeroDv As String = Replace(Row.Cells("NumeroD").Value, "'", "''")
                Dim CodClie As String = Replace(Row.Cells("Codigo").Value, "'", "''")
                Dim Nombre As String = Replace(Row.Cells("Nombre").Value, "'", "''")
                ' InvariantCulture writes the amount with a dot as decimal separator and no
                ' grouping, so 1234.5 goes into the SQL as 1234.5 whatever the machine's culture.
                ' It is spliced as a bare number, not quoted.
                Dim Monto As String = Convert.ToDecimal(Row.Cells("Monto").Value).ToString(CultureInfo.InvariantCulture)
                ' A date written as yyyyMMdd is read the same way under any DATEFORMAT.
                Dim FechaN As String = Convert.ToDateTime(Row.Cells("FechaE").Value).ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                ' Each tuple puts the amount in both Monto and MtoCr, with EncOpe 0 and CDCD 2.
                ' The @ names inside it are batch variables resolved when the batch runs, because
                ' the tuples are pasted into the INSERT further down.
                SQL_IT = "                                                (@NOpe,@CtaCred,@CodBanc," & Movimiento & ",@CodUsua,@CodOper,@CodEsta,0,2,'" & FechaN & "','PAGO A FACT. " & NumeroDv & " Cliente: " & CodClie & "'," & Monto & "," & Monto & ",1,'" & CodClie & "','" & Nombre & "',@CodSucu,@NumeroT),"
                SQL_CM = SQL_CM + vbCrLf & SQL_IT
                ' 100 / x is floating-point division, and the result is rounded when stored in the
                ' Integer y. With 3 rows the steps show 33, 67 and 100.
                y = (100 / x) * (i + 1)
                'Moviendo ProgresBar
                Label1.Text = Row.Cells("Descrip").Value & " CARGADO..."
                Label2.Text = y & "%  Completado"
                Label1.Refresh()
                Label2.Refresh()
                If i = x Then Exit For
            Next

            ' Trim removes surrounding spaces and TrimEnd removes the comma after the last tuple.
            ' With an empty grid the INSERT has no VALUES, the batch fails to compile and
            ' execution ends in the Catch.
            SQL_CM = Trim(SQL_CM).TrimEnd(","c)
            SQL = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION PORLOTE
		SET DATEFORMAT YMD;
		DECLARE
			@FechaE  VARCHAR(20),
			@CodTarj VARCHAR(20),
            @DesTarj VARCHAR(40),
			@CodUsua VARCHAR(20),
			@CodEsta VARCHAR(20),
			@CodOper VARCHAR(10),
			@CodBanc VARCHAR(20),
			@CtaCred VARCHAR(20),
			@NumeroT VARCHAR(20),
			@NUMERRORS INT,
			@NOpe INT,
			@NOpe4 INT,
			@Monto DECIMAL(28,4),
			@CodSucu VARCHAR(5),
			@TipoInst INT,
			@TIPODES VARCHAR(60);
		SET @NUMERRORS=0;
        SET @FechaE= '" & FechaEv & "'
        SET @CodTarj='" & CodTarjv & "'
        SET @CodUsua='" & CodUsuav & "'
        SET @CodEsta='" & CodEstav & "'
        SET @CodOper='" & CodOperv & "'
        SET @CodBanc='" & CodBancv & "'
        SET @CtaCred='" & CtaCredv & "'
		SELECT TOP 1 @TipoInst=TipoIns,@TIPODES=Descrip,@DesTarj=Descrip FROM SATARJ WITH(NOLOCK) WHERE CodTarj=@CodTarj
		IF @TipoInst=0 OR @TipoInst=1 OR @TipoInst=2
			BEGIN
				IF @CodTarj<>''
					BEGIN
						IF @CodBanc<>''
							BEGIN
								SET @TIPODES='CARGA: '+ @TIPODES
								SET @NOpe=ISNULL((SELECT MAX(NOpe+1) FROM SBTRAN),1)
								SET @NOpe4=ISNULL((SELECT MAX(NOpe4+1) FROM SBCONF),1)
								SET @CodSucu=(SELECT TOP 1 CodSucu FROM SACONF)

                                EXEC SP_DMX_PROXCORREL @CodSucu,'PrxDocBanFE',@NumeroT OUTPUT;
                                SET @NUMERRORS=@NUMERRORS+@@ERROR;
								----------------------------------------------------------------------------------------------------
								INSERT INTO SBTRAN (NOpe,NroComp,CodBanc,CRefer,CodUsua,CodOper,CodSucu,CodEsta,Fecha,FechaLib,FecConc,AOD,CDCD,Descripcion,Documento,OBCP,NumeroT)
											 VALUES(@NOpe,@NOpe4,@CodBanc,@CtaCred,@CodUsua,@CodOper,@CODSUCU,@CodEsta,@FechaE,@FechaE,@FechaE,'+',2,@TIPODES,@NUMEROT,'C',@NumeroT)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;

								INSERT INTO SBDTRN (NOpe,CodCta,CodBanc,NLinea,CodUsua,CodOper,CodEsta,EncOpe,CDCD,Fecha,Descripcion,CodSucu,NumeroT)
											 VALUES(@NOpe,@CodBanc,@CodBanc,0,@CodUsua,@CodOper,@CodEsta,1,2,@FechaE,@TIPODES,@CodSucu,@NumeroT)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								--------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBDTRN(NOpe,CodCta,CodBanc,NLinea,CodUsua,CodOper,CodEsta,EncOpe,CDCD,Fecha,Descripcion,Monto,MtoCr,SiTercero,CodTercero,Tercero, CodSucu,NumeroT)
											VALUES " & SQL_CM & "
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								----------------------------------------------------------------------------------------------------
								INSERT INTO SBDIFE(CodBanc,NOpe,NLinea,CodUsua,CodEsta,CDCD,Documento,Fecha,FechaLib,Descripcion,TipoOpe,TipoPgo,DescPgo,DctoPgo,FechaC,FechaT,NumeroT)
											VALUES(@CodBanc,@NOpe,0, @CodUsua,@CodEsta,2, @NUMEROT,@FechaE,@FechaE, @TIPODES,1, @CodTarj,@DesTarj,'',GETDATE(),GETDATE(),@NumeroT)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								----------------------------------------------------------------------------------------------------
								SET @Monto=(SELECT ISNULL(SUM(Monto),0) FROM SBDTRN WHERE NOpe=@NOpe AND NLinea>0)
								UPDATE SBBANC SET SaldoAct=SaldoAct+@Monto WHERE CodBanc=@CODBANC
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								UPDATE SBTRAN SET Monto=@Monto, MtoCr=@Monto WHERE NOpe=@NOpe
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								UPDATE SBDTRN SET Monto=@Monto*-1, MtoDb=@Monto WHERE NOpe=@NOpe AND NLinea=0
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								UPDATE SBDIFE SET Monto=@Monto, MontoE=@Monto WHERE NOpe=@NOpe AND NLinea=0
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								UPDATE SBCONF SET NOpe4=@NOpe4+1
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
							END
						ELSE
							SET @NUMERRORS=1005;
				    END
			    ELSE
				    SET @NUMERRORS=1006;
			END
		ELSE
			SET @NUMERRORS=1007;
		IF @NUMERRORS>0
			ROLLBACK TRANSACTION PORLOTE;
		ELSE
			COMMIT TRANSACTION PORLOTE;
SELECT @NUMERRORS AS ERROR,@CodTarj AS CodTarj,@NumeroT AS NumeroD,@CODBANC AS CodBanc,@CtaCred AS CtaCr,@TipoInst AS TipoInst;"
            Label3.Refresh()
            Label3.Text = "Guardando Información espere un momento por favor..."
            Label3.Refresh()
            ' If CodTarj matches no SATARJ row, @TipoInst stays NULL, none of the type tests is
            ' true and the result is 1007. Code 1005 means an empty bank code and 1006 an empty
            ' instrument code.
            Dim cmd As New SqlCommand(SQL, cnn)
            With cmd
                .CommandType = CommandType.Text
                .CommandTimeout = 1800
            End With
            Dim DR As SqlClient.SqlDataReader
            ' The batch always ends with one result row. ERROR above 0 means it rolled back, and
            ' it is turned into an exception that carries the returned values. Compras.NumeroD is
            ' assigned before that check, so it is set even when the batch failed.
            DR = cmd.ExecuteReader()
            If DR.Read() Then
                ' ERROR is 0 only when the batch committed.
                ERRORES = DR("ERROR")
                ' The returned NumeroD is the bank document number from SP_DMX_PROXCORREL. After a
                ' rollback before that call it is NULL, and ToString turns it into an empty
                ' string.
                Compras.NumeroD = DR("NumeroD").ToString
                DetaER = "ERROR: " & DR("ERROR").ToString
                DetaER = DetaER & vbCrLf & "CodTarj: " & DR("CodTarj").ToString
                DetaER = DetaER & vbCrLf & "NumeroD: " & DR("NumeroD").ToString
                DetaER = DetaER & vbCrLf & "CodBanc: " & DR("CodBanc").ToString
                DetaER = DetaER & vbCrLf & "CtaCr: " & DR("CtaCr").ToString
                DetaER = DetaER & vbCrLf & "TipoInst: " & DR("TipoInst").ToString
            End If
            DR.Close()
            If ERRORES > 0 Then
                Throw New ArgumentException("Error ejecutando acción en base de datos!!!" & vbCrLf & DetaER)
            End If
            ' Clearing DetaER makes an empty return value mean success; the Catch returns "Error "
            ' instead.
            DetaER = ""
            Label3.Refresh()
            Label3.Text = "Información guardada con exito"
            Label3.Refresh()
            Boton1.Visible = True
            Boton1.Focus()
            Ejecutar_SP_Bancos_Ventas_Agrupados = DetaER
        Catch ex As Exception
            DetaER = "Error "
            MessageBox.Show(DetaER & vbCrLf & ex.Message, "Error al enviar registros", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Boton1.Visible = False
            ' Only Boton2 is left visible, so the user has to acknowledge the failure before
            ' continuing.
            Boton2.Visible = True
            Boton1.Focus()
            Label3.Text = "A ocurrido un error por favor presione aceptar para continuar"
            Ejecutar_SP_Bancos_Ventas_Agrupados = DetaER
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    Function Ejecutar_SP_Bancos_Ventas_Detallado(ByRef DGV As DataGridView, FechaE_F As String, CodTarj_F As String, CodOper_F As String, CodBanc_F As String, CtaCred_F As String, Panel As Panel, ProgresBar As ProgressBar, Label1 As Label, Label2 As Label, Label3 As Label, Boton1 As Button, Boton2 As Button) As String
        Dim DetaER As String = ""
        Try
            Dim NumeroH As String
            ' One correlative is taken for the whole run and stored as NumeroT on every posted
            ' row, which ties them together. When it comes back empty, nothing is posted and an
            ' empty string is returned, the same as after a normal run.
            NumeroH = PrxCorrel("PrxDocBanFE")
            If NumeroH <> "" Then
                Dim x As Integer = DGV.RowCount, y As Integer = 0
                'Asignando valores al progresbar
                ProgresBar.Maximum = x
                ProgresBar.Minimum = 0
                Conexion()
                Dim SQL As String = ""
                SQL = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION PORLOTE
		SET DATEFORMAT YMD;
		DECLARE
			@NumeroT VARCHAR(20),
			@NUMERRORS INT,
			@NOpe INT,
			@NOpe4 INT,
			@TipoInst INT,
			@TIPODES VARCHAR(60);
		SET @NUMERRORS=0;
		SELECT TOP 1 @TipoInst=TipoIns,@TIPODES=Descrip FROM SATARJ WITH(NOLOCK) WHERE CodTarj=@CodTarj
		IF @TipoInst=3 OR @TipoInst=4 OR @TipoInst=5 OR @TipoInst=6 OR @TipoInst=7 OR @TipoInst=8 OR @TipoInst=9 OR @TipoInst=10
			BEGIN
				IF @CodTarj<>''
					BEGIN
						IF @CodBanc<>''
							BEGIN
	                            SET @TIPODES=(CASE @TipoInst WHEN 3 THEN 'TRANSF' WHEN 4 THEN 'CONSIG' WHEN 5 THEN 'CHEQUE' WHEN 6 THEN 'ANT' WHEN 7 THEN 'RET-IVA' WHEN 8 THEN 'RET-ISLR' WHEN 9 THEN 'FIDEL' WHEN 10 THEN 'GIRO' END)+' '+ @Nombre
								SET @NOpe=ISNULL((SELECT MAX(NOpe+1) FROM SBTRAN),1)
								SET @NOpe4=ISNULL((SELECT MAX(NOpe4+1) FROM SBCONF),1)
                                --------------------------------------------------------------------------------------------------------------------
                                EXEC SP_DMX_PROXCORREL @CodSucu,'PrxDocBanFE',@NumeroT OUTPUT;
                                SET @NUMERRORS=@NUMERRORS+@@ERROR;
								--------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBTRAN (NOpe,NroComp,CodBanc,CRefer,CodUsua,CodOper,CodSucu,CodEsta,Fecha,FechaLib,FecConc,AOD,CDCD,Descripcion,Documento,OBCP,Monto,MtoCr,NumeroT)
											 VALUES(@NOpe,@NOpe4,@CodBanc,@CtaCred,@CodUsua,@CodOper,@CODSUCU,@CodEsta,@FechaE,@FechaF,@FechaE,'+',2,@TIPODES,@NUMEROT,'C',@Monto,@Monto,@NumeroB)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
                                --------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBDTRN (NOpe,CodCta,CodBanc,NLinea,CodUsua,CodOper,CodEsta,EncOpe,CDCD,Fecha,Descripcion,CodSucu,Monto,MtoDb,NumeroT)
											 VALUES(@NOpe,@CodBanc,@CodBanc,0,@CodUsua,@CodOper,@CodEsta,1,2,@FechaE,@TIPODES,@CodSucu,@Monto*-1,@Monto,@NumeroB)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								--------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBDTRN(NOpe,CodCta,CodBanc,NLinea,CodUsua,CodOper,CodEsta,EncOpe,CDCD,Fecha,Descripcion,Monto,MtoCr,SiTercero,CodTercero,Tercero, CodSucu,NumeroT)
											VALUES(@NOpe,@CtaCred,@CodBanc,1,@CodUsua,@CodOper,@CodEsta,0,2,@FechaF,'PAGO A FACT. '+ @NumeroD +' Cliente: '+ @Codigo,@Monto,@Monto,1,@Codigo,@Nombre,@CodSucu,@NumeroB)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								--------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBDIFE(CodBanc,NOpe,NLinea,CodUsua,CodEsta,CDCD,Documento,Fecha,FechaLib,Descripcion,TipoOpe,TipoPgo,DescPgo,DctoPgo,FechaC,FechaT,Monto,MontoE,NumeroT)
											VALUES(@CodBanc,@NOpe,0, @CodUsua,@CodEsta,2, @NUMEROT,@FechaE,@FechaF, @TIPODES,1, @CodTarj,@DesTarj,'',GETDATE(),GETDATE(),@Monto,@Monto,@NumeroB)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								--------------------------------------------------------------------------------------------------------------------
								UPDATE SBBANC SET SaldoAct=SaldoAct+@Monto WHERE CodBanc=@CODBANC
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								UPDATE SBCONF SET NOpe4=@NOpe4+1
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
							END
						ELSE
							SET @NUMERRORS=1005;
				    END
			    ELSE
				    SET @NUMERRORS=1006;
			END
		ELSE
			SET @NUMERRORS=1007;
		IF @NUMERRORS>0
			ROLLBACK TRANSACTION PORLOTE;
		ELSE
			COMMIT TRANSACTION PORLOTE;
SELECT @NUMERRORS AS ERROR,@CodTarj AS CodTarj,@NumeroT AS NumeroD,@CODBANC AS CodBanc,@CtaCred AS CtaCr,@TipoInst AS TipoInst;"
                ' The TIPODES label is the short name of the type followed by the row's Nombre.
                ' Type 3 for a customer named X therefore gives 'TRANSF X'.
                Dim cmd As New SqlCommand(SQL, cnn)
                With cmd
                    .CommandType = CommandType.Text
                    .CommandTimeout = 1800
                End With
                For i As Integer = 0 To DGV.Rows.Count - 1
                    Dim Row As DataGridViewRow = DGV.Rows(i)
                    ProgresBar.Value = i + 1
                    ' Parameters are cleared because the same command runs once per row.
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@NumeroB", Convert.ToString(NumeroH))
                    ' FechaE is passed as text and converted under the batch's SET DATEFORMAT YMD,
                    ' so it must be in year-month-day order.
                    cmd.Parameters.AddWithValue("@FechaE", Convert.ToString(FechaE_F))
                    cmd.Parameters.AddWithValue("@CodTarj", Convert.ToString(CodTarj_F))
                    cmd.Parameters.AddWithValue("@CodUsua", Convert.ToString(My.Settings.CodUsua))
                    cmd.Parameters.AddWithValue("@CodEsta", Convert.ToString(Estacion))
                    cmd.Parameters.AddWithValue("@CodOPer", Convert.ToString(CodOper_F))
                    cmd.Parameters.AddWithValue("@CodBanc", Convert.ToString(CodBanc_F))
                    cmd.Parameters.AddWithValue("@CtaCred", Convert.ToString(CtaCred_F))
                    cmd.Parameters.AddWithValue("@CodSucu", Convert.ToString(My.Settings.CodSucu))
                    cmd.Parameters.AddWithValue("@NumeroD", Convert.ToString(Row.Cells("NumeroD").FormattedValue))
                    cmd.Parameters.AddWithValue("@Codigo", Convert.ToString(Row.Cells("Codigo").FormattedValue))
                    cmd.Parameters.AddWithValue("@Nombre", Convert.ToString(Row.Cells("Nombre").FormattedValue))
                    cmd.Parameters.AddWithValue("@DesTarj", Convert.ToString(Row.Cells("DesTarj").FormattedValue))
                    cmd.Parameters.AddWithValue("@FechaF", Convert.ToDateTime(Row.Cells("FechaE").FormattedValue))
                    ' Monto uses the raw cell Value, so no culture parsing applies, unlike FechaF,
                    ' which is parsed from the formatted text.
                    cmd.Parameters.AddWithValue("@Monto", Convert.ToDecimal(Row.Cells("Monto").Value))
                    Label3.Text = "Guardando Información espere un momento por favor..."
                    Label3.Refresh()
                    ' ExecuteScalar reads ERROR from the closing SELECT. A row rolled back with 1005,
                    ' 1006 or 1007 raises an error here that stops the loop, as SQL exceptions do,
                    ' and both leave the earlier rows committed.
                    Dim ErrorFila As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                    If ErrorFila > 0 Then
                        Throw New ArgumentException("Error ejecutando acción en base de datos!!!" & vbCrLf & "ERROR: " & ErrorFila.ToString)
                    End If
                    ' With 4 rows the percentages shown are 25, 50, 75 and 100.
                    y = (100 / x) * (i + 1)
                    'Moviendo ProgresBar
                    Label1.Text = Row.Cells("Nombre").Value & " CARGADO..."
                    Label2.Text = y & "%  Completado"
                    Label1.Refresh()
                    Label2.Refresh()
                    If i = x Then Exit For
                Next
                Label3.Refresh()
                Label3.Text = "Información guardada con exito"
                Label3.Refresh()
                Boton1.Visible = True
                Boton1.Focus()
            End If
            ' Reached only when nothing threw, including when NumeroH was empty and no row was
            ' posted; in that case Compras.NumeroD becomes empty.
            Compras.NumeroD = NumeroH
            Ejecutar_SP_Bancos_Ventas_Detallado = DetaER
        Catch ex As Exception
            DetaER = "Error "
            MessageBox.Show(DetaER & vbCrLf & ex.Message, "Error al enviar registros", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Boton1.Visible = False
            Boton2.Visible = True
            Boton1.Focus()
            Label3.Text = "A ocurrido un error por favor presione aceptar para continuar"
            Ejecutar_SP_Bancos_Ventas_Detallado = DetaER
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    Function Ejecutar_SP_Bancos_Compras_Agrupados(ByRef DGV As DataGridView, FechaE_F As String, CodTarj_F As String, CodOper_F As String, CodBanc_F As String, CtaDebi_F As String, Panel As Panel, ProgresBar As ProgressBar, Label1 As Label, Label2 As Label, Label3 As Label, Boton1 As Button, Boton2 As Button) As String
        Dim ERRORES As Integer = 0, DetaER As String = ""
        Try
            Dim x As Integer = DGV.RowCount, y As Integer = 0
            'Asignando valores al progresbar
            ProgresBar.Maximum = x
            ProgresBar.Minimum = 0
            Conexion()
            Dim SQL As String = "", SQL_IT As String = "", SQL_CM As String = ""
            ' Quotes are doubled for the same reason as in the sales version. The account goes
            ' into @CtaDebi, which is the CodCta of every row line.
            Dim FechaEv As String = Replace(FechaE_F, "'", "''"), CodTarjv As String = Replace(CodTarj_F, "'", "''"), CodUsuav As String = Replace(My.Settings.CodUsua, "'", "''")
            Dim CodEstav As String = Replace(Estacion, "'", "''"), CodOperv As String = Replace(CodOper_F, "'", "''"), CodBancv As String = Replace(CodBanc_F, "'", "''"), CtaDebiv As String = Replace(CtaDebi_F, "'", "''")
            Dim Movimiento As Integer = 0
            For i As Integer = 0 To DGV.Rows.Count - 1
                Dim Row As DataGridViewRow = DGV.Rows(i)
                Panel.Refresh()
                Label1.Refresh()
                Label2.Refresh()
                ProgresBar.Refresh()
                ProgresBar.Value = i + 1
                Movimiento += 1
                Dim NumeroDv As String = Replace(Row.Cells("NumeroD").Value, "'", "''")
                Dim CodClie As String = Replace(Row.Cells("Codigo").Value, "'", "''")
                Dim Nombre As String = Replace(Row.Cells("Nombre").Value, "'", "''")
                Dim Monto As String = Convert.ToDecimal(Row.Cells("Monto").Value).ToString(CultureInfo.InvariantCulture)
                Dim FechaN As String = Convert.ToDateTime(Row.Cells("FechaE").Value).ToString("yyyyMMdd", CultureInfo.InvariantCulture)
                ' Monto is written with a leading minus and MtoDb without one. The stored line
                ' amount is therefore negative, and the header sum below relies on that sign.
                SQL_IT = "                                                (@NOpe,@CtaDebi,@CodBanc," & Movimiento & ",@CodUsua,@CodOper,@CodEsta,0,3,'" & FechaN & "','PAGO A FACT. " & NumeroDv & " Proveedor: " & CodClie & "',-" & Monto & "," & Monto & ",1,'" & CodClie & "','" & Nombre & "',@CodSucu,@NumeroT),"
                SQL_CM = SQL_CM + vbCrLf & SQL_IT
                y = (100 / x) * (i + 1)
                'Moviendo ProgresBar
                Label1.Text = Row.Cells("Descrip").Value & " CARGADO..."
                Label2.Text = y & "%  Completado"
                Label1.Refresh()
                Label2.Refresh()
                If i = x Then Exit For
            Next

            ' The trailing comma is trimmed as in the sales version, and an empty grid again
            ' leaves an INSERT without VALUES.
            SQL_CM = Trim(SQL_CM).TrimEnd(","c)
            ' The correlative comes from SP_ADM_PROXCORREL, which takes an extra empty argument
            ' compared with the SP_DMX_PROXCORREL call in the sales batch.
            SQL = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION PORLOTE
		SET DATEFORMAT YMD;
		DECLARE
			@FechaE  VARCHAR(20),
			@CodTarj VARCHAR(20),
            @DesTarj VARCHAR(40),
			@CodUsua VARCHAR(20),
			@CodEsta VARCHAR(20),
			@CodOper VARCHAR(10),
			@CodBanc VARCHAR(20),
			@CtaDebi VARCHAR(20),
			@NumeroT VARCHAR(20),
			@NUMERRORS INT,
			@NOpe INT,
			@NOpe4 INT,
			@Monto DECIMAL(28,4),
			@CodSucu VARCHAR(5),
			@TipoInst INT,
			@TIPODES VARCHAR(60);
		SET @NUMERRORS=0;
        SET @FechaE= '" & FechaEv & "'
        SET @CodTarj='" & CodTarjv & "'
        SET @CodUsua='" & CodUsuav & "'
        SET @CodEsta='" & CodEstav & "'
        SET @CodOper='" & CodOperv & "'
        SET @CodBanc='" & CodBancv & "'
        SET @CtaDebi='" & CtaDebiv & "'
		SELECT TOP 1 @TipoInst=TipoIns,@TIPODES=Descrip,@DesTarj=Descrip FROM SATARJ WITH(NOLOCK) WHERE CodTarj=@CodTarj
		IF @TipoInst=0 OR @TipoInst=1 OR @TipoInst=2
			BEGIN
				IF @CodTarj<>''
					BEGIN
						IF @CodBanc<>''
							BEGIN
								SET @TIPODES='CARGA: '+ @TIPODES
								SET @NOpe=ISNULL((SELECT MAX(NOpe+1) FROM SBTRAN),1)
								SET @NOpe4=ISNULL((SELECT MAX(NOpe4+1) FROM SBCONF),1)
								SET @CodSucu=(SELECT TOP 1 CodSucu FROM SACONF)
                                ---------------------------------------------------------------------------------------------------------------------------------------------------------------
                                EXEC SP_ADM_PROXCORREL @CodSucu,'','PrxDocBanFE',@NumeroT OUTPUT;
                                SET @NUMERRORS=@NUMERRORS+@@ERROR;
								---------------------------------------------------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBTRAN (NOpe,NroComp,CodBanc,CodBene,CRefer,CodUsua,CodOper,CodSucu,CodEsta,Fecha,FechaLib,FecConc,AOD,CDCD,Descripcion,Documento,OBCP,NumeroT)
											 VALUES(@NOpe,@NOpe4,@CodBanc,@CodBanc,@CtaDebi,@CodUsua,@CodOper,@CODSUCU,@CodEsta,@FechaE,@FechaE,@FechaE,'-',3,@TIPODES,@NumeroT,'P',@NumeroT)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
                                ---------------------------------------------------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBDTRN (NOpe,CodCta,CodBanc,NLinea,CodUsua,CodOper,CodEsta,EncOpe,CDCD,Fecha,Descripcion,CodSucu,NumeroT)
											 VALUES(@NOpe,@CodBanc,@CodBanc,0,@CodUsua,@CodOper,@CodEsta,1,3,@FechaE,@TIPODES,@CodSucu,@NumeroT)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								---------------------------------------------------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBDTRN(NOpe,CodCta,CodBanc,NLinea,CodUsua,CodOper,CodEsta,EncOpe,CDCD,Fecha,Descripcion,Monto,MtoDb,SiTercero,CodTercero,Tercero, CodSucu,NumeroT)
											VALUES " & SQL_CM & "
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								---------------------------------------------------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBDIFE(CodBanc,NOpe,NLinea,CodUsua,CodEsta,CDCD,Documento,Fecha,FechaLib,Descripcion,TipoOpe,TipoPgo,DescPgo,DctoPgo,FechaC,FechaT,NumeroT)
											VALUES(@CodBanc,@NOpe,0, @CodUsua,@CodEsta,3, @NUMEROT,@FechaE,@FechaE, @TIPODES,1, @CodTarj,@DesTarj,'',GETDATE(),GETDATE(),@NumeroT)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								---------------------------------------------------------------------------------------------------------------------------------------------------------------
								SET @Monto=(SELECT ISNULL(SUM(Monto),0) FROM SBDTRN WHERE NOpe=@NOpe AND NLinea>0)
								UPDATE SBBANC SET SaldoAct=SaldoAct+@Monto WHERE CodBanc=@CODBANC
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								UPDATE SBTRAN SET Monto=@Monto, MtoDb=@Monto*-1 WHERE NOpe=@NOpe
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								UPDATE SBDTRN SET Monto=@Monto*-1, MtoCr=@Monto*-1 WHERE NOpe=@NOpe AND NLinea=0
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								UPDATE SBDIFE SET Monto=@Monto, MontoE=@Monto WHERE NOpe=@NOpe AND NLinea=0
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								UPDATE SBCONF SET NOpe4=@NOpe4+1
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
							END
						ELSE
							SET @NUMERRORS=1005;
				    END
			    ELSE
				    SET @NUMERRORS=1006;
			END
		ELSE
			SET @NUMERRORS=1007;
		IF @NUMERRORS>0
			ROLLBACK TRANSACTION PORLOTE;
		ELSE
			COMMIT TRANSACTION PORLOTE;
SELECT @NUMERRORS AS ERROR,@CodTarj AS CodTarj,@NUMEROT AS NumeroD,@CODBANC AS CodBanc,@CtaDebi AS CtaDb,@TipoInst AS TipoInst;"
            Label3.Refresh()
            Label3.Text = "Guardando Información espere un momento por favor..."
            Label3.Refresh()
            Dim cmd As New SqlCommand(SQL, cnn)
            With cmd
                .CommandType = CommandType.Text
                .CommandTimeout = 1800
            End With
            Dim DR As SqlClient.SqlDataReader
            ' The result row names the account column CtaDb, and DetaER reads it by that name.
            DR = cmd.ExecuteReader()
            If DR.Read() Then
                ERRORES = DR("ERROR")
                Compras.NumeroD = DR("NumeroD").ToString
                DetaER = "ERROR: " & DR("ERROR").ToString
                DetaER = DetaER & vbCrLf & "CodTarj: " & DR("CodTarj").ToString
                DetaER = DetaER & vbCrLf & "NumeroD: " & DR("NumeroD").ToString
                DetaER = DetaER & vbCrLf & "CodBanc: " & DR("CodBanc").ToString
                DetaER = DetaER & vbCrLf & "CtaDb: " & DR("CtaDb").ToString
                DetaER = DetaER & vbCrLf & "TipoInst: " & DR("TipoInst").ToString
            End If
            DR.Close()
            If ERRORES > 0 Then
                Throw New ArgumentException("Error ejecutando acción en base de datos!!!" & vbCrLf & DetaER)
            End If
            DetaER = ""
            Label3.Refresh()
            Label3.Text = "Información guardada con exito"
            Label3.Refresh()
            Boton1.Visible = True
            Boton1.Focus()
            Ejecutar_SP_Bancos_Compras_Agrupados = DetaER
        Catch ex As Exception
            DetaER = "Error "
            MessageBox.Show(DetaER & vbCrLf & ex.Message, "Error al enviar registros", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Boton1.Visible = False
            Boton2.Visible = True
            Boton1.Focus()
            Label3.Text = "A ocurrido un error por favor presione aceptar para continuar"
            Ejecutar_SP_Bancos_Compras_Agrupados = DetaER
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    Function Ejecutar_SP_Bancos_Compras_Detallado(ByRef DGV As DataGridView, FechaE_F As String, CodTarj_F As String, CodOper_F As String, CodBanc_F As String, CtaDebi_F As String, Panel As Panel, ProgresBar As ProgressBar, Label1 As Label, Label2 As Label, Label3 As Label, Boton1 As Button, Boton2 As Button) As String
        Dim DetaER As String = ""
        Try
            Dim NumeroH As String
            ' As in the sales version, a single correlative marks every row of the run. An empty
            ' one skips posting altogether.
            NumeroH = PrxCorrel("PrxDocBanFE")
            If NumeroH <> "" Then
                Dim x As Integer = DGV.RowCount, y As Integer = 0
                'Asignando valores al progresbar
                ProgresBar.Maximum = x
                ProgresBar.Minimum = 0
                Conexion()
                Dim SQL As String = ""
                ' Only working variables are declared here; the values come from the per-row
                ' parameters. @CodSucu comes from My.Settings, and @NumeroB, the run's
                ' correlative, is stored as NumeroT on every insert.
                SQL = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
	BEGIN TRANSACTION PORLOTE
		SET DATEFORMAT YMD;
		DECLARE
			@NUMEROT VARCHAR(20),
			@NUMERRORS INT,
			@NOpe INT,
			@NOpe4 INT,
			@TipoInst INT,
			@TIPODES VARCHAR(60);
		SET @NUMERRORS=0;
		SELECT TOP 1 @TipoInst=TipoIns,@TIPODES=Descrip FROM SATARJ WITH(NOLOCK) WHERE CodTarj=@CodTarj
		IF @TipoInst=3 OR @TipoInst=4 OR @TipoInst=5 OR @TipoInst=6 OR @TipoInst=7 OR @TipoInst=8 OR @TipoInst=9 OR @TipoInst=10
			BEGIN
				IF @CodTarj<>''
					BEGIN
						IF @CodBanc<>''
							BEGIN
	                            SET @TIPODES=(CASE @TipoInst WHEN 3 THEN 'TRANSF' WHEN 4 THEN 'CONSIG' WHEN 5 THEN 'CHEQUE' WHEN 6 THEN 'ANT' WHEN 7 THEN 'RET-IVA' WHEN 8 THEN 'RET-ISLR' WHEN 9 THEN 'FIDEL' WHEN 10 THEN 'GIRO' END)+' '+ @Nombre
								SET @NOpe=ISNULL((SELECT MAX(NOpe+1) FROM SBTRAN),1)
								SET @NOpe4=ISNULL((SELECT MAX(NOpe4+1) FROM SBCONF),1)
                                --------------------------------------------------------------------------------------------------------------------
                                EXEC SP_ADM_PROXCORREL @CodSucu,'','PrxDocBanFE',@NUMEROT OUTPUT;
                                SET @NUMERRORS=@NUMERRORS+@@ERROR;
								--------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBTRAN (NOpe,NroComp,CodBanc,CodBene,CRefer,CodUsua,CodOper,CodSucu,CodEsta,Fecha,FechaLib,FecConc,AOD,CDCD,Descripcion,Documento,OBCP,Monto,MtoDb,NumeroT)
											 VALUES(@NOpe,@NOpe4,@CodBanc,@Codigo,@CtaDebi,@CodUsua,@CodOper,@CODSUCU,@CodEsta,@FechaE,@FechaF,@FechaE,'-',3,@Nombre,@NUMEROT,'P',-@Monto,@Monto,@NumeroB)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
                                --------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBDTRN (NOpe,CodCta,CodBanc,NLinea,CodUsua,CodOper,CodEsta,EncOpe,CDCD,Fecha,Descripcion,CodSucu,Monto,MtoCr,NumeroT)
											 VALUES(@NOpe,@CodBanc,@CodBanc,0,@CodUsua,@CodOper,@CodEsta,1,3,@FechaE,@TIPODES,@CodSucu,@Monto,@Monto,@NumeroB)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								--------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBDTRN(NOpe,CodCta,CodBanc,NLinea,CodUsua,CodOper,CodEsta,EncOpe,CDCD,Fecha,Descripcion,Monto,MtoDb,SiTercero,CodTercero,Tercero, CodSucu,NumeroT)
											VALUES(@NOpe,@CtaDebi,@CodBanc,1,@CodUsua,@CodOper,@CodEsta,0,3,@FechaF,'PAGO A FACT. '+ @NumeroD +' Cliente: '+ @Codigo,-@Monto,@Monto,1,@Codigo,@Nombre,@CodSucu,@NumeroB)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								--------------------------------------------------------------------------------------------------------------------
								INSERT INTO SBDIFE(CodBanc,NOpe,NLinea,CodUsua,CodEsta,CDCD,Documento,Fecha,FechaLib,Descripcion,TipoOpe,TipoPgo,DescPgo,DctoPgo,FechaC,FechaT,Monto,MontoE,NumeroT)
											VALUES(@CodBanc,@NOpe,0, @CodUsua,@CodEsta,3,@NUMEROT,@FechaE,@FechaF,@TIPODES,1, @CodTarj,@DesTarj,'',GETDATE(),GETDATE(),-@Monto,-@Monto,@NumeroB)
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								--------------------------------------------------------------------------------------------------------------------
								UPDATE SBBANC SET SaldoAct=SaldoAct-@Monto WHERE CodBanc=@CODBANC
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
								UPDATE SBCONF SET NOpe4=@NOpe4+1
									SET @NUMERRORS=@NUMERRORS+@@ERROR;
							END
						ELSE
							SET @NUMERRORS=1005;
				    END
			    ELSE
				    SET @NUMERRORS=1006;
			END
		ELSE
			SET @NUMERRORS=1007;
		IF @NUMERRORS>0
			ROLLBACK TRANSACTION PORLOTE;
		ELSE
			COMMIT TRANSACTION PORLOTE;
SELECT @NUMERRORS AS ERROR,@CodTarj AS CodTarj,@NUMEROT AS NumeroD,@CODBANC AS CodBanc,@CtaDebi AS CtaCr,@TipoInst AS TipoInst;"
                Dim cmd As New SqlCommand(SQL, cnn)
                With cmd
                    .CommandType = CommandType.Text
                    .CommandTimeout = 1800
                End With
                For i As Integer = 0 To DGV.Rows.Count - 1
                    Dim Row As DataGridViewRow = DGV.Rows(i)
                    ProgresBar.Value = i + 1
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@NumeroB", Convert.ToString(NumeroH))
                    cmd.Parameters.AddWithValue("@FechaE", Convert.ToString(FechaE_F))
                    cmd.Parameters.AddWithValue("@CodTarj", Convert.ToString(CodTarj_F))
                    cmd.Parameters.AddWithValue("@CodUsua", Convert.ToString(My.Settings.CodUsua))
                    cmd.Parameters.AddWithValue("@CodEsta", Convert.ToString(Estacion))
                    cmd.Parameters.AddWithValue("@CodOPer", Convert.ToString(CodOper_F))
                    cmd.Parameters.AddWithValue("@CodBanc", Convert.ToString(CodBanc_F))
                    cmd.Parameters.AddWithValue("@CtaDebi", Convert.ToString(CtaDebi_F))
                    cmd.Parameters.AddWithValue("@CodSucu", Convert.ToString(My.Settings.CodSucu))
                    cmd.Parameters.AddWithValue("@NumeroD", Convert.ToString(Row.Cells("NumeroD").FormattedValue))
                    cmd.Parameters.AddWithValue("@Codigo", Convert.ToString(Row.Cells("Codigo").FormattedValue))
                    ' Nombre feeds both the TIPODES label and the SBTRAN description.
                    cmd.Parameters.AddWithValue("@Nombre", Convert.ToString(Row.Cells("Nombre").FormattedValue))
                    cmd.Parameters.AddWithValue("@DesTarj", Convert.ToString(Row.Cells("DesTarj").FormattedValue))
                    cmd.Parameters.AddWithValue("@FechaF", Convert.ToDateTime(Row.Cells("FechaE").FormattedValue))
                    cmd.Parameters.AddWithValue("@Monto", Convert.ToDecimal(Row.Cells("Monto").Value))
                    Label3.Text = "Guardando Información espere un momento por favor..."
                    Label3.Refresh()
                    ' ExecuteScalar reads only the first column, ERROR, so the CtaCr alias on the
                    ' account column has no effect here.
                    Dim ErrorFila As Integer = Convert.ToInt32(cmd.ExecuteScalar())
                    If ErrorFila > 0 Then
                        Throw New ArgumentException("Error ejecutando acción en base de datos!!!" & vbCrLf & "ERROR: " & ErrorFila.ToString)
                    End If
                    y = (100 / x) * (i + 1)
                    'Moviendo ProgresBar
                    Label1.Text = Row.Cells("Nombre").Value & " CARGADO..."
                    Label2.Text = y & "%  Completado"
                    Label1.Refresh()
                    Label2.Refresh()
                    If i = x Then Exit For
                Next
                Label3.Refresh()
                Label3.Text = "Información guardada con exito"
                Label3.Refresh()
                Boton1.Visible = True
                Boton1.Focus()
            End If
            ' This is set even when NumeroH was empty and nothing was posted.
            Compras.NumeroD = NumeroH
            Ejecutar_SP_Bancos_Compras_Detallado = DetaER
        Catch ex As Exception
            DetaER = "Error "
            MessageBox.Show(DetaER & vbCrLf & ex.Message, "Error al enviar registros", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Boton1.Visible = False
            Boton2.Visible = True
            Boton1.Focus()
            Label3.Text = "A ocurrido un error por favor presione aceptar para continuar"
            Ejecutar_SP_Bancos_Compras_Detallado = DetaER
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

End Module
