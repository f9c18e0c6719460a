''' <summary>
''' Brings an existing SQL Server database up to the schema the rest of the program uses, by running
''' a fixed series of T-SQL batches on the shared connection cnn. CajaDeActualizaciones is the entry
''' point and sets the order. Drops come first. New tables are created before they are altered or
''' filled. SP_ADDTOGRA is rebuilt before the group-50 step calls it. Codes are back-filled only
''' after their columns exist. Every step calls Conexion(), builds one batch string, runs it with
''' ExecuteNonQuery, shows any SQL error in a message box and closes cnn. Most ADD and CREATE
''' statements are guarded by OBJECT_ID or INFORMATION_SCHEMA.COLUMNS, so the whole series can be
''' run again on an upgraded database.
''' </summary>
Module Actualizaciones
    ''' <summary>
    ''' Runs every upgrade step in sequence. Each step calls Conexion(), uses cnn, closes it in its
    ''' own Finally and catches its own errors. A failing step therefore shows a message and the
    ''' next one still runs; nothing is undone across steps.
    ''' </summary>
    Public Sub CajaDeActualizaciones()
        ' Runs before ActualizarSP_ADDTOGRA, which passes the names of the two views this step may
        ' drop.
        BorrarTablasEnBD()
        ' Both tables are created before any step that alters or fills them;
        ' ActualizarTablaSAIPACXP and ActualizarCODPROV_CODCLIE below both touch SAIPACXP.
        Actualizar_CREAR_TABLA_SAIPACOM()
        Actualizar_CREAR_TABLA_SAIPACXP()

        ' The column steps from here on share one pattern. Each ADD sits inside IF NOT EXISTS on
        ' INFORMATION_SCHEMA.COLUMNS, matched on column name and table name with no schema filter,
        ' so a repeated run finds the column and skips that statement.
        ActualizarTablaSACLIE()
        ActualizarTablaSAPROV()
        ActualizarTablaSSUSRS()
        ActualizarTablaSACONF()
        ' Must come before Actualizar_SATARJ_50, whose batch calls SP_ADDTOGRA only if the
        ' procedure exists at that moment.
        ActualizarSP_ADDTOGRA()

        ActualizarTablaSATAXES()
        ActualizarTablaSACORRELSIS()

        PaqRD.ActualizarCamposTablasRD()

        ' SAFACT and SAITEMFAC are separate steps, so each resizes its own ONumero column in its
        ' own batch; if one of them fails, the other is still applied.
        ActualizarTablaSAFACT()
        ActualizarTablaSAITEMFAC()
        '----------Actualizar cuentas
        ActualizarTablaSAACXC()
        ' The receivable and payable payment tables get CodClie or CodProv and NumeroT here as
        ' nullable columns. They stay empty until ActualizarCODPROV_CODCLIE fills them further
        ' down.
        ActualizarTablaSAPAGCXC()
        ActualizarTablaSAIPACXC()
        ActualizarTablaSAIPAVTA()
        ActualizarTablaSACOMP()
        ActualizarTablaSAACXP()
        ActualizarTablaSAPAGCXP()
        ActualizarTablaSAIPACXP()
        '-----------Actualizar tablas grupos
        Actualizar_SATARJ()
        ' SATARJ_50 receives a copy of the CodTarj values only when this step creates the table.
        ' Cards added to SATARJ after that are not copied by any later run of this step.
        Actualizar_SATARJ_50()

        ' Kept after the steps that add CodClie and CodProv to the payment tables. This step only
        ' fills values and never adds columns.
        ActualizarCODPROV_CODCLIE()
        ActualizarTabla_APP_Terceros()
        ' The last three steps touch third-party user tables, bank tables and SAPROD, and none of
        ' the earlier steps in this module read those tables.
        ActualizarTablaBANCOS()
        ActualizarTablaSAPROD()

    End Sub

    ''' <summary>
    ''' Removes the FullOperAnulRD table and two views. N'U' in OBJECT_ID matches only a user table,
    ''' so a view or other object named FullOperAnulRD is left alone. INFORMATION_SCHEMA.COLUMNS
    ''' also lists the columns of views, and that is what lets the two view checks work.
    ''' </summary>
    Public Sub BorrarTablasEnBD()
        ' Conexion() sits outside the Try, here and in every other step, so an exception it throws
        ' is not turned into a message box; it leaves CajaDeActualizaciones at this call and the
        ' remaining steps do not run.
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' Each view is dropped only while it still has a Descrip1 column, so a second run leaves a
        ' view without that column alone. FullOperAnulRD is dropped with its data whenever it
        ' exists.
        strSQL = "IF OBJECT_ID (N'dbo.FullOperAnulRD', N'U') IS NOT NULL
				  DROP TABLE FullOperAnulRD;
IF EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Descrip1' AND TABLE_NAME ='VW_ADM_SACORRELSIS_RD_DMX_FE')
	BEGIN
        DROP VIEW [dbo].[VW_ADM_SACORRELSIS_RD_DMX_FE]
	END;
IF EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Descrip1' AND TABLE_NAME ='VW_ADM_SACORRELSIS_DMX_FE')
	BEGIN
        DROP VIEW [dbo].[VW_ADM_SACORRELSIS_DMX_FE]
	END;"

        ' The batch runs as one command with no transaction, so statements finished before an
        ' error stay applied. Every statement is guarded, so running the upgrade again completes a
        ' partial run.
        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            ' ex.Message carries the error text returned for the batch, and the caption names the
            ' step, so the user can tell which batch failed while the sequence goes on.
            MessageBox.Show(ex.Message, "Error al Borrar Tablas en actualización", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closed here because every step shares the module-level cnn, and the next step calls
            ' Conexion() again before building its command.
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Customer table step. The two checks are independent: a database that already has FechaAct
    ''' but not EsReten gets only EsReten, and a second run adds nothing.
    ''' </summary>
    Public Sub ActualizarTablaSACLIE()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' A NOT NULL column can be added to a table that already has rows only because of its
        ' DEFAULT, so existing customers get EsReten = 0. FechaAct stays NULL on old rows.
        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='FechaAct' AND TABLE_NAME ='SACLIE')
    BEGIN
        ALTER TABLE SACLIE ADD FechaAct DATETIME NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='EsReten' AND TABLE_NAME ='SACLIE')
    BEGIN
        ALTER TABLE SACLIE ADD EsReten INT DEFAULT((0)) NOT NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SACLIE", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Supplier counterpart of ActualizarTablaSACLIE. It adds the same FechaAct and EsReten columns
    ''' plus PorctRet, each under its own guard.
    ''' </summary>
    Public Sub ActualizarTablaSAPROV()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' PorctRet is DECIMAL(28,3): 25 digits before the point and 3 after, so 12.5 is stored as
        ' 12.500. Existing suppliers start at 0.
        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='FechaAct' AND TABLE_NAME ='SAPROV')
    BEGIN
        ALTER TABLE SAPROV ADD FechaAct DATETIME NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='EsReten' AND TABLE_NAME ='SAPROV')
    BEGIN
        ALTER TABLE SAPROV ADD EsReten INT DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='PorctRet' AND TABLE_NAME ='SAPROV')
    BEGIN
        ALTER TABLE SAPROV ADD PorctRet DECIMAL(28,3) DEFAULT((0)) NOT NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SAPROV", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Only resizes an existing column and never adds one. On a database whose SAITEMFAC has no
    ''' ONumero column, the batch does nothing and no message appears.
    ''' </summary>
    Public Sub ActualizarTablaSAITEMFAC()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' Unlike the ADD guards, this ALTER runs on every upgrade while the column exists. SQL
        ' Server rejects it if a stored ONumero is longer than 20 characters, and that error ends
        ' up in the message box.
        strSQL = "SET DATEFORMAT YMD;
IF EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ONumero' AND TABLE_NAME ='SAITEMFAC')
    BEGIN
        ALTER TABLE SAITEMFAC ALTER COLUMN ONumero VARCHAR(20) NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al actualizar SAITEMFAC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Sub ActualizarTabla_APP_Terceros()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' Each ALTER is wrapped in EXEC so it is compiled only after OBJECT_ID has found the
        ' table. A database without rtUserProperties or MPUSUARIOS simply skips that part.
        strSQL = "DECLARE @QUERY VARCHAR(MAX)
IF OBJECT_ID (N'dbo.rtUserProperties', N'U') IS NOT NULL
	BEGIN
		SET @QUERY='SET DATEFORMAT YMD;
	IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME=''CodSucu'' AND TABLE_NAME =''rtUserProperties'')
		BEGIN
			ALTER TABLE rtUserProperties ADD CodSucu VARCHAR(5) DEFAULT((''00000'')) NOT NULL;
		END;'
        EXEC(@QUERY)
	END;
IF OBJECT_ID (N'dbo.MPUSUARIOS', N'U') IS NOT NULL
	BEGIN
		SET @QUERY='SET DATEFORMAT YMD;
	IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME=''CodSucu'' AND TABLE_NAME =''MPUSUARIOS'')
		BEGIN
			ALTER TABLE MPUSUARIOS ADD CodSucu VARCHAR(5) DEFAULT((''00000'')) NOT NULL;
		END;'
		EXEC(@QUERY)
	END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla usuarios Terceros", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds user-profile columns under nine independent guards: signature and user images, post,
    ''' mail settings, active flag and level. Each missing column is added on its own, even when the
    ''' others already exist.
    ''' </summary>
    Public Sub ActualizarTablaSSUSRS()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' Activo and Level default to 1, so every existing user comes out active with level 1. The
        ' other new INT columns start at 0, and the text and image columns at NULL.
        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ImgFirma' AND TABLE_NAME ='SSUSRS')
    BEGIN
        ALTER TABLE SSUSRS ADD ImgFirma IMAGE NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ImgUsua' AND TABLE_NAME ='SSUSRS')
    BEGIN
        ALTER TABLE SSUSRS ADD ImgUsua IMAGE NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodCargo' AND TABLE_NAME ='SSUSRS')
    BEGIN
        ALTER TABLE SSUSRS ADD CodCargo VARCHAR(10) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='EmailPwd' AND TABLE_NAME ='SSUSRS')
    BEGIN
        ALTER TABLE SSUSRS ADD EmailPwd VARCHAR(30) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='EmailHost' AND TABLE_NAME ='SSUSRS')
    BEGIN
        ALTER TABLE SSUSRS ADD EmailHost VARCHAR(70) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='EmailPort' AND TABLE_NAME ='SSUSRS')
    BEGIN
        ALTER TABLE SSUSRS ADD EmailPort INT DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='EmailSSL' AND TABLE_NAME ='SSUSRS')
    BEGIN
        ALTER TABLE SSUSRS ADD EmailSSL INT DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Activo' AND TABLE_NAME ='SSUSRS')
    BEGIN
        ALTER TABLE SSUSRS ADD Activo INT DEFAULT((1)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Level' AND TABLE_NAME ='SSUSRS')
    BEGIN
        ALTER TABLE SSUSRS ADD Level INT DEFAULT((1)) NOT NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SSUSRS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds a signature image and mail settings to SACONF. ImgFirma and IMailBody start as NULL on
    ''' existing rows, while IMailEsBody and IMailSSL are NOT NULL and start at 0.
    ''' </summary>
    Public Sub ActualizarTablaSACONF()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ImgFirma' AND TABLE_NAME ='SACONF')
    BEGIN
        ALTER TABLE SACONF ADD ImgFirma IMAGE NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='IMailBody' AND TABLE_NAME ='SACONF')
    BEGIN
        ALTER TABLE SACONF ADD IMailBody VARCHAR(300) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='IMailEsBody' AND TABLE_NAME ='SACONF')
    BEGIN
        ALTER TABLE SACONF ADD IMailEsBody INT DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='IMailSSL' AND TABLE_NAME ='SACONF')
    BEGIN
        ALTER TABLE SACONF ADD IMailSSL INT DEFAULT((0)) NOT NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SACONF", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds one nullable code column to SATAXES. Existing tax rows hold NULL there until the
    ''' application writes a value.
    ''' </summary>
    Public Sub ActualizarTablaSATAXES()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodFacE' AND TABLE_NAME ='SATAXES')
    BEGIN
        ALTER TABLE SATAXES ADD CodFacE VARCHAR(10) NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SATAXES", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ImpuestoD is DECIMAL(28,4), with four places after the point, so 7.5 is stored as 7.5000.
    ''' TipoAnul is nullable and starts empty on old invoices.
    ''' </summary>
    Public Sub ActualizarTablaSAFACT()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' The added INT and decimal columns fill existing invoices with 0. ONumero is resized on
        ' every run, as in SAITEMFAC.
        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='TipoAnul' AND TABLE_NAME ='SAFACT')
    BEGIN
        ALTER TABLE SAFACT ADD TipoAnul VARCHAR(10) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ImpuestoD' AND TABLE_NAME ='SAFACT')
    BEGIN
        ALTER TABLE SAFACT ADD ImpuestoD DECIMAL(28,4) DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='FEC_Sync' AND TABLE_NAME ='SAFACT')
    BEGIN
        ALTER TABLE SAFACT ADD FEC_Sync INT DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='FromTran' AND TABLE_NAME ='SAFACT')
    BEGIN
        ALTER TABLE SAFACT ADD FromTran INT DEFAULT((0)) NOT NULL;
    END;
IF EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ONumero' AND TABLE_NAME ='SAFACT')
    BEGIN
        ALTER TABLE SAFACT ALTER COLUMN ONumero VARCHAR(20) NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al actualizar SAFACT", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Four independent guards on the receivable header. FromTran is the only NOT NULL column here
    ''' and starts at 0 on existing rows. CodTarj, TipoAnul and NumeroT start as NULL.
    ''' </summary>
    Public Sub ActualizarTablaSAACXC()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodTarj' AND TABLE_NAME ='SAACXC')
    BEGIN
        ALTER TABLE SAACXC ADD CodTarj VARCHAR(20) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='FromTran' AND TABLE_NAME ='SAACXC')
    BEGIN
        ALTER TABLE SAACXC ADD FromTran INT DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='TipoAnul' AND TABLE_NAME ='SAACXC')
    BEGIN
        ALTER TABLE SAACXC ADD TipoAnul VARCHAR(10) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='NumeroT' AND TABLE_NAME ='SAACXC')
    BEGIN
        ALTER TABLE SAACXC ADD NumeroT VARCHAR(20) NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al actualizar SATARJ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' CodClie is added as nullable and empty. ActualizarCODPROV_CODCLIE later copies it from
    ''' SAACXC, matching this table's NroPpal to SAACXC.NroUnico.
    ''' </summary>
    Public Sub ActualizarTablaSAPAGCXC()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodClie' AND TABLE_NAME ='SAPAGCXC')
    BEGIN
        ALTER TABLE SAPAGCXC ADD CodClie VARCHAR(15) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='NumeroT' AND TABLE_NAME ='SAPAGCXC')
    BEGIN
        ALTER TABLE SAPAGCXC ADD NumeroT VARCHAR(20) NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SAPAGCXC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Six independent guards. Factor and TipoTra start at 0, FechaE at the upgrade moment, and
    ''' CodTarj, CodClie and NumeroT at NULL.
    ''' </summary>
    Public Sub ActualizarTablaSAIPACXC()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' FechaE is NOT NULL with GETDATE() as default, so rows present at upgrade time get the
        ' moment of the upgrade, not the date of the payment.
        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodTarj' AND TABLE_NAME ='SAIPACXC')
    BEGIN
        ALTER TABLE SAIPACXC ADD CodTarj VARCHAR(20) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Factor' AND TABLE_NAME ='SAIPACXC')
    BEGIN
        ALTER TABLE SAIPACXC ADD Factor DECIMAL(28,4) DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='TipoTra' AND TABLE_NAME ='SAIPACXC')
    BEGIN
        ALTER TABLE SAIPACXC ADD TipoTra INT DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='FechaE' AND TABLE_NAME ='SAIPACXC')
    BEGIN
        ALTER TABLE SAIPACXC ADD FechaE DATETIME DEFAULT((GETDATE())) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodClie' AND TABLE_NAME ='SAIPACXC')
    BEGIN
        ALTER TABLE SAIPACXC ADD CodClie VARCHAR(15) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='NumeroT' AND TABLE_NAME ='SAIPACXC')
    BEGIN
        ALTER TABLE SAIPACXC ADD NumeroT VARCHAR(20) NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SAIPACXC", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Gets the same card, factor and type columns as SAIPACXC, plus ImpuestoD. It gets no CodClie
    ''' or FechaE here, and ActualizarCODPROV_CODCLIE does not touch this table.
    ''' </summary>
    Public Sub ActualizarTablaSAIPAVTA()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodTarj' AND TABLE_NAME ='SAIPAVTA')
    BEGIN
        ALTER TABLE SAIPAVTA ADD CodTarj VARCHAR(20) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Factor' AND TABLE_NAME ='SAIPAVTA')
    BEGIN
        ALTER TABLE SAIPAVTA ADD Factor DECIMAL(28,4) DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='TipoTra' AND TABLE_NAME ='SAIPAVTA')
    BEGIN
        ALTER TABLE SAIPAVTA ADD TipoTra INT DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ImpuestoD' AND TABLE_NAME ='SAIPAVTA')
    BEGIN
        ALTER TABLE SAIPAVTA ADD ImpuestoD DECIMAL(28,4) DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='NumeroT' AND TABLE_NAME ='SAIPAVTA')
    BEGIN
        ALTER TABLE SAIPAVTA ADD NumeroT VARCHAR(20) NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SAIPAVTA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The purchase header gets the same FromTran and FEC_Sync columns as SAFACT, both NOT NULL and
    ''' starting at 0 on existing purchases.
    ''' </summary>
    Public Sub ActualizarTablaSACOMP()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='FromTran' AND TABLE_NAME ='SACOMP')
    BEGIN
        ALTER TABLE SACOMP ADD FromTran INT DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='FEC_Sync' AND TABLE_NAME ='SACOMP')
    BEGIN
        ALTER TABLE SACOMP ADD FEC_Sync INT DEFAULT((0)) NOT NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al actualizar SACOMP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Adds NumeroT and FromTran to the payable header. This is also the table
    ''' ActualizarCODPROV_CODCLIE reads CodProv from, through NroUnico.
    ''' </summary>
    Public Sub ActualizarTablaSAACXP()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='NumeroT' AND TABLE_NAME ='SAACXP')
    BEGIN
        ALTER TABLE SAACXP ADD NumeroT VARCHAR(20) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='FromTran' AND TABLE_NAME ='SAACXP')
    BEGIN
        ALTER TABLE SAACXP ADD FromTran INT DEFAULT((0)) NOT NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SAACXP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' This batch has no SET DATEFORMAT line, unlike the other column steps. None of its statements
    ''' reads a date, so the result does not depend on the date format.
    ''' </summary>
    Public Sub ActualizarTablaSAPAGCXP()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        strSQL = "
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodProv' AND TABLE_NAME ='SAPAGCXP')
    BEGIN
        ALTER TABLE SAPAGCXP ADD CodProv VARCHAR(15) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='NumeroT' AND TABLE_NAME ='SAPAGCXP')
    BEGIN
        ALTER TABLE SAPAGCXP ADD NumeroT VARCHAR(20) NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SAPAGCXP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' This step covers a SAIPACXP that existed before the create step ran, since
    ''' Actualizar_CREAR_TABLA_SAIPACXP leaves an existing table as it is. Each column is checked on
    ''' its own, so a table that has CodProv but lacks NumeroT gets only NumeroT.
    ''' </summary>
    Public Sub ActualizarTablaSAIPACXP()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' When the table is absent the whole block is skipped instead of failing on the ALTER.
        strSQL = "SET DATEFORMAT YMD;
IF OBJECT_ID (N'dbo.SAIPACXP', N'U') IS NOT NULL
    BEGIN
        IF NOT EXISTS(SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodProv' AND TABLE_NAME ='SAIPACXP')
            BEGIN
                ALTER TABLE SAIPACXP ADD CodProv VARCHAR(15) NULL;
            END;
        IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='NumeroT' AND TABLE_NAME ='SAIPACXP')
            BEGIN
                ALTER TABLE SAIPACXP ADD NumeroT VARCHAR(20) NULL;
            END;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SAIPACXP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds NumeroT to the three bank tables SBTRAN, SBDTRN and SBDIFE, each under its own guard,
    ''' and then resizes SBDTRN.Tercero. One error message covers all four statements.
    ''' </summary>
    Public Sub ActualizarTablaBANCOS()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' Tercero is set to VARCHAR(60) NULL on every run. A stored value longer than 60
        ' characters makes SQL Server reject that statement.
        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='NumeroT' AND TABLE_NAME ='SBTRAN')
    BEGIN
        ALTER TABLE SBTRAN ADD NumeroT VARCHAR(20) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='NumeroT' AND TABLE_NAME ='SBDTRN')
    BEGIN
        ALTER TABLE SBDTRN ADD NumeroT VARCHAR(20) NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='NumeroT' AND TABLE_NAME ='SBDIFE')
    BEGIN
        ALTER TABLE SBDIFE ADD NumeroT VARCHAR(20) NULL;
    END;
IF EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Tercero' AND TABLE_NAME ='SBDTRN')
    BEGIN
        ALTER TABLE SBDTRN ALTER COLUMN Tercero VARCHAR(60) NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla BANCOS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Adds Monto, TipoTra and ImpuestoD to SATARJ, all NOT NULL and starting at 0.
    ''' Actualizar_SATARJ_50, which runs next, reads only CodTarj from this table.
    ''' </summary>
    Public Sub Actualizar_SATARJ()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Monto' AND TABLE_NAME ='SATARJ')
    BEGIN
        ALTER TABLE SATARJ ADD Monto DECIMAL(28,4) DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='TipoTra' AND TABLE_NAME ='SATARJ')
    BEGIN
        ALTER TABLE SATARJ ADD TipoTra INT DEFAULT((0)) NOT NULL;
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ImpuestoD' AND TABLE_NAME ='SATARJ')
    BEGIN
        ALTER TABLE SATARJ ADD ImpuestoD DECIMAL(28,4) DEFAULT((0)) NOT NULL;
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al actualizar SATARJ", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Registers group 50, named 'Datos Contables', for SATARJ. This means a row in SAAGRUPOS,
    ''' operation 1000 in SAAOPER, a table SATARJ_50 keyed by CodTarj, and the fields CodBanc, CtaCr
    ''' and CtaDb both in that table and in SAACAMPOS.
    ''' </summary>
    Public Sub Actualizar_SATARJ_50()
        ' The batch branches on whether SAAGRUPOS already has a 'Datos Contables' row for SATARJ.
        ' If it does not, the batch inserts the group row and operation 1000, creates SATARJ_50,
        ' copies every CodTarj from SATARJ into it, and adds the three columns, writing each one's
        ' SAACAMPOS row right after its ALTER. All three of these columns are VARCHAR(30) and
        ' start as NULL.
        Conexion()
        Dim strSQL As String
        ' In the seed INSERT, NOT IN checks against the table that was just created, which is
        ' still empty, so every CodTarj in SATARJ is copied. The PRIMARY KEY on CodTarj rejects
        ' that INSERT if a code appears twice in SATARJ.
        Dim myCmd As SqlClient.SqlCommand

        ' @TABLE is built as 'SATARJ' + '_' + '50' = 'SATARJ_50'. A table name cannot be a
        ' variable in DDL, so every statement on that table goes through EXEC of a string.
        strSQL = "SET DATEFORMAT YMD;
DECLARE @NombreGrp VARCHAR(20)
DECLARE @CodTbl1 VARCHAR(20)
DECLARE @CodTbl2 VARCHAR(20)
DECLARE @QUERY VARCHAR(MAX)
DECLARE @TABLE VARCHAR(20)
DECLARE @NumGrp VARCHAR(5)
SET @CodTbl1='SATARJ'
SET @NombreGrp='Datos Contables'
SET @NumGrp='50'
SET @CodTbl2=@CodTbl1 +'_'+ @NumGrp
SET @TABLE= @CodTbl2
IF NOT EXISTS(SELECT * FROM SAAGRUPOS WHERE NombreGrp=@NombreGrp AND CodTbl=@CodTbl1) 
	BEGIN
		INSERT INTO SAAGRUPOS(CodTbl,NumGrp,NombreGrp,AliasGrp,EsTrans,NMeses,NMovim) VALUES(@CodTbl1,@NumGrp,@NombreGrp,@NombreGrp,0,0,0);
		INSERT INTO SAAOPER  (CodTbl,NumGrp,NroOper,PDtaReq) Values(@CodTbl1,@NumGrp,1000,0);

		SET @QUERY='CREATE TABLE dbo.'+ @TABLE +' (CodTarj VARCHAR(10) PRIMARY KEY  NOT NULL)
					INSERT INTO  dbo.'+ @TABLE +' (CodTarj) SELECT CodTarj FROM '+ @CodTbl1 +' WHERE CodTarj NOT IN(SELECT CodTarj FROM '+ @TABLE +')'
		EXEC (@QUERY)

		SET @QUERY='ALTER TABLE '+ @TABLE +' ADD CodBanc VARCHAR(30) NULL' 
		EXEC (@QUERY)
		INSERT INTO SAACAMPOS(CodTbl,NumGrp,NombCpo,AliasCpo,TipoCpo,Longitud,Requerido,CBusqueda,Value) Values(@CodTbl1,@NumGrp,'CodBanc','Cta Contab Banco',167,30,0,0,'')

		SET @QUERY='ALTER TABLE '+ @TABLE +' ADD CtaCr VARCHAR(30) NULL' 
		EXEC (@QUERY)
		INSERT INTO SAACAMPOS(CodTbl,NumGrp,NombCpo,AliasCpo,TipoCpo,Longitud,Requerido,CBusqueda,Value) Values(@CodTbl1,@NumGrp,'CtaCr','Cta Contab Credito',167,30,0,0,'')
	
		SET @QUERY='ALTER TABLE '+ @TABLE +' ADD CtaDb VARCHAR(30) NULL' 
		EXEC (@QUERY)
		INSERT INTO SAACAMPOS(CodTbl,NumGrp,NombCpo,AliasCpo,TipoCpo,Longitud,Requerido,CBusqueda,Value) Values(@CodTbl1,@NumGrp,'CtaDb','Cta Contab Debito',167,30,0,0,'')
	END
ELSE
	BEGIN
		IF NOT EXISTS(SELECT * FROM SAAGRUPOS WHERE NumGrp=@NumGrp AND CodTbl=@CodTbl1)
			INSERT INTO SAAGRUPOS(CodTbl,NumGrp,NombreGrp,AliasGrp,EsTrans,NMeses,NMovim) VALUES(@CodTbl1,@NumGrp,@NombreGrp,@NombreGrp,0,0,0);
		IF NOT EXISTS(SELECT * FROM SAAOPER WHERE NumGrp=@NumGrp AND CodTbl=@CodTbl1)
			INSERT INTO SAAOPER(CodTbl,NumGrp,NroOper,PDtaReq) Values(@CodTbl1,@NumGrp,1000,0);
	
		SET @QUERY='IF OBJECT_ID (N''dbo.'+ @TABLE +''', N''U'') IS NULL
					BEGIN
						CREATE TABLE dbo.'+ @TABLE +' (CodTarj VARCHAR(10) PRIMARY KEY  NOT NULL)
						INSERT INTO  dbo.'+ @TABLE +' (CodTarj) SELECT CodTarj FROM '+ @CodTbl1 +' WHERE CodTarj NOT IN(SELECT CodTarj FROM '+ @TABLE +')
					END;'
		EXEC (@QUERY)
  			DELETE FROM SAACAMPOS WHERE CodTbl=@CodTbl1 AND NumGrp=@NumGrp AND NombCpo='CodBanc'
			DELETE FROM SAACAMPOS WHERE CodTbl=@CodTbl1 AND NumGrp=@NumGrp AND NombCpo='CtaCr'
			DELETE FROM SAACAMPOS WHERE CodTbl=@CodTbl1 AND NumGrp=@NumGrp AND NombCpo='CtaDb'
			INSERT INTO SAACAMPOS(CodTbl,NumGrp,NombCpo,AliasCpo,TipoCpo,Longitud,Requerido,CBusqueda,Value) Values(@CodTbl1,@NumGrp,'CodBanc','Cta Contab Banco',167,30,0,0,'')
			INSERT INTO SAACAMPOS(CodTbl,NumGrp,NombCpo,AliasCpo,TipoCpo,Longitud,Requerido,CBusqueda,Value) Values(@CodTbl1,@NumGrp,'CtaCr','Cta Contab Credito',167,30,0,0,'')
			INSERT INTO SAACAMPOS(CodTbl,NumGrp,NombCpo,AliasCpo,TipoCpo,Longitud,Requerido,CBusqueda,Value) Values(@CodTbl1,@NumGrp,'CtaDb','Cta Contab Debito',167,30,0,0,'')
		SET @QUERY='IF NOT EXISTS(SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME=''CodBanc'' AND TABLE_NAME ='''+ @TABLE +''')
					ALTER TABLE '+ @TABLE +' ADD CodBanc VARCHAR(30) NULL
					IF NOT EXISTS(SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME=''CtaCr'' AND TABLE_NAME ='''+ @TABLE +''')
					ALTER TABLE '+ @TABLE +' ADD CtaCr VARCHAR(30) NULL
					IF NOT EXISTS(SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME=''CtaDb'' AND TABLE_NAME ='''+ @TABLE +''')
					ALTER TABLE '+ @TABLE +' ADD CtaDb VARCHAR(30) NULL' 
		EXEC (@QUERY)
	END;
IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_ADDTOGRA') 
	BEGIN
		EXEC SP_ADDTOGRA @TABLE,'Datos Contables Instrumentos';
	END;"

        ' In the ELSE branch each part is checked on its own: the group row by number 50, the
        ' SAAOPER row, the table and each column. The three SAACAMPOS rows are deleted and
        ' inserted again on every such run, which resets their aliases and lengths to the values
        ' written here. Example: a database that has a 'Datos Contables' group for SATARJ under
        ' another number still gets a group 50 row, because the second check looks at NumGrp and
        ' not at the name.
        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        ' After either branch, the batch calls SP_ADDTOGRA with 'SATARJ_50' only if an object of
        ' that name exists in sysobjects. If the procedure was not created, that call is skipped
        ' without an error.
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al actualizar SATARJ_50", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' A back-fill that changes data only. Running it again updates only rows whose code is still
    ''' empty, so a second run changes nothing unless new empty rows have appeared since.
    ''' </summary>
    Public Sub ActualizarCODPROV_CODCLIE()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' Fills an empty or NULL CodProv or CodClie from the account header whose NroUnico equals
        ' the payment's NroPpal. Rows that already have a code are left untouched. Rows with no
        ' matching header stay empty because of the INNER JOIN.
        strSQL = "IF EXISTS 
    (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodProv' AND TABLE_NAME ='SAIPACXP')
        BEGIN
            UPDATE A SET
                        A.CodProv=B.CodProv
            FROM SAIPACXP A
	            INNER JOIN SAACXP B ON B.NroUnico=A.NroPpal
            WHERE ISNULL(A.CodProv,'')=''
        END;
IF EXISTS 
    (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodProv' AND TABLE_NAME ='SAPAGCXP')
        BEGIN
            UPDATE A SET
                        A.CodProv=B.CodProv
            FROM SAPAGCXP A
	            INNER JOIN SAACXP B ON B.NroUnico=A.NroPpal
            WHERE ISNULL(A.CodProv,'')='';
        END;
IF EXISTS 
    (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodClie' AND TABLE_NAME ='SAPAGCXC')
        BEGIN
            UPDATE A SET
                        A.CodClie=B.CodClie
            FROM SAPAGCXC A
	            INNER JOIN SAACXC B ON B.NroUnico=A.NroPpal
            WHERE ISNULL(A.CodClie,'')='';
        END;
IF EXISTS 
    (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CodClie' AND TABLE_NAME ='SAIPACXC')
        BEGIN
            UPDATE A SET
                        A.CodClie=B.CodClie
            FROM SAIPACXC A
	            INNER JOIN SAACXC B ON B.NroUnico=A.NroPpal
            WHERE ISNULL(A.CodClie,'')='';
        END;"

        ' The four UPDATEs run as one batch with no transaction, so tables updated before an error
        ' keep their new codes.
        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SAPAGCXP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Adds the range and prefix columns to SACORRELSIS and seeds the LenCorrel and PrxDocBanFE
    ''' rows. The row checks look only at FieldName, so there is one such row in total, not one per
    ''' branch.
    ''' </summary>
    Public Sub ActualizarTablaSACORRELSIS()
        Conexion()
        Dim strSQL As String
        ' Columns are added before the two INSERTs in the same batch. The INSERTs name only
        ' CodSucu, FieldName and ValueInt, so Desde, Hasta, ValHasta and LenCorrel take their
        ' defaults and Prefijo stays NULL. FORMAT(GETDATE(),'yyyy1231') keeps the four-digit year
        ' and appends the literal 1231, which gives December 31 of the year in which a row is
        ' inserted; existing rows get that date for the upgrade year.
        Dim myCmd As SqlClient.SqlCommand

        ' @CODSUCU comes from TOP 1 without ORDER BY, so with several SACONF rows any one of them
        ' may be used. With no rows it is NULL, and the inserts below write that NULL. NOLOCK lets
        ' this read uncommitted data.
        strSQL = "SET DATEFORMAT YMD;
DECLARE @CODSUCU AS VARCHAR(5)
SET @CODSUCU=(SELECT TOP 1 CodSucu FROM SACONF WITH(NOLOCK))
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Desde' AND TABLE_NAME ='SACORRELSIS')
	BEGIN
		ALTER TABLE SACORRELSIS ADD Desde INT DEFAULT((0)) NOT NULL;
	END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Hasta' AND TABLE_NAME ='SACORRELSIS')
	BEGIN
		ALTER TABLE SACORRELSIS ADD Hasta INT DEFAULT((0)) NOT NULL;
	END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='Prefijo' AND TABLE_NAME ='SACORRELSIS')
	BEGIN
		ALTER TABLE SACORRELSIS ADD Prefijo VARCHAR(15) NULL;
	END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='ValHasta' AND TABLE_NAME ='SACORRELSIS')
	BEGIN
		ALTER TABLE SACORRELSIS ADD ValHasta DATETIME DEFAULT((FORMAT(GETDATE(),'yyyy1231'))) NOT NULL;
	END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='LenCorrel' AND TABLE_NAME ='SACORRELSIS')
	BEGIN
		ALTER TABLE SACORRELSIS ADD LenCorrel INT DEFAULT((8)) NOT NULL;
	END;
IF NOT EXISTS (SELECT TOP 1 FieldName FROM SACORRELSIS WHERE FieldName='LenCorrel')
	BEGIN
		INSERT INTO SACORRELSIS(CodSucu,FieldName,ValueInt) VALUES(@CODSUCU,'LenCorrel',8) 
	END;
IF NOT EXISTS(SELECT * FROM SACORRELSIS WHERE FieldName='PrxDocBanFE')
    BEGIN
        INSERT INTO SACORRELSIS (CodSucu,FieldName,ValueInt) VALUES(@CODSUCU,'PrxDocBanFE',1);
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SACORRELSIS", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Sub ActualizarSP_ADDTOGRA()
        Dim myCmd As SqlClient.SqlCommand
        ' These two calls run before Conexion() below. In the batch, bare words such as SSUSRS and
        ' Usuarios are accepted by EXEC as string arguments, so they need no quotes.
        Reportes.Borrar_SP_ADDTOGRA()
        Reportes.CrearProcSP_ADDTOGRA()
        ' The six EXECs go in one command and run in the listed order on the same connection,
        ' after the procedure has been rebuilt by the two calls above.
        Conexion()
        Dim strSQL As String = "EXEC SP_ADDTOGRA SSUSRS,Usuarios;
                 EXEC SP_ADDTOGRA SACONF,Datos_Empresa;
                 EXEC SP_ADDTOGRA VW_ADM_SACORRELSIS_DMX_FE,Correlativos_FE;
                 EXEC SP_ADDTOGRA VW_ADM_SACORRELSIS_RD_DMX_FE,Correlativos_RD_FE;
                 EXEC SP_ADDTOGRA FullCargos,Cargos_FE;
                 EXEC SP_ADDTOGRA FullAudi,Auditoria_FE;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar tablas ADDTOGRA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates SAIPACOM only when OBJECT_ID finds no user table of that name. An existing table
    ''' keeps its columns as they are, and no step in this module adds missing columns to it.
    ''' </summary>
    Public Sub Actualizar_CREAR_TABLA_SAIPACOM()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' NroUnico alone is unique through IDENTITY. The leading key columns set the order of the
        ' primary key, so rows for one branch, type, supplier and document sit together.
        strSQL = "SET DATEFORMAT YMD;
IF OBJECT_ID (N'dbo.SAIPACOM', N'U') IS NULL
	BEGIN
		CREATE TABLE [dbo].[SAIPACOM](
			[NroUnico] [int] IDENTITY(1,1) NOT NULL,
			[CodSucu]  [varchar](5) NOT NULL,
			[TipoCom]  [varchar](1) NOT NULL,
			[NumeroD]  [varchar](20) NOT NULL,
			[CodProv]  [varchar](15) NOT NULL,
			[CodTarj]  [varchar](10) NULL,
			[Descrip]  [varchar](40) NULL,
			[TipoPag]  [int] DEFAULT((0)) NOT NULL,
			[TipoTra]  [int] DEFAULT((0)) NOT NULL,
			[FechaE]   [datetime] NULL,
			[Monto]    [decimal](28, 4) DEFAULT((0)) NOT NULL,
			[Factor]   [decimal](28, 4) DEFAULT((0)) NOT NULL,
			[Refere]   [varchar](40) NULL,
			[MontoMEx] [decimal](28, 4) DEFAULT((0)) NOT NULL,
			[Impuesto] [decimal](28, 3) DEFAULT((0)) NOT NULL,
			[RetencT]  [decimal](28, 3) DEFAULT((0)) NOT NULL,
			[Terminal] [varchar](10) NULL,
			[CodOper]  [varchar](10) NULL,
		 PRIMARY KEY (CodSucu ,TipoCom ,CodProv ,NumeroD ,NroUnico));
	END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al crear Tabla SAIPACOM", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Follows the same create-only-when-absent pattern as Actualizar_CREAR_TABLA_SAIPACOM. The
    ''' primary key CodSucu, NroPpal, NroUnico keeps the lines of one payable header together within
    ''' a branch, and IDENTITY makes NroUnico unique on its own.
    ''' </summary>
    Public Sub Actualizar_CREAR_TABLA_SAIPACXP()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' NroPpal defaults to 0 and links to SAACXP.NroUnico in ActualizarCODPROV_CODCLIE. CodProv
        ' and NumeroT are already included, so the ALTERs in ActualizarTablaSAIPACXP skip a table
        ' created here.
        strSQL = "SET DATEFORMAT YMD;
IF OBJECT_ID (N'dbo.SAIPACXP', N'U') IS NULL
	BEGIN
        CREATE TABLE [dbo].[SAIPACXP](
	        [NroUnico] [int] IDENTITY(1,1) NOT NULL,
	        [CodSucu]  [varchar](5) NOT NULL,
	        [NroPpal]  [int] DEFAULT((0)) NOT NULL,
	        [CodTarj]  [varchar](10) NULL,
	        [Descrip]  [varchar](40) NULL,
	        [TipoPag]  [int] DEFAULT((0)) NOT NULL,
	        [TipoTra]  [int] DEFAULT((0)) NOT NULL,
	        [FechaE]   [datetime] NULL,
	        [Monto]    [decimal](28, 4) DEFAULT((0)) NOT NULL,
	        [Factor]   [decimal](28, 4) DEFAULT((0)) NOT NULL,
	        [Refere]   [varchar](40) NULL,
	        [MontoMEx] [decimal](28, 4) DEFAULT((0)) NOT NULL,
	        [Impuesto] [decimal](28, 3) DEFAULT((0)) NOT NULL,
	        [RetencT]  [decimal](28, 3) DEFAULT((0)) NOT NULL,
	        [CodOper]  [varchar](10) NULL,
	        [CodProv]  [varchar](15) NULL,
	        [NumeroT]  [varchar](20) NULL,
         PRIMARY KEY (CodSucu ,NroPpal ,NroUnico));
	END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al crear Tabla SAIPACXP", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Nine guards, one per column. A database that already has PrecioI1 to PrecioI3 but none of
    ''' the others gets only the remaining six, and a second run adds nothing.
    ''' </summary>
    Public Sub ActualizarTablaSAPROD()
        Conexion()
        Dim strSQL As String
        Dim myCmd As SqlClient.SqlCommand

        ' All nine columns are NOT NULL with DEFAULT(0), so every existing product starts with
        ' these prices and costs at 0.
        strSQL = "SET DATEFORMAT YMD;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='PrecioI1' AND TABLE_NAME ='SAPROD')
    BEGIN
        ALTER TABLE SAPROD ADD PrecioI1 DECIMAL(28,4) NOT NULL DEFAULT(0);
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='PrecioI2' AND TABLE_NAME ='SAPROD')
    BEGIN
        ALTER TABLE SAPROD ADD PrecioI2 DECIMAL(28,4) NOT NULL DEFAULT(0);
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='PrecioI3' AND TABLE_NAME ='SAPROD')
    BEGIN
        ALTER TABLE SAPROD ADD PrecioI3 DECIMAL(28,4) NOT NULL DEFAULT(0);
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='PrecioIU1' AND TABLE_NAME ='SAPROD')
    BEGIN
        ALTER TABLE SAPROD ADD PrecioIU1 DECIMAL(28,4) NOT NULL DEFAULT(0);
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='PrecioIU2' AND TABLE_NAME ='SAPROD')
    BEGIN
        ALTER TABLE SAPROD ADD PrecioIU2 DECIMAL(28,4) NOT NULL DEFAULT(0);
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='PrecioIU3' AND TABLE_NAME ='SAPROD')
    BEGIN
        ALTER TABLE SAPROD ADD PrecioIU3 DECIMAL(28,4) NOT NULL DEFAULT(0);
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CostActI' AND TABLE_NAME ='SAPROD')
    BEGIN
        ALTER TABLE SAPROD ADD CostActI DECIMAL(28,4) NOT NULL DEFAULT(0);
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CostAntI' AND TABLE_NAME ='SAPROD')
    BEGIN
        ALTER TABLE SAPROD ADD CostAntI DECIMAL(28,4) NOT NULL DEFAULT(0);
    END;
IF NOT EXISTS (SELECT * FROM INFORMATION_SCHEMA.COLUMNS WHERE COLUMN_NAME='CostProI' AND TABLE_NAME ='SAPROD')
    BEGIN
        ALTER TABLE SAPROD ADD CostProI DECIMAL(28,4) NOT NULL DEFAULT(0);
    END;"

        myCmd = New SqlClient.SqlCommand(strSQL, cnn)
        Try
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar Tabla SAPROD precio factor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

End Module
