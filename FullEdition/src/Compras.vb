' Keeps a statement view and two insert triggers in the SQL Server database, reads filtered rows
' from that view, serves a fixed list of purchase types, finds free numbers in a retention
' correlative view, and moves a document from one provider to another inside one transaction.
' Every database routine calls Conexion, runs its command on the shared cnn connection, and closes
' that connection in Finally. Each Borrar routine must run before its Crear counterpart, because
' CREATE VIEW and CREATE TRIGGER fail when the object already exists. Errors go to a message box
' instead of being thrown, so a failed function returns Nothing and a failed Sub has no effect.
Imports System.Data.SqlClient

Partial Module Compras
    ''' <summary>
    ''' These are module-level fields, so every caller in the application shares a single value of
    ''' each.
    ''' </summary>
    Public DesClieProv As String
    Public FactNro As String

    ''' <summary>
    ''' The drop is wrapped in IF EXISTS, so running it on a database that never had the view
    ''' succeeds without error.
    ''' </summary>
    Public Sub BorrarVistaEdoCtasCxP()
        Conexion()
        Dim BorrarVistaEdoCtasCXP As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_SAACXP_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_SAACXP_SOLDANEX_FE]
                 END"
        Dim cmd1 As New SqlCommand(BorrarVistaEdoCtasCXP, cnn)

        Try
            cmd1.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Borrar Vista Edo Cuenta CXP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' OBJECT_ID with type 'TR' matches only a trigger of that name, so a table or view with the
    ''' same name is never dropped.
    ''' </summary>
    Public Sub Borrar_TR_ADM_ACT_CODPROV_FE()
        Conexion()
        Dim BorrarTR As String = "IF OBJECT_ID ('TR_ADM_ACT_CODPROV_FE', 'TR') IS NOT NULL
                   BEGIN
                      DROP TRIGGER TR_ADM_ACT_CODPROV_FE;
                   END;"
        Dim cmd1 As New SqlCommand(BorrarTR, cnn)

        Try
            cmd1.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Borrar Trigger TR_ADM_ACT_CODPROV_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' The CREATE TRIGGER runs as its own command because SQL Server requires CREATE TRIGGER to be
    ''' the only statement in its batch.
    ''' </summary>
    Public Sub Crear_TR_ADM_ACT_CODPROV_FE()
        Conexion()
        ' After rows are inserted into SAPAGCXP, each inserted NroPpal is matched to
        ' SAACXP.NroUnico and its CodProv is copied onto the SAPAGCXP rows. A NroPpal with no
        ' match gets '' through the LEFT JOIN and ISNULL. DISTINCT stops one NroPpal inserted
        ' several times from repeating in the join.
        Dim CrearTR As String = "CREATE TRIGGER TR_ADM_ACT_CODPROV_FE ON SAPAGCXP  
	AFTER INSERT  
		AS  
			IF EXISTS (SELECT * FROM SAACXP A   
						JOIN INSERTED B ON B.NroPpal = A.NROUNICO) 
                   BEGIN  
				   DECLARE @CDOPROV AS VARCHAR(20)
				   DECLARE @NROUNICO AS VARCHAR(20)
						UPDATE P SET CodProv=ISNULL(A.CodProv,'') FROM SAPAGCXP P JOIN (SELECT DISTINCT NroPpal FROM INSERTED) I ON P.NroPpal=I.NroPpal LEFT JOIN SAACXP A ON A.NroUnico=I.NroPpal;
                   END;"

        Dim cmd1 As New SqlCommand(CrearTR, cnn)

        Try
            cmd1.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Trigger TR_ADM_ACT_CODPROV_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Run this before CrearTriggerPagoCeroCXP; otherwise the CREATE fails because the trigger
    ''' already exists.
    ''' </summary>
    Public Sub BorrarTriggerPagoCeroCXP()
        Conexion()
        Dim BorrarTriggerSQL As String = "IF OBJECT_ID ('TR_ADM_PAGOCERO_CXP_SOLDANEX_FE', 'TR') IS NOT NULL
                   BEGIN
                      DROP TRIGGER TR_ADM_PAGOCERO_CXP_SOLDANEX_FE;
                   END;"
        Dim cmd1 As New SqlCommand(BorrarTriggerSQL, cnn)

        Try
            cmd1.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Borrar Trigger PagoCeroCXP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    Public Sub CrearTriggerPagoCeroCXP()
        Conexion()
        ' Any inserted SAACXP row with Monto 0 and TipoCxP 41 is deleted again right away. Rows in
        ' SAPAGCXP and SAIPACXP whose NroPpal equals that NroUnico are deleted with it. Inserted
        ' rows that meet neither condition are left as they are.
        Dim CrearTriggerSQL As String = "CREATE TRIGGER TR_ADM_PAGOCERO_CXP_SOLDANEX_FE ON SAACXP  
                   AFTER INSERT  
                   AS  
                   IF EXISTS (SELECT * FROM SAACXP A   
                              JOIN INSERTED B   
                              ON A.NROUNICO = B.NROUNICO   
                              WHERE A.MONTO = 0 AND A.TIPOCXP=41) 
                   BEGIN  
                   DELETE SAACXP   WHERE NROUNICO IN (SELECT NROUNICO FROM inserted WHERE MONTO = 0 AND TIPOCXP=41);
                   DELETE SAPAGCXP WHERE NROPPAL IN (SELECT NROUNICO FROM inserted WHERE MONTO = 0 AND TIPOCXP=41);
                   DELETE SAIPACXP WHERE NROPPAL IN (SELECT NROUNICO FROM inserted WHERE MONTO = 0 AND TIPOCXP=41);
                   END;"

        Dim cmd1 As New SqlCommand(CrearTriggerSQL, cnn)
        Try
            cmd1.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Trigger PagoCeroCXP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    Public Sub CrearVistaEdoCtasCxP()
        Conexion()
        ' The CASE branches are checked in order. A TipoCxP 21 row with EsReten=1 becomes
        ' 'RetISLR' before the other 21 rules are tried. A 21 row with EsUnPago=0, EsReten=0 and
        ' FromTran=1 becomes 'N/D ADM'. A 21 row that fits none of the rules falls to 'OTR'.
        Dim CrearVistaCXP As String = "CREATE VIEW [dbo].[VW_ADM_SAACXP_SOLDANEX_FE] WITH ENCRYPTION AS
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
                 A.CodProv,C.Descrip DesProv,
                 A.NroCtrol,A.FechaE,A.FechaI,A.FechaV,
                 ISNULL(A.MontoNeto,0) AS Monto,
                 ISNULL(A.MtoTax,0) AS MtoTax,
                 ISNULL(A.Monto,0) AS MtoTotal, 
                 ISNULL(A.Factor,0) AS Factor,
                 ISNULL(A.Saldo,0) AS Saldo,
                 ISNULL(A.SaldoMEx,0) AS SaldoMEx,
                 ISNULL(A.NumeroN,'') NumeroN,ISNULL(A.NroUnico,'') NroUnico,A.TipoCxP,
                 IIF(ISNULL(E.TipoTraE,'')='',A.TipoTraE,E.TipoTraE) AS TipoTraE,
                 E.OrdenC,
				 A.Notas1,A.Notas2,A.Notas3,A.Notas4,A.Notas5,A.Notas6,A.Notas7,A.Notas8,A.Notas9,A.Notas10,
	     		 A.CodOper,B.Descrip DesOper,
				 A.CodUsua,D.Descrip DesUsua
                 FROM dbo.SAACXP  A WITH (NOLOCK)
				 LEFT JOIN SAOPER B WITH (NOLOCK) ON B.CodOper=A.CodOper
				 LEFT JOIN SAPROV C WITH (NOLOCK) ON C.CodProv=A.CodProv
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 LEFT JOIN SACOMP E WITH (NOLOCK) ON E.NumeroD=A.NumeroD AND E.CodProv=A.CodProv AND E.TipoCom='H' AND A.TipoCxP='10'
			UNION ALL
				 SELECT 
				 'DEV',NumeroD,
				 'DEV DE FAC' +' '+ ISNULL(A.NumeroN,'')  AS Document,
                  A.CodProv,C.Descrip DesProv,
				 A.NroCtrol,A.FechaE,A.FechaI,A.FechaV,
				 ISNULL(A.Monto,0) AS Monto,
                 ISNULL(A.MtoTax,0) AS MtoTax,
                 ISNULL(A.MtoTotal,0) AS MtoTotal, 
                 ISNULL(A.Factor,0) AS Factor,
                 0 AS Saldo,
                 0 AS SaldoMEx,
                 ISNULL(A.NumeroN,'') NumeroN,ISNULL(A.NroUnico,'') NroUnico,A.TipoCom,A.TipoTraE,A.OrdenC,
				 A.Notas1,A.Notas2,A.Notas3,A.Notas4,A.Notas5,A.Notas6,A.Notas7,A.Notas8,A.Notas9,A.Notas10,
	     		 A.CodOper,B.Descrip DesOper,
				 A.CodUsua,D.Descrip DesUsua
                 FROM dbo.SACOMP  A WITH (NOLOCK)
				 LEFT JOIN SAOPER B WITH (NOLOCK) ON B.CodOper=A.CodOper
				 LEFT JOIN SAPROV C WITH (NOLOCK) ON C.CodProv=A.CodProv
				 LEFT JOIN SSUSRS D WITH (NOLOCK) ON D.CodUsua=A.CodUsua
				 WHERE A.TIPOCOM='I'"

        Dim cmd As New SqlCommand(CrearVistaCXP, cnn)

        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista Edo Cuenta CXP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Each non-empty argument adds one AND fragment after WHERE (1=1), so any combination of
    ''' filters produces valid SQL. Rows come back newest FechaE first.
    ''' </summary>
    Public Function MostrarEdoCuentaProv(ByRef CodProv_F As String, ByVal TipoDoc_F As String, ByVal NumeroD_F As String,
                                          ByVal NumeroR_F As String, ByVal Filtro_F As String,
                                          ByVal FechaDesde As String, ByVal FechaHasta As String) As DataTable
        Dim CodProvFiltro, TipoDocFiltro, NumeroDFiltro, NumeroRFiltro, StringFiltro, FechaFiltro As String
        CodProvFiltro = ""
        TipoDocFiltro = ""
        NumeroDFiltro = ""
        NumeroRFiltro = ""
        StringFiltro = ""
        FechaFiltro = ""

        ' Only the fragment text goes into the SQL string. Each value is bound as a parameter
        ' further down, and only when its fragment was added.
        If CodProv_F <> "" Then
            CodProvFiltro = "AND A.CodProv=@CodProv "
        End If

        If TipoDoc_F <> "" Then
            TipoDocFiltro = "AND A.TipoDoc=@TipoDoc "
        End If

        If NumeroD_F <> "" Then
            NumeroDFiltro = "AND A.NumeroD=@NumeroD "
        End If

        ' The view holds the related document's number as NumeroN (DEV DE FAC + NumeroN).
        If NumeroR_F <> "" Then
            NumeroRFiltro = "AND A.NumeroN=@NumeroR "
        End If

        ' This is a prefix match. Filtro "AB" finds rows whose NumeroD, DesProv or Document starts
        ' with "AB".
        If Filtro_F <> "" Then
            StringFiltro = "AND (A.NumeroD LIKE @Filtro + '%' OR A.DesProv LIKE @Filtro + '%' OR A.Document LIKE @Filtro + '%')  "
        End If

        ' Both bounds are required; if only one is given, no date filter is applied. The time
        ' suffixes make the range run from midnight on FechaDesde through 23:59:59 on FechaHasta,
        ' so the whole last day is included.
        If FechaDesde <> "" And FechaHasta <> "" Then
            FechaFiltro = "AND A.FechaE BETWEEN @FechaDesde + ' 00:00:00' AND @FechaHasta + ' 23:59:59' "
        End If

        Try
            Conexion()
            cmd = New SqlCommand("SELECT A.* FROM VW_ADM_SAACXP_SOLDANEX_FE A 
                                  WHERE (1=1)
                                  " & CodProvFiltro & TipoDocFiltro & NumeroDFiltro & NumeroRFiltro & StringFiltro & FechaFiltro & "
                                  ORDER BY FechaE desc")
            cmd.Connection = cnn
            If CodProvFiltro <> "" Then cmd.Parameters.AddWithValue("@CodProv", CodProv_F)
            If TipoDocFiltro <> "" Then cmd.Parameters.AddWithValue("@TipoDoc", TipoDoc_F)
            If NumeroDFiltro <> "" Then cmd.Parameters.AddWithValue("@NumeroD", NumeroD_F)
            If NumeroRFiltro <> "" Then cmd.Parameters.AddWithValue("@NumeroR", NumeroR_F)
            If StringFiltro <> "" Then cmd.Parameters.AddWithValue("@Filtro", Filtro_F)
            If FechaFiltro <> "" Then
                cmd.Parameters.AddWithValue("@FechaDesde", FechaDesde)
                cmd.Parameters.AddWithValue("@FechaHasta", FechaHasta)
            End If
            ' The timeout is in seconds (30 minutes), because the view joins several tables
            ' without row limits.
            Const dbcommandtimeout As Integer = 1800

            With cmd
                .CommandType = CommandType.Text
                .CommandTimeout = dbcommandtimeout
            End With

            ' ExecuteNonQuery returns -1 for a SELECT, which converts to True. So the adapter
            ' branch runs and fills the table, which is returned even though it sits inside the
            ' Using blocks.
            If cmd.ExecuteNonQuery Then
                Using dtb_DATOS As New DataTable
                    Using dta_DATOS As New SqlDataAdapter(cmd)
                        dta_DATOS.Fill(dtb_DATOS)
                        Return dtb_DATOS
                    End Using
                End Using
            Else
                Return Nothing
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar EdoCuentaProv!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Filtro_F is matched as a prefix against both the code and the description. For example, "1"
    ''' returns codes 1, 10, 11 and 12. An empty filter leaves RowFilter empty, and all 13 rows come
    ''' back.
    ''' </summary>
    Public Function MostrarTiposCompra(ByRef Filtro_F As String) As DataTable
        Dim StringFiltro As String = ""
        If Filtro_F <> "" Then
            ' Single quotes are doubled so a value like O'NEIL stays a valid string literal inside
            ' the RowFilter expression.
            StringFiltro = "TipoTraE LIKE'" & Filtro_F.Replace("'", "''") & "%' OR Descrip LIKE'" & Filtro_F.Replace("'", "''") & "%'"
        End If
        Try
            Dim DT1 As New DataTable
            DT1.Columns.Add("TipoTraE")
            DT1.Columns.Add("Descrip")
            DT1.Rows.Add("0", "NO APLICA")
            DT1.Rows.Add("1", "GASTOS DE PERSONAL")
            DT1.Rows.Add("2", "GASTOS POR TRABAJOS SUMINISTROS Y SERVICIOS")
            DT1.Rows.Add("3", "ARRENDAMIENTOS")
            DT1.Rows.Add("4", "GASTOS DE ACTIVOS FIJOS")
            DT1.Rows.Add("5", "GASTOS DE REPRESENTACIÓN")
            DT1.Rows.Add("6", "OTRAS DEDUCCIONES ADMITIDAS")
            DT1.Rows.Add("7", "GASTOS FINANCIEROS")
            DT1.Rows.Add("8", "GASTOS EXTRAORDINARIOS")
            DT1.Rows.Add("9", "COMPRAS Y GASTOS DEL COSTO DE VENTA")
            DT1.Rows.Add("10", "ADQUISICIONES DE ACTIVOS")
            DT1.Rows.Add("11", "GASTOS DE SEGUROS")
            DT1.Rows.Add("12", "PROVEEDORES INFORMALES")

            ' ToTable copies only the rows that pass RowFilter into a new DataTable, with the same
            ' two columns.
            Dim dv As New DataView(DT1) With {
                .RowFilter = StringFiltro
            }
            Dim dtb_RETIVA = dv.ToTable
            Return dtb_RETIVA
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar Tipos de Compra", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The code is looked up with an exact match. "3" returns "ARRENDAMIENTOS", an unknown code
    ''' returns "", and an error returns Nothing.
    ''' </summary>
    Public Function VerTiposCompra(ByRef TipoTraE_F As String) As String
        Dim TipoTraE As String = ""
        Try
            Dim DV1, DT1 As DataTable
            Dim Filtro = ""
            ' An empty filter is passed so the full list is searched. It is held in a variable
            ' because MostrarTiposCompra takes it ByRef.
            DV1 = MostrarTiposCompra(Filtro)
            DT1 = New DataView(DV1) With {
                .RowFilter = "TipoTraE ='" & TipoTraE_F & "'"
            }.ToTable
            If DT1.Rows.Count > 0 Then
                TipoTraE = DT1.Rows(0).Item("Descrip").ToString
            End If
            Return TipoTraE
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar Tipos de Compra", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns the IDs marked 'DISPONIBLE' within the window described below. If there are none, it
    ''' returns one row holding the highest 'DISPONIBLE' ID overall.
    ''' </summary>
    Public Function MostrarCorrelFalt() As DataTable
        Try
            Conexion()
            ' @FechaMin is the first day of SACONF.MESCURSO, and @FechaMax is the last second of
            ' the current calendar month. @HASTA takes the larger of the window's MAX(ID) and
            ' PrxRetenIVA: with a MAX of 120 and PrxRetenIVA 125 it becomes 125. When the window
            ' holds no rows, @DESDE is NULL, BETWEEN matches nothing, and the overall-maximum
            ' branch runs.
            cmd = New SqlCommand("DECLARE @FechaMin DATETIME
DECLARE @FechaMax DATETIME
DECLARE @MesCurso VARCHAR(8)
DECLARE @DESDE INT
DECLARE @HASTA INT
	SET @MesCurso=(SELECT MESCURSO FROM SACONF)
	SET @FechaMin=(@MesCurso + '01')
	SET @FechaMax= DATEADD(s,-1,DATEADD(mm, DATEDIFF(m,0,GETDATE())+1,0))
	SET @DESDE=(SELECT MIN(ID) FROM VW_ADM_RETDISPON_SOLDANEX_FE WHERE FECHAE>= @FechaMin AND FECHAE<=@FechaMax)
	SET @HASTA=(SELECT CASE WHEN MAX(ID) < (SELECT valueint FROM SACORRELSIS WHERE FieldName='PrxRetenIVA') THEN
										   (SELECT valueint FROM SACORRELSIS WHERE FieldName='PrxRetenIVA') ELSE MAX(ID) END
				FROM VW_ADM_RETDISPON_SOLDANEX_FE WHERE FECHAE>= @FechaMin AND FECHAE<=@FechaMax)
IF NOT EXISTS (SELECT ID FROM VW_ADM_RETDISPON_SOLDANEX_FE WHERE ID BETWEEN @DESDE AND @HASTA AND NroDisp='DISPONIBLE') 
SELECT MAX(ID) NumeroD FROM VW_ADM_RETDISPON_SOLDANEX_FE WHERE NroDisp='DISPONIBLE'
ELSE
SELECT ID NumeroD  FROM VW_ADM_RETDISPON_SOLDANEX_FE WHERE ID BETWEEN @DESDE AND @HASTA AND NroDisp='DISPONIBLE'")

            cmd.Connection = cnn
            If cmd.ExecuteNonQuery Then
                Using dtb_DATOS As New DataTable
                    Using dta_DATOS As New SqlDataAdapter(cmd)
                        dta_DATOS.Fill(dtb_DATOS)
                        Return dtb_DATOS
                    End Using
                End Using
            Else
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar correlativ faltante", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Moves every record of document NumeroD_F from CodProvAct_F to CodProvNvo_F. In SAACXP and
    ''' SACOMP, rows that reference the document through NumeroN are moved too.
    ''' </summary>
    Public Sub CambiarProveedor(ByRef CodProvAct_F As String, ByVal CodProvNvo_F As String, ByVal NumeroD_F As String)
        Conexion()
        Dim sql As String
        ' @@ERROR is reset by every statement, so it is added to @NUMERRORS right after each
        ' UPDATE. If any update fails, all of them roll back together. Descrip is copied from
        ' SAPROV for the new provider and becomes NULL if that code is not found there.
        sql = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
    BEGIN TRANSACTION OPERACIONCXP
        SET DATEFORMAT YMD
        DECLARE @NUMERRORS INT
        SET @NUMERRORS=0
        DECLARE @Descrip AS VARCHAR(40)
        SET @Descrip=(SELECT Descrip FROM SAPROV WHERE CodProv=@CodProvN)
    UPDATE SAACXP SET CodProv=@CodProvN, ID3=@CodProvN,Descrip=@Descrip WHERE CodProv=@CodProv AND NumeroD=@NumDoc
        SET @NUMERRORS=@NUMERRORS+@@ERROR
    UPDATE SAACXP SET CodProv=@CodProvN, ID3=@CodProvN,Descrip=@Descrip WHERE CodProv=@CodProv AND NumeroN=@NumDoc
        SET @NUMERRORS=@NUMERRORS+@@ERROR
    UPDATE SATAXCOM SET CodProv=@CodProvN WHERE CodProv=@CodProv AND NumeroD=@NumDoc
        SET @NUMERRORS=@NUMERRORS+@@ERROR
    UPDATE SATAXITC SET CodProv=@CodProvN WHERE CodProv=@CodProv AND NumeroD=@NumDoc
        SET @NUMERRORS=@NUMERRORS+@@ERROR
    UPDATE SACOMP SET CodProv=@CodProvN, ID3=@CodProvN,Descrip=@Descrip WHERE CodProv=@CodProv AND NumeroD=@NumDoc
        SET @NUMERRORS=@NUMERRORS+@@ERROR             
    UPDATE SACOMP SET CodProv=@CodProvN, ID3=@CodProvN,Descrip=@Descrip WHERE CodProv=@CodProv AND NumeroN=@NumDoc
        SET @NUMERRORS=@NUMERRORS+@@ERROR              
    UPDATE SAITEMCOM SET CodProv=@CodProvN WHERE CodProv=@CodProv AND NumeroD=@NumDoc
        SET @NUMERRORS=@NUMERRORS+@@ERROR
    UPDATE SAPVPR SET CodProv=@CodProvN WHERE CodProv=@CodProv AND NumeroD=@NumDoc
        SET @NUMERRORS=@NUMERRORS+@@ERROR
    IF @NUMERRORS>0
        ROLLBACK TRANSACTION OPERACIONCXP;
    ELSE
        COMMIT TRANSACTION OPERACIONCXP;"

        Dim cmd1 As New SqlCommand(sql, cnn)
        Try

            ' Nothing runs unless Form7's EdoCuenta grid has a selected row. The parameters are
            ' cleared first so the three values are bound exactly once.
            If Form7.EdoCuenta.CurrentRow IsNot Nothing Then
                cmd1.Parameters.Clear()
                cmd1.Parameters.AddWithValue("@NumDoc", NumeroD_F)
                cmd1.Parameters.AddWithValue("@CodProv", CodProvAct_F)
                cmd1.Parameters.AddWithValue("@CodProvN", CodProvNvo_F)
                cmd1.ExecuteNonQuery()
                ' ActualizarSaldosCXP runs only after the transaction batch has run. A failed
                ' batch throws, which skips it and the success message.
                ActualizarSaldosCXP()
                MsgBox("Registro modificado con exito", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al cambiar proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

End Module
