' Issues SQL Server batches against the shift (turno) tables of three data sources, chosen at run
' time by an application name: 'AnualRest', 'AnualPOS' or 'RetailsPOS'. The Operaciones methods
' change the state or owner of one shift inside a serializable transaction, and the server builds
' the table-specific UPDATE or DELETE as dynamic SQL. The view and procedure methods install
' reporting objects that read whichever source tables or XML settings exist, and the Cargar Data
' methods load those objects into DataTables. Every method calls Conexion() and then uses the
' shared cnn (and cmd in the loaders), and its Finally closes cnn when it is open. The creation
' methods use plain CREATE, so the matching Borrar method must run first when the object already
' exists.
Imports System.Data.SqlClient

Module AppTerceros

    Public NroTurno As String
    Public AppTerc As String

#Region "Operaciones"

    ''' <summary>
    ''' Moves every row of shift NroTurno_F in the app's shift, breakdown and cash-operation tables
    ''' to the given station, user and seller, all in one transaction. Only 'AnualRest' and
    ''' 'AnualPOS' have a branch. Returns an empty string on success, or 'Error al asignar usuario'
    ''' plus the exception text, so callers test the result for "" and need not catch anything.
    ''' </summary>
    Public Function AsignarUsuarioEstacionTurno(ByRef App_F As String, NroTurno_F As String, CodUsua_F As String, CodVend_F As String, CodEsta_F As String) As String
        Conexion()
        Dim Query As String
        ' Client values arrive as @P_* parameters and are copied into local variables, which are
        ' passed by name to sp_executesql; only the table names are chosen as text. The operations
        ' table gets CodEsta and CodUsua but no CodVend. @@ERROR is added to @NUMERRORS right
        ' after EXEC: a non-zero count rolls the transaction back and zero commits it.
        Query = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION OPERACIONCAPP
	SET DATEFORMAT YMD
	DECLARE @NUMERRORS INT
	DECLARE @QUERY NVARCHAR(1000)
	DECLARE @NroTurno VARCHAR(20)=@P_NroTurno
	DECLARE @AppProv VARCHAR(20)=@P_AppProv
	DECLARE @CodUsua VARCHAR(20)=@P_CodUsua
	DECLARE @CodVend VARCHAR(20)=@P_CodVend
	DECLARE @CodEsta VARCHAR(20)=@P_CodEsta
	SET @NUMERRORS=0
	IF @AppProv='AnualRest'
		BEGIN
			SET @QUERY=N'UPDATE rtCashShift      SET CodEsta=@CodEsta, CodUsua=@CodUsua, CodVend=@CodVend WHERE NroTurno=@NroTurno
						UPDATE rtCashDetails    SET CodEsta=@CodEsta, CodUsua=@CodUsua, CodVend=@CodVend WHERE NroTurno=@NroTurno
						UPDATE rtCashOperations SET CodEsta=@CodEsta, CodUsua=@CodUsua WHERE NroTurno=@NroTurno';
		END;
	IF @AppProv='AnualPOS' 
		BEGIN
			SET @QUERY=N'UPDATE MPTurnos          SET CodEsta=@CodEsta, CodUsua=@CodUsua, CodVend=@CodVend WHERE NroTurno=@NroTurno
						UPDATE MPDesglose        SET CodEsta=@CodEsta, CodUsua=@CodUsua, CodVend=@CodVend WHERE NroTurno=@NroTurno
						UPDATE MPOperacionesCaja SET CodEsta=@CodEsta, CodUsua=@CodUsua WHERE NroTurno=@NroTurno';
		END;
EXEC sp_executesql @QUERY, N'@NroTurno VARCHAR(20), @CodUsua VARCHAR(20), @CodVend VARCHAR(20), @CodEsta VARCHAR(20)', @NroTurno, @CodUsua, @CodVend, @CodEsta
SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
ROLLBACK TRANSACTION OPERACIONCAPP;
ELSE
COMMIT TRANSACTION OPERACIONCAPP;"
        Dim com As New SqlClient.SqlCommand(Query, cnn)
        ' If(x, "") turns Nothing into an empty string, because a parameter whose value is Nothing
        ' is not sent and the batch would fail with a missing-parameter error. An empty @P_AppProv
        ' matches no branch, so no table is touched.
        com.Parameters.AddWithValue("@P_NroTurno", If(NroTurno_F, ""))
        com.Parameters.AddWithValue("@P_AppProv", If(App_F, ""))
        com.Parameters.AddWithValue("@P_CodUsua", If(CodUsua_F, ""))
        com.Parameters.AddWithValue("@P_CodVend", If(CodVend_F, ""))
        com.Parameters.AddWithValue("@P_CodEsta", If(CodEsta_F, ""))
        Try
            com.ExecuteNonQuery()
            Return ""
        Catch ex As Exception
            Return "Error al asignar usuario" & vbNewLine & ex.Message
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Reopens shift NroTurno_F. For the two Anual apps it sets Tipo back to 0 and clears the close
    ''' date FechaV, and for 'RetailsPOS' it sets State to 'OPEN'. Errors only appear in a message
    ''' box and are not returned, so the caller cannot tell success from failure.
    ''' </summary>
    Public Sub AbrirTurno(ByRef App_F As String, NroTurno_F As String)
        Conexion()
        Dim Query As String
        ' The DELETE keeps breakdown rows with TipoReg = 1 and rows whose Tipo is not 0. In the
        ' shift view built by CrearVista_TurnosTerceros, a Tipo 0 shift with no breakdown rows
        ' reads 'Abierto'. If TipoReg 1 rows remain, the count stays above zero and, with FechaV
        ' now null, the shift reads 'Cerrado_Pend_Act_FechaV'. Both statements run in one dynamic
        ' batch inside the same transaction.
        Query = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION OPERACIONCAPP
	SET DATEFORMAT YMD
	DECLARE @NUMERRORS INT
	DECLARE @QUERY NVARCHAR(1000)
	DECLARE @NroTurno VARCHAR(20)=@P_NroTurno
	DECLARE @AppProv VARCHAR(20)=@P_AppProv
	SET @NUMERRORS=0
	IF @AppProv='AnualRest'
		BEGIN
			SET @QUERY=N'UPDATE rtCashShift SET Tipo=0, FechaV=NULL WHERE NroTurno=@NroTurno 
				DELETE FROM rtCashDetails WHERE (TipoReg<>1 AND Tipo=0) AND NroTurno =@NroTurno';
		END;
	IF @AppProv='RetailsPOS'
		BEGIN
			SET @QUERY=N'UPDATE SACIERRESDECAJA_TALIA SET State=''OPEN'' WHERE Number=@NroTurno';
		END;
	IF @AppProv='AnualPOS' 
		BEGIN
			SET @QUERY=N'UPDATE MPTurnos SET Tipo=0, FechaV=NULL WHERE NroTurno=@NroTurno 
				DELETE FROM MPDesglose WHERE (TipoReg<>1 AND Tipo=0) AND NroTurno =@NroTurno';
		END;
EXEC sp_executesql @QUERY, N'@NroTurno VARCHAR(20)', @NroTurno
SET @NUMERRORS=@NUMERRORS+@@ERROR
IF @NUMERRORS>0
ROLLBACK TRANSACTION OPERACIONCAPP;
ELSE
COMMIT TRANSACTION OPERACIONCAPP;"
        Dim com As New SqlClient.SqlCommand(Query, cnn)
        com.Parameters.AddWithValue("@P_NroTurno", If(NroTurno_F, ""))
        com.Parameters.AddWithValue("@P_AppProv", If(App_F, ""))

        Try
            com.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al abrir turno", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' For the two Anual apps, sets Tipo = 1 on shift NroTurno_F, which the shift view reports as
    ''' 'Pospuesto'. The 'RetailsPOS' branch sets State to 'OPEN', as AbrirTurno does. Errors are
    ''' only shown in a message box.
    ''' </summary>
    Public Sub ModificarCierre(ByRef App_F As String, NroTurno_F As String)
        Conexion()
        Dim Query As String
        ' FechaV is stamped with GETDATE() only when ISNULL(FechaV,'') compares equal to '', which
        ' holds for a null FechaV; otherwise it is kept. Example: a null FechaV becomes the
        ' server's current time, and calling this again leaves that first stamp in place.
        Query = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
                  BEGIN TRANSACTION OPERACIONCAPP
                  SET DATEFORMAT YMD
                  DECLARE @NUMERRORS INT
				  DECLARE @QUERY NVARCHAR(1000)
                  DECLARE @NroTurno VARCHAR(20)=@P_NroTurno
                  DECLARE @AppProv VARCHAR(20)=@P_AppProv
                  SET @NUMERRORS=0
                   IF @AppProv='AnualRest'
				   BEGIN
				    SET @QUERY=N'UPDATE rtCashShift SET Tipo=1,FechaV=IIF(ISNULL(FechaV,'''')='''',GETDATE(),FechaV) WHERE NroTurno=@NroTurno'
                   END;
                   IF @AppProv='RetailsPOS'
				   BEGIN
                    SET @QUERY=N'UPDATE SACIERRESDECAJA_TALIA SET State=''OPEN'' WHERE Number=@NroTurno'
				   END;
                   IF @AppProv='AnualPOS' 
				   BEGIN
                    SET @QUERY=N'UPDATE MPTurnos SET Tipo=1,FechaV=IIF(ISNULL(FechaV,'''')='''',GETDATE(),FechaV) WHERE NroTurno=@NroTurno';
                   END;
				  EXEC sp_executesql @QUERY, N'@NroTurno VARCHAR(20)', @NroTurno
                  SET @NUMERRORS=@NUMERRORS+@@ERROR
                  IF @NUMERRORS>0
                  ROLLBACK TRANSACTION OPERACIONCAPP;
                  ELSE
                  COMMIT TRANSACTION OPERACIONCAPP;"
        Dim com As New SqlClient.SqlCommand(Query, cnn)
        com.Parameters.AddWithValue("@P_NroTurno", If(NroTurno_F, ""))
        com.Parameters.AddWithValue("@P_AppProv", If(App_F, ""))

        Try
            com.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al abrir turno", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

#End Region

#Region "Creacion de vistas y sp"

    ''' <summary>
    ''' Installs SP_ADM_CONF_ANNUAL_REP_DMX_FE, which lists the mail report settings (report,
    ''' subject, body) of each Anual app with an App column; MostrarReporConfCorreoAnnual runs it.
    ''' CREATE fails when the procedure already exists, and that failure shows only as a message
    ''' box, so Borrar_SP_ReporConfCorreoAnnual must run first to replace it.
    ''' </summary>
    Public Sub Crear_SP_ReporConfCorreoAnnual()
        Conexion()
        Dim Query As String
        ' In the procedure, the cursor over //Config/Mails/mail only counts mail nodes. Each fetch
        ' raises @CODIGO, and its text in @COD selects that node by XPath position (mail[1],
        ' mail[2], and so on), one SELECT per node, joined by UNION ALL. Each piece ends in '
        ' UNION ALL' (10 characters), so SUBSTRING to LEN-10 cuts the last one. @CODIGO is reset
        ' and the cursor deallocated before the name is reused for the second table. A missing
        ' table leaves its query empty. The final IFs join whichever pieces exist; with none, one
        ' row of empty strings keeps the four columns.
        Query = "CREATE PROCEDURE SP_ADM_CONF_ANNUAL_REP_DMX_FE WITH ENCRYPTION AS
SET DATEFORMAT YMD;
DECLARE @QUERY1 VARCHAR(MAX), @QUERY2 VARCHAR(MAX), @QUERY3 VARCHAR(MAX)
DECLARE @CODIGO INT
DECLARE @COD VARCHAR(5)
DECLARE @REPORTES SYSNAME
SET @CODIGO=0
SET @COD=''
SET @QUERY1=''
SET @QUERY2=''
SET @QUERY3=''
--------------------------------------------------------------------------------------------------------------------------------
IF OBJECT_ID (N'dbo.rtConfigSystem', N'U') IS NOT NULL
	BEGIN
		DECLARE Cur_Rep CURSOR FOR
			SELECT 
				Tabla.Col.value('@report','VARCHAR(50)') AS 'Report'
			FROM (SELECT CAST(Settings AS XML) Settings FROM rtConfigSystem) B
				CROSS APPLY B.Settings.nodes('//Config/Mails/mail') Tabla(Col)
		OPEN Cur_Rep 
		FETCH NEXT FROM Cur_Rep INTO @REPORTES 
		WHILE @@fetch_status = 0 
			BEGIN
				SET @CODIGO=@CODIGO+1
				SET @COD=@CODIGO
				SET @QUERY1=@QUERY1 +'
					SELECT 
				Tabla2.Col2.value(''@report'',''VARCHAR(50)'') AS ''Report'',
				Tabla2.Col2.value(''@subject'',''VARCHAR(50)'') AS ''Asunto'',
				Tabla2.Col2.value(''@body'',''VARCHAR(150)'') AS ''Cuerpo'',
				''AnualRest'' App
			FROM (SELECT CAST(Settings AS XML) Settings FROM rtConfigSystem) B
				CROSS APPLY B.Settings.nodes(''//Config/Mails/mail['+ @COD +']'') Tabla2(Col2) UNION ALL'
					FETCH NEXT FROM Cur_Rep INTO @REPORTES 
			END;
		CLOSE Cur_Rep 
		DEALLOCATE Cur_Rep;
		IF @QUERY1<>''
			SET @QUERY1=SUBSTRING(@QUERY1,1,LEN(@QUERY1)-10)
	END
SET @CODIGO=0
--------------------------------------------------------------------------------------------------------------------------------
IF OBJECT_ID (N'dbo.MPSistema', N'U') IS NOT NULL
	BEGIN
		DECLARE Cur_Rep CURSOR FOR
			SELECT 
				Tabla.Col.value('@report','VARCHAR(50)') AS 'Report'
			FROM (SELECT CAST(Settings AS XML) Settings FROM MPSistema) B
				CROSS APPLY B.Settings.nodes('//Config/Mails/mail') Tabla(Col)
		OPEN Cur_Rep 
		FETCH NEXT FROM Cur_Rep INTO @REPORTES 
		WHILE @@fetch_status = 0 
			BEGIN
				SET @CODIGO=@CODIGO+1
				SET @COD=@CODIGO
				SET @QUERY2=@QUERY2 +'
					SELECT 
				Tabla2.Col2.value(''@report'',''VARCHAR(50)'') AS ''Report'',
				Tabla2.Col2.value(''@subject'',''VARCHAR(50)'') AS ''Asunto'',
				Tabla2.Col2.value(''@body'',''VARCHAR(150)'') AS ''Cuerpo'',
				''AnualPos'' App
			FROM (SELECT CAST(Settings AS XML) Settings FROM MPSistema) B
				CROSS APPLY B.Settings.nodes(''//Config/Mails/mail['+ @COD +']'') Tabla2(Col2) UNION ALL'
				FETCH NEXT FROM Cur_Rep INTO @REPORTES 
			END;
		CLOSE Cur_Rep 
		DEALLOCATE Cur_Rep;
		IF @QUERY2<>''
			SET @QUERY2=SUBSTRING(@QUERY2,1,LEN(@QUERY2)-10)
	END
--------------------------------------------------------------------------------------------------------------------------------
IF @QUERY1<>'' AND @QUERY2<>''
SET @QUERY3= @QUERY1 +' UNION ALL '+ @QUERY2
IF @QUERY1<>'' AND @QUERY2=''
SET @QUERY3= @QUERY1 
IF @QUERY1='' AND @QUERY2<>''
SET @QUERY3= @QUERY2
IF @QUERY1='' AND @QUERY2=''
SET @QUERY3='SELECT ''''Report, ''''Asunto, ''''Cuerpo, ''''App'
EXEC(@QUERY3);"
        ' Running the CREATE PROCEDURE text only defines the procedure; its cursors and EXEC run
        ' when it is called.
        Dim com As New SqlClient.SqlCommand(Query, cnn)
        Try
            com.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al crear SP_ADM_CONF_ANNUAL_REP_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Drops the report-settings procedure only when sysobjects has an object with that name, so it
    ''' can be called when nothing is installed.
    ''' </summary>
    Public Sub Borrar_SP_ReporConfCorreoAnnual()
        Conexion()
        Dim Query As String
        Query = "IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_ADM_CONF_ANNUAL_REP_DMX_FE') 
    BEGIN
        DROP PROCEDURE [dbo].[SP_ADM_CONF_ANNUAL_REP_DMX_FE]
    END;"
        Dim com As New SqlClient.SqlCommand(Query, cnn)
        Try
            com.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar SP_ADM_CONF_ANNUAL_REP_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Installs SP_ADM_CONF_ANNUAL_EMAIL_DMX_FE, which lists each mail report's recipients with one
    ''' row per address: 'Destinatario' for sendto entries and 'Copiar a' for copyto entries.
    ''' MostrarEmailConfCorreoAnnual runs it. As with the report procedure, the drop method must run
    ''' first if the procedure already exists.
    ''' </summary>
    Public Sub Crear_SP_EmailConfCorreoAnnual()
        Conexion()
        Dim Query As String
        ' Node numbering, trimming and the empty fallback work as in the report procedure. For
        ' position n, each half cross joins the maildata nodes under mail[n]/sendto (or copyto)
        ' with the mail[n] node itself, so every address row carries that mail's report attribute;
        ' a mail with no copyto entries adds no 'Copiar a' rows. Each piece ends in 'UNION ALL '
        ' with a trailing space. LEN ignores trailing spaces, so LEN-10 still removes exactly '
        ' UNION ALL', and the space goes with it.
        Query = "CREATE PROCEDURE SP_ADM_CONF_ANNUAL_EMAIL_DMX_FE WITH ENCRYPTION AS
DECLARE @QUERY1 VARCHAR(MAX), @QUERY2 VARCHAR(MAX), @QUERY3 VARCHAR(MAX)
DECLARE @CODIGO INT
DECLARE @COD VARCHAR(5)
DECLARE @REPORTES SYSNAME
SET @CODIGO=0
SET @COD=''
SET @QUERY1=''
SET @QUERY2=''
SET @QUERY3=''
--------------------------------------------------------------------------------------------------------------------------------
IF OBJECT_ID (N'dbo.rtConfigSystem', N'U') IS NOT NULL
	BEGIN
		DECLARE Cur_Rep CURSOR FOR
			SELECT 
				Tabla.Col.value('@report','VARCHAR(50)') AS 'Report'
			FROM (SELECT CAST(Settings AS XML) Settings FROM rtConfigSystem) B
				CROSS APPLY B.Settings.nodes('//Config/Mails/mail') Tabla(Col)
		OPEN Cur_Rep 
		FETCH NEXT FROM Cur_Rep INTO @REPORTES 
		WHILE @@fetch_status = 0 
			BEGIN
				SET @CODIGO=@CODIGO+1
				SET @COD=@CODIGO
				SET @QUERY1=@QUERY1 +'
					SELECT 
				Tabla2.Col2.value(''@report'',''VARCHAR(50)'') AS ''Report'',
				''Destinatario'' Tipo,
				Tabla1.Col1.value(''@name'',''VARCHAR(50)'') AS ''Descrip'',
				Tabla1.Col1.value(''@mail'',''VARCHAR(50)'') AS ''Email'',
				''AnualRest'' App
			FROM (SELECT CAST(Settings AS XML) Settings FROM rtConfigSystem) A
				CROSS APPLY A.Settings.nodes(''//Config/Mails/mail['+ @COD +']/sendto/maildata'') Tabla1(Col1),
				(SELECT CAST(Settings AS XML) Settings FROM rtConfigSystem) B
				CROSS APPLY B.Settings.nodes(''//Config/Mails/mail['+ @COD +']'') Tabla2(Col2)
		UNION ALL
			SELECT 
				Tabla2.Col2.value(''@report'',''VARCHAR(50)'') AS ''Report'',
				''Copiar a'' Tipo,
				Tabla1.Col1.value(''@name'',''VARCHAR(50)'') AS ''Descrip'',
				Tabla1.Col1.value(''@mail'',''VARCHAR(50)'') AS ''Email'',
				''AnualRest'' App
			FROM (SELECT CAST(Settings AS XML) Settings FROM rtConfigSystem) A
				CROSS APPLY A.Settings.nodes(''//Config/Mails/mail['+ @COD +']/copyto/maildata'') Tabla1(Col1),
				(SELECT CAST(Settings AS XML) Settings FROM rtConfigSystem) B
				CROSS APPLY B.Settings.nodes(''//Config/Mails/mail['+ @COD +']'') Tabla2(Col2) UNION ALL '
					FETCH NEXT FROM Cur_Rep INTO @REPORTES 
			END;
		CLOSE Cur_Rep 
		DEALLOCATE Cur_Rep;
		IF @QUERY1<>''
			SET @QUERY1=SUBSTRING(@QUERY1,1,LEN(@QUERY1)-10)
	END
SET @CODIGO=0
--------------------------------------------------------------------------------------------------------------------------------
IF OBJECT_ID (N'dbo.MPSistema', N'U') IS NOT NULL
	BEGIN
		DECLARE Cur_Rep CURSOR FOR
			SELECT 
				Tabla.Col.value('@report','VARCHAR(50)') AS 'Report'
			FROM (SELECT CAST(Settings AS XML) Settings FROM MPSistema) B
				CROSS APPLY B.Settings.nodes('//Config/Mails/mail') Tabla(Col)
		OPEN Cur_Rep 
		FETCH NEXT FROM Cur_Rep INTO @REPORTES 
		WHILE @@fetch_status = 0 
			BEGIN
				SET @CODIGO=@CODIGO+1
				SET @COD=@CODIGO
				SET @QUERY2=@QUERY2 +'
					SELECT 
				Tabla2.Col2.value(''@report'',''VARCHAR(50)'') AS ''Report'',
				''Destinatario'' Tipo,
				Tabla1.Col1.value(''@name'',''VARCHAR(50)'') AS ''Descrip'',
				Tabla1.Col1.value(''@mail'',''VARCHAR(50)'') AS ''Email'',
				''AnualPos'' App
			FROM (SELECT CAST(Settings AS XML) Settings FROM MPSistema) A
				CROSS APPLY A.Settings.nodes(''//Config/Mails/mail['+ @COD +']/sendto/maildata'') Tabla1(Col1),
				(SELECT CAST(Settings AS XML) Settings FROM MPSistema) B
				CROSS APPLY B.Settings.nodes(''//Config/Mails/mail['+ @COD +']'') Tabla2(Col2)
		UNION ALL
			SELECT 
				Tabla2.Col2.value(''@report'',''VARCHAR(50)'') AS ''Report'',
				''Copiar a'' Tipo,
				Tabla1.Col1.value(''@name'',''VARCHAR(50)'') AS ''Descrip'',
				Tabla1.Col1.value(''@mail'',''VARCHAR(50)'') AS ''Email'',
				''AnualPos'' App
			FROM (SELECT CAST(Settings AS XML) Settings FROM MPSistema) A
				CROSS APPLY A.Settings.nodes(''//Config/Mails/mail['+ @COD +']/copyto/maildata'') Tabla1(Col1),
				(SELECT CAST(Settings AS XML) Settings FROM MPSistema) B
				CROSS APPLY B.Settings.nodes(''//Config/Mails/mail['+ @COD +']'') Tabla2(Col2) UNION ALL '
				FETCH NEXT FROM Cur_Rep INTO @REPORTES 
			END;
		CLOSE Cur_Rep 
		DEALLOCATE Cur_Rep;
		IF @QUERY2<>''
			SET @QUERY2=SUBSTRING(@QUERY2,1,LEN(@QUERY2)-10)
	END
--------------------------------------------------------------------------------------------------------------------------------
IF @QUERY1<>'' AND @QUERY2<>''
SET @QUERY3= @QUERY1 +' UNION ALL '+ @QUERY2
IF @QUERY1<>'' AND @QUERY2=''
SET @QUERY3= @QUERY1 
IF @QUERY1='' AND @QUERY2<>''
SET @QUERY3= @QUERY2
IF @QUERY1='' AND @QUERY2=''
SET @QUERY3='SELECT ''''Report, ''''Tipo, ''''Descrip, ''''Email, ''''App'
EXEC(@QUERY3);"
        Dim com As New SqlClient.SqlCommand(Query, cnn)
        Try
            com.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al crear SP_ADM_CONF_ANNUAL_EMAIL_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    Public Sub Borrar_SP_EmailConfCorreoAnnual()
        Conexion()
        Dim Query As String
        Query = "IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_ADM_CONF_ANNUAL_EMAIL_DMX_FE') 
    BEGIN
        DROP PROCEDURE [dbo].[SP_ADM_CONF_ANNUAL_EMAIL_DMX_FE]
    END;"
        Dim com As New SqlClient.SqlCommand(Query, cnn)
        Try
            com.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar SP_ADM_CONF_ANNUAL_EMAIL_DMX_FE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns "1" when the combined shift view exists and "0" when it does not, as text. On an
    ''' error it shows a message and returns Nothing, which differs from both.
    ''' </summary>
    Public Function ExisteVistaApp() As String
        Try
            Conexion()
            Dim Existe As String = "0"
            ' The 'V' argument makes OBJECT_ID match only a view with that name, and exactly one
            ' row comes back either way, so a single Read is enough.
            Dim Query As String = "IF OBJECT_ID('VW_ADM_TURNOS_APP_DMX_FE','V') IS NOT NULL
                     BEGIN
	                   SELECT 1 Existe;
                     END
				   ELSE
					 BEGIN
	                    SELECT 0 Existe;
                      END"
            Dim com As New SqlClient.SqlCommand(Query, cnn)
            Dim dr As SqlDataReader = com.ExecuteReader
            If dr.Read Then
                Existe = dr("Existe").ToString
            End If
            Return Existe
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error comprobando si existe nomina", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Drops the combined view and the three per-app views that CrearVista_TurnosTerceros may
    ''' create. Each drop is guarded by a sysobjects name check, so absent views are skipped. CREATE
    ''' VIEW fails on an existing name, so this must run before a rebuild.
    ''' </summary>
    Public Sub BorrarVista_TurnosTerceros()
        Conexion()
        Dim Query As String
        Query = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_TURNOS_APP_DMX_FE') 
	DROP VIEW [dbo].[VW_ADM_TURNOS_APP_DMX_FE]
IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_FE_TURNOS_APP_AnualPOS_DMX') 
	DROP VIEW [dbo].[VW_FE_TURNOS_APP_AnualPOS_DMX]
IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_FE_TURNOS_APP_AnualRest_DMX') 
	DROP VIEW [dbo].[VW_FE_TURNOS_APP_AnualRest_DMX]
IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_FE_TURNOS_APP_RetailsPOS_DMX') 
	DROP VIEW [dbo].[VW_FE_TURNOS_APP_RetailsPOS_DMX];"

        Dim com As New SqlClient.SqlCommand(Query, cnn)
        Try
            com.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Borrar Vista_TurnosTerceros", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates one shift view for each app whose source table exists, then a combined view
    ''' VW_ADM_TURNOS_APP_DMX_FE that unions them. MostrarVista_TurnosTerceros reads the combined
    ''' view, and ExisteVistaApp checks for it. Errors are only shown in a message box.
    ''' </summary>
    Public Sub CrearVista_TurnosTerceros()
        Conexion()
        Dim Query As String
        ' Each CREATE VIEW runs through EXEC because it must be alone in its batch. An Anual view
        ' is created only when its shift table exists and has a Tipo column; the RetailsPOS view
        ' is created whenever its table exists. In the Anual views, CantCashDet counts the shift's
        ' breakdown rows, and Estatus is checked in order: Tipo 1 gives 'Pospuesto'; Tipo 0 with
        ' no rows gives 'Abierto' whatever FechaV holds; Tipo 0 with rows gives 'Cerrado' when
        ' FechaV is set; Tipo 0, 3 rows and a null FechaV gives 'Cerrado_Pend_Act_FechaV'; any
        ' other Tipo gives 'Pendiente'. A missing user gives the 'Usuario--- code ---Eliminado'
        ' text and a null CodUsua.
        Query = "SET DATEFORMAT YMD;
DECLARE @QUERY VARCHAR(MAX), @QUERY1 VARCHAR(MAX), @QUERY2 VARCHAR(MAX), @QUERY3 VARCHAR(MAX), @QUERY4 VARCHAR(MAX);
				 SET @QUERY1='CREATE VIEW DBO.VW_FE_TURNOS_APP_AnualPOS_DMX 
WITH ENCRYPTION
AS
WITH AnualPOS AS (SELECT *,
(SELECT COUNT(NroTurno) FROM MPDesglose B WHERE B.NroTurno=A.NroTurno) CantCashDet
FROM MPTurnos A)
SELECT A.NroTurno,B.CodUsua,
ISNULL(B.Descrip,''Usuario--- ''+ A.CodUsua +'' ---Eliminado'') Cajero,
A.CodEsta,A.FechaE,A.FechaV,
CASE
WHEN A.Tipo=1 THEN ''Pospuesto''
WHEN A.Tipo=0 AND CantCashDet=0 AND ISNULL(A.FechaV,'''') <>'''' THEN ''Abierto''
WHEN A.Tipo=0 AND CantCashDet=0 AND ISNULL(A.FechaV,'''') =''''  THEN ''Abierto''
WHEN A.Tipo=0 AND CantCashDet>0 AND ISNULL(A.FechaV,'''') =''''  THEN ''Cerrado_Pend_Act_FechaV''
WHEN A.Tipo=0 AND CantCashDet>0 AND ISNULL(A.FechaV,'''') <>'''' THEN ''Cerrado''
ELSE ''Pendiente'' END Estatus,''AnualPOS'' App
FROM AnualPOS A 
LEFT JOIN SSUSRS B ON B.CodUsua=A.CodUsua;'
                 SET @QUERY2='CREATE VIEW DBO.VW_FE_TURNOS_APP_AnualRest_DMX 
WITH ENCRYPTION				 
AS
WITH AnualRest AS (SELECT *,
(SELECT COUNT(NroTurno) FROM rtCashDetails B WHERE B.NroTurno=A.NroTurno) CantCashDet
FROM rtCashShift A)
SELECT A.NroTurno,B.CodUsua,
ISNULL(B.Descrip,''Usuario--- ''+ A.CodUsua +'' ---Eliminado'') Cajero,
A.CodEsta,A.FechaE,A.FechaV,
CASE
WHEN A.Tipo=1 THEN ''Pospuesto''
WHEN A.Tipo=0 AND CantCashDet=0 AND ISNULL(A.FechaV,'''') <>'''' THEN ''Abierto''
WHEN A.Tipo=0 AND CantCashDet=0 AND ISNULL(A.FechaV,'''') =''''  THEN ''Abierto''
WHEN A.Tipo=0 AND CantCashDet>0 AND ISNULL(A.FechaV,'''') =''''  THEN ''Cerrado_Pend_Act_FechaV''
WHEN A.Tipo=0 AND CantCashDet>0 AND ISNULL(A.FechaV,'''') <>'''' THEN ''Cerrado''
ELSE ''Pendiente'' END Estatus,''AnualRest'' App
FROM AnualRest A 
LEFT JOIN SSUSRS B ON B.CodUsua=A.CodUsua'
                 SET @QUERY3='CREATE VIEW DBO.VW_FE_TURNOS_APP_RetailsPOS_DMX 
WITH ENCRYPTION
AS
SELECT A.Number NroTurno,B.CodVend,
ISNULL(B.Descrip,''Usuario--- ''+ A.CodeMesero +'' ---Eliminado'') Cajero, 
A.CodeEsta CodEsta, A.FechaApertura FechaE, IIF(A.State=''OPEN'',NULL,A.FechaCierre) FechaV, 
CASE WHEN A.State=''OPEN'' THEN ''Abierto'' ELSE ''Cerrado'' END Estatus,''RetailsPOS'' App 
FROM SACIERRESDECAJA_TALIA A
LEFT JOIN SAVEND B ON B.CodVend=A.CodeMesero'
				 IF OBJECT_ID (N'dbo.MPTurnos', N'U') IS NOT NULL
                 BEGIN
				 	 IF EXISTS(SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'MPTurnos' AND COLUMN_NAME = 'Tipo')
					 BEGIN
					    EXEC (@QUERY1);
					 END;
                 END
				 IF OBJECT_ID (N'dbo.rtCashShift', N'U') IS NOT NULL
                 BEGIN
				 	 IF EXISTS(SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = 'rtCashShift' AND COLUMN_NAME = 'Tipo')
					 BEGIN
					    EXEC (@QUERY2);
					 END;
                 END;
				 IF OBJECT_ID (N'dbo.SACIERRESDECAJA_TALIA', N'U') IS NOT NULL
                 BEGIN
					EXEC (@QUERY3);
                 END;
	SET @QUERY=''
	DECLARE @NameTB SYSNAME
	DECLARE Cur_Sor CURSOR FOR
	SELECT NAME FROM sysobjects WHERE name LIKE'VW_FE_TURNOS_APP_%' ORDER BY NAME
	OPEN Cur_Sor 
	FETCH NEXT FROM Cur_Sor INTO @NameTB 
	WHILE @@fetch_status = 0 
		BEGIN
			IF @NameTB <>''
				BEGIN
					SET @QUERY4='SELECT * FROM ' +@NameTB + CHAR(13) +'UNION ALL' + CHAR(13) 
				END
	FETCH NEXT FROM Cur_Sor INTO @NameTB 
		SET @QUERY=@QUERY + @QUERY4
	END;
	CLOSE Cur_Sor 
	DEALLOCATE Cur_Sor;
	IF @QUERY<>''
		BEGIN
			SET @QUERY='CREATE VIEW DBO.VW_ADM_TURNOS_APP_DMX_FE AS ' + CHAR(13) +
			 SUBSTRING(@QUERY,1,LEN(@QUERY)-10);
			EXEC (@QUERY)
		END"

        ' For the combined view, the cursor takes every name matching VW_FE_TURNOS_APP_% in name
        ' order, including views left from earlier runs. For each name it appends 'SELECT * FROM
        ' name', a CR, 'UNION ALL' and another CR. The last 10 characters ('UNION ALL' and its CR)
        ' are cut before CREATE VIEW. UNION ALL matches columns by position, so RetailsPOS CodVend
        ' falls under the first view's second column name, CodUsua when an Anual view exists. With
        ' no per-app view, no combined view is made.
        Dim com As New SqlClient.SqlCommand(Query, cnn)
        Try
            com.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista_TurnosTerceros", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

#End Region

#Region "Cargar Data"
    ''' <summary>
    ''' Runs the email-settings procedure when it is installed and returns its rows. When the
    ''' procedure is absent the batch yields no result set, and the table comes back with no
    ''' columns.
    ''' </summary>
    Public Function MostrarEmailConfCorreoAnnual() As DataTable
        Try
            Conexion()
            cmd = New SqlClient.SqlCommand("IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_ADM_CONF_ANNUAL_EMAIL_DMX_FE') 
    BEGIN
        EXEC DBO.SP_ADM_CONF_ANNUAL_EMAIL_DMX_FE
    END;")

            cmd.Connection = cnn
            ' For these select-only batches ExecuteNonQuery returns -1, which converts to True, so
            ' the SqlDataAdapter then runs the command a second time to fill the table. Nothing is
            ' returned only after an error.
            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using sda As New SqlClient.SqlDataAdapter(cmd)
                        sda.Fill(dt)
                        Return dt
                    End Using
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar correos Annual!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same flow as MostrarEmailConfCorreoAnnual, for the report-settings procedure; the columns
    ''' are Report, Asunto, Cuerpo and App.
    ''' </summary>
    Public Function MostrarReporConfCorreoAnnual() As DataTable
        Try
            Conexion()
            cmd = New SqlClient.SqlCommand("IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_ADM_CONF_ANNUAL_REP_DMX_FE') 
    BEGIN
        EXEC DBO.SP_ADM_CONF_ANNUAL_REP_DMX_FE
    END;")

            cmd.Connection = cnn
            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using sda As New SqlClient.SqlDataAdapter(cmd)
                        sda.Fill(dt)
                        Return dt
                    End Using
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar reportes Annual!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the combined shift view's rows whose FechaE lies between the texts in Fdesde.Fdesde
    ''' and Fhasta.Fhasta, sorted by NroTurno descending. It shows a message box and returns Nothing
    ''' when the view is missing or the query fails.
    ''' </summary>
    Public Function MostrarVista_TurnosTerceros(Fdesde As Propiedades, Fhasta As Propiedades) As DataTable
        Try
            Conexion()
            cmd = New SqlClient.SqlCommand("SELECT * FROM VW_ADM_TURNOS_APP_DMX_FE 
                                  WHERE FechaE >= @Desde AND FechaE < DATEADD(DAY, 1, CAST(@Hasta AS DATETIME))
                                  ORDER BY NroTurno DESC")
            ' The dates go as text with a time added and are converted by the server. Desde starts
            ' at 00:00 of the first day and the range ends before 00:00 of the day after the last,
            ' so the whole last day is included.
            cmd.Parameters.AddWithValue("@Desde", Fdesde.Fdesde & " 00:00")
            cmd.Parameters.AddWithValue("@Hasta", Fhasta.Fhasta & " 00:00")
            cmd.Connection = cnn
            ' As in the settings loaders, the -1 from this SELECT is treated as True, and the
            ' adapter re-runs the query with the same date parameters to fill the table.
            If cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using sda As New SqlClient.SqlDataAdapter(cmd)
                        sda.Fill(dt)
                        Return dt
                    End Using
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar Vista Turnos App Terceros!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = System.Data.ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

#End Region

End Module
