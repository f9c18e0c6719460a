' Keeps two SQL Server views over the sales tables, reads them into DataTables with optional
' filters, and edits, renumbers, reassigns, pays or deletes the sales document selected in a
' DataGridView. Every procedure calls Conexion() before using the shared connection cnn and closes
' cnn in its Finally block, so no procedure leaves it open for the next one. The two query
' functions assign to a cmd that is not declared locally, while the other procedures each build
' their own command. Each view must be dropped by its Borrar procedure before its Crear procedure
' runs, because CREATE VIEW fails on a name that already exists. Errors are shown in a MessageBox
' and not rethrown, and the query functions return Nothing instead of a table.
Imports System.Data.SqlClient
Module DocumentosVentas
    Public TipoFac As String

#Region "DOC VENTAS"

    ''' <summary>
    ''' Drops the pending-documents view only if sysobjects lists it, so calling it when the view is
    ''' absent is a no-op. Run it before CrearVistaDocumentVentas, whose CREATE VIEW fails when the
    ''' name already exists.
    ''' </summary>
    Sub BorrarVistaDocumentVentas()
        Conexion()
        Dim sql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_SAFACT_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_SAFACT_SOLDANEX_FE]
                 END"
        Dim cmd = New SqlCommand(sql, cnn)

        Try
            ' Between this drop and CrearVistaDocumentVentas the view does not exist, so
            ' MostrarEdoCuentaClieDV fails if it runs in that gap.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' A failure is only reported here and the procedure returns normally, so a caller that
            ' runs Borrar and then Crear still reaches the Crear step after a failed drop.
            MessageBox.Show(ex.Message, "Error al Borrar Vista Doc Ventas", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' cnn is closed whether the DROP succeeded or failed, so the next procedure begins
            ' with a closed connection.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same drop-if-exists step for the customer statement view. Run it before
    ''' CrearVistaEdoCtasCxC_DV, in that order.
    ''' </summary>
    Sub BorrarVistaEdoCtasCxC_DV()
        Conexion()
        Dim sql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_DOCUMENT_V_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_DOCUMENT_V_SOLDANEX_FE]
                 END"
        Dim cmd = New SqlCommand(sql, cnn)

        Try
            ' Once this succeeds, MostrarSAACXC fails until CrearVistaEdoCtasCxC_DV has rebuilt
            ' the view.
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Vista VW_ADM_DOCUMENT_V_SOLDANEX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates the view of non-invoice sales documents. Only SAFACT rows with TipoFac F, E, C, D or
    ''' G pass the WHERE, so the ELSE 'OTR' branches of both CASE expressions never fire in this
    ''' view.
    ''' </summary>
    Sub CrearVistaDocumentVentas()
        Conexion()
        ' Each row gets two labels derived from TipoFac: a short TipoDoc code and a Document title
        ' with the number appended. For example, TipoFac 'C' with NumeroD '000123' gives TipoDoc
        ' 'N/E' and Document 'NOTA ENTREGA Nº  000123'. The LEFT JOINs keep a document even when
        ' its operator, client, user or seller code has no match, and the description column is
        ' then NULL. NOLOCK reads take no shared locks, so uncommitted rows can appear. FechaV
        ' falls back to FechaE, and the amount columns fall back to 0 when NULL.
        Dim sql As String = "CREATE VIEW [dbo].[VW_ADM_SAFACT_SOLDANEX_FE] WITH ENCRYPTION AS
                 SELECT CASE 
				 WHEN A.TipoFac='F' THEN 'PRE' 
                 WHEN A.TipoFac='E' THEN 'PED' 
				 WHEN A.TipoFac='C' THEN 'N/E' 
				 WHEN A.TipoFac='D' THEN 'DEV N/E' 
				 WHEN A.TipoFac='G' THEN 'ESP' 
				 ELSE 'OTR' END 'TipoDoc',
                 NumeroD,
                 CASE 
				 WHEN A.TipoFac='F' THEN 'PRESUPUESTO Nº  ' 
                 WHEN A.TipoFac='E' THEN 'PEDIDO Nº  ' 
				 WHEN A.TipoFac='C' THEN 'NOTA ENTREGA Nº  ' 
				 WHEN A.TipoFac='D' THEN 'DEVOLUCION DE NOTA DE ENTREGA Nº  ' 
				 WHEN A.TipoFac='G' THEN 'DOCUMENTO EN ESPERA Nº  ' 
				 ELSE 'OTR' END + A.NumeroD AS 'Document',
                 A.CodClie,C.Descrip DesClie,
                 A.NroCtrol,A.FechaE,ISNULL(A.FechaV, A.FechaE)FechaV,
                 ISNULL(Monto,0)Monto,ISNULL(MtoTax,0)MtoTax,
				 ISNULL(MtoTotal,0)MtoTotal,ISNULL(Contado,0)Contado,ISNULL(Credito,0)Credito,
                 A.TipoFac,A.NumeroR,A.NroUnico,A.OrdenC,
                 A.Notas1,A.Notas2,A.Notas3,A.Notas4,A.Notas5,A.Notas6,A.Notas7,A.Notas8,A.Notas9,A.Notas10, 
				 A.CodOper,B.Descrip DesOper,
				 A.CodUsua,D.Descrip DesUsua,
				 A.CodVend,E.Descrip DesVend,C.ID3
                 FROM  dbo.SAFACT A WITH (NOLOCK) 
				 LEFT JOIN SAOPER B WITH (NOLOCK) ON B.CodOper=A.CodOper 
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 LEFT JOIN SAVEND E WITH (NOLOCK) ON E.CodVend=A.CodVend
				 WHERE TipoFac IN('F','E','C','D','G')"
        ' CREATE VIEW must be the first statement of its batch, which is why the existence check
        ' and the DROP run as a separate command in the Borrar procedure.
        Dim cmd = New SqlCommand(sql, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista Doc Ventas", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates the customer statement view as a UNION ALL of seven SELECTs. The first reads
    ''' receivable movements from SAACXC. The next five recast SAFACT rows as movements: FAC and PAG
    ''' rows for FromTran=1 TipoFac 'A' invoices, RetIVA, RetISLR, and DEV rows for TipoFac 'B'. The
    ''' last repeats the pending documents of VW_ADM_SAFACT_SOLDANEX_FE.
    ''' </summary>
    Sub CrearVistaEdoCtasCxC_DV()
        Conexion()
        ' UNION ALL takes its column names from the first SELECT, so the client name column is
        ' named Descrip even though later branches alias it DesClie, and MostrarSAACXC filters on
        ' A.Descrip accordingly. The SAACXC CASE tests its WHENs top to bottom and the first match
        ' wins. For example, TipoCxc 31 with FromTran=0, EsUnPago=1 and EsReten=0 gives 'N/C DEV',
        ' while 31 with FromTran=1 and EsUnPago=1 matches nothing and gives 'OTR'. A FromTran=1
        ' TipoFac 'A' invoice with MtoTotal 100, RetenIVA 12 and a positive Cancel sum yields FAC
        ' 100, PAG 100 and RetIVA 12.
        Dim sql As String = "CREATE VIEW [dbo].[VW_ADM_DOCUMENT_V_SOLDANEX_FE] WITH ENCRYPTION AS
			SELECT  
                 CASE 
				 WHEN A.TipoCxc=10 THEN 'FAC' 
                 WHEN A.TipoCxc=41 THEN 'PAG' 
                 WHEN A.TipoCxc=31 AND A.FromTran=0 And A.EsUnPago=1 And A.EsReten=0 THEN 'N/C DEV'
                 WHEN A.TipoCxc=31 AND A.FromTran=1 And A.EsUnPago=0 AND A.EsReten=0 THEN 'N/C ADM' 
				 WHEN A.TipoCxc=31 AND A.FromTran=0 And A.EsUnPago=0 AND A.EsReten=0 THEN 'RetISLR VTA' 
                 WHEN A.TipoCxc=31 AND A.EsReten=1 THEN 'RetISLR'
                 WHEN A.TipoCxc=81 THEN 'RetIVA' 
                 WHEN A.TipoCxc=82 THEN 'DevRetIVA' 
                 WHEN A.TipoCxc=20 THEN 'N/D' 
                 WHEN A.TipoCxc=21 AND A.EsUnPago=1 THEN 'N/D' 
                 WHEN A.TipoCxc=25 THEN 'AJU' 
                 WHEN A.TipoCxc=50 THEN 'ADE'
                 WHEN A.TipoCxc=70 THEN 'CUO'
                 WHEN A.TipoCxc=60 THEN 'GIR'
                 ELSE 'OTR' END AS 'TipoDoc',
                 A.NumeroD,A.Document,
				 A.CodClie,C.Descrip,			 
				 A.FechaE,
				 CAST(A.Monto AS DECIMAL (28,4)) AS MtoTotal, 
				 A.NroUnico,
                 CASE WHEN A.TipoCxc=10 AND A.FromTran=0 THEN 'A' ELSE '' END AS TipoFac,
				 A.TipoCxC,'' TipoCom,
				 C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
                 A.CodUsua,D.Descrip DesUsua
                 FROM dbo.SAACXC  A WITH (NOLOCK)
				 LEFT JOIN SAFACT B WITH (NOLOCK) ON B.NumeroD=A.NumeroD AND B.CodClie=A.CodClie AND B.TipoFac='A'
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
                 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
  			UNION ALL
				 SELECT  
                 'FAC' AS TipoDoc,A.NumeroD,
				 A.NumeroD AS Document,
				 A.CodClie,C.Descrip DesClie,
                 A.FechaE,
                 CAST(A.MtoTotal AS DECIMAL(28,4)) AS MtoTotal,
				 A.NroUnico,
				 A.TipoFac,
                 '10' AS TipoCxc,'' TipoCom,
                 C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
                 A.CodUsua,D.Descrip DesUsua
                 FROM dbo.SAFACT  A WITH (NOLOCK)
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
                 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 WHERE A.FROMTRAN=1 AND A.TipoFac='A'
			UNION ALL
				 SELECT  
                 'PAG' AS TipoDoc,A.NumeroD,
				 'PAGO FACTURA ' + A.NumeroD AS Document,
				 A.CodClie,C.Descrip DesClie,
                 A.FechaE,
                 CAST(A.MtoTotal AS DECIMAL(28,4)) AS MtoTotal,
				 A.NroUnico,
                 '' TipoFac,
                 '41' AS TipoCxc,'' TipoCom,
                 C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
                 A.CodUsua,D.Descrip DesUsua				 
                 FROM dbo.SAFACT  A WITH (NOLOCK)
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
                 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 WHERE A.FROMTRAN=1 AND A.TipoFac='A' AND (A.CancelE+A.CancelC+A.CancelT+A.CancelA+A.CancelG>0)
			UNION ALL
				 SELECT  
                 'RetIVA' AS TipoDoc,A.NumeroD,
				 'RET. IVA DOC.: ' + A.NumeroD AS Document,
				 A.CodClie,C.Descrip DesClie,
                 A.FechaE,
                 CAST(A.RetenIVA AS DECIMAL(28,4)) AS MtoTotal,
				 A.NroUnico,
                 '' TipoFac,
                 '81' AS TipoCxc,'' TipoCom,
                 C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
                 A.CodUsua,D.Descrip DesUsua				 
                 FROM dbo.SAFACT  A WITH (NOLOCK)
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
                 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 WHERE A.RetenIVA>0 AND A.FROMTRAN=1
			UNION ALL
				 SELECT  
                 'RetISLR' AS TipoDoc,A.NumeroD,
				 'RET. IMPUESTO.: ' + A.NumeroD AS Document,
				 A.CodClie,C.Descrip DesClie,
                 A.FechaE,
                 CAST(A.CancelI AS DECIMAL(28,4)) AS MtoTotal,
				 A.NroUnico,
                 '' TipoFac,
                 '31' AS TipoCxc,'' TipoCom,
                 C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
                 A.CodUsua,D.Descrip DesUsua
                 FROM dbo.SAFACT  A WITH (NOLOCK)
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
                 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 WHERE A.CANCELI>0 AND A.FROMTRAN=1
			UNION ALL
				 SELECT  
                 'DEV' AS TipoDoc,A.NumeroD,
				 'DEV DE FAC  '+ NumeroR AS Document,
				 A.CodClie,C.Descrip DesClie,
                 A.FechaE,
                 CAST(A.MtoTotal AS DECIMAL(28,4)) AS MtoTotal,
				 A.NroUnico,
                 A.TipoFac,
                 A.TipoFac AS TipoCxC,'' TipoCom,
                 C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
                 A.CodUsua,D.Descrip DesUsua
                 FROM dbo.SAFACT  A WITH (NOLOCK)
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
                 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 WHERE A.TipoFac='B'
			UNION ALL
				 SELECT CASE 
				 WHEN A.TipoFac='F' THEN 'PRE' 
                 WHEN A.TipoFac='E' THEN 'PED' 
				 WHEN A.TipoFac='C' THEN 'N/E' 
				 WHEN A.TipoFac='D' THEN 'DEV N/E' 
				 WHEN A.TipoFac='G' THEN 'ESP' 
				 ELSE 'OTR' END 'TipoDoc',
                 NumeroD,
                 CASE 
				 WHEN A.TipoFac='F' THEN 'PRESUPUESTO Nº  ' 
                 WHEN A.TipoFac='E' THEN 'PEDIDO Nº  ' 
				 WHEN A.TipoFac='C' THEN 'NOTA ENTREGA Nº  ' 
				 WHEN A.TipoFac='D' THEN 'DEVOLUCION DE NOTA DE ENTREGA Nº  ' 
				 WHEN A.TipoFac='G' THEN 'DOCUMENTO EN ESPERA Nº  ' 
				 ELSE 'OTR' END + A.NumeroD AS 'Document',
                 A.CodClie,C.Descrip DesClie,
                 A.FechaE,
				 ISNULL(MtoTotal,0)MtoTotal,
                 A.NroUnico,
                 A.TipoFac,
                 '' TipoCxC,'' TipoCom,
                 C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
                 A.CodUsua,D.Descrip DesUsua
                 FROM  dbo.SAFACT A WITH (NOLOCK) 
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
                 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 WHERE TipoFac IN('F','E','C','D','G')"
        Dim cmd = New SqlCommand(sql, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            ' Like the other Crear procedure, a failure here leaves the view missing, because the
            ' Borrar step has already run.
            MessageBox.Show(ex.Message, "Error al Crear Vista VW_ADM_DOCUMENT_V_SOLDANEX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the statement view with two added columns, newest FechaE first: FmtTit, a title
    ''' derived from TipoDoc, and NombreRep, the matching SSFMTS format name. Returns Nothing on
    ''' error. TipoDoc_F is passed ByRef but is only read.
    ''' </summary>
    Function MostrarSAACXC(ByRef TipoDoc_F As String,
                           ByVal Filtro_F As String,
                           ByVal FechaDesde As String, ByVal FechaHasta As String) As DataTable
        ' Each of these holds an SQL fragment or stays empty, so an unused filter adds nothing to
        ' the concatenated text below.
        Dim TipoDoc As String = ""
        Dim Filtro As String = ""
        Dim Fecha As String = ""
        If TipoDoc_F <> "" Then
            TipoDoc = "AND A.TipoDoc=@TipoDoc "
        End If
        If Filtro_F <> "" Then
            Filtro = "AND (A.NumeroD LIKE @Filtro OR A.Descrip LIKE @Filtro OR A.CodClie LIKE @Filtro)  "
        End If
        ' Both ends are required: with only one date given, no date condition is added at all.
        If FechaDesde <> "" And FechaHasta <> "" Then
            Fecha = "AND A.FechaE BETWEEN @FechaDesde AND @FechaHasta "
        End If
        Try
            Conexion()
            ' The WHERE (1=1) lets each optional fragment begin with AND. FmtTit maps several
            ' TipoDoc codes to one title; for example, 'RetIVA', 'ADE' and both 'N/C' codes all
            ' become 'Nota de crédito clientes'. A TipoDoc with no WHEN, such as 'OTR', gets a
            ' NULL FmtTit, the LEFT JOIN then finds no format, and NombreRep is NULL. A title
            ' shared by several SSFMTS rows repeats the document once per matching row.
            cmd = New SqlCommand("SELECT A.*,B.FmtNme NombreRep FROM (
		SELECT A.*,
			'Ventas' Tabla,
			CASE A.TipoDoc
			WHEN 'FAC' THEN 'Factura'
			WHEN 'PAG' THEN 'Recibo de ingreso'
			WHEN 'DEV' THEN 'Devolución de venta'
			WHEN 'N/C ADM' THEN 'Nota de crédito clientes'
			WHEN 'N/C DEV' THEN 'Nota de crédito clientes'
			WHEN 'N/D' THEN 'Nota de débito clientes'
			WHEN 'RetIVA' THEN 'Nota de crédito clientes'
			WHEN 'RetISLR' THEN 'Nota de crédito clientes'
			WHEN 'RetISLR VTA' THEN 'Nota de crédito clientes'
			WHEN 'ADE' THEN 'Nota de crédito clientes'
			WHEN 'CUO' THEN 'Nota de débito clientes'
			WHEN 'GIR' THEN 'Giros de clientes'
			WHEN 'AJU' THEN 'Nota de débito clientes'
			WHEN 'PRE' THEN 'Presupuesto'
			WHEN 'PED' THEN 'Pedido de clientes'
			WHEN 'N/E' THEN 'Nota de entrega a cliente'
			WHEN 'DEV N/E' THEN 'Devolución nota de entrega cliente'
			WHEN 'ESP' THEN 'Factura en espera'
			END FmtTit
		FROM VW_ADM_DOCUMENT_V_SOLDANEX_FE A WITH(NOLOCK)) A
LEFT JOIN SSFMTS B WITH(NOLOCK) ON B.FmtTit=A.FmtTit
WHERE (1=1) " & TipoDoc & Filtro & Fecha & "
ORDER BY FechaE desc")
            cmd.Connection = cnn
            ' Parameters are added under exactly the same conditions as the fragments above, so
            ' every @name that appears in the text has a value.
            If TipoDoc_F <> "" Then
                cmd.Parameters.AddWithValue("@TipoDoc", TipoDoc_F)
            End If
            If Filtro_F <> "" Then
                ' Prefix match only: Filtro_F '00' becomes '00%', which matches NumeroD, Descrip
                ' or CodClie values that start with 00.
                cmd.Parameters.AddWithValue("@Filtro", Filtro_F & "%")
            End If
            If FechaDesde <> "" And FechaHasta <> "" Then
                ' The appended times widen the range to whole days, so documents issued later on
                ' the FechaHasta day still fall inside BETWEEN.
                cmd.Parameters.AddWithValue("@FechaDesde", FechaDesde & " 00:00:00")
                cmd.Parameters.AddWithValue("@FechaHasta", FechaHasta & " 23:59:59")
            End If
            cmd.CommandType = CommandType.Text
            ' 30 * 60 gives a timeout of 1800 seconds.
            cmd.CommandTimeout = 30 * 60
            ' ExecuteNonQuery runs the SELECT once and returns -1 for it. -1 converts to True, so
            ' the adapter below runs the same command a second time to fill the table. The Return
            ' Nothing after the block is reached only when the count converts to False, that is,
            ' when it is 0.
            If cmd.ExecuteNonQuery Then

                Using Dt As New DataTable()
                    ' SqlDataAdapter.Fill uses the connection that is already open and leaves it
                    ' open, so the Finally block is what closes it.
                    Using Da As New SqlDataAdapter(cmd)
                        Da.Fill(Dt)

                        Return Dt
                    End Using
                End Using

            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar VW_ADM_DOCUMENT_V_SOLDANEX_FE!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Callers must check for Nothing, since both this path and the zero-count path return
            ' it.
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' In one serializable transaction, deletes a document parked with TipoFac 'G' (labelled 'ESP'
    ''' in the views): first its SAFACT header, then its SAITEMFAC lines. For any other TipoFac the
    ''' IF skips both deletes, the empty transaction commits, ERROR comes back as 0, and no message
    ''' appears.
    ''' </summary>
    Sub BorrarDocEsperaSAFACT(ByRef NumeroD_Doc As String, ByVal TipoFac_Doc As String)
        Dim errores As Integer = 0
        Conexion()
        ' @@ERROR is read straight after each DELETE because the next statement resets it. The
        ' running sum decides between rollback and commit and is returned as the ERROR column. A
        ' DELETE that matches no rows is not an error, so an unknown NumeroD still returns 0.
        Dim Sql As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION VENTA
SET DATEFORMAT YMD;
                DECLARE @NUMERRORS INT
                DECLARE @TipoFac VARCHAR(10)
                DECLARE @NumeroD VARCHAR(20)
                DECLARE @NROFACT VARCHAR(20)
                SET @NUMERRORS=0;
                SET @TipoFac=@TipoFac_Doc;
                SET @NumeroD=@NumeroD_Doc;
IF @TipoFac='G'
    BEGIN
        DELETE FROM SAFACT WHERE (TipoFac=@TipoFac) And (NumeroD=@NumeroD)
        SET @NUMERRORS=@NUMERRORS+@@ERROR;
        DELETE FROM SAITEMFAC WHERE (TipoFac=@TipoFac) And (NumeroD=@NumeroD)
        SET @NUMERRORS=@NUMERRORS+@@ERROR;
    END;
IF @NUMERRORS>0
    ROLLBACK TRANSACTION VENTA;
ELSE
    COMMIT TRANSACTION VENTA;
SELECT @NUMERRORS AS ERROR,@NROFACT AS NROFACT;"
        Dim cmd As New SqlCommand(Sql, cnn)
        ' A Nothing argument becomes an empty string, so AddWithValue always receives a value.
        cmd.Parameters.AddWithValue("@TipoFac_Doc", If(TipoFac_Doc, ""))
        cmd.Parameters.AddWithValue("@NumeroD_Doc", If(NumeroD_Doc, ""))
        Dim dr As SqlDataReader
        Dim comando As SqlCommand
        comando = cmd
        cmd.CommandType = CommandType.Text
        cmd.CommandTimeout = 30 * 60
        Try
            ' The batch ends with a SELECT, so the reader gets one row holding ERROR and NROFACT.
            dr = comando.ExecuteReader
            If dr.Read Then
                ' ERROR is read as text and converted implicitly to Integer on assignment.
                errores = dr.Item("ERROR").ToString()
                dr.Item("NROFACT").ToString()
            End If
            ' A non-zero count is turned into an exception so that the same Catch shows the
            ' message. By then the server has already rolled the transaction back.
            If errores > 0 Then
                Throw New ArgumentException("Error borrando registros revise e intente nuevamente")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Queries the pending-documents view with up to six optional filters, newest FechaE first, and
    ''' returns Nothing on error. Each filter is appended only when its argument is non-empty and is
    ''' bound as a parameter. CodClie, TipoDoc, NumeroD and NumeroR are exact matches. Filtro_F is a
    ''' prefix match on NumeroD, DesClie or Document; 'PEDIDO' finds every order because each
    ''' order's Document starts with that title.
    ''' </summary>
    Function MostrarEdoCuentaClieDV(ByRef CodClie_F As String, ByVal TipoDoc_F As String, ByVal NumeroD_F As String, ByVal NumeroR_F As String,
                        ByVal Filtro_F As String,
                        ByVal FechaDesde As String, ByVal FechaHasta As String) As DataTable
        Dim CodClie As String = ""
        Dim TipoDoc As String = ""
        Dim NumeroD As String = ""
        Dim NumeroR As String = ""
        Dim Filtro As String = ""
        Dim Fecha As String = ""
        If CodClie_F <> "" Then
            CodClie = "AND A.CodClie=@CodClie "
        End If
        If TipoDoc_F <> "" Then
            TipoDoc = "AND A.TipoDoc=@TipoDoc "
        End If
        If NumeroD_F <> "" Then
            NumeroD = "AND A.NumeroD=@NumeroD "
        End If
        If NumeroR_F <> "" Then
            NumeroR = "AND A.NumeroR=@NumeroR "
        End If
        If Filtro_F <> "" Then
            Filtro = "AND (A.NumeroD LIKE @Filtro OR A.DesClie LIKE @Filtro OR A.Document LIKE @Filtro)  "
        End If
        If FechaDesde <> "" And FechaHasta <> "" Then
            Fecha = "AND A.FechaE BETWEEN @FechaDesde AND @FechaHasta "
        End If
        Try
            Conexion()
            ' The view supplies NumeroD, CodClie, TipoFac and Notas1 to Notas10, the same column
            ' names that the delete, modify, client-change and payment procedures below read from
            ' a grid's current row.
            cmd = New SqlCommand("SELECT A.* FROM VW_ADM_SAFACT_SOLDANEX_FE A 
                                  WHERE (1=1)
                                  " & CodClie & TipoDoc & NumeroD & NumeroR & Filtro & Fecha & "
                                  ORDER BY FechaE desc")
            cmd.Connection = cnn
            If CodClie_F <> "" Then
                cmd.Parameters.AddWithValue("@CodClie", CodClie_F)
            End If
            If TipoDoc_F <> "" Then
                cmd.Parameters.AddWithValue("@TipoDoc", TipoDoc_F)
            End If
            If NumeroD_F <> "" Then
                cmd.Parameters.AddWithValue("@NumeroD", NumeroD_F)
            End If
            If NumeroR_F <> "" Then
                cmd.Parameters.AddWithValue("@NumeroR", NumeroR_F)
            End If
            If Filtro_F <> "" Then
                cmd.Parameters.AddWithValue("@Filtro", Filtro_F & "%")
            End If
            ' Same whole-day widening as in MostrarSAACXC, and likewise ignored unless both ends
            ' are given.
            If FechaDesde <> "" And FechaHasta <> "" Then
                cmd.Parameters.AddWithValue("@FechaDesde", FechaDesde & " 00:00:00")
                cmd.Parameters.AddWithValue("@FechaHasta", FechaHasta & " 23:59:59")
            End If
            cmd.CommandType = CommandType.Text
            cmd.CommandTimeout = 30 * 60
            ' As in MostrarSAACXC, the SELECT runs once here and again inside Fill.
            If cmd.ExecuteNonQuery Then

                Using Dt As New DataTable()
                    Using Da As New SqlDataAdapter(cmd)
                        Da.Fill(Dt)

                        Return Dt
                    End Using
                End Using

            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar EdoCuentaClieDV!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Deletes the document selected in DGV. For delivery notes (TipoFac 'C') and their returns
    ''' ('D') it first reverses the stock effect of the lines: 'C' adds the quantities back and 'D'
    ''' takes them out. Other TipoFac values only delete the SAFACT header and SAITEMFAC lines.
    ''' Everything runs in one serializable transaction. The CodClie check runs first but only sets
    ''' the error count; the stock work still executes and is undone by the final rollback.
    ''' </summary>
    Sub BorrarDocumentoVentas(ByRef DGV As DataGridView)
        Conexion()
        ' Stock lines are copied into the real table dbo.UpdateExistencias, which is dropped first
        ' if it already exists. Each WHILE pass takes one row with HECHO='' and marks it '1', so
        ' the loop ends once every row is marked. Lot items create the lot if it is missing,
        ' adjust it, and reset SAEXIS and SAPROD to the sum over lots; for example, 'C' with a lot
        ' at 10 and a staged quantity of 36 leaves 46. Serial items insert ('C') or delete ('D')
        ' the SASERI row and recount existence with COUNT(*). Plain items add or subtract
        ' directly.
        Dim sql As String = "SET DATEFORMAT YMD
                  SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONVTA
                  SET DATEFORMAT YMD
                  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
                  DECLARE @NumeroD VARCHAR(20)
DECLARE @CodProd Varchar (20)
DECLARE @Cantidad Decimal (12,2)
DECLARE @CodUbic Varchar (20)
DECLARE @NroLote Varchar (20)
DECLARE @NroSerial Varchar (20)
DECLARE @REG INT
DECLARE @DEsLote INT
DECLARE @DEsSeri INT
DECLARE @EsUnid INT
IF NOT EXISTS(SELECT * FROM SACLIE WHERE CodClie=@CodClie) 
BEGIN 
  SET @NUMERRORS=@NUMERRORS+@@ERROR+1
END;
IF EXISTS(SELECT 1 FROM sys.objects WHERE OBJECT_ID = OBJECT_ID(N'dbo.UpdateExistencias') AND type = (N'U')) 
BEGIN
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
END;
                  IF @TipoFac='C'
                  BEGIN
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
                  SELECT @NumeroD=NumeroD FROM SAFACT WHERE NumeroR=@NumDoc AND CodClie=@CodClie AND TipoFac='D' 
                  --DELETE FROM SAFACT WHERE NumeroR=@NumDoc AND CodClie=@CodClie AND TipoFac='D'
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  --DELETE FROM SAITEMFAC WHERE NumeroD=@NumeroD AND TipoFac='D';
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DROP TABLE dbo.UpdateExistencias
                  END;
                  IF @TipoFac='D'
                  BEGIN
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
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
                  END;
                  DELETE FROM SAFACT WHERE NumeroD=@NumDoc AND CodClie=@CodClie AND TipoFac=@TipoFac
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAITEMFAC WHERE NumeroD=@NumDoc AND TipoFac=@TipoFac;
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  BEGIN
                  ROLLBACK TRANSACTION OPERACIONVTA;
                  RAISERROR('No se pudo borrar el documento, la operacion fue revertida.',16,1);
                  END
                  ELSE
                  COMMIT TRANSACTION OPERACIONVTA;"
        ' Staged quantities: a non-serial line stages Cantidad*CantMayor, so 3 with CantMayor 12
        ' stages 36. A serialized line stages one row per SASEPRFAC serial matched on NumeroD,
        ' TipoFac and CodItem. Lines with EsServ other than '0' and non-serial lines with DEsComp=1 are not
        ' staged.
        Dim cmd = New SqlCommand(sql, cnn)

        ' A line with both DEsLote=1 and DEsSeri=1 runs both the lot block and the serial block.
        ' The plain-item updates touch only an existing SAEXIS row for that product and depot;
        ' none is created here.
        Try
            ' The three parameters come from the formatted cell text of the current row and must
            ' match the stored SAFACT row exactly. If they do not, the deletes affect no rows and
            ' the transaction commits with no error.
            Dim row As DataGridViewRow = DGV.CurrentRow
            ' When there is no current row, nothing runs and no message appears.
            If Not row Is Nothing Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NumDoc", Convert.ToString(row.Cells("NumeroD").FormattedValue))
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(row.Cells("CodClie").FormattedValue))
                cmd.Parameters.AddWithValue("@TipoFac", Convert.ToString(row.Cells("TipoFac").FormattedValue))
                ' RAISERROR with severity 16 makes ExecuteNonQuery throw, so the success message
                ' below appears only after a commit.
                cmd.ExecuteNonQuery()
                MsgBox("Documento Eliminado con Exito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    Sub ModificarDocVenta(ByRef DGV As DataGridView)
        Conexion()
        ' Each date combines one picker's date with another picker's time, in the form 'yyyyMMdd
        ' HH:mm:ss'; for example, a time picker showing 2:05:09 PM contributes '14:05:09'. The
        ' batch reads this text under SET DATEFORMAT YMD.
        Dim FechaE As String = Form48.DateTimePicker3.Value.Date.ToString("yyyyMMdd") & " " & Form48.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim FechaV As String = Form48.DateTimePicker4.Value.Date.ToString("yyyyMMdd") & " " & Form48.DateTimePicker6.Value.ToString("HH:mm:ss")
        ' Linked documents are renumbered first. For 'C', the 'D' rows whose NumeroR holds the old
        ' number are updated; for 'D', the 'C' rows whose NumeroR holds it. Either way those
        ' NumeroR values follow the new number. SAITEMFAC lines are matched by old NumeroD and
        ' TipoFac only, without CodClie. An UPDATE that matches no rows is not an error, so a grid
        ' row that no longer matches the database changes nothing yet still commits.
        Dim sql As String = "SET DATEFORMAT YMD
    SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
        BEGIN TRANSACTION OPERACIONVTA
            DECLARE @NUMERRORS INT
            DECLARE @NumDocN  Varchar (20)
            DECLARE @NroCtrol Varchar (20)
            DECLARE @OrdenC   Varchar (20)
            DECLARE @Document Varchar (40)
            DECLARE @FechaE   Varchar (20)
            DECLARE @FechaV   Varchar (20)
            DECLARE @CodOper  Varchar (10)
            DECLARE @CodVend  Varchar (10)
            DECLARE @CodUsua  Varchar (10)
                SET @NUMERRORS=0
                SET @Document=@Document_F
                SET @NumDocN=@NumDocN_F 
                SET @NroCtrol=@NroCtrol_F 
                SET @CodOper=@CodOper_F 
                SET @CodVend=@CodVend_F 
                SET @CodUsua=@CodUsua_F 
                SET @OrdenC=@OrdenC_F 
                SET @FechaE=@FechaE_F
                SET @FechaV=@FechaV_F
            IF @TipoFac='C'
                BEGIN
                    UPDATE SAFACT SET NumeroR=@NumDocN WHERE NumeroR=@NumDocA AND CodClie=@CodClie AND TipoFac='D'
                    SET @NUMERRORS=@NUMERRORS+@@ERROR                 
                END
            IF @TipoFac='D'
                BEGIN
                    UPDATE SAFACT SET NumeroR=@NumDocN WHERE NumeroR=@NumDocA AND CodClie=@CodClie AND TipoFac='C'
                    SET @NUMERRORS=@NUMERRORS+@@ERROR                 
                END
            UPDATE SAFACT SET 
                NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaV=@FechaV, CodOper=@CodOper, CodVend=@CodVend, CodUsua=@CodUsua, OrdenC=@OrdenC,
                Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
            WHERE NumeroD=@NumDocA AND CodClie=@CodClie AND TipoFac=@TipoFac
            SET @NUMERRORS=@NUMERRORS+@@ERROR                 
            UPDATE SAITEMFAC SET 
                NumeroD=@NumDocN, FechaE=@FechaE, FechaV=@FechaV, CodVend=@CodVend
            WHERE NumeroD=@NumDocA AND TipoFac=@TipoFac;
            SET @NUMERRORS=@NUMERRORS+@@ERROR
        IF @NUMERRORS>0
            ROLLBACK TRANSACTION OPERACIONVTA;
        ELSE
            COMMIT TRANSACTION OPERACIONVTA;"
        Dim cmd = New SqlCommand(sql, cnn)

        Try
            Dim row As DataGridViewRow = DGV.CurrentRow
            If Not row Is Nothing Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@Document_F", Form48.TextBox3.Text)
                cmd.Parameters.AddWithValue("@NumDocN_F", Form48.TextBox4.Text)
                cmd.Parameters.AddWithValue("@NroCtrol_F", Form48.TextBox5.Text)
                cmd.Parameters.AddWithValue("@CodOper_F", Form48.TextBox6.Text)
                cmd.Parameters.AddWithValue("@CodVend_F", Form48.TextBox7.Text)
                cmd.Parameters.AddWithValue("@CodUsua_F", Form48.TextBox8.Text)
                cmd.Parameters.AddWithValue("@OrdenC_F", Form48.TextBox9.Text)
                cmd.Parameters.AddWithValue("@FechaE_F", FechaE)
                cmd.Parameters.AddWithValue("@FechaV_F", FechaV)
                ' These three values identify the stored row and must be its values before
                ' editing. The new number comes separately, from TextBox4 as @NumDocN_F.
                cmd.Parameters.AddWithValue("@CodClie", CStr(row.Cells("CodClie").FormattedValue))
                cmd.Parameters.AddWithValue("@NumDocA", CStr(row.Cells("NumeroD").FormattedValue))
                cmd.Parameters.AddWithValue("@TipoFac", CStr(row.Cells("TipoFac").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas1", CStr(row.Cells("Notas1").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas2", CStr(row.Cells("Notas2").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas3", CStr(row.Cells("Notas3").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas4", CStr(row.Cells("Notas4").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas5", CStr(row.Cells("Notas5").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas6", CStr(row.Cells("Notas6").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas7", CStr(row.Cells("Notas7").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas8", CStr(row.Cells("Notas8").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas9", CStr(row.Cells("Notas9").FormattedValue))
                cmd.Parameters.AddWithValue("@Notas10", CStr(row.Cells("Notas10").FormattedValue))
                ' The success message follows any completed batch, including one that rolled back,
                ' because the rollback path raises no error.
                cmd.ExecuteNonQuery()
                MsgBox("Documento Modificado con Exito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected document to client CodClieN_F and copies that client's Descrip, ID3,
    ''' addresses, phone and ZipCode from SACLIE into the SAFACT header. For a delivery note ('C'),
    ''' the 'D' rows whose NumeroR is its number move as well. A 'D' document matches neither IF and
    ''' is left unchanged. Any other type updates only its own header. SAITEMFAC is not touched.
    ''' </summary>
    Sub CambiarClienteDocVentas(ByRef CodClieN_F As String, ByVal DGV As DataGridView)
        Conexion()
        ' If @CodClieN matches no SACLIE row, the SELECT assigns nothing and the variables keep
        ' their NULL starting values. Values longer than a variable's declared size, such as a
        ' Descrip over 40 characters, are cut to that size on assignment.
        Dim sql As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONVTA
                  SET DATEFORMAT YMD
                  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
				  DECLARE @DESCRIP  VARCHAR(40)
                  DECLARE @ID3  VARCHAR(40)
                  DECLARE @DIREC1  VARCHAR(60)
				  DECLARE @DIREC2  VARCHAR(60)
				  DECLARE @ZIPCODE  VARCHAR(40)
				  DECLARE @TELEF  VARCHAR(40)
                  SELECT @Descrip=Descrip,@ID3=ID3,@DIREC1=Direc1,@DIREC2=Direc2,@TELEF=Telef,@ZIPCODE=ZipCode FROM SACLIE WHERE CodClie=@CodClieN
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @TipoFac='C'
                  BEGIN
                  UPDATE SAFACT SET CodClie=@CodClieN,ID3=@ID3,Descrip=@Descrip,Direc1=@DIREC1,Direc2=@DIREC2,
                  Telef=@TELEF,ZipCode=@ZIPCODE WHERE CodClie=@CodClie AND NumeroD=@NumDoc AND TipoFac=@TipoFac
                  SET @NUMERRORS=@NUMERRORS+@@ERROR 
                  UPDATE SAFACT SET CodClie=@CodClieN,ID3=@ID3,Descrip=@Descrip,Direc1=@DIREC1,Direc2=@DIREC2,
                  Telef=@TELEF,ZipCode=@ZIPCODE WHERE CodClie=@CodClie AND NumeroR=@NumDoc AND TipoFac='D'
                  SET @NUMERRORS=@NUMERRORS+@@ERROR 
                  END
                  IF @TipoFac <> 'C' AND @TipoFac <> 'D'
                  BEGIN
                  UPDATE SAFACT SET CodClie=@CodClieN,ID3=@ID3,Descrip=@Descrip,Direc1=@DIREC1,Direc2=@DIREC2,
                  Telef=@TELEF,ZipCode=@ZIPCODE WHERE CodClie=@CodClie AND NumeroD=@NumDoc AND TipoFac=@TipoFac
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  END
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONVTA;
                  ELSE
                  COMMIT TRANSACTION OPERACIONVTA;"
        Dim cmd = New SqlCommand(sql, cnn)

        Try
            Dim row As DataGridViewRow = DGV.CurrentRow
            If Not row Is Nothing Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@NumDoc", Convert.ToString(row.Cells("NumeroD").FormattedValue))
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(row.Cells("CodClie").FormattedValue))
                cmd.Parameters.AddWithValue("@TipoFac", Convert.ToString(row.Cells("TipoFac").FormattedValue))
                ' The new client code is the only value not taken from the grid row.
                cmd.Parameters.AddWithValue("@CodClieN", CodClieN_F)
                ' As in ModificarDocVenta, a rolled-back batch raises no error, so the success
                ' message appears in that case too.
                cmd.ExecuteNonQuery()
                MsgBox("Registro modificado con exito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al cambiar proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Marks the selected document as fully paid in cash: Contado and CancelE are set to MtoTotal,
    ''' Credito to 0, and FechaI to the server's current time. A MtoTotal of 150 gives Contado 150,
    ''' CancelE 150 and Credito 0. The row is matched on TipoFac and NumeroD alone, and the SQL does
    ''' not restrict TipoFac to delivery notes. Running it twice gives the same result except for
    ''' FechaI.
    ''' </summary>
    Sub PagarNotasEntregas(ByRef DGV As DataGridView)
        Conexion()
        Dim sql As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONVTA
                  SET DATEFORMAT YMD
                  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
				  UPDATE SAFACT SET Contado=MtoTotal, CancelE=MtoTotal, Credito=0,FechaI=GETDATE() WHERE TipoFac=@TipoFac AND NumeroD=@NumDocA 
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONVTA;
                  ELSE
                  COMMIT TRANSACTION OPERACIONVTA;"
        Dim cmd = New SqlCommand(sql, cnn)

        Try
            Dim row As DataGridViewRow = DGV.CurrentRow
            If Not row Is Nothing Then
                cmd.Parameters.Clear()
                ' Unlike the other grid procedures, this one reads the cells' raw Value rather
                ' than FormattedValue.
                cmd.Parameters.AddWithValue("@TipoFac", Convert.ToString(row.Cells("TipoFac").Value))
                cmd.Parameters.AddWithValue("@NumDocA", Convert.ToString(row.Cells("NumeroD").Value))
                cmd.ExecuteNonQuery()
                MsgBox("Registro actualizado con exito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar notas entrega (Pago)", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

End Module
