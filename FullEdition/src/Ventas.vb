' Installs and queries the receivables objects behind customer account statements in a SQL Server
' database. The setup routines create a seeded table of cancellation reasons, drop and recreate a
' statement view over SAACXC and SAFACT, and drop and recreate an insert trigger that removes
' zero-amount payments. Call order matters: the view joins the reasons table, so that table must
' exist first, and the view and trigger each need their Borrar routine before their Crear routine,
' because CREATE fails on an existing object. Every routine calls Conexion, runs on the shared
' cnn, shows an exception in a message box instead of raising it, and closes cnn in Finally. The
' two Mostrar functions add only the filters the caller supplied and return the rows as a
' DataTable.
Imports System.Data.SqlClient
Partial Module Ventas
    ''' <summary>
    ''' Public module-level strings that every caller of the module can see; each starts as Nothing
    ''' until something assigns it.
    ''' </summary>
    Public TipoDoc, Document, FechaE, FechaV, CodClieNotas, TipoCxC As String


    ''' <summary>
    ''' Creates the FullTipoAnul lookup that the statement view joins to turn a TipoAnul code into
    ''' its description, so it must run before CrearVistaEdoCtasCxC.
    ''' </summary>
    Sub CrearTablaTipoAnul()
        Conexion()
        ' The whole batch sits inside IF OBJECT_ID(...) IS NULL, so the table is created and
        ' seeded with codes '01' to '09' only once; later runs do nothing and keep any rows added
        ' since. The DELETE only ever runs on the table that was just created.
        Dim sqlConsulta As String = "IF OBJECT_ID (N'dbo.FullTipoAnul', N'U') IS NULL
    BEGIN
        CREATE TABLE FullTipoAnul(
            TipoAnul VARCHAR(10) PRIMARY KEY, 
            Descrip  VARCHAR(60));
        DELETE FullTipoAnul;
		INSERT INTO FullTipoAnul VALUES('01','DETERIORO DE FACTURA PREIMPRESA')
		INSERT INTO FullTipoAnul VALUES('02','ERRORES DE IMPRESIÓN FACTURA PREIMPRESA')
		INSERT INTO FullTipoAnul VALUES('03','IMPRESIÓN DEFECTUOSA')
		INSERT INTO FullTipoAnul VALUES('04','DUPLICIDAD DE FACTURA')
        INSERT INTO FullTipoAnul VALUES('05','CORRECIÓN DE LA INFORMACIÓN')
		INSERT INTO FullTipoAnul VALUES('06','CAMBIO DE PRODUCTOS')
		INSERT INTO FullTipoAnul VALUES('07','DEVOLUCIÓN DE PRODUCTOS')
		INSERT INTO FullTipoAnul VALUES('08','OMISIÓN DE PRODUCTOS')
		INSERT INTO FullTipoAnul VALUES('09','ERRORES EN SECUENCIA DE NCF')
	END;"
        Dim cmdAlt As New SqlCommand(sqlConsulta, cnn)
        Try
            cmdAlt.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla de tipo de anulaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Drops the statement view if it exists; CrearVistaEdoCtasCxC issues a plain CREATE VIEW,
    ''' which fails when the view is already there, so this must run first.
    ''' </summary>
    Sub BorrarVistaEdoCtasCxC()
        Conexion()
        ' The lookup in sysobjects is by name only, without a type filter.
        Dim sqlConsulta As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_SAACXC_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_SAACXC_SOLDANEX_FE]
                 END"
        Dim cmdAlt As New SqlCommand(sqlConsulta, cnn)
        Try
            cmdAlt.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Vista CXC_Clientes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Builds the statement view that MostrarEdoCuentaClie reads. It needs FullTipoAnul to exist
    ''' and the old view to be dropped, and it is created WITH ENCRYPTION, so its definition cannot
    ''' be read back from the server.
    ''' </summary>
    Sub CrearVistaEdoCtasCxC()
        Conexion()
        ' The first branch labels SAACXC rows with a CASE, and the first matching WHEN wins. For
        ' example, TipoCxc 31 with EsReten=1 skips the three earlier 31 cases, which all need
        ' EsReten=0, and becomes 'RetISLR'. TipoCxc 21 with EsUnPago=0 falls through to 'OTR'. The
        ' five later UNION ALL branches derive rows from SAFACT: 'FAC' and 'vPAG' need FromTran=1
        ' and TipoFac='A', RetIVA and RetISLR need FromTran=1, and DEV takes TipoFac='B'. UNION
        ' ALL pairs columns by position, so any column added to one branch must be added at the
        ' same place in all six.
        Dim sqlConsulta As String = "CREATE VIEW [dbo].[VW_ADM_SAACXC_SOLDANEX_FE] WITH ENCRYPTION AS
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
				 A.CodClie,C.Descrip DesClie,			 
				 A.FechaE,A.FechaI,A.FechaV,
                 CAST(A.MontoNeto AS DECIMAL(28,4)) AS Monto,
				 CAST(A.MtoTax AS DECIMAL (28,4)) AS MtoTax,
				 CAST(A.Monto AS DECIMAL (28,4)) AS MtoTotal, 
                 ISNULL(A.Factor,0) AS Factor,
                 ISNULL(A.Saldo,0) AS Saldo,
                 ISNULL(A.SaldoMEx,0) AS SaldoMEx,
                 ISNULL(A.NumeroN,'') NumeroN,
				 ISNULL(B.NumeroR,'') NumeroR,
				 A.NroUnico,A.NroCtrol,B.OrdenC,A.TipoCxc,A.FromTran,
                 CASE WHEN A.TipoCxc=10 AND A.FromTran=0 THEN 'A' ELSE '' END AS TipoFac,C.Email,
				 A.Notas1,A.Notas2,A.Notas3,A.Notas4,A.Notas5,A.Notas6,A.Notas7,A.Notas8,A.Notas9,A.Notas10,
	     		 A.CodOper,F.Descrip DesOper,
				 A.CodUsua,D.Descrip DesUsua,
				 A.CodVend,E.Descrip DesVend,
				 A.TipoAnul,G.Descrip DescripAnul
                 FROM dbo.SAACXC  A WITH (NOLOCK)
				 LEFT JOIN SAFACT B WITH (NOLOCK) ON B.NumeroD=A.NumeroD AND B.CodClie=A.CodClie AND B.TipoFac='A'
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 LEFT JOIN SAVEND E WITH (NOLOCK) ON E.CodVend=A.CodVend
				 LEFT JOIN SAOPER F WITH (NOLOCK) ON F.CodOper=A.CodOper
                 LEFT JOIN FullTipoAnul G WITH (NOLOCK) ON G.TipoAnul=A.TipoAnul
			UNION ALL
				 SELECT  
                 'FAC' AS TipoDoc,A.NumeroD,
				 A.NumeroD AS Document,
				 A.CodClie,C.Descrip DesClie,
                 A.FechaE,A.FechaI,A.FechaV,
				 CAST(A.Monto AS DECIMAL(28,4)) AS Monto,
                 CAST(A.MtoTax AS DECIMAL(28,4)) AS MtoTax,
                 CAST(A.MtoTotal AS DECIMAL(28,4)) AS MtoTotal,
                 ISNULL(A.Factor,0) AS Factor,
                 0 AS Saldo,
                 0 AS SaldoMEx,
                 '' AS NumeroN,
				 ISNULL(A.NumeroR,'') AS NumeroR,A.NroUnico,A.NroCtrol,A.OrdenC,
                 '10' AS TipoCxc,A.FromTran,
                 A.TipoFac,C.Email,
				 A.Notas1,A.Notas2,A.Notas3,A.Notas4,A.Notas5,A.Notas6,A.Notas7,A.Notas8,A.Notas9,A.Notas10,
	     		 A.CodOper,F.Descrip DesOper,
				 A.CodUsua,D.Descrip DesUsua,
				 A.CodVend,E.Descrip DesVend,
				 A.TipoAnul,G.Descrip DescripAnul				 
                 FROM dbo.SAFACT  A WITH (NOLOCK)
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 LEFT JOIN SAVEND E WITH (NOLOCK) ON E.CodVend=A.CodVend
				 LEFT JOIN SAOPER F WITH (NOLOCK) ON F.CodOper=A.CodOper
                 LEFT JOIN FullTipoAnul G WITH (NOLOCK) ON G.TipoAnul=A.TipoAnul
				 WHERE A.FROMTRAN=1 AND A.TipoFac='A'
			UNION ALL
				 SELECT  
                 'vPAG' AS TipoDoc,A.NumeroD,
				 'PAGO FACTURA ' + A.NumeroD AS Document,
				 A.CodClie,C.Descrip DesClie,
                 A.FechaE,A.FechaI,A.FechaV,
				 CAST(A.CancelE+A.CancelC+A.CancelT+A.CancelA+A.CancelG AS DECIMAL(28,4)) AS Monto,
                 CAST(A.MtoTax AS DECIMAL(28,4)) AS MtoTax,
                 CAST(A.MtoTotal AS DECIMAL(28,4)) AS MtoTotal,
                 ISNULL(A.Factor,0) AS Factor,
                 0 AS Saldo,
                 0 AS SaldoMEx,
                 ISNULL(A.NumeroD,'') AS NumeroN,
				 '' AS NumeroR,A.NroUnico,A.NroCtrol,A.OrdenC,
                 '41' AS TipoCxc,A.FromTran,
                 '' TipoFac,C.Email,
				 A.Notas1,A.Notas2,A.Notas3,A.Notas4,A.Notas5,A.Notas6,A.Notas7,A.Notas8,A.Notas9,A.Notas10,
	     		 A.CodOper,F.Descrip DesOper,
				 A.CodUsua,D.Descrip DesUsua,
				 A.CodVend,E.Descrip DesVend,
				 A.TipoAnul,G.Descrip DescripAnul				 
                 FROM dbo.SAFACT  A WITH (NOLOCK)
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 LEFT JOIN SAVEND E WITH (NOLOCK) ON E.CodVend=A.CodVend
				 LEFT JOIN SAOPER F WITH (NOLOCK) ON F.CodOper=A.CodOper
                 LEFT JOIN FullTipoAnul G WITH (NOLOCK) ON G.TipoAnul=A.TipoAnul
				 WHERE A.FROMTRAN=1 AND A.TipoFac='A' AND (A.CancelE+A.CancelC+A.CancelT+A.CancelA+A.CancelG>0)
			UNION ALL
				 SELECT  
                 'RetIVA' AS TipoDoc,A.NumeroD,
				 'RET. IVA DOC.: ' + A.NumeroD AS Document,
				 A.CodClie,C.Descrip DesClie,
                 A.FechaE,A.FechaI,A.FechaV,
				 CAST(A.RetenIVA AS DECIMAL(28,4)) AS Monto, 
                 CAST(A.MtoTax AS DECIMAL(28,4)) AS MtoTax,
                 CAST(A.MtoTotal AS DECIMAL(28,4)) AS MtoTotal,
                 ISNULL(A.Factor,0) AS Factor,
                 0 AS Saldo,
                 0 AS SaldoMEx,
                 ISNULL(A.NumeroD,'') AS NumeroN,
				 ISNULL(A.NumeroR,'') AS NumeroR,A.NroUnico,A.NroCtrol,A.OrdenC,
                 '81' AS TipoCxc,A.FromTran,
                 '' TipoFac,C.Email,
				 A.Notas1,A.Notas2,A.Notas3,A.Notas4,A.Notas5,A.Notas6,A.Notas7,A.Notas8,A.Notas9,A.Notas10,
	     		 A.CodOper,F.Descrip DesOper,
				 A.CodUsua,D.Descrip DesUsua,
				 A.CodVend,E.Descrip DesVend,
				 A.TipoAnul,G.Descrip DescripAnul				 
                 FROM dbo.SAFACT  A WITH (NOLOCK)
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 LEFT JOIN SAVEND E WITH (NOLOCK) ON E.CodVend=A.CodVend
				 LEFT JOIN SAOPER F WITH (NOLOCK) ON F.CodOper=A.CodOper
                 LEFT JOIN FullTipoAnul G WITH (NOLOCK) ON G.TipoAnul=A.TipoAnul
				 WHERE A.RetenIVA>0 AND A.FROMTRAN=1
			UNION ALL
				 SELECT  
                 'RetISLR' AS TipoDoc,A.NumeroD,
				 'RET. IMPUESTO.: ' + A.NumeroD AS Document,
				 A.CodClie,C.Descrip DesClie,
                 A.FechaE,A.FechaI,A.FechaV,
				 CAST(A.CancelI AS DECIMAL(28,4)) AS Monto, 
                 CAST(A.MtoTax AS DECIMAL(28,4)) AS MtoTax,
                 CAST(A.MtoTotal AS DECIMAL(28,4)) AS MtoTotal,
                 ISNULL(A.Factor,0) AS Factor,
                 0 AS Saldo,
                 0 AS SaldoMEx,
                 ISNULL(A.NumeroD,'') AS NumeroN,
				 ISNULL(A.NumeroR,'') AS NumeroR,A.NroUnico,A.NroCtrol,A.OrdenC,
                 '31' AS TipoCxc,A.FromTran,
                 '' TipoFac,C.Email,
				 A.Notas1,A.Notas2,A.Notas3,A.Notas4,A.Notas5,A.Notas6,A.Notas7,A.Notas8,A.Notas9,A.Notas10,
	     		 A.CodOper,F.Descrip DesOper,
				 A.CodUsua,D.Descrip DesUsua,
				 A.CodVend,E.Descrip DesVend,
				 A.TipoAnul,G.Descrip DescripAnul				 
                 FROM dbo.SAFACT  A WITH (NOLOCK)
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 LEFT JOIN SAVEND E WITH (NOLOCK) ON E.CodVend=A.CodVend
				 LEFT JOIN SAOPER F WITH (NOLOCK) ON F.CodOper=A.CodOper
                 LEFT JOIN FullTipoAnul G WITH (NOLOCK) ON G.TipoAnul=A.TipoAnul
				 WHERE A.CANCELI>0 AND A.FROMTRAN=1
			UNION ALL
				 SELECT  
                 'DEV' AS TipoDoc,A.NumeroD,
				 'DEV DE FAC  '+ NumeroR AS Document,
				 A.CodClie,C.Descrip DesClie,
                 A.FechaE,A.FechaI,A.FechaV,
				 CAST(A.Monto AS DECIMAL(28,4)) AS Monto, 
                 CAST(A.MtoTax AS DECIMAL(28,4)) AS MtoTax,
                 CAST(A.MtoTotal AS DECIMAL(28,4)) AS MtoTotal,
                 ISNULL(A.Factor,0) AS Factor,
                 0 AS Saldo,
                 0 AS SaldoMEx,
                 ISNULL(A.NumeroR,'') AS NumeroN,
				 '' AS NumeroR,A.NroUnico,A.NroCtrol,A.OrdenC,
                 A.TipoFac AS TipoCxc,A.FromTran,
                 A.TipoFac,C.Email,
				 A.Notas1,A.Notas2,A.Notas3,A.Notas4,A.Notas5,A.Notas6,A.Notas7,A.Notas8,A.Notas9,A.Notas10,
	     		 A.CodOper,F.Descrip DesOper,
				 A.CodUsua,D.Descrip DesUsua,
				 A.CodVend,E.Descrip DesVend,
				 A.TipoAnul,G.Descrip DescripAnul				 
                 FROM dbo.SAFACT  A WITH (NOLOCK)
				 LEFT JOIN SACLIE C WITH (NOLOCK) ON C.CodClie=A.CodClie
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 LEFT JOIN SAVEND E WITH (NOLOCK) ON E.CodVend=A.CodVend
				 LEFT JOIN SAOPER F WITH (NOLOCK) ON F.CodOper=A.CodOper
                 LEFT JOIN FullTipoAnul G WITH (NOLOCK) ON G.TipoAnul=A.TipoAnul
				 WHERE A.TipoFac='B'"
        ' The remaining SAFACT branches fix Saldo and SaldoMEx at 0, so open balances come only
        ' from the SAACXC branch. The vPAG row's Monto is the sum
        ' CancelE+CancelC+CancelT+CancelA+CancelG, for example 50+0+25+0+0 = 75, and the row
        ' appears only when that sum is above 0.
        Dim cmdAlt As New SqlCommand(sqlConsulta, cnn)
        Try
            cmdAlt.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista CXC_Clientes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Drops the zero-payment trigger if it exists, since CrearTriggerPagoCeroCXC uses a plain
    ''' CREATE TRIGGER that fails on an existing one.
    ''' </summary>
    Sub BorrarTriggerPagoCeroCXC()
        Conexion()
        Dim sqlConsulta As String = "IF OBJECT_ID ('TR_ADM_PAGOCERO_SOLDANEX_FE', 'TR') IS NOT NULL
                   BEGIN
                      DROP TRIGGER TR_ADM_PAGOCERO_SOLDANEX_FE;
                   END;"
        Dim cmdAlt As New SqlCommand(sqlConsulta, cnn)
        Try
            cmdAlt.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Borrar Trigger PagoCero", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Installs an AFTER INSERT trigger on SAACXC that removes payment rows (TipoCxc 41) inserted
    ''' with Monto 0, together with their SAPAGCXC and SAIPACXC rows.
    ''' </summary>
    Sub CrearTriggerPagoCeroCXC()
        Conexion()
        ' The IF only checks whether any inserted row is a zero payment; the deletes then target
        ' every such row from the same insert. For example, one statement inserting a 0 payment
        ' and a 100 payment removes only the first, along with the SAPAGCXC and SAIPACXC rows
        ' whose NROPPAL equals its NROUNICO.
        Dim sqlConsulta = "CREATE TRIGGER TR_ADM_PAGOCERO_SOLDANEX_FE ON SAACXC  
                   AFTER INSERT  
                   AS  
                   IF EXISTS (SELECT * FROM SAACXC A   
                              JOIN INSERTED B   
                              ON A.NROUNICO = B.NROUNICO   
                              WHERE A.MONTO = 0 AND A.TIPOCXC=41) 
                   BEGIN  
                   DELETE SAACXC WHERE NROUNICO IN (SELECT NROUNICO FROM inserted WHERE MONTO = 0 AND TIPOCXC=41);
                   DELETE SAPAGCXC WHERE NROPPAL IN (SELECT NROUNICO FROM inserted WHERE MONTO = 0 AND TIPOCXC=41);
                   DELETE SAIPACXC WHERE NROPPAL IN (SELECT NROUNICO FROM inserted WHERE MONTO = 0 AND TIPOCXC=41);
                   END;"
        Dim cmdAlt As New SqlCommand(sqlConsulta, cnn)
        Try
            cmdAlt.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Trigger PagoCero", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Returns up to 100 SACLIE customers, optionally limited to one CodClie and/or to a prefix
    ''' search. An empty or Nothing argument adds no clause, because Nothing compares equal to "" in
    ''' VB.
    ''' </summary>
    Function MostrarClientes(ByRef CodClie_F As String, ByVal Filtro_F As String) As DataTable
        Dim Filtro, CodClie As String
        Filtro = ""
        CodClie = ""
        If CodClie_F <> "" Then CodClie = "AND A.CodClie=@CodClie "
        ' WHERE (1=1) lets each optional clause start with AND in any combination. The search
        ' values are sent as parameters rather than joined into the SQL text.
        If Filtro_F <> "" Then Filtro = "AND (A.CodClie LIKE @Filtro OR A.ID3 LIKE @Filtro OR A.Descrip LIKE @Filtro OR A.Email LIKE @Filtro) "
        Try
            Conexion()
            'RESULTADO DE LA BUSQUEDA POR PARAMETROS
            cmd = New SqlClient.SqlCommand("SELECT TOP 100 A.CodClie,A.Descrip,A.Email,ISNULL(A.LimiteCred,0) LimiteCred,A.Telef,A.Movil,A.ID3,Direc1,Direc2,A.TipoPVP,A.TipoCli,
                                 (SELECT ISNULL(SUM(B.Saldo),0) FROM SAACXC B WITH (NOLOCK) WHERE B.TipoCxc=10 AND B.CodClie=A.CodClie) +
                                 (SELECT ISNULL(SUM(C.Saldo),0) FROM SAACXC C WITH (NOLOCK) WHERE C.TipoCxc=20 AND C.CodClie=A.CodClie) Saldo,
                                 (SELECT ISNULL(SUM(D.Saldo),0) FROM SAACXC D WITH (NOLOCK) WHERE D.TipoCxc=50 AND D.CodClie=A.CodClie) PagosA,
                                  A.FechaUV
                                  FROM SACLIE A WITH (NOLOCK)
                                  WHERE (1=1) " & CodClie &
                                  Filtro)
            cmd.Connection = cnn
            If CodClie_F <> "" Then cmd.Parameters.AddWithValue("@CodClie", CodClie_F)
            ' Adding % after the text makes LIKE a prefix match: "AB" becomes "AB%" and matches
            ' code, ID3, name or email values that begin with AB.
            If Filtro_F <> "" Then cmd.Parameters.AddWithValue("@Filtro", Filtro_F & "%")
            ' The query runs once here and again in Fill. The returned count is converted to
            ' Boolean, so any nonzero value, including -1, takes the fill branch.
            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using dataAdaptador As New SqlClient.SqlDataAdapter(cmd)
                        dataAdaptador.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar SACLIE", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reads statement rows from VW_ADM_SAACXC_SOLDANEX_FE, newest FechaE first, with each
    ''' non-empty argument adding one AND filter. TipoDoc_F is compared with the view's computed
    ''' labels such as 'FAC' or 'vPAG'.
    ''' </summary>
    Function MostrarEdoCuentaClie(ByRef CodClie_F As String, ByVal TipoDoc_F As String, ByVal NumeroD_F As String, ByVal NumeroR_F As String, ByVal Filtro_F As String, ByVal FechaDesde As String, ByVal FechaHasta As String) As DataTable
        Dim Filtro, TipoDoc, NumeroD, NumeroR, CodClie, RangoFechas As String
        Filtro = ""
        TipoDoc = ""
        NumeroD = ""
        NumeroR = ""
        CodClie = ""
        RangoFechas = ""
        If CodClie_F <> "" Then CodClie = "AND A.CodClie=@CodClie "
        If TipoDoc_F <> "" Then TipoDoc = "AND A.TipoDoc=@TipoDoc "
        If NumeroD_F <> "" Then NumeroD = "AND A.NumeroD=@NumeroD "
        If NumeroR_F <> "" Then NumeroR = "AND A.NumeroR=@NumeroR "
        If Filtro_F <> "" Then Filtro = "AND (A.NumeroD LIKE @Filtro OR A.DesClie LIKE @Filtro OR A.Document LIKE @Filtro)  "
        ' The date range is applied only when both ends are given; a single date is ignored rather
        ' than treated as an open-ended bound.
        If FechaDesde <> "" And FechaHasta <> "" Then RangoFechas = "AND A.FechaE BETWEEN @FechaDesde AND @FechaHasta "
        Try
            Conexion()
            'RESULTADO DE LA BUSQUEDA POR PARAMETROS
            cmd = New SqlClient.SqlCommand("SELECT A.* FROM VW_ADM_SAACXC_SOLDANEX_FE A 
                                  WHERE (1=1)
                                  " & CodClie & TipoDoc & NumeroD & NumeroR & Filtro & RangoFechas & "
                                  ORDER BY FechaE desc")
            cmd.Connection = cnn
            With cmd
                .CommandType = CommandType.Text
                ' 1800 seconds, which is 30 minutes, is allowed because the view unions several
                ' scans of SAACXC and SAFACT.
                .CommandTimeout = 1800
            End With
            If CodClie_F <> "" Then cmd.Parameters.AddWithValue("@CodClie", CodClie_F)
            If TipoDoc_F <> "" Then cmd.Parameters.AddWithValue("@TipoDoc", TipoDoc_F)
            If NumeroD_F <> "" Then cmd.Parameters.AddWithValue("@NumeroD", NumeroD_F)
            If NumeroR_F <> "" Then cmd.Parameters.AddWithValue("@NumeroR", NumeroR_F)
            If Filtro_F <> "" Then cmd.Parameters.AddWithValue("@Filtro", Filtro_F & "%")
            ' Each bound is widened to cover whole days: day D becomes D 00:00:00 through D
            ' 23:59:59, so BETWEEN includes every FechaE on both end days. Server-side conversion
            ' of these strings depends on the date format the caller passes in.
            If FechaDesde <> "" And FechaHasta <> "" Then
                cmd.Parameters.AddWithValue("@FechaDesde", FechaDesde & " 00:00:00")
                cmd.Parameters.AddWithValue("@FechaHasta", FechaHasta & " 23:59:59")
            End If
            ' As in MostrarClientes, the query runs once here and again in Fill.
            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using dataAdaptador As New SqlClient.SqlDataAdapter(cmd)
                        dataAdaptador.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            ' On failure the caller gets Nothing after the message box, so it must check for
            ' Nothing before binding the result.
            MessageBox.Show(ex.Message, "Error al Mostrar EdoCuentaClie!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
End Module
