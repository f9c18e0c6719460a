' Maintains the numbering counters stored in SACORRELSIS and the current period stored in SACONF
' on SQL Server. It installs a stored procedure that hands out the next formatted number, plus
' views that give each counter row a display label. A grid-driven rebuild can replace those labels
' with edited ones. The display functions read the views, or the table, filtered by the branch
' code in My.Settings; PrxCorrel uses up a number through the procedure, and ModificarCorrelativos
' writes counter settings back. The routines open the shared cnn through Conexion and close it
' when done, so one can call another.
Imports System.Data.SqlClient
Module Correlativos
    ''' <summary>
    ''' Set by MostrarMesCurso to the month name and year, such as "MARZO de" followed by the
    ''' four-digit year. It stays Nothing until that runs.
    ''' </summary>
    Public DescripMesCurso As String
    ''' <summary>
    ''' CREATE PROCEDURE fails if the procedure already exists, so this drop has to run before
    ''' CrearSP_SOLDANEX_PROXCORREL whenever the procedure is rebuilt.
    ''' </summary>
    Sub BorrarSP_SOLDANEX_PROXCORREL()
        ' Conexion is expected to leave cnn open, and the Finally closes it again whether or not
        ' the drop succeeds.
        Call Conexion()
        '=========================================================
        Dim BorrarSP_E As String
        ' The existence check turns the drop into a no-op when the procedure is absent, so this
        ' can run on a fresh database.
        BorrarSP_E = "IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_SOLDANEX_PROXCORREL') 
    BEGIN
        DROP PROCEDURE [dbo].[SP_SOLDANEX_PROXCORREL]
    END;"
        '=========================================================
        Dim command As New SqlClient.SqlCommand(BorrarSP_E, cnn)
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Vista SP_SOLDANEX_PROXCORREL", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Installs the numbering procedure. It reads the branch's LENCORREL row (8 when that row is
    ''' missing) and the prefix. A single UPDATE then copies the current VALUEINT out and increments
    ''' it, so the caller gets the value from before the increment. Example: prefix A, length 8 and
    ''' VALUEINT 125 give A plus five zeros plus 125, which is A00000125, and 126 is left stored.
    ''' With no matching row the result is NULL. Run BorrarSP_SOLDANEX_PROXCORREL first, because
    ''' this batch does not check for an existing procedure.
    ''' </summary>
    Sub CrearSP_SOLDANEX_PROXCORREL()
        Call Conexion()
        '=========================================================
        Dim CrearSP_SOLDANEX_PROXCORREL As String
        ' CREATE PROCEDURE must open its own batch, so the body is built as a string and run with
        ' EXEC; that is what lets an IF pick between two versions. The versions differ only in
        ' where the prefix comes from: ValueStr when that column exists in SACORRELSIS, otherwise
        ' Prefijo. Quotes inside the text are doubled, so ''0'' becomes '0' inside the procedure.
        CrearSP_SOLDANEX_PROXCORREL = "DECLARE @QUERY VARCHAR(MAX)
	IF EXISTS(SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ValueStr' AND TABLE_NAME ='SACORRELSIS')
		SET @QUERY='CREATE PROCEDURE SP_SOLDANEX_PROXCORREL
        (@CODSUCU  VARCHAR(10),
         @PRXFIELD VARCHAR(20), 
         @NUMERO   VARCHAR(25) OUTPUT)
        WITH ENCRYPTION AS
        BEGIN
             DECLARE
               @CHARFILL   VARCHAR(1)=''0'',
               @PREFIX     VARCHAR(25),@NUMTEMP    VARCHAR(25),
               @LENCORREL  INT,@PROXNUMBER INT;
             SET @LENCORREL=ISNULL((SELECT VALUEINT 
                                      FROM SACORRELSIS WITH (NOLOCK)
                                     WHERE (CODSUCU=@CODSUCU) AND (FIELDNAME=''LENCORREL'')),8);
             SET @PREFIX=ISNULL((SELECT ValueStr 
                                   FROM SACORRELSIS WITH (NOLOCK)
                                  WHERE (CODSUCU=@CODSUCU) AND (FIELDNAME=@PRXFIELD)),'''');
             UPDATE SACORRELSIS WITH (ROWLOCK)
                SET @PROXNUMBER=VALUEINT, VALUEINT=VALUEINT+1 
              WHERE (CODSUCU=@CODSUCU) AND (FIELDNAME=@PRXFIELD);

             SET @NUMTEMP=CONVERT(VARCHAR,@PROXNUMBER);
             SET @NUMERO=@PREFIX+REPLICATE(@CHARFILL,@LENCORREL-LEN(@NUMTEMP))+@NUMTEMP;
        END;'
    ELSE
		SET @QUERY='CREATE PROCEDURE SP_SOLDANEX_PROXCORREL
        (@CODSUCU  VARCHAR(10),
         @PRXFIELD VARCHAR(20), 
         @NUMERO   VARCHAR(25) OUTPUT)
        WITH ENCRYPTION AS
        BEGIN
             DECLARE
               @CHARFILL   VARCHAR(1)=''0'',
               @PREFIX     VARCHAR(25),@NUMTEMP    VARCHAR(25),
               @LENCORREL  INT,@PROXNUMBER INT;
             SET @LENCORREL=ISNULL((SELECT VALUEINT 
                                      FROM SACORRELSIS WITH (NOLOCK)
                                     WHERE (CODSUCU=@CODSUCU) AND (FIELDNAME=''LENCORREL'')),8);
             SET @PREFIX=ISNULL((SELECT Prefijo 
                                   FROM SACORRELSIS WITH (NOLOCK)
                                  WHERE (CODSUCU=@CODSUCU) AND (FIELDNAME=@PRXFIELD)),'''');
             UPDATE SACORRELSIS WITH (ROWLOCK)
                SET @PROXNUMBER=VALUEINT, VALUEINT=VALUEINT+1 
              WHERE (CODSUCU=@CODSUCU) AND (FIELDNAME=@PRXFIELD);

             SET @NUMTEMP=CONVERT(VARCHAR,@PROXNUMBER);
             SET @NUMERO=@PREFIX+REPLICATE(@CHARFILL,@LENCORREL-LEN(@NUMTEMP))+@NUMTEMP;
        END;'
EXEC (@QUERY)"
        '=========================================================
        Dim command As New SqlClient.SqlCommand(CrearSP_SOLDANEX_PROXCORREL, cnn)
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
            ' Failures are shown in a message box rather than rethrown, so the caller carries on
            ' even when the procedure was not created.
            MessageBox.Show(ex.Message, "Error al Crear SP_SOLDANEX_PROXCORREL", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Creates the label view over SACORRELSIS that MostrarCorrelativos reads. Two WHEN branches
    ''' compare FieldName with a subquery on SACONF. The IVA retention label applies to PrxRetenIVA
    ''' only when AutoReten is 1; otherwise that WHEN compares against 'OTRO'. The sales-return
    ''' label goes to PrxDevVta when CorrelUNC is 0, else to PrxNotaCr. Unlisted fields get 'OTRO',
    ''' which the readers filter out.
    ''' </summary>
    Public Sub CrearVistaCorrelativos()
        Call Conexion()
        '=========================================================
        Dim CrearVistaCorrel As String
        ' An existing view is dropped only when it lacks the CodSucu column, and the view is then
        ' created only when absent. Rerunning is therefore harmless, and a view without CodSucu,
        ' which the readers filter on, gets rebuilt. The CREATE goes through EXEC because CREATE
        ' VIEW must start its own batch.
        CrearVistaCorrel = "DECLARE @QUERY VARCHAR(MAX)
SET @QUERY='CREATE VIEW [dbo].[VW_ADM_SACORRELSIS_SOLDANEX_FE] WITH ENCRYPTION AS
	SELECT 
		FieldName,
		CASE FieldName
		WHEN (SELECT CASE WHEN AutoReten=1 THEN ''PrxRetenIVA'' ELSE ''OTRO'' END FROM SACONF)  THEN ''Retención IVA''  
		WHEN ''PrxImpue'' THEN ''Retención ISLR'' 
		WHEN ''PrxOrdenC'' THEN ''Orden de Compra'' 
		WHEN ''PrxFact'' THEN ''Fact Venta Normal'' 
		WHEN ''PrxFactPV'' THEN ''Fact Pto Venta''
		WHEN (SELECT CASE WHEN CorrelUNC=0 THEN ''PrxDevVta'' ELSE ''PrxNotaCr'' END FROM SACONF) THEN ''Devolución de Venta''
		WHEN ''PrxProf'' THEN ''Presupuesto''
		WHEN ''PrxCotiza'' THEN ''Cotización''
		WHEN ''PrxPedido'' THEN ''Pedido''
		WHEN ''PrxNotaEn'' THEN ''Nota de Entrega''
		WHEN ''PrxRecibo'' THEN ''Recibo de Caja''
		WHEN ''PrxNotaCrNoI'' THEN ''N/C y Ajuste Interno''
		WHEN ''PrxNotaDb'' THEN ''Nota de Débito''
		WHEN ''PrxCargo'' THEN ''Inventario Cargo''
		WHEN ''PrxDesc'' THEN ''Inventario Descargo''
		WHEN ''PrxTras'' THEN ''Inventario Traslado''
		ELSE ''OTRO'' END AS Descrip,
		ValueInt Valor, 
		Desde,Hasta,
		ISNULL(Prefijo,'''') Prefijo,
		1 EsFact,ValHasta,CodSucu
	FROM dbo.SACORRELSIS WITH (NOLOCK)'
IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_SACORRELSIS_SOLDANEX_FE') AND
   NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodSucu' AND TABLE_NAME ='VW_ADM_SACORRELSIS_SOLDANEX_FE')
		BEGIN
			DROP VIEW [dbo].[VW_ADM_SACORRELSIS_SOLDANEX_FE];
		END;
IF NOT EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_SACORRELSIS_SOLDANEX_FE') 
	BEGIN
		EXEC (@QUERY)
	END;"
        '=========================================================
        Dim command As New SqlClient.SqlCommand(CrearVistaCorrel, cnn)
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista correlativos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same scheme as CrearVistaCorrelativos with a different label set, and is read by
    ''' MostrarCorrelativosRD. It adds labels for PRXFACTCFI, PRXFACTESP and PRXFACTGOB, and maps
    ''' PrxFactPV to 'OTRO' so that row is hidden.
    ''' </summary>
    Public Sub CrearVistaCorrelativosRD()
        Call Conexion()
        '=========================================================
        Dim CrearVistaCorrel As String
        CrearVistaCorrel = "DECLARE @QUERY VARCHAR(MAX)
SET @QUERY='CREATE VIEW [dbo].[VW_ADM_SACORRELSIS_RD_SOLDANEX_FE] WITH ENCRYPTION AS
	SELECT 
		FieldName,
		CASE FieldName
		WHEN (SELECT CASE 
		WHEN AutoReten=1 THEN ''PrxRetenIVA'' ELSE ''OTRO'' END FROM SACONF)  THEN ''Retención ITBIS''  
		WHEN ''PrxImpue'' THEN ''Retención ISR'' 
		WHEN ''PrxOrdenC'' THEN ''Orden de Compra'' 
		WHEN ''PrxFact'' THEN ''Fact Comprobante Fiscal'' 
		WHEN ''PrxFactPV'' THEN ''OTRO''
		WHEN ''PRXFACTCFI'' THEN ''Fact de Consumo''
		WHEN ''PRXFACTESP'' THEN ''Fact Regimen Especial''
		WHEN ''PRXFACTGOB'' THEN ''Fact Gubernamental''
		WHEN (SELECT CASE WHEN CorrelUNC=0 THEN ''PrxDevVta'' ELSE ''PrxNotaCr'' END FROM SACONF) THEN ''Nota de Credito''
		WHEN ''PrxProf'' THEN ''Presupuesto''
		WHEN ''PrxCotiza'' THEN ''Cotización''
		WHEN ''PrxPedido'' THEN ''Pedido''
		WHEN ''PrxNotaEn'' THEN ''Nota de Entrega''
		WHEN ''PrxRecibo'' THEN ''Recibo de Caja''
		WHEN ''PrxNotaCrNoI'' THEN ''N/C y Ajuste Interno''
		WHEN ''PrxNotaDb'' THEN ''Nota de Débito''
		WHEN ''PrxCargo'' THEN ''Inventario Cargo''
		WHEN ''PrxDesc'' THEN ''Inventario Descargo''
		WHEN ''PrxTras'' THEN ''Inventario Traslado''
		ELSE ''OTRO'' END AS Descrip,
		ValueInt Valor, 
		Desde,Hasta,
		ISNULL(Prefijo,'''') Prefijo,
		1 EsFact,ValHasta,CodSucu
	FROM dbo.SACORRELSIS WITH (NOLOCK)'
IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_SACORRELSIS_RD_SOLDANEX_FE') AND
   NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodSucu' AND TABLE_NAME ='VW_ADM_SACORRELSIS_RD_SOLDANEX_FE')
		BEGIN
			DROP VIEW [dbo].[VW_ADM_SACORRELSIS_RD_SOLDANEX_FE];
		END;
IF NOT EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_SACORRELSIS_RD_SOLDANEX_FE') 
	BEGIN
		EXEC (@QUERY)
	END;"
        '=========================================================
        Dim command As New SqlClient.SqlCommand(CrearVistaCorrel, cnn)
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista correlativos RD", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Drops the named view if it exists. The name is escaped two ways: quotes are doubled for the
    ''' string literal in the check, and closing brackets are doubled for the bracketed identifier
    ''' in DROP VIEW.
    ''' </summary>
    Public Sub BorrarVistaCorrelativos(ByRef NombreVista_F As String)
        Call Conexion()
        Dim Borrar As String
        Borrar = "IF EXISTS (SELECT * FROM sysobjects WHERE name='" + Replace(NombreVista_F, "'", "''") + "') 
    BEGIN
        DROP VIEW [dbo].[" + Replace(NombreVista_F, "]", "]]") + "]
    END;"
        Dim command As New SqlClient.SqlCommand(Borrar, cnn)
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Vista correlativos", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds a label view from the grid. Each row contributes a WHEN built from its FieldName
    ''' and Descrip cells, so the view then labels exactly the rows shown, using fixed comparisons
    ''' instead of the SACONF subqueries. The existing view is dropped first because CREATE VIEW
    ''' fails when the name is taken.
    ''' </summary>
    Sub AlterVistaCorrelativos(ByRef DGV As DataGridView, ByVal NombreVista_F As String)
        Call BorrarVistaCorrelativos(NombreVista_F)
        ' BorrarVistaCorrelativos closes the shared connection in its Finally, so it has to be
        ' reopened here.
        Call Conexion()
        Dim Vista_Correlativos, Case_E As String
        Vista_Correlativos = ""
        Case_E = ""
        For x As Integer = 0 To DGV.Rows.Count - 1
            Dim fl As DataGridViewRow = DGV.Rows(x)
            Dim NomCorrel = CType(fl.Cells("FieldName").Value, String)
            Dim Ds_Correl = CType(fl.Cells("Descrip").Value, String)
            ' Quotes are doubled so that a description containing an apostrophe stays inside its
            ' literal. Each WHEN ends with a line break.
            Case_E = Case_E + "WHEN '" + Replace(NomCorrel, "'", "''") + "' THEN '" + Replace(Ds_Correl, "'", "''") + "'" + vbCrLf
        Next
        ' Trim removes the last line break, so ELSE follows directly after the final WHEN.
        Case_E = Trim(Case_E)
        ' The column list and FROM match those of the built-in views, so the display functions can
        ' read a rebuilt view unchanged when its name matches theirs.
        Vista_Correlativos = "CREATE VIEW [dbo].[" + Replace(NombreVista_F, "]", "]]") + "] WITH ENCRYPTION AS
    SELECT 
        FieldName,
        CASE FieldName
" + Case_E + "ELSE 'OTRO' END AS 'Descrip',
        ValueInt Valor, 
        Desde,Hasta,
        ISNULL(Prefijo,'') Prefijo,
        1 EsFact,ValHasta,CodSucu
    FROM dbo.SACORRELSIS WITH (NOLOCK)"
        Dim command As New SqlClient.SqlCommand(Vista_Correlativos, cnn)
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Creando Vista de SACORRELSIS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the labeled counters for the branch in My.Settings.CodSucu, leaving out rows labeled
    ''' 'OTRO' and sorting by label. After an error it shows a message box and returns Nothing.
    ''' </summary>
    Public Function MostrarCorrelativos() As DataTable
        Dim sucu As String
        sucu = My.Settings.CodSucu
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM VW_ADM_SACORRELSIS_SOLDANEX_FE WHERE CodSucu=@CodSucu AND Descrip <> 'OTRO' ORDER BY Descrip")
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@CodSucu", If(sucu, ""))
            Dim resp As Integer
            ' ExecuteNonQuery returns -1 for a SELECT, which is nonzero, so the If takes the fill
            ' branch. The adapter then runs the same command again to load the rows.
            resp = cmd.ExecuteNonQuery()
            If resp Then
                Using dtCorrel = New DataTable
                    Using da = New SqlDataAdapter(cmd)
                        da.Fill(dtCorrel)
                        Return dtCorrel
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar Vista correlativos", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Works like MostrarCorrelativos but reads the RD label view.
    ''' </summary>
    Public Function MostrarCorrelativosRD() As DataTable
        Dim sucu As String
        sucu = My.Settings.CodSucu
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM VW_ADM_SACORRELSIS_RD_SOLDANEX_FE WHERE CodSucu=@CodSucu AND Descrip <> 'OTRO' ORDER BY Descrip")
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@CodSucu", If(sucu, ""))
            Dim resp As Integer
            resp = cmd.ExecuteNonQuery()
            If resp Then
                Using dtCorrelRD = New DataTable
                    Using da = New SqlDataAdapter(cmd)
                        da.Fill(dtCorrelRD)
                        Return dtCorrelRD
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar Vista correlativos RD", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Lists the raw SACORRELSIS rows for the branch, leaving out the LenCorrel row because it
    ''' holds the number length rather than a counter. A non-empty filter keeps only field names
    ''' that start with it, so PrxFact matches both PrxFact and PrxFactPV.
    ''' </summary>
    Public Function MostrarSACORRELSIS(ByRef Filtro_F As String) As DataTable
        Dim Sql_Where As String
        Sql_Where = ""
        If Filtro_F <> "" Then
            Sql_Where = "AND (FieldName LIKE @Filtro + '%') "
        End If
        Dim sucu As String
        sucu = My.Settings.CodSucu
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM SACORRELSIS WITH (NOLOCK) WHERE CodSucu=@CodSucu AND FieldName <> 'LenCorrel' " & Sql_Where)
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@CodSucu", If(sucu, ""))
            ' @Filtro is added only when the LIKE clause was appended, which keeps the parameters
            ' and the SQL text in step.
            If Filtro_F <> "" Then
                cmd.Parameters.AddWithValue("@Filtro", Filtro_F)
            End If
            Dim resp As Integer
            resp = cmd.ExecuteNonQuery()
            If resp Then
                Using dtSACORRELSIS = New DataTable
                    Using da = New SqlDataAdapter(cmd)
                        da.Fill(dtSACORRELSIS)
                        Return dtSACORRELSIS
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar SACORRELSIS", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Reads the number length from the LenCorrel row, returning 0 when no such row exists or on
    ''' error. The query does not filter by branch, so with several branches it takes the first row
    ''' the reader returns.
    ''' </summary>
    Public Function LongCorrel() As Integer
        Call Conexion()
        Dim Longitud = 0
        '=========================================================
        Dim ConsultaLongCorrel As String
        ConsultaLongCorrel = "SELECT valueInt FROM SACORRELSIS where FieldName='LenCorrel'"
        '=========================================================
        Dim command As New SqlClient.SqlCommand(ConsultaLongCorrel, cnn)
        Try
            Dim resultsql As SqlDataReader = command.ExecuteReader
            If resultsql.Read Then
                ' The text value is converted back to Integer when assigned to Longitud.
                Longitud = resultsql("valueInt").ToString
            End If
            Return Longitud
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ver longitud de correlativo", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Longitud
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Gets the next formatted number for a counter field of the configured branch by running the
    ''' procedure. Each call advances the stored counter, so calling it just to preview a number
    ''' uses that number up. Returns an empty string when the field has no row or on error.
    ''' </summary>
    Public Function PrxCorrel(ByRef FieldName_F As String) As String
        Call Conexion()
        Dim ProxNumero = ""
        '=========================================================
        Dim ConsultaproxNumero As String
        ' The OUTPUT value is selected as a one-row result so the reader can fetch it, and ISNULL
        ' turns a NULL result into an empty string.
        ConsultaproxNumero = "SET DATEFORMAT YMD;
    DECLARE @NUMEROCORREL AS VARCHAR(25)
        EXEC SP_SOLDANEX_PROXCORREL @CodSucu,@FieldName,@NUMEROCORREL OUTPUT;
    SELECT ISNULL(@NUMEROCORREL,'') AS NumeroD"
        '=========================================================
        Dim command As New SqlClient.SqlCommand(ConsultaproxNumero, cnn)
        command.Parameters.AddWithValue("@CodSucu", If(My.Settings.CodSucu, ""))
        command.Parameters.AddWithValue("@FieldName", If(FieldName_F, ""))
        Try
            Dim resultsql As SqlDataReader = command.ExecuteReader
            If resultsql.Read Then
                ProxNumero = resultsql("NumeroD").ToString
            End If
            Return ProxNumero
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al asignar PrxCorrel ! ! !", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Saves one counter's settings. Rows are matched by FieldName alone, so every branch holding
    ''' that field receives the same values. The length is written both to the row's LenCorrel
    ''' column and to the ValueInt of the LenCorrel row, which is the value the procedure reads. All
    ''' values are passed as strings, and Nothing becomes an empty string.
    ''' </summary>
    Public Sub ModificarCorrelativos(ByRef Value_F As String, ByVal Desde_F As String, ByVal Hasta_F As String, ByVal Prefx_F As String, ByVal FieldName_F As String, ByVal ValHasta_F As String, ByVal LongCorel_F As String)
        Call Conexion()
        '=========================================================
        Dim Modificar As String
        ' The ValueStr update runs through sp_executesql because a direct reference to a column
        ' that may not exist would fail the whole batch at compile time. Keeping ValueStr equal to
        ' Prefijo matters because the procedure takes its prefix from ValueStr whenever that
        ' column exists.
        Modificar = "SET DATEFORMAT YMD;
                UPDATE SACORRELSIS SET ValueInt=@Value ,Desde=@Desde, Hasta=@Hasta,Prefijo=@Prefijo,ValHasta=@ValHasta,LenCorrel=@LongCorel  WHERE FieldName=@FieldName;
                UPDATE SACORRELSIS SET ValueInt=@LongCorel WHERE FieldName='LenCorrel'
                IF EXISTS 
                    (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ValueStr' AND TABLE_NAME ='SACORRELSIS')
                        BEGIN
				            DECLARE @QUERY NVARCHAR(MAX)
				            SET @QUERY=N'UPDATE SACORRELSIS SET ValueStr=@Prefijo WHERE FieldName=@FieldName'
                            EXEC sp_executesql @QUERY, N'@Prefijo NVARCHAR(MAX), @FieldName NVARCHAR(MAX)', @Prefijo, @FieldName
                        END;"
        '=========================================================
        Dim command As New SqlClient.SqlCommand(Modificar, cnn)
        command.Parameters.AddWithValue("@Value", If(Value_F, ""))
        command.Parameters.AddWithValue("@Desde", If(Desde_F, ""))
        command.Parameters.AddWithValue("@Hasta", If(Hasta_F, ""))
        command.Parameters.AddWithValue("@Prefijo", If(Prefx_F, ""))
        command.Parameters.AddWithValue("@ValHasta", If(ValHasta_F, ""))
        command.Parameters.AddWithValue("@LongCorel", If(LongCorel_F, ""))
        command.Parameters.AddWithValue("@FieldName", If(FieldName_F, ""))
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar correlativo", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads SACONF.MesCurso, whose first four characters are the year and next two the month.
    ''' Month code 03 becomes MARZO, which is stored as "MARZO de" plus the year in DescripMesCurso
    ''' and shown as month and year in Form14.Label1. The raw value is also saved to
    ''' My.Settings.MesCurso. A month outside 01 to 12 is shown as its digits, and with no SACONF
    ''' row nothing changes.
    ''' </summary>
    Public Sub MostrarMesCurso()
        Call Conexion()
        '=========================================================
        Dim MesCurso As String
        MesCurso = "SELECT MesCurso FROM SACONF"
        '=========================================================
        Dim cmd As New SqlClient.SqlCommand(MesCurso, cnn)
        Dim Resp As SqlDataReader = cmd.ExecuteReader
        Dim MC As String
        Dim MesCurAno, MesCurMMN, MesCurMMM As String
        If Resp.Read Then
            MC = Resp("MesCurso").ToString
            MesCurAno = Mid(MC, 1, 4)
            MesCurMMN = Mid(MC, 5, 2)
            MesCurMMM = Mid(MC, 5, 2)
            If MesCurMMN = "01" Then
                MesCurMMN = "ENERO"
            ElseIf MesCurMMN = "02" Then
                MesCurMMN = "FEBRERO"
            ElseIf MesCurMMN = "03" Then
                MesCurMMN = "MARZO"
            ElseIf MesCurMMN = "04" Then
                MesCurMMN = "ABRIL"
            ElseIf MesCurMMN = "05" Then
                MesCurMMN = "MAYO"
            ElseIf MesCurMMN = "06" Then
                MesCurMMN = "JUNIO"
            ElseIf MesCurMMN = "07" Then
                MesCurMMN = "JULIO"
            ElseIf MesCurMMN = "08" Then
                MesCurMMN = "AGOSTO"
            ElseIf MesCurMMN = "09" Then
                MesCurMMN = "SEPTIEMBRE"
            ElseIf MesCurMMN = "10" Then
                MesCurMMN = "OCTUBRE"
            ElseIf MesCurMMN = "11" Then
                MesCurMMN = "NOVIEMBRE"
            ElseIf MesCurMMN = "12" Then
                MesCurMMN = "DICIEMBRE"
            End If
            DescripMesCurso = MesCurMMN + " de " + MesCurAno
            Form14.Label1.Text = MesCurMMN + " " + MesCurAno
            My.Settings.MesCurso = MC
            My.Settings.Save()
        End If
        ' The reader is closed before the connection it runs on.
        Resp.Close()
        If cnn.State = ConnectionState.Open Then cnn.Close()
    End Sub

    ''' <summary>
    ''' Stores the period picked in Form14 as the year followed by the two-digit month, the layout
    ''' MostrarMesCurso splits apart. The UPDATE has no WHERE, so every SACONF row receives the
    ''' value.
    ''' </summary>
    Public Sub ModMesCurso()
        Call Conexion()
        Dim Periodo = Format(Form14.DateTimePicker1.Value, "yyyyMM")
        '=========================================================
        Dim MesCurso As String
        MesCurso = "Update SACONF set MesCurso=@Periodo"
        '=========================================================
        Dim command As New SqlClient.SqlCommand(MesCurso, cnn)
        command.Parameters.AddWithValue("@Periodo", Periodo)
        Try
            command.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error formato Mes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

End Module
