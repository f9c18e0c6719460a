' Maintains two reporting views over purchase documents and supplier account movements, and lists,
' deletes, renumbers and reassigns purchase documents through parameterized T-SQL batches. Every
' method first calls Conexion(), then runs its SQL on the shared connection cnn. Each method
' catches any exception and shows it in a MessageBox rather than rethrowing, then closes cnn in
' Finally, so callers only ever see a dialog or a Nothing result. The Borrar…Vista subs must run
' before their Crear…Vista counterparts, because CREATE VIEW fails when the view already exists.
' The grid-driven deletions read NumeroD and CodProv from the selected rows of Form17.EdoCuenta
' and run one transaction per row, adjusting stock tables before removing the documents.
Imports System.Data.SqlClient
Module DocumentosCompra

    Public TipoCom As String
    'PROCEDIMIENTO PARA BORRAR VISTA DE DOCUMENTOS DE COMPRAS
    Sub BorrarVistaDocumentCompras()
        Conexion()
        ' The IF EXISTS check against sysobjects makes the drop a no-op when the view is absent,
        ' so this can run on a database that never had it; it has to run before
        ' CrearVistaDocumentCompras, whose CREATE VIEW fails on an existing name.
        Dim consdelvista As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_SACOMP_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_SACOMP_SOLDANEX_FE]
                 END"
        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try

            cmnddelvista.ExecuteNonQuery()
        Catch ex As Exception
            ' The failure is only displayed and not passed back, so a following
            ' CrearVistaDocumentCompras may then fail on the still-existing view with its own
            ' message.
            MessageBox.Show(ex.Message, "Error al Borrar Vista Doc Compras", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closing in Finally releases the shared cnn after every attempt, successful or not,
            ' so the next method in this module starts again from Conexion().
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    'PROCEDIMIENTO PARA BORRAR VISTA DE EDO DE CUENTA CXP
    Sub BorrarVistaEdoCtasCxP_DC()
        Conexion()
        ' Same guarded drop, for the statement-of-account view that MostrarSAACXP reads; it must
        ' precede CrearVistaEdoCtasCxP_DC for the same reason.
        Dim consdelvista As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_DOCUMENT_C_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_DOCUMENT_C_SOLDANEX_FE]
                 END"
        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try

            cmnddelvista.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Vista VW_ADM_DOCUMENT_C_SOLDANEX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    'PROCEDIMIENTO PARA CREAR VISTA DE DOCUMENTOS DE COMPRA
    Sub CrearVistaDocumentCompras()
        Conexion()

        ' Builds one row per SACOMP header whose TipoCom is S, L, J, K or M. Because of that WHERE
        ' filter every row gets one of the five short TipoDoc labels and never 'OTR'. Document
        ' prefixes a long label to NumeroD, e.g. TipoCom 'L' with NumeroD '123' gives 'ORDEN
        ' COMPRA Nº  123'. FechaV falls back to FechaE, and the amounts and Factor fall back to 0
        ' when NULL. The LEFT JOINs keep headers whose CodOper or CodUsua has no match, leaving
        ' DesOper or DesUsua NULL.
        Dim consdelvista As String = "CREATE VIEW [dbo].[VW_ADM_SACOMP_SOLDANEX_FE] WITH ENCRYPTION AS
                 SELECT  
                 CASE 
				 WHEN TipoCom='S' THEN 'COTZ' 
                 WHEN TipoCom='L' THEN 'O/C' 
				 WHEN TipoCom='J' THEN 'N/E' 
				 WHEN TipoCom='K' THEN 'DEV N/E' 
				 WHEN TipoCom='M' THEN 'ESP' 
				 ELSE 'OTR' END 'TipoDoc',
                 NumeroD,
                 CASE 
				 WHEN A.TipoCom='S' THEN 'COTIZACION Nº  ' 
                 WHEN A.TipoCom='L' THEN 'ORDEN COMPRA Nº  ' 
				 WHEN A.TipoCom='J' THEN 'NOTA ENTREGA Nº  ' 
				 WHEN A.TipoCom='K' THEN 'DEVOLUCION DE NOTA DE ENTREGA Nº  ' 
				 WHEN A.TipoCom='M' THEN 'DOCUMENTO EN ESPERA Nº  ' 
				 ELSE 'OTR' END + A.NumeroD AS 'Document',
                 A.CodProv,A.Descrip DesProv,
                 A.NroCtrol,A.FechaE,
                 ISNULL(A.FechaV, A.FechaE) AS FechaV, 
				 ISNULL(A.Monto,0) AS Monto,
                 ISNULL(A.MtoTax,0) AS MtoTax,
                 ISNULL(A.MtoTotal,0) AS MtoTotal,
                 ISNULL(A.Factor,0) AS Factor,
                 A.TipoCom,A.NumeroN,A.NroUnico,A.OrdenC,
				 A.Notas1,A.Notas2,A.Notas3,A.Notas4,A.Notas5,A.Notas6,A.Notas7,A.Notas8,A.Notas9,A.Notas10,
	     		 A.CodOper,B.Descrip DesOper,
				 A.CodUsua,C.Descrip DesUsua,A.ID3
                 FROM dbo.SACOMP  A WITH (NOLOCK)
				 LEFT JOIN SAOPER B WITH (NOLOCK) ON B.CodOper=A.CodOper
				 LEFT JOIN SSUSRS C WITH (NOLOCK) ON C.CodUsua=A.CodUsua
				 WHERE TipoCom IN('S','L','J','K','M')"

        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try
            ' CREATE VIEW must be the only statement in its batch, which is why the drop is a
            ' separate command in BorrarVistaDocumentCompras instead of being part of this string.
            cmnddelvista.ExecuteNonQuery()
        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error al Crear Vista Doc Compras", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try

    End Sub
    'PROCEDIMIENTO PARA CREAR VISTA DE EDO DE CUENTA CXP
    Sub CrearVistaEdoCtasCxP_DC()
        Conexion()
        ' Unions three sources into one statement-of-account shape. The first is every SAACXP
        ' movement; the second is SACOMP rows with TipoCom 'I', labelled 'DEV' with Document 'DEV
        ' DE FAC ' plus NumeroN; the third is the same five SACOMP types as
        ' VW_ADM_SACOMP_SOLDANEX_FE. Several TipoCxP codes share a label: 30, 31 and 35 all give
        ' 'N/C', and 81 and 82 give 'RetIVA'. For 21 the flags decide: EsReten=1 gives 'RetISLR',
        ' EsUnPago=0 with FromTran=1 gives 'N/D ADM', and EsUnPago=1 with FromTran=0 gives 'N/D
        ' DEV'. Any other mix falls to 'OTR'.
        Dim consdelvista As String = "CREATE VIEW [dbo].[VW_ADM_DOCUMENT_C_SOLDANEX_FE] WITH ENCRYPTION AS
                 SELECT CASE 
				 WHEN A.TipoCxP=10 THEN 'FAC'
                 WHEN A.TipoCxP=20 THEN 'AJU' 
                 WHEN A.TipoCxP=21 AND A.EsReten=1 THEN 'RetISLR' 
                 WHEN A.TipoCxP=21 AND A.EsUnPago=0 AND A.EsReten=0 AND A.FromTran=1 THEN 'N/D ADM' 
                 WHEN A.TipoCxP=21 and A.EsUnPago=1 AND A.EsReten=0 AND A.FromTran=0 THEN 'N/D DEV'
                 WHEN A.TipoCxP=30 THEN 'N/C'
                 WHEN A.TipoCxP=31 THEN 'N/C' 
                 WHEN A.TipoCxP=35 THEN 'N/C'
                 WHEN A.TipoCxP=41 THEN 'PAG' 
                 WHEN A.TipoCxP=50 THEN 'ADE'
                 WHEN A.TipoCxP=60 THEN 'GIR'
                 WHEN A.TipoCxP=70 THEN 'CUO'
                 WHEN A.TipoCxP=81 THEN 'RetIVA' 
                 WHEN A.TipoCxP=82 THEN 'RetIVA' 
				 ELSE 'OTR' END AS 'TipoDoc',
                 A.NumeroD,A.Document,
                 A.CodProv,C.Descrip,
				 A.FechaE,
                 ISNULL(A.Monto,0) AS MtoTotal, 
                 A.NroUnico,
                 CASE WHEN A.TipoCxP=10 THEN 'H' ELSE '' END AS TipoCom,
                 A.TipoCxP,'' TipoFac,
                 C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
                 A.CodUsua,D.Descrip DesUsua
                 FROM dbo.SAACXP  A WITH (NOLOCK)
				 LEFT JOIN SAPROV C WITH (NOLOCK) ON C.CodProv=A.CodProv
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
			UNION ALL
				 SELECT 
				 'DEV',NumeroD,
				 'DEV DE FAC' +' '+ ISNULL(A.NumeroN,'')  AS Document,
                  A.CodProv,C.Descrip DesProv,
				 A.FechaE,
                 ISNULL(A.MtoTotal,0) AS MtoTotal, 
                 A.NroUnico,
                 A.TipoCom,
                 '' TipoCxP,'' TipoFac,
                 C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
                 A.CodUsua,D.Descrip DesUsua
                 FROM dbo.SACOMP  A WITH (NOLOCK)
				 LEFT JOIN SAPROV C WITH (NOLOCK) ON C.CodProv=A.CodProv
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 WHERE A.TIPOCOM='I'
			UNION ALL
				 SELECT  
                 CASE 
				 WHEN TipoCom='S' THEN 'COTZ' 
                 WHEN TipoCom='L' THEN 'O/C' 
				 WHEN TipoCom='J' THEN 'N/E' 
				 WHEN TipoCom='K' THEN 'DEV N/E' 
				 WHEN TipoCom='M' THEN 'ESP' 
				 ELSE 'OTR' END 'TipoDoc',
                 NumeroD,
                 CASE 
				 WHEN A.TipoCom='S' THEN 'COTIZACION Nº  ' 
                 WHEN A.TipoCom='L' THEN 'ORDEN COMPRA Nº  ' 
				 WHEN A.TipoCom='J' THEN 'NOTA ENTREGA Nº  ' 
				 WHEN A.TipoCom='K' THEN 'DEVOLUCION DE NOTA DE ENTREGA Nº  ' 
				 WHEN A.TipoCom='M' THEN 'DOCUMENTO EN ESPERA Nº  ' 
				 ELSE 'OTR' END + A.NumeroD AS 'Document',
                 A.CodProv,A.Descrip DesProv,
                 A.FechaE,
                 ISNULL(A.MtoTotal,0) AS MtoTotal, 
                 A.NroUnico,
                 A.TipoCom,
                 '' TipoCxP,'' TipoFac,
                 C.Email,C.ID3,C.Telef,C.Direc1,C.Direc2,C.Saldo,C.PagosA,
                 A.CodUsua,D.Descrip DesUsua
                 FROM dbo.SACOMP  A WITH (NOLOCK)
				 LEFT JOIN SAPROV C WITH (NOLOCK) ON C.CodProv=A.CodProv
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 WHERE TipoCom IN('S','L','J','K','M')"

        ' Column names come from the first branch, so the supplier name appears as Descrip and the
        ' amount as MtoTotal in every row. TipoCom is 'H' only for TipoCxP 10 movements and '' for
        ' the rest of SAACXP. WITH (NOLOCK) on every table lets the view read rows of uncommitted
        ' transactions, such as those the deletion batches below hold open.
        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try
            cmnddelvista.ExecuteNonQuery()
        Catch ex As Exception

            MessageBox.Show(ex.Message, "Error al Crear Vista VW_ADM_DOCUMENT_C_SOLDANEX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reads VW_ADM_DOCUMENT_C_SOLDANEX_FE, adds Tabla = 'Compras' and a descriptive FmtTit for
    ''' each TipoDoc, then LEFT JOINs SSFMTS on that title to return its FmtNme as NombreRep. Labels
    ''' without a WHEN here, namely 'AJU', 'GIR', 'CUO' and 'OTR', get a NULL FmtTit and therefore a
    ''' NULL NombreRep. Rows are ordered newest first by FechaE.
    ''' </summary>
    Public Function MostrarSAACXP(ByRef TipoDoc_F As String, Filtro_F As String, FechaDesde As String, FechaHasta As String) As DataTable

        Dim filtrodocumento As String = ""
        Dim filtrofiltro As String = ""
        Dim FiltroFechas As String = ""

        ' Each filter clause is appended only when its argument is non-empty, and the same
        ' conditions below decide which parameters are added, so the SQL text and the parameter
        ' list stay in step.
        If TipoDoc_F <> "" Then filtrodocumento = "AND A.TipoDoc=@TipoDoc "
        ' Prefix match: Filtro_F 'AB' keeps rows whose NumeroD, supplier name (Descrip in this
        ' view) or CodProv starts with 'AB'. The text is concatenated to '%' inside SQL as a
        ' parameter value, not spliced into the statement.
        If Filtro_F <> "" Then filtrofiltro = "AND (A.NumeroD LIKE @Filtro+'%' OR A.Descrip LIKE @Filtro+'%' OR A.CodProv LIKE @Filtro+'%')  "
        ' The date range applies only when both ends are given; a single bound on its own is
        ' ignored.
        If FechaDesde <> "" And FechaHasta <> "" Then FiltroFechas = "AND A.FechaE BETWEEN @FechaDesde AND @FechaHasta "

        Try
            Conexion()
            ' The view is wrapped in a derived table so FmtTit exists as a column before the
            ' SSFMTS join. The WHERE (1=1) lets every optional filter begin with AND.
            cmd = New SqlCommand("SELECT A.*,B.FmtNme NombreRep FROM (
		SELECT A.*,
			'Compras' Tabla,
			CASE A.TipoDoc
			WHEN 'FAC' THEN 'Compra'
			WHEN 'PAG' THEN 'Nota de débito proveedores'
			WHEN 'DEV' THEN 'Devolución de compra'
			WHEN 'RetIVA' THEN 'Retención de I.V.A.'
			WHEN 'RetISLR' THEN 'Retención de impuesto'
			WHEN 'ADE' THEN 'Nota de débito proveedores'
			WHEN 'N/C' THEN 'Nota de crédito proveedores'
			WHEN 'N/D ADM' THEN 'Nota de débito proveedores'
			WHEN 'N/D DEV' THEN 'Nota de débito proveedores'
			WHEN 'COTZ' THEN 'Cotizacion a proveedor'
			WHEN 'O/C' THEN 'Orden de compra'
			WHEN 'N/E' THEN 'Nota de entrega compra'
			WHEN 'DEV N/E' THEN 'Devolución nota de entrega compra'
			WHEN 'ESP' THEN 'Compra en espera'
			END FmtTit
		FROM VW_ADM_DOCUMENT_C_SOLDANEX_FE A ) A
LEFT JOIN SSFMTS B ON B.FmtTit=A.FmtTit
WHERE (1=1) " & filtrodocumento & filtrofiltro & FiltroFechas & "
ORDER BY FechaE desc")
            cmd.Connection = cnn
            If TipoDoc_F <> "" Then cmd.Parameters.AddWithValue("@TipoDoc", TipoDoc_F)
            If Filtro_F <> "" Then cmd.Parameters.AddWithValue("@Filtro", Filtro_F)
            If FechaDesde <> "" And FechaHasta <> "" Then
                ' The bounds are widened to the first and last second of their days, so BETWEEN
                ' includes documents stamped on FechaHasta up to 23:59:59; the incoming strings
                ' must be in a form SQL Server parses as dates.
                cmd.Parameters.AddWithValue("@FechaDesde", FechaDesde & " 00:00:00")
                cmd.Parameters.AddWithValue("@FechaHasta", FechaHasta & " 23:59:59")
            End If
            ' CommandTimeout is in seconds, so 1800 allows a query to run for up to 30 minutes.
            Dim Timeout = 1800
            With cmd : .CommandType = CommandType.Text : .CommandTimeout = Timeout : End With

            Dim cantidadRegistros As Integer

            cantidadRegistros = cmd.ExecuteNonQuery

            ' Callers get Nothing both when this check fails and when an exception is caught, so
            ' they must test for Nothing before binding the result.
            If cantidadRegistros <> 0 Then
                Using dt As New DataTable
                    ' Fill executes cmd again with the same text and parameters to load the rows
                    ' into the table.
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        MostrarSAACXP = dt
                    End Using

                End Using
            Else : MostrarSAACXP = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar VW_ADM_DOCUMENT_C_SOLDANEX_FE!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MostrarSAACXP = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    'PROCEDIMIENTO PARA BORRAR DOCUMENTOS DE COMPRAS QUE ESTEN EN MODO EN ESPERA
    Sub BorrarDocEsperaSACOMP(ByRef NumeroD_Doc As String, TipoCom_Doc As String)

        ' Holds the error count returned by the batch; it stays 0 if the reader produces no row.
        Dim ERROR1 As Integer = 0

        Conexion()
        ' Deletes a held purchase document (TipoCom 'M') header and its SAITEMCOM lines, keyed by
        ' type and number only, with no supplier filter. Any other TipoCom skips both deletes,
        ' commits an empty transaction and returns 0, so passing 'L', for example, removes nothing
        ' and shows no error. Each @@ERROR is read right after its DELETE because the next
        ' statement resets it. A non-zero sum rolls back both deletes. The final SELECT hands the
        ' count back as ERROR.
        Dim BorrarDocEnEspera As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION COMPRA
SET DATEFORMAT YMD;
                DECLARE @NUMERRORS INT
                DECLARE @TipoCom VARCHAR(10)
                DECLARE @NumeroD VARCHAR(20)
                DECLARE @NROFACT VARCHAR(20)
                SET @NUMERRORS=0;
                SET @TipoCom=@pTipoCom;
                SET @NumeroD=@pNumeroD;
IF @TipoCom='M'
    BEGIN
        DELETE FROM SACOMP WHERE (TipoCom=@TipoCom) And (NumeroD=@NumeroD)
        SET @NUMERRORS=@NUMERRORS+@@ERROR;
        DELETE FROM SAITEMCOM WHERE (TipoCom=@TipoCom) And (NumeroD=@NumeroD)
        SET @NUMERRORS=@NUMERRORS+@@ERROR;
    END;
IF @NUMERRORS>0
    ROLLBACK TRANSACTION COMPRA;
ELSE
    COMMIT TRANSACTION COMPRA;
SELECT @NUMERRORS AS ERROR,@NROFACT AS NROFACT;"

        Dim EjecutarBorrarDocEnEspera As New SqlCommand(BorrarDocEnEspera, cnn)
        ' If() turns a Nothing argument into an empty string, so AddWithValue always receives a
        ' String value.
        EjecutarBorrarDocEnEspera.Parameters.AddWithValue("@pTipoCom", If(TipoCom_Doc, ""))
        EjecutarBorrarDocEnEspera.Parameters.AddWithValue("@pNumeroD", If(NumeroD_Doc, ""))
        Dim timeout = 1800 : With EjecutarBorrarDocEnEspera : .CommandType = CommandType.Text : .CommandTimeout = timeout : End With
        Try

            ' -- obtener el valor de retorno de la funcion (importante) --
            Dim ParamFromReturnCliente As SqlDataReader = EjecutarBorrarDocEnEspera.ExecuteReader

            ' Only the first row of the result is read, and ERROR is parsed from its text form
            ' into an Integer.
            If ParamFromReturnCliente.Read Then
                ERROR1 = CInt(ParamFromReturnCliente("ERROR").ToString)
                Dim ParamFromReturnDocCliente = ParamFromReturnCliente("NROFACT").ToString
            End If

            ' -- validar si hubo un error --
            If ERROR1 > 0 Then
                ' A non-zero count is turned into an exception so it reaches the same MessageBox
                ' as connection and SQL errors.
                Throw New ArgumentException("Error borrando registros revise e intente nuevamente")
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try

    End Sub

    'FUNCION PARA CONSULTAR VISTA DE VW_ADM_SACOMP_SOLDANEX_FE
    Public Function MostrarEdoCuentaProvDC(ByRef CodProv_F As String, TipoDoc_F As String, NumeroD_F As String, NumeroR_F As String, Filtro_F As String, FechaDesde As String, FechaHasta As String) As DataTable

        ' Same build-and-bind pattern as MostrarSAACXP, but over VW_ADM_SACOMP_SOLDANEX_FE. It
        ' offers exact filters on supplier, TipoDoc label, NumeroD and NumeroN, plus a prefix
        ' search and a date range.
        Dim filtroprov As String = ""
        Dim filtrodocumento As String = ""
        Dim filtroNumeroD As String = ""
        Dim FiltroNumeroR As String = ""
        Dim filtrofiltro As String = ""
        Dim FiltroFechas As String = ""

        If CodProv_F <> "" Then filtroprov = "AND A.CodProv=@CodProv "
        ' TipoDoc_F is compared with the view's short labels ('COTZ', 'O/C', 'N/E', 'DEV N/E',
        ' 'ESP'), not with TipoCom letters.
        If TipoDoc_F <> "" Then filtrodocumento = "AND A.TipoDoc=@TipoDoc "
        If NumeroD_F <> "" Then filtroNumeroD = "AND A.NumeroD=@NumeroD "
        ' The view holds the related document's number as NumeroN.
        If NumeroR_F <> "" Then FiltroNumeroR = "AND A.NumeroN=@NumeroR "
        ' Here the name column is DesProv and the third prefix target is Document. For example,
        ' Filtro_F 'ORDEN' matches every purchase order through its 'ORDEN COMPRA Nº' text.
        If Filtro_F <> "" Then filtrofiltro = "AND (A.NumeroD LIKE @Filtro+'%' OR A.DesProv LIKE @Filtro+'%' OR A.Document LIKE @Filtro+'%')  "
        If FechaDesde <> "" And FechaHasta <> "" Then FiltroFechas = "AND A.FechaE BETWEEN @FechaDesde AND @FechaHasta "

        Try
            Conexion()
            ' (1=1) again lets any subset of the six optional AND clauses follow without
            ' special-casing the first one.
            cmd = New SqlCommand("SELECT A.* FROM VW_ADM_SACOMP_SOLDANEX_FE A 
                                  WHERE (1=1)
                                  " & filtroprov & filtrodocumento & filtroNumeroD & FiltroNumeroR & filtrofiltro & FiltroFechas & "
                                  ORDER BY FechaE desc")
            cmd.Connection = cnn
            If CodProv_F <> "" Then cmd.Parameters.AddWithValue("@CodProv", CodProv_F)
            If TipoDoc_F <> "" Then cmd.Parameters.AddWithValue("@TipoDoc", TipoDoc_F)
            If NumeroD_F <> "" Then cmd.Parameters.AddWithValue("@NumeroD", NumeroD_F)
            If NumeroR_F <> "" Then cmd.Parameters.AddWithValue("@NumeroR", NumeroR_F)
            If Filtro_F <> "" Then cmd.Parameters.AddWithValue("@Filtro", Filtro_F)
            If FechaDesde <> "" And FechaHasta <> "" Then
                cmd.Parameters.AddWithValue("@FechaDesde", FechaDesde & " 00:00:00")
                cmd.Parameters.AddWithValue("@FechaHasta", FechaHasta & " 23:59:59")
            End If
            Dim Timeout = 1800
            With cmd : .CommandType = CommandType.Text : .CommandTimeout = Timeout : End With

            Dim cantidadRegistros As Integer

            cantidadRegistros = cmd.ExecuteNonQuery

            ' As in MostrarSAACXP, Nothing signals either this branch or a caught error.
            If cantidadRegistros <> 0 Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        MostrarEdoCuentaProvDC = dt
                    End Using

                End Using
            Else : MostrarEdoCuentaProvDC = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar EdoCuentaProvDC!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MostrarEdoCuentaProvDC = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the ten note fields of one SACOMP header matched on supplier, number, type and
    ''' NroUnico. The TIPOCXP argument is bound to TipoCom, so it is compared with purchase letters
    ''' such as 'L', not with numeric TipoCxP codes. TOP 1 caps the result at one row.
    ''' </summary>
    Public Function MostrarNotasDocCompras(ByRef TIPOCXP As String, NUMEROD As String, CODPROV As String, NROUNICO As String) As DataTable
        Try

            Conexion()
            ' The parameters are copied into fixed-width locals, and T-SQL truncates on
            ' assignment: a type value longer than 5 characters keeps only its first 5, and the
            ' other values are cut at 20.
            cmd = New SqlCommand("
                 DECLARE @TIPOCOM AS VARCHAR(5)
				 DECLARE @CODPROV AS VARCHAR(20)
				 DECLARE @NUMEROD AS VARCHAR(20)
				 DECLARE @NROUNICO AS VARCHAR(20)
				 SET @TIPOCOM=@pTipoCom
				 SET @NUMEROD=@pNumeroD
				 SET @CODPROV=@pCodProv
				 SET @NROUNICO=@pNroUnico
				 SELECT TOP 1 Notas1,Notas2,Notas3,Notas4,Notas5,Notas6,Notas7,Notas8,Notas9,Notas10 FROM SACOMP WHERE CodProv=@CODPROV AND NumeroD=@NUMEROD AND TipoCom=@TIPOCOM AND NroUnico=@NROUNICO;")
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@pTipoCom", If(TIPOCXP, ""))
            cmd.Parameters.AddWithValue("@pNumeroD", If(NUMEROD, ""))
            cmd.Parameters.AddWithValue("@pCodProv", If(CODPROV, ""))
            cmd.Parameters.AddWithValue("@pNroUnico", If(NROUNICO, ""))
            Dim cantidadRegistros As Integer
            ' No CommandTimeout is set here, so this lookup uses the command's default rather than
            ' the 1800 seconds of the listings.
            cantidadRegistros = cmd.ExecuteNonQuery
            If cantidadRegistros <> 0 Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        MostrarNotasDocCompras = dt
                    End Using

                End Using
            Else : MostrarNotasDocCompras = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar Notas Doc Compras", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MostrarNotasDocCompras = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    'PROCEDIMIENTO PARA BORRAR ORDEN DE COMPRA
    Sub BorrarOrdenCompra()
        ' Deletes purchase orders (TipoCom 'L') and first undoes the pending quantities they
        ' placed. Non-service lines are staged in dbo.UpdateExistencias. For EsUnid=0 lines,
        ' SAPROD.Pedido and SAEXIS.CantPed drop by Cantidad; for EsUnid=1 lines, SAEXIS.UnidPed
        ' drops instead, matched per warehouse through CodUbic. Example: a line of 5 of one
        ' product in one warehouse with EsUnid=0 lowers that product's Pedido by 5 and that
        ' warehouse's CantPed by 5.
        Conexion()
        ' The staging insert and the quantity updates must come before the SAITEMCOM delete, since
        ' the updates read their quantities from those lines. Errors of every step are summed so
        ' that one failure rolls back the quantity changes and all four deletes together.
        Dim consdelvista As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONCXP
                  SET DATEFORMAT YMD
                  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
                  DECLARE @TipoCom Varchar (1)
                  DECLARE @CodProd Varchar (20)
                  DECLARE @Cantidad DECIMAL (12,2)
                  SET @TipoCom='L'
                  CREATE TABLE dbo.UpdateExistencias (Codigo Varchar (20), Cantidad DECIMAL (12,2),Deposito Varchar (20),EsUnid INT)
                  INSERT INTO dbo.UpdateExistencias (Codigo, Cantidad, Deposito, EsUnid)(SELECT CodItem, Cantidad, CodUbic, EsUnid FROM SAITEMCOM WHERE NumeroD=@NumDoc AND CodProv=@CodProv AND TipoCom=@TipoCom AND EsServ='0')
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  UPDATE A SET A.Pedido=A.Pedido-B.Cantidad FROM SAPROD A 
                  INNER JOIN dbo.UpdateExistencias B ON A.CodProd=B.Codigo AND B.EsUnid=0; 
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
				  UPDATE A SET A.CantPed=A.CantPed-B.Cantidad FROM SAEXIS A 
                  INNER JOIN dbo.UpdateExistencias B ON A.CodProd=B.Codigo AND B.EsUnid=0 AND A.CodUbic=B.Deposito; 
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
 			      UPDATE A SET A.UnidPed=A.UnidPed-B.Cantidad FROM SAEXIS A 
                  INNER JOIN dbo.UpdateExistencias B ON A.CodProd=B.Codigo AND B.EsUnid=1 AND A.CodUbic=B.Deposito; 
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DROP TABLE dbo.UpdateExistencias
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SACOMP WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXCOM WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAITEMCOM WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXITC WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONCXP;
                  ELSE
                  COMMIT TRANSACTION OPERACIONCXP;"
        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try
            ' NumeroD and CodProv come from each selected row of Form17.EdoCuenta. TipoCom is
            ' fixed to 'L' inside the batch, so selected rows of other types match nothing and
            ' change nothing.
            For i As Integer = 0 To Form17.EdoCuenta.SelectedRows.Count - 1
                Dim selectrow As DataGridViewRow = Form17.EdoCuenta.SelectedRows(i)
                cmnddelvista.Parameters.Clear()
                cmnddelvista.Parameters.AddWithValue("@NumDoc", Convert.ToString(selectrow.Cells("NumeroD").Value))
                cmnddelvista.Parameters.AddWithValue("@CodProv", Convert.ToString(selectrow.Cells("CodProv").Value))
                cmnddelvista.ExecuteNonQuery()
            Next
            ' Shown even when no row is selected, since the loop then runs zero times.
            MsgBox("Cotización Eliminada con Exito", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar orden de compra", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    'PROCEDIMIENTO PARA BORRAr NOTAS DE ENTREGA DE COMPRAS
    Sub BorrarNotaEntrega()
        ' Deletes a purchase delivery note (TipoCom 'J') together with the returns ('K') whose
        ' NumeroN points at it, and removes the note's net received stock from inventory. The
        ' batch stages several kinds of rows in dbo.UpdateExistencias: the note's non-serial
        ' lines, one row of quantity 1 per serial number found in SASEPRCOM, and the returns'
        ' non-serial lines with negated quantity. It then walks the staged rows one at a time,
        ' marking each HECHO='1' when done.
        Conexion()
        ' Worked example for a plain line (EsUnid=0, no lot, no serial): the note received 10 and
        ' a return sent back 3, so staging holds +10 and -3, and subtracting each from Existen in
        ' SAEXIS and SAPROD lowers stock by 7 in total. Lot lines adjust SALOTE and then recompute
        ' Existen or ExUnidad as the sum over lots. A missing lot row is created first, and when
        ' NroUnicoL equals 0 its NroUnico becomes MAX(NroUnico)+1, e.g. 57 gives 58. Serial lines
        ' delete the serial from SASERI and reset Existen to the remaining serial count.
        Dim consdelvista As String = "
SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION OPERACIONCXP
SET DATEFORMAT YMD
DECLARE @NUMERRORS INT
SET @NUMERRORS=0
DECLARE @NumeroD   VARCHAR(20)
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
SET @TipoCom='J'
IF NOT EXISTS(SELECT * FROM SAPROV WHERE CodProv=@CodProv) 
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
WHERE A.EsServ='0' AND A.DEsSeri=1 AND A.NumeroD=@NumDoc  AND A.TipoCom=@TipoCom AND A.CodProv=@CodProv
UNION ALL
SELECT CodItem Codigo, -Cantidad, CodUbic Deposito, Costo, Precio, ISNULL(NroLote,'') NroLote, CASE WHEN DEsLote=1 THEN NroUnicoL ELSE '' END, '' NroSerial, DEsLote, DEsSeri, EsUnid, '' HECHO
FROM SAITEMCOM
WHERE EsServ='0' AND DEsSeri=0 AND TipoCom='K' AND CodProv=@CodProv AND NumeroD IN (SELECT NumeroD FROM SACOMP WHERE NumeroN=@NumDoc AND CodProv=@CodProv AND TipoCom='K') )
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
                  SELECT @NumeroD=NumeroD FROM SACOMP WHERE NumeroN=@NumDoc AND CodProv=@CodProv AND TipoCom='K' 
                  DELETE FROM SACOMP WHERE NumeroN=@NumDoc AND CodProv=@CodProv AND TipoCom='K'
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAITEMCOM WHERE NumeroD=@NumeroD AND TipoCom='K' AND CodProv=@CodProv;
                  DELETE FROM SATAXCOM WHERE NumeroD=@NumeroD AND TipoCom='K' AND CodProv=@CodProv;
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SACOMP WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXCOM WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAITEMCOM WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
ROLLBACK TRANSACTION OPERACIONCXP;
ELSE
COMMIT TRANSACTION OPERACIONCXP;
SELECT @NUMERRORS AS ERROR;"
        ' A CodProv missing from SAPROV adds 1 to @NUMERRORS at the start; the rest still runs but
        ' ends in ROLLBACK. A leftover dbo.UpdateExistencias is dropped before being recreated.
        ' The return's NumeroD is captured before its SACOMP header is deleted, because that
        ' lookup goes through the header, and it is then used to remove the return's SAITEMCOM and
        ' SATAXCOM rows.
        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try
            ' Each selected grid row runs the script once as its own transaction. If a later row
            ' throws, rows already processed stay deleted and the exception ends the loop.
            ' Parameters are cleared on every pass, because AddWithValue would otherwise add a
            ' second @NumDoc and @CodProv. A rollback decided inside the script is reported
            ' through the returned error count and ends the loop.
            For i As Integer = 0 To Form17.EdoCuenta.SelectedRows.Count - 1
                Dim selectrow As DataGridViewRow = Form17.EdoCuenta.SelectedRows(i)
                cmnddelvista.Parameters.Clear()
                cmnddelvista.Parameters.AddWithValue("@NumDoc", Convert.ToString(selectrow.Cells("NumeroD").Value))
                cmnddelvista.Parameters.AddWithValue("@CodProv", Convert.ToString(selectrow.Cells("CodProv").Value))
                ' ExecuteScalar reads the first column of the first result set, which is the final
                ' SELECT @NUMERRORS, because the assigning SELECTs and INSERT…SELECT in the batch
                ' return no rows; 0 means this row's transaction committed.
                If CInt(cmnddelvista.ExecuteScalar()) > 0 Then
                    Throw New ArgumentException("Error borrando registros revise e intente nuevamente")
                End If
            Next
            ' Reached only when every selected row returned 0, which includes the case where no
            ' row is selected.
            MsgBox("Nota de Entrega Eliminada con Exito", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar de Nota de Entrega", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    'PROCEDIMIENTO PARA BORRAR DEVOLUCION DE NOTA DE ENTREGA DE COMPRAS
    Sub BorrarDevNotaEntrega()
        ' Deletes a delivery-note return (TipoCom 'K') using the same staging and row-by-row walk
        ' as BorrarNotaEntrega, but quantities are added back, since removing the return restores
        ' the stock it sent out. Example: a return of 3 on a plain EsUnid=0 line raises Existen in
        ' SAEXIS and SAPROD by 3. Serials absent from SASERI are inserted again before the
        ' per-warehouse count is recomputed. Lot rows are created if absent and then increased.
        ' Only the return's own lines are staged, and the linked note's rows are not modified.
        Conexion()
        Dim consdelvista As String = "
SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION OPERACIONCXP
SET DATEFORMAT YMD
DECLARE @NUMERRORS INT
SET @NUMERRORS=0
DECLARE @NumeroD   VARCHAR(20)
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
SET @TipoCom='K'
IF NOT EXISTS(SELECT * FROM SAPROV WHERE CodProv=@CodProv) 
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
                  DELETE FROM SACOMP WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SATAXCOM WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAITEMCOM WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
DROP TABLE dbo.UpdateExistencias
SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
ROLLBACK TRANSACTION OPERACIONCXP;
ELSE
COMMIT TRANSACTION OPERACIONCXP;
SELECT @NUMERRORS AS ERROR;"
        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try
            For i As Integer = 0 To Form17.EdoCuenta.SelectedRows.Count - 1
                Dim selectrow As DataGridViewRow = Form17.EdoCuenta.SelectedRows(i)
                cmnddelvista.Parameters.Clear()
                cmnddelvista.Parameters.AddWithValue("@NumDoc", Convert.ToString(selectrow.Cells("NumeroD").Value))
                cmnddelvista.Parameters.AddWithValue("@CodProv", Convert.ToString(selectrow.Cells("CodProv").Value))
                ' A missing supplier or any statement error makes the batch roll back and return a
                ' count above 0, which becomes the exception shown below; rows processed earlier
                ' in the loop keep their restored stock.
                If CInt(cmnddelvista.ExecuteScalar()) > 0 Then
                    Throw New ArgumentException("Error borrando registros revise e intente nuevamente")
                End If
            Next
            MsgBox("Devolución de Nota de Entrega Eliminada con Exito", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar devolución de Nota de Entrega", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    'PROCEDIMIENTO PARA BORRAR COTIZACIONES
    Sub BorrarCotizacion()
        Conexion()
        ' Deletes quotations (TipoCom 'S'), removing only the SACOMP header and SAITEMCOM lines
        ' with no stock changes. Both deletes share one transaction, rolled back if either reports
        ' an error.
        Dim consdelvista As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONCXP
                  SET DATEFORMAT YMD
                  DECLARE @NUMERRORS INT
                  SET @NUMERRORS=0
                  DECLARE @TipoCom Varchar (1)
                  SET @TipoCom='S'
                  DELETE FROM SACOMP WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  DELETE FROM SAITEMCOM WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONCXP;
                  ELSE
                  COMMIT TRANSACTION OPERACIONCXP;"
        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try
            ' Selected rows of other types match nothing, because TipoCom is fixed to 'S' inside
            ' the batch.
            For i As Integer = 0 To Form17.EdoCuenta.SelectedRows.Count - 1
                Dim selectrow As DataGridViewRow = Form17.EdoCuenta.SelectedRows(i)
                cmnddelvista.Parameters.Clear()
                cmnddelvista.Parameters.AddWithValue("@NumDoc", Convert.ToString(selectrow.Cells("NumeroD").Value))
                cmnddelvista.Parameters.AddWithValue("@CodProv", Convert.ToString(selectrow.Cells("CodProv").Value))
                cmnddelvista.ExecuteNonQuery()
            Next
            MsgBox("Cotización Eliminada con Exito", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Cotización", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try

    End Sub
    'PROCEDIMIENTO PARA BORRAR DOCUMENTO EN ESPERA
    Sub BorrarDocEspera(ByRef NumeroD_F As String, CodProv_F As String)
        ' Deletes one held document (TipoCom 'M') for the given number and supplier, unlike
        ' BorrarDocEsperaSACOMP, which does not filter on CodProv.
        Conexion()
        Dim consdelvista As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXP
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        SET @NUMERRORS=0
        DECLARE @TipoCom Varchar (1)
        SET @TipoCom='M'
            DELETE FROM SACOMP WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                SET @NUMERRORS=@NUMERRORS+@@ERROR
            DELETE FROM SAITEMCOM WHERE NumeroD=@NumDoc And CodProv=@CodProv AND TipoCom=@TipoCom
                SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXP;
    ELSE
        COMMIT TRANSACTION OPERACIONCXP;"
        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try
            ' Values come from the arguments, so no grid selection is needed. A number and
            ' supplier pair that matches nothing still commits and still shows the success
            ' message.
            cmnddelvista.Parameters.Clear()
            cmnddelvista.Parameters.AddWithValue("@NumDoc", NumeroD_F)
            cmnddelvista.Parameters.AddWithValue("@CodProv", CodProv_F)
            cmnddelvista.ExecuteNonQuery()
            MsgBox("Documento en Espera Eliminado con Exito", MsgBoxStyle.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Documento en Espera", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    'PROCEDIMIENTO PARA MODIFICAR FECHA DE DOCUMENTOS DE COMPRAS
    Sub ModificarDocCompra()
        ' Writes the edits entered on Form17 to the document in the current row of
        ' Form17.EdoCuenta: a new number, emission and due dates, control number, order reference,
        ' operator, user and notes.
        Conexion()
        ' The date parts come from DateTimePicker4 and DateTimePicker3 and the time of day from
        ' DateTimePicker5 and DateTimePicker6. The result is text shaped like yyyyMMdd HH:mm:ss,
        ' which the batch's SET DATEFORMAT YMD reads as year, month, day.
        Dim FechaE_F As String = Form17.DateTimePicker4.Value.Date.ToString("yyyyMMdd") & " " & Form17.DateTimePicker5.Value.ToString("HH:mm:ss")
        Dim FechaV_F As String = Form17.DateTimePicker3.Value.Date.ToString("yyyyMMdd") & " " & Form17.DateTimePicker6.Value.ToString("HH:mm:ss")

        ' Renumbering keeps the links between notes and returns. When a delivery note ('J') moves
        ' from @NumDocA to @NumDocN, returns ('K') whose NumeroN held the old number are repointed
        ' to the new one. For a return, 'J' rows whose NumeroN held its old number are updated the
        ' same way. The header and its SAITEMCOM lines are then rewritten, all matched by old
        ' number, supplier and type, inside one serializable transaction.
        Dim consdelvista As String = "SET DATEFORMAT YMD
    SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
        BEGIN TRANSACTION OPERACIONCOM
            DECLARE @NUMERRORS INT
            SET @NUMERRORS=0
            DECLARE @FechaE   VARCHAR(20)
            DECLARE @FechaV   VARCHAR(20)
            DECLARE @Document VARCHAR(40)
            DECLARE @NumDocN  VARCHAR(20)
            DECLARE @NroCtrol VARCHAR(20)
            DECLARE @OrdenC   VARCHAR(20)
            DECLARE @CodOper  VARCHAR(10)
            DECLARE @CodUsua  VARCHAR(10)
                SET @FechaE=@pFechaE
                SET @FechaV=@pFechaV
                SET @Document=@pDocument
                SET @NumDocN=@pNumDocN 
                SET @NroCtrol=@pNroCtrol 
                SET @OrdenC=@pOrdenC 
                SET @CodOper=@pCodOper 
                SET @CodUsua=@pCodUsua 
            IF @TipoCom='J'
                BEGIN
                    UPDATE SACOMP SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodProv=@CodProv AND TipoCom='K'
                        SET @NUMERRORS=@NUMERRORS+@@ERROR                 
                END;
            IF @TipoCom='K'
                BEGIN
                    UPDATE SACOMP SET NumeroN=@NumDocN WHERE NumeroN=@NumDocA AND CodProv=@CodProv AND TipoCom='J'
                        SET @NUMERRORS=@NUMERRORS+@@ERROR                 
                END;
            UPDATE SACOMP SET 
                        NumeroD=@NumDocN, NroCtrol=@NroCtrol, FechaE=@FechaE, FechaV=@FechaV, 
                        CodOper=@CodOper, CodUsua=@CodUsua, OrdenC=@OrdenC,
                        Notas1=@Notas1,Notas2=@Notas2,Notas3=@Notas3,Notas4=@Notas4,Notas5=@Notas5,Notas6=@Notas6,Notas7=@Notas7,Notas8=@Notas8,Notas9=@Notas9,Notas10=@Notas10
                WHERE NumeroD=@NumDocA AND CodProv=@CodProv AND TipoCom=@TipoCom
                        SET @NUMERRORS=@NUMERRORS+@@ERROR                 
            UPDATE SAITEMCOM SET 
                        NumeroD=@NumDocN, FechaE=@FechaE, FechaV=@FechaV 
                WHERE NumeroD=@NumDocA AND TipoCom=@TipoCom AND CodProv=@CodProv;
                        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCOM;
    ELSE
        COMMIT TRANSACTION OPERACIONCOM;"
        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try
            ' Without a current row nothing is sent and no message appears.
            If Form17.EdoCuenta.CurrentRow IsNot Nothing Then

                With Form17.EdoCuenta.CurrentRow
                    cmnddelvista.Parameters.Clear()
                    cmnddelvista.Parameters.AddWithValue("@pFechaE", FechaE_F)
                    cmnddelvista.Parameters.AddWithValue("@pFechaV", FechaV_F)
                    cmnddelvista.Parameters.AddWithValue("@pDocument", Form17.TextBox3.Text)
                    cmnddelvista.Parameters.AddWithValue("@pNumDocN", Form17.TextBox4.Text)
                    cmnddelvista.Parameters.AddWithValue("@pNroCtrol", Form17.TextBox5.Text)
                    cmnddelvista.Parameters.AddWithValue("@pOrdenC", Form17.TextBox6.Text)
                    cmnddelvista.Parameters.AddWithValue("@pCodOper", Form17.TextBox7.Text)
                    cmnddelvista.Parameters.AddWithValue("@pCodUsua", Form17.TextBox8.Text)
                    ' Key values use FormattedValue, the displayed text of each cell, so it must
                    ' equal the stored CodProv, NumeroD and TipoCom for the WHERE clauses to match
                    ' any row.
                    cmnddelvista.Parameters.AddWithValue("@CodProv", CStr(.Cells("CodProv").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@NumDocA", CStr(.Cells("NumeroD").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@TipoCom", CStr(.Cells("TipoCom").FormattedValue))
                    ' The notes are taken from the grid cells, so text edited directly in the
                    ' Notas columns is what gets saved. The TextBoxes supply the other fields.
                    cmnddelvista.Parameters.AddWithValue("@Notas1", CStr(.Cells("Notas1").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@Notas2", CStr(.Cells("Notas2").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@Notas3", CStr(.Cells("Notas3").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@Notas4", CStr(.Cells("Notas4").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@Notas5", CStr(.Cells("Notas5").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@Notas6", CStr(.Cells("Notas6").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@Notas7", CStr(.Cells("Notas7").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@Notas8", CStr(.Cells("Notas8").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@Notas9", CStr(.Cells("Notas9").FormattedValue))
                    cmnddelvista.Parameters.AddWithValue("@Notas10", CStr(.Cells("Notas10").FormattedValue))
                    cmnddelvista.ExecuteNonQuery()
                    MsgBox("Documento Modificado con Exito", MsgBoxStyle.Information)

                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar documento", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    'PROCEDIMIENTO PARA CAMBIAR DE PROVEEDOR
    Sub CambiarProveedorDocCompras(ByRef CodProvAct_F As String, CodProvNvo_F As String, NumeroD_F As String, TipoCom_F As String)
        Conexion()
        ' Document headers keep their own copy of the supplier's Descrip, ID3, addresses, Telef
        ' and ZipCode, so these are reloaded from SAPROV for the new code. If @CodProvN matches no
        ' supplier, SELECT assigns nothing and those header fields are written as NULL. A note
        ' ('J') also moves its returns ('K') whose NumeroN is the note number. A return on its own
        ' matches neither branch and is left unchanged.
        Dim consdelvista As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCOM
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        SET @NUMERRORS=0
        DECLARE @DESCRIP  VARCHAR(40)
        DECLARE @ID3  VARCHAR(40)
        DECLARE @DIREC1  VARCHAR(60)
        DECLARE @DIREC2  VARCHAR(60)
        DECLARE @ZIPCODE  VARCHAR(40)
        DECLARE @TELEF  VARCHAR(40)
            SELECT @Descrip=Descrip,@ID3=ID3,@DIREC1=Direc1,@DIREC2=Direc2,@TELEF=Telef,@ZIPCODE=ZipCode FROM SAPROV WHERE CodProv=@CodProvN
        IF @TipoCom='J'
            BEGIN
                  UPDATE SACOMP SET 
                            CodProv=@CodProvN,ID3=@ID3,Descrip=@Descrip,Direc1=@DIREC1,Direc2=@DIREC2,
                            Telef=@TELEF,ZipCode=@ZIPCODE WHERE CodProv=@CodProv AND NumeroD=@NumDoc AND TipoCom=@TipoCom
                                SET @NUMERRORS=@NUMERRORS+@@ERROR 
                  UPDATE SACOMP SET 
                            CodProv=@CodProvN,ID3=@ID3,Descrip=@Descrip,Direc1=@DIREC1,Direc2=@DIREC2,
                            Telef=@TELEF,ZipCode=@ZIPCODE WHERE CodProv=@CodProv AND NumeroN=@NumDoc AND TipoCom='K'
                                SET @NUMERRORS=@NUMERRORS+@@ERROR 
                  UPDATE SAITEMCOM SET CodProv=@CodProvN WHERE CodProv=@CodProv AND NumeroD=@NumDoc AND TipoCom=@TipoCom
                                SET @NUMERRORS=@NUMERRORS+@@ERROR 
            END;
        IF @TipoCom <> 'J' AND @TipoCom <> 'K'
            BEGIN
                  UPDATE SACOMP SET 
                            CodProv=@CodProvN,ID3=@ID3,Descrip=@Descrip,Direc1=@DIREC1,Direc2=@DIREC2,
                            Telef=@TELEF,ZipCode=@ZIPCODE WHERE CodProv=@CodProv AND NumeroD=@NumDoc AND TipoCom=@TipoCom
                                SET @NUMERRORS=@NUMERRORS+@@ERROR
                  UPDATE SAITEMCOM SET CodProv=@CodProvN WHERE CodProv=@CodProv AND NumeroD=@NumDoc AND TipoCom=@TipoCom
                                SET @NUMERRORS=@NUMERRORS+@@ERROR 
            END;
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCOM;
    ELSE
        COMMIT TRANSACTION OPERACIONCOM;"
        ' The CurrentRow check only gates the call; all four values come from the arguments, not
        ' from the grid row.
        Dim cmnddelvista As New SqlCommand(consdelvista, cnn)
        Try
            If Form17.EdoCuenta.CurrentRow IsNot Nothing Then
                cmnddelvista.Parameters.Clear()
                cmnddelvista.Parameters.AddWithValue("@NumDoc", NumeroD_F)
                cmnddelvista.Parameters.AddWithValue("@TipoCom", TipoCom_F)
                cmnddelvista.Parameters.AddWithValue("@CodProv", CodProvAct_F)
                cmnddelvista.Parameters.AddWithValue("@CodProvN", CodProvNvo_F)
                cmnddelvista.ExecuteNonQuery()
                MsgBox("Registro modificado con exito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al cambiar proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
End Module
