' Creates, runs and drops the SQL Server stored procedures that back up three groups of databases:
' every database whose name starts with SWNOMMSSQL, one named database passed in by the caller,
' and every database holding a table named like C%Account with an ID_AccountRef column. For each
' group, a Borrar_SP_* method drops the procedure, a CrearSPRespaldo* method recreates it, and a
' Respaldos* method runs it with CarpResp as the folder, so the calls must come in that order.
' Every method calls Conexion before using the module-level connection cnn and closes cnn in its
' Finally block when it is open. The Nomina and Contab paths first check that a target database
' exists and skip the work when none does. The folder creation and the file listing run shell
' commands on the server through xp_cmdshell.
Imports System.Data.SqlClient
Module Respaldos
    Public DesBD_ADM As String
    Public CarpResp As String = "C:\BACKUP_SQL"
    ''' <summary>
    ''' Holds the last ExisteBDnomina result: "1" when SWNOMMSSQL exists, "0" when it does not, or
    ''' Nothing after an error, so any value except "1" skips the Nomina work.
    ''' </summary>
    Dim ExisNom As String
    ''' <summary>
    ''' The folder is made by mkdir on the server, not the client, because the BACKUP statements
    ''' write server-side paths; returns Nothing after showing an error.
    ''' </summary>
    Public Function CrearCarpetaRespaldos() As String
        Try
            Dim Resul As String = ""
            Call Conexion()
            ' xp_cmdshell is an advanced option, so 'show advanced option' must be set and
            ' reconfigured before it can be enabled. It is turned off again after the command.
            Dim Consulta As String = "USE MASTER
                                 EXEC sp_configure 'show advanced option', '1'; 
                                 RECONFIGURE WITH OVERRIDE;
                                 EXEC sp_configure 'xp_cmdshell', 1; 
                                 RECONFIGURE;
                                 EXEC xp_cmdshell @Comando;
                                 EXEC sp_configure 'xp_cmdshell', 0; 
                                 RECONFIGURE;"
            Dim cmd As New SqlCommand(Consulta, cnn)
            ' The path is wrapped in double quotes so a folder with spaces stays one mkdir
            ' argument, and passing it as a parameter keeps the T-SQL text fixed.
            cmd.Parameters.AddWithValue("@Comando", "mkdir """ & CarpResp & """")
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.Read() Then
                ' xp_cmdshell returns one row per output line in a column named output; a NULL
                ' there becomes an empty string through DBNull.ToString.
                Resul = reader("output").ToString()
            End If
            ' Closing the reader runs the rest of the batch, which turns xp_cmdshell off.
            reader.Close()
            ' mkdir prints nothing when it succeeds, so an empty first row means the folder was
            ' created, while an existing folder yields its error text as the result.
            If Resul = "" Then
                Resul = "Directorio Creado con Éxito"
            End If
            Return Resul
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Crear Carpeta Respaldos", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' The IF EXISTS guard makes this a no-op when the procedure is absent, so
    ''' CrearSPRespaldoNomina can follow without a duplicate-name error; the procedure is looked up
    ''' in the connection's current database, where it is also created.
    ''' </summary>
    Public Sub Borrar_SP_Nomina()
        ExisNom = ExisteBDnomina()
        If ExisNom = "1" Then
            Call Conexion()
            Dim borraproc As String = "IF EXISTS (SELECT * FROM sysdatabases WHERE (name = 'SWNOMMSSQL')) 
                  BEGIN
	                IF EXISTS(SELECT Name FROM sysobjects WHERE name = 'SP_SWNOMBACK_SOLDANEX_FE' AND XType = 'P')
                     BEGIN
	                    DROP PROC SP_SWNOMBACK_SOLDANEX_FE;
                     END;
                  END;"
            Dim cmd As New SqlCommand(borraproc, cnn)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error al borrar Proc de almacenado respaldo Nomina", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If cnn.State = ConnectionState.Open Then
                    cnn.Close()
                End If
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Drops the Admin procedure if it is present. Errors are shown in a message box and not
    ''' rethrown, so the caller cannot tell success from failure.
    ''' </summary>
    Public Sub Borrar_SP_RespAdmin()
        Call Conexion()
        Dim borraproc As String = "IF EXISTS(SELECT Name FROM sysobjects WHERE name = 'SP_ADMINBACK_SOLDANEX_FE' And XType = 'P' )
              BEGIN
	              DROP PROC SP_ADMINBACK_SOLDANEX_FE;
              END;"
        Dim cmd As New SqlCommand(borraproc, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Proc de almacenado respaldo Admin", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same guarded drop for the Contab procedure, which must run before CrearSPRespaldoContab
    ''' because CREATE PROCEDURE fails when the name already exists.
    ''' </summary>
    Public Sub Borrar_SP_RespContab()
        Call Conexion()
        Dim borraproc As String = "IF EXISTS(SELECT Name FROM sysobjects WHERE name = 'SP_CONTABACK_SOLDANEX_FE' And XType = 'P' )
              BEGIN
	              DROP PROC SP_CONTABACK_SOLDANEX_FE;
              END;"
        Dim cmd As New SqlCommand(borraproc, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Proc de almacenado respaldo Contab", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The procedure backs up every database whose name starts with SWNOMMSSQL. Each dump device is
    ''' named after its database, so it is dropped and re-added so that it points at the new
    ''' timestamped file. Example: C:\BACKUP_SQL + \ + SWNOMMSSQL + the 17-character
    ''' _dd_MM_yyyy_HH_mm stamp + .bak gives 45 characters, within VARCHAR(255). WITH INIT
    ''' overwrites a file of the same name, so two runs in the same minute keep only the last.
    ''' </summary>
    Public Sub CrearSPRespaldoNomina()
        ' The CREATE is skipped when SWNOMMSSQL is absent, matching RespaldosNomina, which makes
        ' the same check before calling the procedure.
        ExisNom = ExisteBDnomina()
        If ExisNom = "1" Then
            Call Conexion()
            ' CREATE PROCEDURE must be the first statement of its batch, so it opens the text and
            ' the drop runs as a separate command beforehand; WITH ENCRYPTION hides the procedure
            ' body in the server catalog.
            Dim Consulta As String = "CREATE PROCEDURE SP_SWNOMBACK_SOLDANEX_FE 
@CARPETA VARCHAR(40)
WITH ENCRYPTION AS
	DECLARE @NameBCK VARCHAR(255)
	DECLARE @RutaBack VARCHAR(255)
	DECLARE @FechaBack VARCHAR(30)
	DECLARE @NameDB SYSNAME
		SET @FechaBack=(FORMAT(GETDATE(),'_dd_MM_yyyy_HH_mm'))
		DECLARE cur_back CURSOR FOR
		SELECT Name FROM master.dbo.sysdatabases WHERE Name Like 'SWNOMMSSQL%' ORDER BY Name
			OPEN cur_back 
				FETCH NEXT FROM cur_back INTO @NameDB 
				WHILE @@fetch_status = 0 
					BEGIN
						SET @NameBCK = @NameDB
						SET @RutaBack = @CARPETA + '\' + @NameDB+@FechaBack+'.bak'
						IF EXISTS(Select Name From master.dbo.Sysdevices Where Name = @NameBCK)
							EXEC sp_dropdevice @NameBCK
						IF NOT EXISTS(Select Name From master.dbo.Sysdevices Where Name = @NameBCK)
							EXEC sp_addumpdevice 'disk', @NameBCK, @RutaBack
						BACKUP DATABASE @NameDB TO @NameBCK WITH INIT
						FETCH NEXT FROM cur_back INTO @NameDB 
					END;
			CLOSE cur_back 
			DEALLOCATE cur_back;"
            Dim cmd As New SqlCommand(Consulta, cnn)
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Error al Crear SP_SWNOMBACK_SOLDANEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If cnn.State = ConnectionState.Open Then
                    cnn.Close()
                End If
            End Try
        End If
    End Sub
    Public Sub CrearSPRespaldoAdmin()
        Call Conexion()
        Dim Consulta As String = "CREATE PROCEDURE SP_ADMINBACK_SOLDANEX_FE
@CARPETA VARCHAR(40),
@BASEDATOS VARCHAR(40)
WITH ENCRYPTION AS
	DECLARE @NameBCK VARCHAR(255)
	DECLARE @RutaBack VARCHAR(255)
	DECLARE @FechaBack VARCHAR(30)
	DECLARE @NameDB SYSNAME
		SET @FechaBack=(FORMAT(GETDATE(),'_dd_MM_yyyy_HH_mm'))
		DECLARE cur_back CURSOR FOR
		SELECT Name FROM master.dbo.sysdatabases WHERE Name =@BASEDATOS	ORDER BY Name
		    OPEN cur_back 
                FETCH NEXT FROM cur_back INTO @NameDB 
		        WHILE @@fetch_status = 0 
			        BEGIN
				        SET @NameBCK = @NameDB
				        SET @RutaBack = @CARPETA + '\'+ @NameDB+@FechaBack+'.bak'
				        IF EXISTS(Select Name From master.dbo.Sysdevices Where Name = @NameBCK)
					        EXEC sp_dropdevice @NameBCK
				        IF NOT EXISTS(Select Name From master.dbo.Sysdevices Where Name = @NameBCK)
					        EXEC sp_addumpdevice 'disk', @NameBCK, @RutaBack
				        BACKUP DATABASE @NameDB TO @NameBCK WITH INIT
				        FETCH NEXT FROM cur_back INTO @NameDB 
			        END;
		    CLOSE cur_back 
		    DEALLOCATE cur_back;"
        Dim cmd As New SqlCommand(Consulta, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear SP_ADMINBACK_SOLDANEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub
    Public Sub CrearSPRespaldoContab()
        Call Conexion()
        Dim Consulta As String = "CREATE PROCEDURE SP_CONTABACK_SOLDANEX_FE
@CARPETA VARCHAR(40)
WITH ENCRYPTION AS
	DECLARE @Query     VARCHAR(MAX)
	DECLARE @NameDB SYSNAME
	DECLARE @FechaBack VARCHAR(30)
		SET @FechaBack=(FORMAT(GETDATE(),'_dd_MM_yyyy_HH_mm'))
		DECLARE cur_back CURSOR FOR
		SELECT Name FROM master.dbo.sysdatabases ORDER BY Name
		OPEN cur_back 
            FETCH NEXT FROM cur_back INTO @NameDB 
		    WHILE @@fetch_status = 0 
			    BEGIN
				    SET @Query ='	
						    DECLARE @NameBCK   VARCHAR(255)
    					    DECLARE @RutaBack  VARCHAR(255)
						    SET @NameBCK = '''+ @NameDB +'''
						    SET @RutaBack = '''+ @CARPETA + '\'+ @NameDB + @FechaBack +'.bak''
						    IF EXISTS( SELECT TOP 1 * FROM '+ QUOTENAME(@NameDB) + '.INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME LIKE''C%Account'' AND COLUMN_NAME=''ID_AccountRef'')
							    BEGIN
								    IF EXISTS(Select Name From master.dbo.Sysdevices Where Name = @NameBCK)
									    EXEC sp_dropdevice @NameBCK
								    IF NOT EXISTS(Select Name From master.dbo.Sysdevices Where Name = @NameBCK)
									    EXEC sp_addumpdevice ''disk'', @NameBCK, @RutaBack
								    BACKUP DATABASE '+ QUOTENAME(@NameDB) +' TO @NameBCK WITH INIT
							    END';
 				    EXEC (@Query)
				    FETCH NEXT FROM cur_back INTO @NameDB 
			    END;
		CLOSE cur_back 
		DEALLOCATE cur_back;"
        Dim cmd As New SqlCommand(Consulta, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear SP_CONTABACK_SOLDANEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Reads "1" or "0" from the Existe column as text; the default "0" covers a missing row, and
    ''' the result is Nothing after an error, which callers also treat as absent.
    ''' </summary>
    Public Function ExisteBDnomina() As String
        Try
            Call Conexion()
            Dim Resul As String = "0"
            Dim Consulta As String = "IF EXISTS (SELECT * FROM sysdatabases WHERE (name = 'SWNOMMSSQL')) 
                     BEGIN
	                   SELECT 1 Existe;
                     END
				   ELSE
					 BEGIN
	                    SELECT 0 Existe;
                      END"
            Dim cmd As New SqlCommand(Consulta, cnn)
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.Read() Then
                Resul = reader("Existe").ToString()
            End If
            Return Resul
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error comprobando si existe nomina", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Applies the same C%Account/ID_AccountRef test as SP_CONTABACK_SOLDANEX_FE. It inserts one
    ''' row per matching database into the scratch table TablaContarBD in the current database, sums
    ''' the rows, then drops the table. ISNULL turns the SUM of an empty table into 0. An error
    ''' returns 0, which RespaldosContab treats as no matching database.
    ''' </summary>
    Public Function ExisteBDContab() As Integer
        Try
            Call Conexion()
            Dim Resul As Integer = 0
            Dim Consulta As String = "IF OBJECT_ID (N'dbo.TablaContarBD', N'U') IS NULL
	CREATE TABLE TablaContarBD (Cant INT)
		DECLARE @Query     VARCHAR(MAX)
        DECLARE @NameDB SYSNAME
        DECLARE cur_back CURSOR FOR
			SELECT Name FROM master.dbo.sysdatabases ORDER BY Name
        OPEN cur_back  
		FETCH NEXT FROM cur_back INTO @NameDB 
			WHILE @@fetch_status = 0 
				BEGIN
					SET @Query ='
						  IF EXISTS( SELECT TOP 1 * FROM '+ QUOTENAME(@NameDB) + '.INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME LIKE''C%Account'' AND COLUMN_NAME=''ID_AccountRef'')
							 BEGIN
								INSERT INTO TablaContarBD VALUES(1) 
							 END;'
 					EXEC (@Query)
					FETCH NEXT FROM cur_back INTO @NameDB 
				END;
		CLOSE cur_back 
		DEALLOCATE cur_back;
	SELECT ISNULL(SUM(Cant),0) Cant FROM TablaContarBD
		IF OBJECT_ID (N'dbo.TablaContarBD', N'U') IS NOT NULL
			DROP TABLE TablaContarBD"
            Dim cmd As New SqlCommand(Consulta, cnn)
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.Read() Then
                Resul = CInt(reader("Cant"))
            End If
            Return Resul
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error comprobando si existen base de datos contabilidad", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return 0
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Returns Nothing when SWNOMMSSQL is absent. Otherwise it returns two lines of text: the start
    ''' line, then a completion line or the server error in parentheses. Errors are folded into this
    ''' text rather than shown in a message box.
    ''' </summary>
    Public Function RespaldosNomina() As String
        Dim Resul As String = ""
        ExisNom = ExisteBDnomina()
        If ExisNom = "1" Then
            Call Conexion()
            Resul = "Generando Respaldo Nomina..." + vbNewLine
            ' A batch that begins with a procedure name executes it, so CommandType.Text works
            ' here with @CARPETA bound positionally.
            Dim Consulta As String = "SP_SWNOMBACK_SOLDANEX_FE @CARPETA"
            Dim Command As New SqlCommand(Consulta, cnn)
            Command.Parameters.AddWithValue("@CARPETA", CarpResp)
            ' 1800 seconds (30 minutes) replaces the 30-second ADO.NET default because a backup of
            ' several databases can run long; past that, the client cancels and the error text is
            ' returned.
            Dim CommandTimeout As Integer = 1800
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = CommandTimeout
            Try
                Command.ExecuteNonQuery()
                Resul += "100% Completado Respaldo base de datos de NOMINA"
                Return Resul
            Catch ex As Exception
                Resul += "A ocurrido un error al ejecutar respaldo de NOMINA: " + vbNewLine + "(" + ex.Message + ")"
                Return Resul
            Finally
                If cnn.State = ConnectionState.Open Then
                    cnn.Close()
                End If
            End Try
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Unlike the other two runners, this makes no existence check and relies on the procedure's
    ''' cursor finding no row when BaseDatosAdmin names no database; the ByRef argument is only
    ''' read.
    ''' </summary>
    Public Function RespaldosAdmin(ByRef BaseDatosAdmin As String) As String
        Call Conexion()
        Dim Resul As String = ""
        Resul = "Generando Respaldo Administrativo..." + vbNewLine
        Dim Consulta As String = "SP_ADMINBACK_SOLDANEX_FE @CARPETA, @BASEDATOS"
        Dim Command As New SqlCommand(Consulta, cnn)
        Command.Parameters.AddWithValue("@CARPETA", CarpResp)
        Command.Parameters.AddWithValue("@BASEDATOS", BaseDatosAdmin)
        Dim CommandTimeout As Integer = 1800
        Command.CommandType = CommandType.Text
        Command.CommandTimeout = CommandTimeout
        Try
            Command.ExecuteNonQuery()
            Resul += "100% Completado Respaldo base de datos ADMINISTRATIVA"
            Return Resul
        Catch ex As Exception
            Resul += "A ocurrido un error al ejecutar respaldo de ADMINISTRATIVO: " + vbNewLine + "(" + ex.Message + ")"
            Return Resul
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Returns an empty string, not Nothing, when ExisteBDContab finds no matching database, so an
    ''' empty result differs in kind from the Nomina runner's.
    ''' </summary>
    Public Function RespaldosContab() As String
        Dim Resul As String = ""
        If ExisteBDContab() > 0 Then
            Call Conexion()
            Resul = "Generando Respaldo Contabilidad..." + vbNewLine
            Dim Consulta As String = "SP_CONTABACK_SOLDANEX_FE @CARPETA"
            Dim Command As New SqlCommand(Consulta, cnn)
            Command.Parameters.AddWithValue("@CARPETA", CarpResp)
            Dim CommandTimeout As Integer = 1800
            Command.CommandType = CommandType.Text
            Command.CommandTimeout = CommandTimeout
            Try
                Command.ExecuteNonQuery()
                Resul += "100% Completado Respaldos de todas las bases de datos CONTABILIDAD"
                Return Resul
            Catch ex As Exception
                Resul += "A ocurrido un error al ejecutar respaldo de CONTABILIDAD: " + vbNewLine + "(" + ex.Message + ")"
                Return Resul
            Finally
                If cnn.State = ConnectionState.Open Then
                    cnn.Close()
                End If
            End Try
        End If
        Return Resul
    End Function
    ''' <summary>
    ''' Returns the bare file names from the backup folder as a one-column table named Carpeta, or
    ''' Nothing after showing an error.
    ''' </summary>
    Public Function MostrarArchivosResp() As DataTable
        Try
            Call Conexion()
            ' DIR /B lists bare file names, one per row. The filter drops the empty and NULL rows
            ' that xp_cmdshell adds. xp_cmdshell is on only for the listing ('show advanced
            ' option' is left set by CrearCarpetaRespaldos).
            Cmd = New SqlCommand("USE MASTER
                                  DECLARE  @PathName  VARCHAR(256),
                                           @CMD       VARCHAR(512)
                                  DECLARE @CommandShell TABLE (Carpeta VARCHAR(512))
                                  SET @PathName = 'C:\BACKUP_SQL'
                                  SET @CMD = 'DIR ' + @PathName + ' /B'
                                  EXEC sp_configure 'xp_cmdshell', 1; 
                                  RECONFIGURE;
                                  INSERT INTO @CommandShell
                                  EXEC MASTER..xp_cmdshell   @CMD 
                                  EXEC sp_configure 'xp_cmdshell', 0; 
                                  RECONFIGURE;
                                  SELECT * FROM @CommandShell where Carpeta <> ''")
            Cmd.Connection = Cnn
            ' The Integer row count converts to True when nonzero, which the INSERT of the DIR
            ' output rows supplies; Fill then runs the whole batch a second time to read the rows.
            If Cmd.ExecuteNonQuery() Then
                Using dt As New DataTable()
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar archivos en " + CarpResp, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Returns the machine name of the SQL Server host, the machine whose disk holds CarpResp and
    ''' the .bak files, or Nothing after showing an error.
    ''' </summary>
    Public Function NombreServSQL() As String
        Try
            Call Conexion()
            Dim Resul As String = ""
            Dim Consulta As String = "SELECT SERVERPROPERTY('MachineName') AS Servidor"
            Dim cmd As New SqlCommand(Consulta, cnn)
            Dim reader As SqlDataReader = cmd.ExecuteReader()
            If reader.Read() Then
                Resul = reader("Servidor").ToString()
            End If
            Return Resul
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error comprobando nombre de servidor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function
End Module
