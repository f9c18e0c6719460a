Imports System.Data.SqlClient
Imports System.Windows
Imports FullEdition.Conex
Imports FullEdition.Usuarios
Imports FullEdition.Propiedades

''' <summary>
''' Permission store for user levels. Module access is kept in FullPerMod (one Resp per level and
''' module). Question access is kept in FullPreMod (Resp and Clave per level, module and question).
''' The levels whose users may authorize a question are kept in FullClavMod. Module and question
''' codes are hard-coded across the seeding methods and must match the codes InsertarModulos writes.
''' Most commands run on the shared cnn from Conexion(), and each Finally closes it only while it is
''' still open.
''' </summary>
Module Permisologia

    ''' <summary>
    ''' These fields carry state between calls. InsertarNivAsigClaves reads CodPre and CodModPer,
    ''' and RespPreguntaOtros reads CodMod. Both RespPregunta functions overwrite CodPre, and
    ''' Autorizado is read after the authorization dialog closes. Callers must set these fields
    ''' before calling the methods that read them.
    ''' </summary>
    Public CodModPer, CodMod, DesMod, CodPre, Autorizado As String
    Sub CrearTablaModulos()
        '---------------------------------------------------------------------------------
        '---Permite Crear la Tabla de Modulos si no existe (FullMod) un Usuario dado---
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' Descrip is the primary key, not CodMod, so a second module with the same name is
        ' rejected. CodMod has no unique constraint, so with IDENTITY_INSERT on a repeated code
        ' would be accepted. CodPadre is 0 for top-level modules (see InsertarModulos).
        strsql = "IF OBJECT_ID (N'dbo.FullMod', N'U') IS NULL
                 Create Table FullMod( 
                 CodMod INT IDENTITY (1, 1),
                 Descrip Varchar(40) PRIMARY KEY NOT NULL,
				 CodPadre INT)"
        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla FullMod", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub CrearTablaPermisoModulos()
        '---------------------------------------------------------------------------------
        '---Permite Crear la Tabla de Permiso Modulos si no existe (FullPerMod) un Usuario dado---
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' There is no key or unique constraint. One row per (CodNivel, CodMod) is kept only by the
        ' IF NOT EXISTS checks in the seeding methods. Duplicate rows make SP_FULLPERMOD return
        ' several rows, and MostraPermisosMod reads only the first.
        strsql = "IF OBJECT_ID (N'dbo.FullPerMod', N'U') IS NULL
                 Create Table FullPerMod( 
                 CodNivel INT,
                 CodMod INT,
				 Resp INT NOT NULL)"
        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla FullPerMod", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub CrearTablaPermisos()
        '---------------------------------------------------------------------------------
        '---Permite Crear la Tabla de Permisos si no existe (FullPreMod) un Usuario dado---
        '--- Se agrego el campo de Codigo-Pass para reconocer a los usuarios Vendedores --
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' Clave is 1 when the question needs authorization from a level listed in FullClavMod, and
        ' 0 otherwise. InsertarNivAsigClaves and BorrarNivAsigClaves keep it in step with
        ' FullClavMod. Like FullPerMod, this table has no key, and InsertarRespuestas matches rows
        ' on (CodNivel, CodMod, CodPre).
        strsql = "IF OBJECT_ID (N'dbo.FullPreMod', N'U') IS NULL
                 Create Table FullPreMod( 
                 CodNivel INT NOT NULL,
				 CodMod INT NOT NULL,
				 CodPre INT NOT NULL,
				 Resp INT NOT NULL,
				 Clave INT NOT NULL)"
        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla FullPreMod", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub CrearTablaClavePermisos()
        '---------------------------------------------------------------------------------
        '---Permite Crear la Tabla de Claves si no existe (FullClavMod) un Usuario dado---
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' Each row names one level (CodNivAs) whose users may authorize question CodPre of module
        ' CodMod for level CodNivel. A question may have several rows, one per authorizing level.
        strsql = "IF OBJECT_ID (N'dbo.FullClavMod', N'U') IS NULL
                 Create Table FullClavMod( 
                 CodNivel INT NOT NULL,
				 CodMod INT NOT NULL,
				 CodPre INT NOT NULL,
				 CodNivAs INT NOT NULL)"
        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla FullClavMod", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub Borrar_SP_FULLPERMOD()
        '--------------------------------------------------------------------------------
        'Permite Borrar El SP_FULLPERMOD
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' Each Borrar_SP method must run before the matching Crear_SP method, because CREATE
        ' PROCEDURE fails when the procedure already exists. The existence test matches the name
        ' only, while the DROP names dbo.
        strsql = "IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_FULLPERMOD') 
    BEGIN
        DROP PROCEDURE [dbo].[SP_FULLPERMOD]
    END;"
        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar SP_FULLPERMOD", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub Borrar_SP_FULLPREMOD()
        '--------------------------------------------------------------------------------
        'Permite Borrar El SP_FULLPREMOD
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        strsql = "IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_FULLPREMOD') 
    BEGIN
        DROP PROCEDURE [dbo].[SP_FULLPREMOD]
    END;"
        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar SP_FULLPREMOD", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub Borrar_SP_FULLCLAMOD()
        '-------------------------------------------------------------------------------------
        '--  Permite Borrar El SP_FULLCLAMOD
        '-------------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        strsql = "IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_FULLCLAMOD') 
    BEGIN
        DROP PROCEDURE [dbo].[SP_FULLCLAMOD]
    END;"
        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar SP_FULLCLAMOD", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub Crear_SP_FULLPERMOD()
        '--------------------------------------------------------------------------------
        'Permite Crear El SP_FULLPERMOD
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' WITH ENCRYPTION hides the procedure text from the catalog views. The level code is the
        ' INT of one character from SData2 followed by one character from SData1. For example,
        ' characters '1' and '2' give 12, and '0' and '3' give 3. The same expression appears in
        ' all three procedures, in both the SELECT list and the join, so changing one copy breaks
        ' the join. A non-digit character makes CONVERT fail for the query.
        strsql = "CREATE PROCEDURE SP_FULLPERMOD 
@CodUsua VARCHAR(20),@CodMod INT
WITH ENCRYPTION AS
	SELECT 
		A.CodUsua,
        CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1))) CodNivel,
		B.CodMod,
		C.Descrip,
		B.Resp
	FROM SSUSRS A
		INNER JOIN FullPerMod B ON B.CodNivel=CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1)))
		INNER JOIN FullMod C ON C.CodMod=B.CodMod
	WHERE A.CodUsua=@CodUsua AND C.CodMod=@CodMod;"

        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al crear SP_FULLPERMOD", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub Crear_SP_FULLPREMOD()
        '--------------------------------------------------------------------------------
        'Permite Crear El SP_FULLPREMOD
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' Unlike SP_FULLPERMOD, this procedure does not join FullMod, so it returns rows for
        ' module codes no longer seeded. It returns no row when the user's level has no FullPreMod
        ' entry for the question.
        strsql = "CREATE PROCEDURE SP_FULLPREMOD 
@CodUsua VARCHAR(20), @CodMod INT, @CodPre INT
WITH ENCRYPTION AS
	SELECT 
		A.CodUsua,
		CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1))) CodNivel,
		B.CodMod,
		B.CodPre,
		B.Resp,
		B.Clave
	FROM SSUSRS A
		INNER JOIN FullPreMod B ON B.CodNivel= CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1)))
	WHERE A.CodUsua=@CodUsua AND B.CodMod=@CodMod AND B.CodPre=@CodPre;"

        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al crear SP_FULLPREMOD", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub Crear_SP_FULLCLAMOD()
        '-------------------------------------------------------------------------------------
        '--  Permite Consultar Todas las Claves que posee un Usuario para una pregunta dada
        '-------------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' SSUSRS is joined twice: A is the user asking, and C is the user giving authorization. A
        ' row comes back only when C's computed level equals @CodNivlAs and FullClavMod lists that
        ' level for A's level, module and question. @CodNivlAs is VARCHAR and is converted to INT
        ' to compare with CodNivAs.
        strsql = "CREATE PROCEDURE SP_FULLCLAMOD 
@CodUsua VARCHAR(20), @CodMod INT, @CodPre INT, @CodNivlAs VARCHAR(20),@CodUsuaAs VARCHAR(20)
WITH ENCRYPTION AS
	SELECT 
		A.CodUsua,
		CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1))) CodNivel,
		B.CodMod,
		B.CodPre,
		B.CodNivAs,
		C.CodUsua UserAs
	FROM SSUSRS A 
		INNER JOIN FullClavMod B ON B.CodNivel=CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1)))
		INNER JOIN SSUSRS C ON B.CodNivAs=CONVERT(INT,CONCAT(SUBSTRING(C.SData2,193,1),SUBSTRING(C.SData1,77,1)))
	WHERE A.CodUsua=@CodUsua AND B.CodMod=@CodMod AND B.CodPre=@CodPre AND B.CodNivAs=@CodNivlAs AND C.CodUsua=@CodUsuaAs;"

        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al crear SP_FULLCLAMOD", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub


    Sub InsertarModulos()
        '--------------------------------------------------------------------------------
        '---Permite Insertar los Modulos (FullMod)
        '---Reordena los Modulos definidos en el Tablero Segun la Versión (Ver.2.0.0.0)
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String

        ' The IF covers only the TRUNCATE, and the inserts run regardless, so FullMod must already
        ' exist (CrearTablaModulos). TRUNCATE resets the identity. IDENTITY_INSERT keeps each
        ' module on its fixed code, because the three permission tables and the hard-coded lists
        ' in the seeding methods refer to these numbers. Renumbering a module here reassigns the
        ' permissions already stored under that code. The empty string given for CodPadre converts
        ' to INT 0, which marks a top-level module, while the other modules name their parent's
        ' CodMod.
        strsql = "IF OBJECT_ID (N'dbo.FullMod', N'U') IS NOT NULL
				  Truncate table FullMod;
   				  SET IDENTITY_INSERT FullMod ON
 		          Insert FullMod (CodMod,Descrip,CodPadre) Values(1,'Compras','')
 				  Insert FullMod (CodMod,Descrip,CodPadre) Values(2,'Ventas','')
 			      Insert FullMod (CodMod,Descrip,CodPadre) Values(3,'Configurador','')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(4,'Bancos','')
 				  Insert FullMod (CodMod,Descrip,CodPadre) Values(5,'Usuarios','')
 				  Insert FullMod (CodMod,Descrip,CodPadre) Values(6,'Conexión','')
 				  Insert FullMod (CodMod,Descrip,CodPadre) Values(7,'Licenciamiento','')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(8,'Compras CXP','1')
 				  Insert FullMod (CodMod,Descrip,CodPadre) Values(9,'Documentos de Compras','1')
				  Insert FullMod (CodMod,Descrip,CodPadre) Values(10,'Ventas CXC','2')
				  Insert FullMod (CodMod,Descrip,CodPadre) Values(11,'Formas de Pago','2')
  			      Insert FullMod (CodMod,Descrip,CodPadre) Values(12,'Correlativos','3')
				  Insert FullMod (CodMod,Descrip,CodPadre) Values(13,'Mes de Trabajo','3')
			      Insert FullMod (CodMod,Descrip,CodPadre) Values(14,'Auditoria','3')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(15,'Respaldos','3')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(16,'Conciliaciones','4')
				  Insert FullMod (CodMod,Descrip,CodPadre) Values(17,'Conf Usuarios','5')
				  Insert FullMod (CodMod,Descrip,CodPadre) Values(18,'Roles','5')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(19,'Impuestos','')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(20,'IVA','19')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(21,'ISLR','19')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(22,'606','19')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(23,'607','19')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(24,'608','19')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(25,'Cantidad NFC Emitidos','19')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(26,'Clientes','2')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(27,'Proveedores','1')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(28,'Email','3')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(29,'Factor','3')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(30,'Documentos de Ventas','2')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(31,'Consultar RNC','19');
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(32,'Imagenes de Empresa','3')
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(33,'Configuración de Reportes','3');
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(34,'Actualizador','3');
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(35,'Documentos','');
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(36,'Annual Res-Pos','2');
                  Insert FullMod (CodMod,Descrip,CodPadre) Values(37,'Registro de Formas de Pago','4')
				  SET IDENTITY_INSERT FullMod OFF"

        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al insertar modulos", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub ActualizarFullPerMod()
        '--------------------------------------------------------------------------------
        '--- Actualiza la Tabla FullPerMod para todos los Usuarios existentes en la BD
        '-----------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' The temp table is dropped first so that a copy left by a failed run does not stop the
        ' CREATE. The cursor builds every (level, module) pair from SSNIVL and FullMod, with Resp
        ' 1 for levels 1 and 2 and Resp 0 for any other level. Existing rows keep their Resp. A
        ' module is added only when no level has a row for it, and a level is added only when it
        ' has no row for any module. A module missing for just some levels is not filled in. Rows
        ' for modules no longer in FullMod, or for levels no longer in SSNIVL, are removed from
        ' all three permission tables.
        strsql = "IF OBJECT_ID (N'dbo.TempFullPerMod', N'U') IS NOT NULL
                  BEGIN
				  DROP TABLE TempFullPerMod;
                  END;
                  CREATE TABLE TempFullPerMod(CodNivel INT,CodMod INT,Resp INT);  
                  DECLARE @CODMOD SYSNAME
                  DECLARE cur_back CURSOR FOR
                  SELECT CodMod FROM FULLMOD ORDER BY CodMod
                  OPEN cur_back 
                  FETCH NEXT FROM cur_back 
                  INTO @CODMOD 
                  WHILE @@fetch_status = 0 
                  BEGIN
	                INSERT INTO TempFullPerMod (CodNivel,CodMod,Resp) SELECT CodNivl,@CodMod,CASE WHEN CodNivl IN(1,2) THEN 1 ELSE 0 END
					FROM SSNIVL
				  FETCH NEXT FROM cur_back 
	                INTO @CODMOD 
                  END;
                  CLOSE cur_back 
                  DEALLOCATE cur_back;
				  INSERT FullPerMod  SELECT  * FROM TempFullPerMod WHERE CodMod NOT IN (SELECT CodMod FROM FullPerMod)
				  INSERT FullPerMod  SELECT  * FROM TempFullPerMod WHERE CodNivel NOT IN (SELECT CodNivel FROM FullPerMod GROUP BY CodNivel)
				  DELETE FullPerMod WHERE CodMod IN (SELECT CodMod FROM FullPerMod WHERE CodMod NOT IN(SELECT CodMod FROM TempFullPerMod GROUP BY CodMod) GROUP BY CodMod)
				  DELETE FullPerMod WHERE CodNivel IN (SELECT CodNivel FROM FullPerMod WHERE CodNivel NOT IN(SELECT CodNivel FROM TempFullPerMod GROUP BY CodNivel) GROUP BY CodNivel)
				  DELETE FullPreMod WHERE CodMod IN (SELECT CodMod FROM FullPreMod WHERE CodMod NOT IN(SELECT CodMod FROM TempFullPerMod GROUP BY CodMod) GROUP BY CodMod)
				  DELETE FullPreMod WHERE CodNivel IN (SELECT CodNivel FROM FullPreMod WHERE CodNivel NOT IN(SELECT CodNivel FROM TempFullPerMod GROUP BY CodNivel) GROUP BY CodNivel)
				  DELETE FullClavMod WHERE CodMod IN (SELECT CodMod FROM FullClavMod WHERE CodMod NOT IN(SELECT CodMod FROM TempFullPerMod GROUP BY CodMod) GROUP BY CodMod)
				  DELETE FullClavMod WHERE CodNivel IN (SELECT CodNivel FROM FullClavMod WHERE CodNivel NOT IN(SELECT CodNivel FROM TempFullPerMod GROUP BY CodNivel) GROUP BY CodNivel)
				  DROP TABLE TempFullPerMod"

        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Actualizar FullPerMod", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub InsertarNivelSuperUsuario()
        '--------------------------------------------------------------------------------
        '---Permite Insertar los Niveles de Usuarios (SP_Insertnivel)
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String

        ' The MERGE makes this repeatable: level 1 is created, or renamed to 'Directiva', without
        ' adding a second row.
        strsql = "MERGE SSNIVL
                  USING (SELECT '1' AS CodNivl) AS SRC ON SRC.CodNivl = SSNIVL.CodNivl
                  WHEN MATCHED THEN
                  UPDATE SET Descrip = 'Directiva'
                  WHEN NOT MATCHED THEN
		          INSERT (CodNivl,Descrip) VALUES ('1','Directiva');"

        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()

            ' Order matters here. Levels 1 and 2 get Resp 1 on every module before
            ' InsertarPerModAdminUser runs. Its temp step only adds levels that have no rows yet,
            ' and its Resp=0 updates skip levels 1 and 2. Each called method opens and closes cnn
            ' itself, so cnn is already closed when this Finally runs. Level 2 gets FullPerMod
            ' rows here whether or not it exists in SSNIVL.
            Dim Nivel As New Propiedades
            Nivel.Nivel = 1
            Call InsertarPerMod(Nivel)
            Nivel.Nivel = 2
            Call InsertarPerMod(Nivel)
            Call InsertarPerModAdminUser()
            Call InsertarPreModSuperUsuario()
            Call InsertarPreModAdminUser()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear nivel Directiva", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub InsertarNiveles(ByVal Descrip_F As String)
        '--------------------------------------------------------------------------------
        '---Permite Crear un nuevo nivel
        '---------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String

        ' The new code is one more than the highest existing CodNivl, so levels 1, 2 and 5 give 6.
        ' On an empty SSNIVL, MAX returns NULL and so does @CodNivl.
        strsql = "DECLARE @CodNivl AS INT
                  SET @CodNivl=(SELECT MAX(CodNivl)+1 FROM SSNIVL)
                  INSERT INTO SSNIVL (CodNivl,Descrip) Values(@CodNivl,@Descrip)"

        Dim cmd2 As New SqlCommand(strsql, cnn)
        cmd2.Parameters.AddWithValue("@Descrip", If(Descrip_F, ""))

        Try
            cmd2.ExecuteNonQuery()
            MsgBox("Nuevo Nivel Creado", MsgBoxStyle.Information)
            Dim Nivel As New Propiedades
            Dim CodNivl As String
            ' Rows.Item(0) throws when no level has this description, and the handler below shows
            ' the error after the "Nuevo Nivel Creado" message. If two levels share the
            ' description, whichever row comes first is used. Comparing a String with Nothing in
            ' VB tests for an empty string.
            CodNivl = MostrarRegNivel(Descrip_F).Rows.Item(0)("CodNivl").ToString
            If CodNivl <> Nothing Then
                ' The tree node shows the new code followed by Form19.ValImput, not Descrip_F.
                Form19.TreeView1.Nodes(0).Nodes.Add(CodNivl & " " & Form19.ValImput)
                Form19.TreeView1.ImageIndex = 1
                Nivel.Nivel = CodNivl
                ' A new level starts with Resp 1 on every module. No FullPreMod rows are created
                ' for it here.
                Call InsertarPerMod(Nivel)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Nivel", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub InsertarPerMod(ByVal Nivel As Propiedades)
        '--------------------------------------------------------------------------------
        '--- Permite Insertar los modulos con su Respectiva Respuesta (FullPerMod)
        '------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' The insert runs only when the level has no FullPerMod rows at all. Repeated calls
        ' therefore never add duplicates, and they never restore a single module deleted for that
        ' level. Resp is 1 for every module in FullMod. The level is not checked against SSNIVL.
        strsql = "DECLARE @CodNivel VARCHAR(4)
                  SET @CodNivel=@Nivel
                  IF NOT EXISTS (Select CodNivel From FullPerMod Where CodNivel=@CodNivel GROUP BY CodNivel)
                  BEGIN 
                  INSERT INTO FullPerMod (CodNivel,CodMod,Resp) SELECT @CodNivel,CodMod,1 FROM FullMod
                  END"

        Dim cmd2 As New SqlCommand(strsql, cnn)
        cmd2.Parameters.AddWithValue("@Nivel", If(Nivel.Nivel, ""))

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al InsertarPerMod", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub InsertarPerModAdminUser()
        '--------------------------------------------------------------------------------
        '--- Permite Insertar los modulos con su Respectiva Respuesta (FullPerMod)
        '--- para el nivel AdminUser  (Codigo 3)
        '------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' The whole batch runs only while level 3 has no FullPerMod rows, and after that the call
        ' does nothing. TempFullPerMod is created without a prior drop, so it must not exist when
        ' this runs. The temp step gives Resp 1 to every new pair. The updates then set Resp 0 for
        ' every level except 1 and 2 on modules 3, 5 and 12 to 37, and for every level except 1 on
        ' module 6. These updates reach all other levels, not only level 3, including rows that
        ' existed before the call. Modules 1, 2, 4, 7, 8, 9, 10 and 11 keep the Resp they already
        ' had. A module added to InsertarModulos needs its own update line here before it is
        ' restricted.
        strsql = "DECLARE @CodNivel3 VARCHAR(4)
                  SET @CodNivel3='3'
                  IF NOT EXISTS (Select CodNivel From FullPerMod Where CodNivel=@CodNivel3 GROUP BY CodNivel)
                  BEGIN 
                  CREATE TABLE TempFullPerMod(CodNivel INT,CodMod INT,Resp INT)   
                  DECLARE @CODMOD SYSNAME
                  DECLARE cur_back CURSOR FOR
                  SELECT CodMod FROM FULLMOD ORDER BY CodMod
                  OPEN cur_back 
                  FETCH NEXT FROM cur_back 
                  INTO @CODMOD 
                  WHILE @@fetch_status = 0 
                  BEGIN
	                INSERT INTO TempFullPerMod (CodNivel,CodMod,Resp) SELECT CodNivl,@CodMod,1 FROM SSNIVL
	              FETCH NEXT FROM cur_back 
	                INTO @CODMOD 
                  END;
                  CLOSE cur_back 
                  DEALLOCATE cur_back;
				  INSERT FullPerMod  SELECT  * FROM TempFullPerMod WHERE CodMod   NOT IN (SELECT CodMod   FROM FullPerMod)
				  INSERT FullPerMod  SELECT  * FROM TempFullPerMod WHERE CodNivel NOT IN (SELECT CodNivel FROM FullPerMod GROUP BY CodNivel)
				  DELETE FullPerMod WHERE  CodMod   IN (SELECT CodMod   FROM FullPerMod  WHERE CodMod   NOT IN(SELECT CodMod   FROM TempFullPerMod GROUP BY CodMod)   GROUP BY CodMod)
				  DELETE FullPerMod WHERE  CodNivel IN (SELECT CodNivel FROM FullPerMod  WHERE CodNivel NOT IN(SELECT CodNivel FROM TempFullPerMod GROUP BY CodNivel) GROUP BY CodNivel)
				  DELETE FullPreMod WHERE  CodMod   IN (SELECT CodMod   FROM FullPreMod  WHERE CodMod   NOT IN(SELECT CodMod   FROM TempFullPerMod GROUP BY CodMod)   GROUP BY CodMod)
				  DELETE FullPreMod WHERE  CodNivel IN (SELECT CodNivel FROM FullPreMod  WHERE CodNivel NOT IN(SELECT CodNivel FROM TempFullPerMod GROUP BY CodNivel) GROUP BY CodNivel)
				  DELETE FullClavMod WHERE CodMod   IN (SELECT CodMod   FROM FullClavMod WHERE CodMod   NOT IN(SELECT CodMod   FROM TempFullPerMod GROUP BY CodMod)   GROUP BY CodMod)
				  DELETE FullClavMod WHERE CodNivel IN (SELECT CodNivel FROM FullClavMod WHERE CodNivel NOT IN(SELECT CodNivel FROM TempFullPerMod GROUP BY CodNivel) GROUP BY CodNivel)
				  DROP TABLE TempFullPerMod;
				  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=3
				  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=5
				  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1) AND CodMod=6
				  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=12
				  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=13
				  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=14
				  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=15
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=16
				  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=17
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=18
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=19
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=20
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=21
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=22
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=23
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=24
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=25
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=26
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=27
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=28
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=29
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=30
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=31
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=32
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=33
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=34
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=35
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=36
                  UPDATE FullPerMod SET Resp=0 WHERE CodNivel NOT IN (1,2) AND CodMod=37
                  END"

        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al InsertarPerModAdmin", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub InsertarPreModSuperUsuario()
        '--------------------------------------------------------------------------------
        '--- Permite Insertar los Permisos para cada Opcion (FullPreMod)
        '--- para el Super Usuario
        '------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' Level 1 is reset on every call. The ELSE branch deletes all its FullClavMod and
        ' FullPreMod rows and reinserts the full list, so any denial or authorization requirement
        ' set for level 1 is lost. Both branches carry the same list and must be edited together.
        ' Every question is allowed (Resp 1) and needs no authorization (Clave 0). Modules 1 to 7,
        ' 19 and 35 have no questions.
        strsql = "IF NOT EXISTS (Select CodNivel From FullPreMod Where CodNivel=1 GROUP BY CodNivel)
                  BEGIN 
                  INSERT INTO FullPreMod (CodNivel,CodMod,CodPre,Resp,Clave) VALUES 
                  (1,8,1,1,0),(1,8,2,1,0),(1,8,3,1,0),(1,8,4,1,0),(1,8,5,1,0),(1,8,6,1,0),(1,8,7,1,0),(1,8,8,1,0),
                  (1,9,1,1,0),(1,9,2,1,0),(1,9,3,1,0),(1,9,4,1,0),(1,9,5,1,0),
                  (1,10,1,1,0),(1,10,2,1,0),(1,10,3,1,0),(1,10,4,1,0),(1,10,5,1,0),(1,10,6,1,0),(1,10,7,1,0),
                  (1,11,1,1,0),(1,11,2,1,0),
                  (1,12,1,1,0),
                  (1,13,1,1,0),
                  (1,14,1,1,0),
                  (1,15,1,1,0),
                  (1,16,1,1,0),
                  (1,17,1,1,0),(1,17,2,1,0),(1,17,3,1,0),
                  (1,18,1,1,0),
                  (1,20,1,1,0),
                  (1,21,1,1,0),(1,21,2,1,0),
                  (1,22,1,1,0),
                  (1,23,1,1,0),
                  (1,24,1,1,0),
                  (1,25,1,1,0),
                  (1,26,1,1,0),(1,26,2,1,0),(1,26,3,1,0),
                  (1,27,1,1,0),(1,27,2,1,0),(1,27,3,1,0),
                  (1,28,1,1,0),(1,28,2,1,0),
                  (1,29,1,1,0),
                  (1,30,1,1,0),(1,30,2,1,0),(1,30,3,1,0),(1,30,4,1,0),(1,30,5,1,0),
                  (1,31,1,1,0),(1,31,2,1,0),(1,31,3,1,0),(1,31,4,1,0),(1,31,5,1,0),(1,31,6,1,0),
                  (1,32,1,1,0),(1,32,2,1,0),(1,32,3,1,0),
                  (1,33,1,1,0),(1,33,2,1,0),(1,33,3,1,0),
                  (1,34,1,1,0),
                  (1,36,1,1,0),(1,36,2,1,0),(1,36,3,1,0),(1,36,4,1,0),
                  (1,37,1,1,0),(1,37,2,1,0),(1,37,3,1,0)
				  END
                  ELSE
                  BEGIN
                  DELETE FullClavMod WHERE CodNivel=1;
                  DELETE FullPreMod WHERE CodNivel=1;
                  Insert INTO FullPreMod (CodNivel, CodMod, CodPre, Resp, Clave) VALUES 
                  (1,8,1,1,0),(1,8,2,1,0),(1,8,3,1,0),(1,8,4,1,0),(1,8,5,1,0),(1,8,6,1,0),(1,8,7,1,0),(1,8,8,1,0),
                  (1,9,1,1,0),(1,9,2,1,0),(1,9,3,1,0),(1,9,4,1,0),(1,9,5,1,0),
                  (1,10,1,1,0),(1,10,2,1,0),(1,10,3,1,0),(1,10,4,1,0),(1,10,5,1,0),(1,10,6,1,0),(1,10,7,1,0),
                  (1,11,1,1,0),(1,11,2,1,0),
                  (1,12,1,1,0),
                  (1,13,1,1,0),
                  (1,14,1,1,0),
                  (1,15,1,1,0),
                  (1,16,1,1,0),  
                  (1,17,1,1,0),(1,17,2,1,0),(1,17,3,1,0),
                  (1,18,1,1,0),
                  (1,20,1,1,0),
                  (1,21,1,1,0),(1,21,2,1,0),
                  (1,22,1,1,0),
                  (1,23,1,1,0),
                  (1,24,1,1,0),
                  (1,25,1,1,0),
                  (1,26,1,1,0),(1,26,2,1,0),(1,26,3,1,0),
                  (1,27,1,1,0),(1,27,2,1,0),(1,27,3,1,0),
                  (1,28,1,1,0),(1,28,2,1,0),
                  (1,29,1,1,0),
                  (1,30,1,1,0),(1,30,2,1,0),(1,30,3,1,0),(1,30,4,1,0),(1,30,5,1,0),
                  (1,31,1,1,0),(1,31,2,1,0),(1,31,3,1,0),(1,31,4,1,0),(1,31,5,1,0),(1,31,6,1,0),
                  (1,32,1,1,0),(1,32,2,1,0),(1,32,3,1,0),
                  (1,33,1,1,0),(1,33,2,1,0),(1,33,3,1,0),
                  (1,34,1,1,0),
                  (1,36,1,1,0),(1,36,2,1,0),(1,36,3,1,0),(1,36,4,1,0),
                  (1,37,1,1,0),(1,37,2,1,0),(1,37,3,1,0)
                  End"
        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Insertar preguntas SuperUsuario", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub InsertarPreModAdminUser()
        '--------------------------------------------------------------------------------
        '--- Permite Insertar los Permisos para cada Opcion (FullPreMod)
        '--- para el Administrador Usuario
        '------------------------------------------------------------------------------
        Dim Tabla As DataTable
        Dim ValNivl As New Integer
        Dim Valor As String = ""
        Tabla = MostrarNiveles(Valor)
        For I As Integer = 0 To Tabla.Rows.Count - 1
            ' CodNivl is converted to Integer on assignment. A non-numeric code throws
            ' InvalidCastException outside any Try, which ends the loop.
            ValNivl = Tabla.Rows(I)("CodNivl").ToString
            ' Levels 1 and 2 are skipped as the current level, and level 2 is seeded inside the
            ' batch instead. Level 2 is therefore seeded only if at least one other level exists.
            ' That happens only on the first such pass, since later passes find its rows.
            If ValNivl = 1 Or ValNivl = 2 Then
            Else
                Conexion()
                Dim strsql As String
                ' Each batch seeds level 2 and the current level with the same question list as
                ' InsertarPreModSuperUsuario, all allowed and with no authorization. Each part
                ' runs only while that level has no FullPreMod rows. Existing answers are
                ' therefore kept, and a question added later reaches only levels seeded after it.
                ' Both lists here must stay in step with each other and with the level 1 list.
                strsql = "Declare @CodNivel2 VARCHAR(4)
                      DECLARE @CodNivel3 VARCHAR(4)
                      SET @CodNivel2='2'
                      SET @CodNivel3='" & ValNivl & "'
                      IF NOT EXISTS (Select CodNivel From FullPreMod Where CodNivel=@CodNivel2 GROUP BY CodNivel)
                      BEGIN 
                      INSERT INTO FullPreMod (CodNivel,CodMod,CodPre,Resp,Clave) VALUES 
                      (@CodNivel2,8,1,1,0),(@CodNivel2,8,2,1,0),(@CodNivel2,8,3,1,0),(@CodNivel2,8,4,1,0),(@CodNivel2,8,5,1,0),(@CodNivel2,8,6,1,0),(@CodNivel2,8,7,1,0),(@CodNivel2,8,8,1,0),
                      (@CodNivel2,9,1,1,0),(@CodNivel2,9,2,1,0),(@CodNivel2,9,3,1,0),(@CodNivel2,9,4,1,0),(@CodNivel2,9,5,1,0),
                      (@CodNivel2,10,1,1,0),(@CodNivel2,10,2,1,0),(@CodNivel2,10,3,1,0),(@CodNivel2,10,4,1,0),(@CodNivel2,10,5,1,0),(@CodNivel2,10,6,1,0),(@CodNivel2,10,7,1,0),
                      (@CodNivel2,11,1,1,0),(@CodNivel2,11,2,1,0),
                      (@CodNivel2,12,1,1,0),
                      (@CodNivel2,13,1,1,0),
                      (@CodNivel2,14,1,1,0),
                      (@CodNivel2,15,1,1,0),
                      (@CodNivel2,16,1,1,0),
                      (@CodNivel2,17,1,1,0),(@CodNivel2,17,2,1,0),(@CodNivel2,17,3,1,0),
                      (@CodNivel2,18,1,1,0),
                      (@CodNivel2,20,1,1,0),
                      (@CodNivel2,21,1,1,0),(@CodNivel2,21,2,1,0),
                      (@CodNivel2,22,1,1,0),
                      (@CodNivel2,23,1,1,0),
                      (@CodNivel2,24,1,1,0),
                      (@CodNivel2,25,1,1,0),
                      (@CodNivel2,26,1,1,0),(@CodNivel2,26,2,1,0),(@CodNivel2,26,3,1,0),
                      (@CodNivel2,27,1,1,0),(@CodNivel2,27,2,1,0),(@CodNivel2,27,3,1,0),
                      (@CodNivel2,28,1,1,0),(@CodNivel2,28,2,1,0),
                      (@CodNivel2,29,1,1,0),
                      (@CodNivel2,30,1,1,0),(@CodNivel2,30,2,1,0),(@CodNivel2,30,3,1,0),(@CodNivel2,30,4,1,0),(@CodNivel2,30,5,1,0),
                      (@CodNivel2,31,1,1,0),(@CodNivel2,31,2,1,0),(@CodNivel2,31,3,1,0),(@CodNivel2,31,4,1,0),(@CodNivel2,31,5,1,0),(@CodNivel2,31,6,1,0),
                      (@CodNivel2,32,1,1,0),(@CodNivel2,32,2,1,0),(@CodNivel2,32,3,1,0),
                      (@CodNivel2,33,1,1,0),(@CodNivel2,33,2,1,0),(@CodNivel2,33,3,1,0),
                      (@CodNivel2,34,1,1,0),
                      (@CodNivel2,36,1,1,0),(@CodNivel2,36,2,1,0),(@CodNivel2,36,3,1,0),(@CodNivel2,36,4,1,0),
                      (@CodNivel2,37,1,1,0),(@CodNivel2,37,2,1,0),(@CodNivel2,37,3,1,0)
                      END
                      IF NOT EXISTS (Select CodNivel From FullPreMod Where CodNivel=@CodNivel3 GROUP BY CodNivel)
                      BEGIN 
                      INSERT INTO FullPreMod (CodNivel,CodMod,CodPre,Resp,Clave) VALUES 
                      (@CodNivel3,8,1,1,0),(@CodNivel3,8,2,1,0),(@CodNivel3,8,3,1,0),(@CodNivel3,8,4,1,0),(@CodNivel3,8,5,1,0),(@CodNivel3,8,6,1,0),(@CodNivel3,8,7,1,0),(@CodNivel3,8,8,1,0),
                      (@CodNivel3,9,1,1,0),(@CodNivel3,9,2,1,0),(@CodNivel3,9,3,1,0),(@CodNivel3,9,4,1,0),(@CodNivel3,9,5,1,0),
                      (@CodNivel3,10,1,1,0),(@CodNivel3,10,2,1,0),(@CodNivel3,10,3,1,0),(@CodNivel3,10,4,1,0),(@CodNivel3,10,5,1,0),(@CodNivel3,10,6,1,0),(@CodNivel3,10,7,1,0),
                      (@CodNivel3,11,1,1,0),(@CodNivel3,11,2,1,0),
                      (@CodNivel3,12,1,1,0),
                      (@CodNivel3,13,1,1,0),
                      (@CodNivel3,14,1,1,0),
                      (@CodNivel3,15,1,1,0),
                      (@CodNivel3,16,1,1,0),
                      (@CodNivel3,17,1,1,0),(@CodNivel3,17,2,1,0),(@CodNivel3,17,3,1,0),
                      (@CodNivel3,18,1,1,0),
                      (@CodNivel3,20,1,1,0),
                      (@CodNivel3,21,1,1,0),(@CodNivel3,21,2,1,0),
                      (@CodNivel3,22,1,1,0),
                      (@CodNivel3,23,1,1,0),
                      (@CodNivel3,24,1,1,0),
                      (@CodNivel3,25,1,1,0),
                      (@CodNivel3,26,1,1,0),(@CodNivel3,26,2,1,0),(@CodNivel3,26,3,1,0),
                      (@CodNivel3,27,1,1,0),(@CodNivel3,27,2,1,0),(@CodNivel3,27,3,1,0),
                      (@CodNivel3,28,1,1,0),(@CodNivel3,28,2,1,0),
                      (@CodNivel3,29,1,1,0),
                      (@CodNivel3,30,1,1,0),(@CodNivel3,30,2,1,0),(@CodNivel3,30,3,1,0),(@CodNivel3,30,4,1,0),(@CodNivel3,30,5,1,0),
                      (@CodNivel3,31,1,1,0),(@CodNivel3,31,2,1,0),(@CodNivel3,31,3,1,0),(@CodNivel3,31,4,1,0),(@CodNivel3,31,5,1,0),(@CodNivel3,31,6,1,0),
                      (@CodNivel3,32,1,1,0),(@CodNivel3,32,2,1,0),(@CodNivel3,32,3,1,0),
                      (@CodNivel3,33,1,1,0),(@CodNivel3,33,2,1,0),(@CodNivel3,33,3,1,0),
                      (@CodNivel3,34,1,1,0),
                      (@CodNivel3,36,1,1,0),(@CodNivel3,36,2,1,0),(@CodNivel3,36,3,1,0),(@CodNivel3,36,4,1,0),
                      (@CodNivel3,37,1,1,0),(@CodNivel3,37,2,1,0),(@CodNivel3,37,3,1,0)
                      END"

                Dim cmd2 As New SqlCommand(strsql, cnn)

                Try
                    cmd2.ExecuteNonQuery()
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Error al insertar preguntas AdminUser", MessageBoxButtons.OK, MessageBoxIcon.Hand)
                Finally
                    If cnn.State = ConnectionState.Open Then
                        cnn.Close()
                    End If
                End Try

            End If
        Next

    End Sub

    Function MostrarRegNivel(ByVal Descrip_F As String) As DataTable
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM SSNIVL WHERE Descrip=@Descrip")
            cmd.Parameters.AddWithValue("@Descrip", If(Descrip_F, ""))
            cmd.Connection = cnn

            ' This runs the SELECT once before the adapter runs it again. For a SELECT,
            ' ExecuteNonQuery returns -1, which differs from Nothing (0), so the fill branch is
            ' always taken. A description with no match gives an empty table rather than Nothing,
            ' and Nothing comes back only from the exception handler.
            If cmd.ExecuteNonQuery <> Nothing Then
                'Si retornan registros
                Using dt = New DataTable
                    Using da As SqlDataAdapter = New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using

            Else
                'No retornan registros
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar CodNivel!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Each empty argument drops that filter, so three empty arguments return all of FullPreMod.
    ''' The values are sent as strings and converted to INT by SQL Server. A non-numeric value
    ''' raises an error, which is shown in a box, and the function returns Nothing.
    ''' </summary>
    Function MostrarPreguntasMod(ByVal CodNivel_F As String, ByVal CodMod_F As String, ByVal CodPre_F As String) As DataTable
        Dim Valor1, Valor2, Valor3 As String
        Valor1 = "" : Valor2 = "" : Valor3 = ""
        'Filtrados de la DataGridViewRow
        If CodNivel_F <> "" Then Valor1 = "AND CodNivel=@CodNivel " 'CodNivel
        If CodMod_F <> "" Then Valor2 = "AND CodMod=@CodMod " 'CodMod
        If CodPre_F <> "" Then Valor3 = "AND CodPre=@CodPre " 'CodPre
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM FullPreMod WHERE (1=1) " & Valor1 & Valor2 & Valor3)
            If Valor1 <> "" Then cmd.Parameters.AddWithValue("@CodNivel", CodNivel_F)
            If Valor2 <> "" Then cmd.Parameters.AddWithValue("@CodMod", CodMod_F)
            If Valor3 <> "" Then cmd.Parameters.AddWithValue("@CodPre", CodPre_F)
            cmd.Connection = cnn

            ' This is the same test as in MostrarRegNivel, so the fill branch is always taken.
            If cmd.ExecuteNonQuery <> Nothing Then
                'Si retornan registros
                Using dt = New DataTable
                    Using da As SqlDataAdapter = New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using

            Else
                'No retornan registros
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar CodNivel!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' The rule is the same as in MostrarPreguntasMod, with CodNivAs as a fourth optional filter.
    ''' </summary>
    Function MostrarNivAsgClaves(ByVal CodNivel_F As String, ByVal CodMod_F As String, ByVal CodPre_F As String, ByVal CodNivAs_F As String) As DataTable
        Dim Valor1, Valor2, Valor3, Valor4 As String
        Valor1 = "" : Valor2 = "" : Valor3 = "" : Valor4 = ""
        'Filtrados de la DataGridViewRow
        If CodNivAs_F <> "" Then Valor4 = "AND CodNivAs=@CodNivAs " 'CodNivAs
        If CodNivel_F <> "" Then Valor1 = "AND CodNivel=@CodNivel " 'CodNivel
        If CodMod_F <> "" Then Valor2 = "AND CodMod=@CodMod " 'CodMod
        If CodPre_F <> "" Then Valor3 = "AND CodPre=@CodPre " 'CodPre

        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM FullClavMod WHERE (1=1) " & Valor1 & Valor2 & Valor3 & Valor4)
            If Valor1 <> "" Then cmd.Parameters.AddWithValue("@CodNivel", CodNivel_F)
            If Valor2 <> "" Then cmd.Parameters.AddWithValue("@CodMod", CodMod_F)
            If Valor3 <> "" Then cmd.Parameters.AddWithValue("@CodPre", CodPre_F)
            If Valor4 <> "" Then cmd.Parameters.AddWithValue("@CodNivAs", CodNivAs_F)
            cmd.Connection = cnn

            If cmd.ExecuteNonQuery <> Nothing Then
                'Si retornan registros
                Using dt = New DataTable
                    Using da As SqlDataAdapter = New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using

            Else
                'No retornan registros
                Return Nothing
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar CodNivel!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function

    Sub BorrarNiveles(ByVal Nivel_F As String)
        '--------------------------------------------------------------------------------
        '--- Permite Borrar un Nivel en la tabla SSNIVL (SP_Deletenivel)
        '--------------------------------------------------------------------------------
        Conexion()
        Dim Nivl As String = Nivel_F
        ' The level code is padded to two digits for the SSOPMN, SSPARM and SSPARD codes: "3"
        ' becomes "03", while "12" and "123" stay as they are. SSNIVL itself is matched on the
        ' unpadded code.
        Dim NivPad As String = Nivl.PadLeft(2, "0")

        Dim strsql As String
        ' In LIKE, each underscore matches any single character, so the SSOPMN pattern for "03"
        ' also matches codes ending in "XNY03". The = tests on CodParm match the underscores
        ' literally. FullPerMod, FullPreMod and FullClavMod are not touched here;
        ' BorrarNivelesMod, BorrarNivelPreMod and BorrarNivelClavMod remove those rows. The four
        ' deletes run as one batch with no transaction.
        strsql = "Delete SSOPMN Where (CodMenu Like '%_N_' + @NivPad) 
                  Delete SSPARM Where (CodParm='_N_' + @NivPad)
                  Delete SSPARD Where (CodParm='_N_' + @NivPad) 
                  Delete SSNIVL Where (CodNivl=@Nivl)"

        Dim cmd2 As New SqlCommand(strsql, cnn)
        cmd2.Parameters.AddWithValue("@NivPad", NivPad)
        cmd2.Parameters.AddWithValue("@Nivl", Nivl)

        Try
            cmd2.ExecuteNonQuery()
            MsgBox("Nivel Borrado con Exito", MsgBoxStyle.Information)
            ' The deletes are already done when this runs. If no node is selected, Remove throws,
            ' and the error box follows the success message.
            Form19.TreeView1.SelectedNode.Remove()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Nivel", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub BorrarNivelesMod(ByVal Nivel_F As String)
        '--------------------------------------------------------------------------------
        '--- Permite Borrar un Nivel en la tabla FullPerMod (Niveles Asignados por Modulo)
        '--------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        strsql = "Delete FullPerMod Where CodNivel =@CodNivel"

        Dim cmd2 As New SqlCommand(strsql, cnn)
        ' Nothing becomes "", which SQL Server converts to INT 0, so only a level with code 0
        ' would be deleted.
        cmd2.Parameters.AddWithValue("@CodNivel", If(Nivel_F, ""))

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Nivel", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub BorrarNivelPreMod(ByVal Nivel_F As String)
        '--------------------------------------------------------------------------------
        '--- Permite Borrar un Nivel en la tabla FullPreMod (Preguntas Asignadas por Modulo)
        '--------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        strsql = "Delete FullPreMod Where CodNivel =@CodNivel"

        Dim cmd2 As New SqlCommand(strsql, cnn)
        ' Nothing becomes "", which converts to 0, just as in BorrarNivelesMod.
        cmd2.Parameters.AddWithValue("@CodNivel", If(Nivel_F, ""))

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Nivel", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub BorrarNivelClavMod(ByVal Nivel_F As String)
        '--------------------------------------------------------------------------------
        '--- Permite Borrar un Nivel en la tabla FullClavMod (Niveles Asignados por Modulo)
        '--------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        strsql = "Delete FullClavMod Where CodNivel =@CodNivel"

        Dim cmd2 As New SqlCommand(strsql, cnn)
        ' Nothing becomes "", which converts to 0, just as in BorrarNivelesMod.
        cmd2.Parameters.AddWithValue("@CodNivel", If(Nivel_F, ""))

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Nivel", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Function MostrarFullMod(ByVal Descrip_F As String) As DataTable
        '------------------------------------------------------------------------------
        '---- Tab- Modulos, permite mostrar los modulos
        '------------------------------------------------------------------------------
        Try
            ' This function uses its own connection from ConxSQL, disposed by Using, so it neither
            ' uses nor closes the shared cnn.
            Using con As New SqlClient.SqlConnection(ConxSQL)
                con.Open()
                cmd = New SqlClient.SqlCommand("Select * From FullMod where Descrip=@Descrip")
                cmd.Parameters.AddWithValue("@Descrip", If(Descrip_F, ""))
                cmd.Connection = con

                If cmd.ExecuteNonQuery <> Nothing Then
                    'Si retornan registros
                    Using dt = New DataTable
                        Using da As SqlDataAdapter = New SqlDataAdapter(cmd)
                            da.Fill(dt)
                            Return dt
                        End Using
                    End Using

                Else
                    'No retornan registros
                    Return Nothing
                End If
            End Using

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ejecutar Query MostrarModulos!", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return Nothing
        End Try

    End Function

    Function MostrarFullPerMod(ByVal CodNivel_F As String, ByVal CodMod_F As String) As DataTable
        '------------------------------------------------------------------------------
        '---- Tab- Modulos, permite mostrar los permisos de un nivel para un modulo
        '------------------------------------------------------------------------------
        Try
            Using con As New SqlClient.SqlConnection(ConxSQL)
                con.Open()
                cmd = New SqlClient.SqlCommand("Select * From FullPerMod where CodNivel= @CodNivel and CodMod= @CodMod")
                cmd.Parameters.AddWithValue("@CodNivel", If(CodNivel_F, ""))
                cmd.Parameters.AddWithValue("@CodMod", If(CodMod_F, ""))
                cmd.Connection = con

                If cmd.ExecuteNonQuery <> Nothing Then
                    'Si retornan registros
                    Using dt = New DataTable
                        Using da As SqlDataAdapter = New SqlDataAdapter(cmd)
                            da.Fill(dt)
                            Return dt
                        End Using
                    End Using

                Else
                    'No retornan registros
                    Return Nothing
                End If
            End Using

        Catch ex As Exception
            MsgBox("Error al ejecutar Query MostrarFullPerMod!", MsgBoxStyle.Information, "Alerta de comando")
            Return Nothing
        End Try

    End Function

    Sub ModificarPerMod(ByVal Respuesta_F As String, ByVal CodNivel_F As String, ByVal CodMod_F As String)
        '-------------------------------------------------------
        '--- Permite Modificar permisos por modulos
        '------------------------------------------------------
        Conexion()

        Dim strsql As String
        strsql = "Update FullPerMod Set Resp= @Resp WHERE CodNivel= @CodNivel AND CodMod= @CodMod"
        Dim cmd2 As New SqlCommand(strsql, cnn)
        ' The values are sent as strings and SQL Server converts them to INT, with "" giving 0, so
        ' a Respuesta_F of Nothing sets Resp to 0. No row changes if the level has no entry for
        ' the module.
        cmd2.Parameters.AddWithValue("@Resp", If(Respuesta_F, ""))
        cmd2.Parameters.AddWithValue("@CodNivel", If(CodNivel_F, ""))
        cmd2.Parameters.AddWithValue("@CodMod", If(CodMod_F, ""))

        Try
            cmd2.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar permiso", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub InsertarRespuestas(ByRef DGV As DataGridView)
        '----------------------------------------------------------------------
        ' Permite Insertar Respuestas para cada Modulo (FullPreMod)
        '----------------------------------------------------------------------
        Conexion()

        Dim strsql As String
        ' Rows are matched on (CodNivel, CodMod, CodPre). A matching row gets the new Resp and
        ' Clave, and a missing one is inserted. If the key has duplicate rows, all of them are
        ' updated.
        strsql = "MERGE FullPreMod
                 USING (SELECT @CodPre AS CodPre) AS SRC ON SRC.CodPre = FullPreMod.CodPre And FullPreMod.CodNivel=@CodNivel And FullPreMod.CodMod=@CodMod
                 WHEN MATCHED THEN
                 UPDATE SET CodNivel=@CodNivel,CodMod=@CodMod,CodPre=@CodPre,Resp=@Resp,Clave=@Clave
                 WHEN NOT MATCHED THEN
                 INSERT (CodNivel,CodMod,CodPre,Resp,Clave) 
				 VALUES (@CodNivel,@CodMod,@CodPre,@Resp,@Clave);"

        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            For i As Integer = 0 To DGV.Rows.Count - 1
                ' The checkbox value is converted to Boolean. Nothing gives False, while DBNull
                ' throws and stops the loop. Each row is its own statement with no transaction, so
                ' rows written before a failure stay written.
                Dim ValSIOP As Boolean = DGV.Rows.Item(i).Cells("SI/NO").Value
                Dim DGVR As DataGridViewRow = DGV.Rows(i)
                ' The same command is reused for every row, so its parameters are cleared on each
                ' pass.
                cmd2.Parameters.Clear()
                If ValSIOP = True Then
                    cmd2.Parameters.AddWithValue("@Resp", "1")
                ElseIf ValSIOP = False Then
                    cmd2.Parameters.AddWithValue("@Resp", "0")
                End If
                cmd2.Parameters.AddWithValue("@CodPre", Convert.ToString(DGVR.Cells("CodPre").Value))
                cmd2.Parameters.AddWithValue("@CodMod", Convert.ToString(DGVR.Cells("CodMod").Value))
                cmd2.Parameters.AddWithValue("@CodNivel", Convert.ToString(DGVR.Cells("CodNivel").Value))
                ' Clave is copied from the grid as it stands. This method does not add or remove
                ' FullClavMod rows to match it.
                cmd2.Parameters.AddWithValue("@Clave", Convert.ToString(DGVR.Cells("Clave").Value))
                cmd2.ExecuteNonQuery()
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Insertar Respuestas", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub InsertarNivAsigClaves()
        '--------------------------------------------------------------------------
        '--- Permite Insertar los Niveles para Asigar Claves (FullClavMod)
        '--------------------------------------------------------------------------
        Conexion()

        Dim strsql As String
        ' The IF covers only the INSERT, so Clave is set to 1 on every pass, even when the level
        ' was already listed. Unselected grid rows are left alone, so levels assigned earlier stay
        ' assigned.
        strsql = "IF NOT EXISTS(SELECT TOP 1 CodNivAs FROM FullClavMod WHERE CodNivel=@CodNivel AND CodMod=@CodMod AND CodPre=@CodPre AND CodNivAs=@CodNivAs)
    INSERT INTO FullClavMod(CodNivel,CodMod,CodPre,CodNivAs) 
				    VALUES (@CodNivel,@CodMod,@CodPre,@CodNivAs);
    UPDATE FullPreMod SET Clave=1 WHERE CodNivel=@CodNivel AND CodMod=@CodMod AND CodPre=@CodPre;"

        Dim cmd2 As New SqlCommand(strsql, cnn)

        Try
            For i As Integer = 0 To Form21.NivClaves.Rows.Count - 1
                Dim DGVR As DataGridViewRow = Form21.NivClaves.Rows(i)
                ' The module fields CodPre and CodModPer and Usuarios.CodNivel must hold the
                ' question being configured before this method is called.
                If Form21.NivClaves.Rows(i).Cells("Sel").Value Then
                    cmd2.Parameters.Clear()
                    cmd2.Parameters.AddWithValue("@CodNivAs", Convert.ToString(DGVR.Cells("CodNivl").Value))
                    cmd2.Parameters.AddWithValue("@CodPre", Convert.ToString(CodPre))
                    cmd2.Parameters.AddWithValue("@CodMod", Convert.ToString(CodModPer))
                    cmd2.Parameters.AddWithValue("@CodNivel", Convert.ToString(Usuarios.CodNivel))
                    cmd2.ExecuteNonQuery()
                End If

            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al asignar claves", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    Sub BorrarNivAsigClaves(ByRef CodNivel_F As String, ByVal CodMod_F As String, ByVal CodPre_F As String)
        '------------------------------------------------------------------------------
        '--- Permite Borrar un Nivel Asignado para Claves en la tabla FullClavMod 
        '------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String
        ' This removes every authorizing level for the question at once and sets Clave to 0, so
        ' the question no longer asks for authorization.
        strsql = "DELETE FullClavMod WHERE CodNivel=@CodNivel AND CodMod=@CodMod AND CodPre=@CodPre;
UPDATE FullPreMod SET Clave=0 WHERE CodNivel=@CodNivel AND CodMod=@CodMod AND CodPre=@CodPre;"

        Dim cmd2 As New SqlCommand(strsql, cnn)
        cmd2.Parameters.AddWithValue("@CodNivel", If(CodNivel_F, ""))
        cmd2.Parameters.AddWithValue("@CodMod", If(CodMod_F, ""))
        cmd2.Parameters.AddWithValue("@CodPre", If(CodPre_F, ""))

        Try
            cmd2.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al eliminar claves", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Returns Resp of the first row as text. It returns "" when the user's level has no row for
    ''' the module or the module is not in FullMod, and Nothing after an error.
    ''' </summary>
    Function MostraPermisosMod(ByRef CodUsua_F As String, ByVal CodMod_F As Integer) As String
        '--------------------------------------------------------------------------------
        '--- Permite Mostrar las Respuestas para un Modulo (FullPermod)
        '-----------------------------------------------------------------------------
        Conexion()
        Dim strsql As String

        strsql = "EXEC SP_FULLPERMOD @CodUsua,@CodMod;"

        Dim cmd2 As New SqlCommand(strsql, cnn)
        cmd2.Parameters.AddWithValue("@CodUsua", If(CodUsua_F, ""))
        cmd2.Parameters.AddWithValue("@CodMod", CodMod_F)

        Try
            Dim x As SqlDataReader = cmd2.ExecuteReader()
            Dim Retorno As String = ""
            If x.Read() Then
                Retorno = x.Item("Resp").ToString
            End If
            Return Retorno
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostraPermisosMod", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns "Resp,Clave", for example "1,0" for an allowed question with no authorization. It
    ''' returns "" when there is no row and Nothing after an error.
    ''' </summary>
    Function MostrarRespPreMod(ByRef CodUsua_F As String, ByVal CodMod_F As Integer, ByVal CodPre_F As Integer) As String
        '----------------------------------------------------------------------------------------
        ' Permite Mostrar el valor de SI o NO para una pregunta y un modulo en Especifico
        '----------------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String

        strsql = "EXEC SP_FULLPREMOD @CodUsua,@CodMod,@CodPre;"

        Dim cmd2 As New SqlCommand(strsql, cnn)
        cmd2.Parameters.AddWithValue("@CodUsua", If(CodUsua_F, ""))
        cmd2.Parameters.AddWithValue("@CodMod", CodMod_F)
        cmd2.Parameters.AddWithValue("@CodPre", CodPre_F)

        Try
            Dim x As SqlDataReader = cmd2.ExecuteReader()
            Dim Retorno As String = ""
            If x.Read() Then
                Retorno = x.Item("Resp").ToString() & "," & x.Item("Clave").ToString
            End If
            Return Retorno
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar SP_FULLPREMOD", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns the authorizing user's code when that user's level is listed for the question.
    ''' Otherwise it returns "", and Nothing after an error.
    ''' </summary>
    Function MostrarNivelPreMod(ByRef CodUsua_F As String, ByVal CodMod_F As Integer, ByVal CodPre_F As Integer, ByVal CodNivAs_F As String, ByVal CodUsuaAs_F As String) As String
        '---------------------------------------------------------------------------------------------------------------------------
        '--- Permite mostrar los niveles para los cuales se puede otorgar permiso (SP_FULLCLAMOD)
        '---------------------------------------------------------------------------------------------------------------------------
        Conexion()
        Dim strsql As String

        strsql = "EXEC SP_FULLCLAMOD @CodUsua,@CodMod,@CodPre,@CodNivlAs,@CodUsuaAs;"

        Dim cmd2 As New SqlCommand(strsql, cnn)
        cmd2.Parameters.AddWithValue("@CodUsua", If(CodUsua_F, ""))
        cmd2.Parameters.AddWithValue("@CodMod", CodMod_F)
        cmd2.Parameters.AddWithValue("@CodPre", CodPre_F)
        cmd2.Parameters.AddWithValue("@CodNivlAs", If(CodNivAs_F, ""))
        cmd2.Parameters.AddWithValue("@CodUsuaAs", If(CodUsuaAs_F, ""))

        Try
            Dim x As SqlDataReader = cmd2.ExecuteReader()
            Dim Retorno As String = ""
            If x.Read() Then
                Retorno = x.Item("UserAs").ToString
            End If
            Return Retorno
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al MostraPermisosMod", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function

    Function RespPreguntaMesCurso(ByRef CodMod_F As Integer, ByVal CodPre_F As Integer, ByVal FechaDoc As String) As String
        '--------------------------------------------------------------------------------------------------------------
        '--- Retorna el Resultado de la Respuesta de la Pregunta para el Modulo de Mes Curso
        '-----------------------------------------------------------------------------------------------------------
        Dim Retorno(), Mensaje As String
        ' FechaDoc is compared as text with My.Settings.MesCurso. A document in the current month
        ' checks question CodPre_F, and any other document checks CodPre_F + 1. For example, with
        ' CodPre_F 2, a document outside the month checks question 3. The chosen code is stored in
        ' the module field CodPre.
        If My.Settings.MesCurso = FechaDoc Then CodPre = CodPre_F Else CodPre = CodPre_F + 1

        ' Split of "" or Nothing gives one empty element, so a missing row reaches the last branch
        ' without reading Retorno(1). Retorno(1) is read only after Retorno(0) is "1", which means
        ' a comma is present.
        Retorno = Split(MostrarRespPreMod(My.Settings.CodUsua, CodMod_F, CodPre), ",")

        ' The result is "Si" when Resp is 1 and either Clave is not 1 or Autorizado is "1" after
        ' the dialog. In every other case, including no row, the result is the question code as
        ' text.
        If Retorno(0) = "1" Then
            'Muestro NO y luego pregunto si tiene el Permiso 
            If Retorno(1) = "1" Then
                'La Clave esta disponible
                Form28.ShowDialog()
                Form28.Close()
                ' No code in this module assigns Autorizado, so its value must be set while
                ' ShowDialog runs.
                If Autorizado = "1" Then Mensaje = "Si" Else Mensaje = CodPre

            Else
                'La Clave no esta disponible
                Mensaje = "Si"
            End If

        Else
            'Continua el Proceso
            Mensaje = CodPre
        End If

        Return Mensaje

    End Function

    ''' <summary>
    ''' CodMod supplies the module and must be set before the call, and CodPre is overwritten with
    ''' CodigoPre. The result is "Si" under the same rule as in RespPreguntaMesCurso, and "No"
    ''' otherwise.
    ''' </summary>
    Function RespPreguntaOtros(ByRef CodigoPre As Integer) As String
        '--------------------------------------------------------------------------------------------------------------
        '--- Retorna el Resultado de la Respuesta de la Pregunta para el Modulo actual (CodMod)
        '-----------------------------------------------------------------------------------------------------------
        CodPre = CodigoPre

        Dim Retorno(), Mensaje As String
        Retorno = Split(MostrarRespPreMod(My.Settings.CodUsua, CodMod, CodPre), ",")

        If Retorno(0) = "1" Then
            'Muestro NO y luego pregunto si tiene el Permiso 
            If Retorno(1) = "1" Then
                'La Clave esta disponible
                Form28.ShowDialog()
                Form28.Close()
                If Autorizado = "1" Then Mensaje = "Si" Else Mensaje = "No"

            Else
                'La Clave no esta disponible
                Mensaje = "Si"
            End If

        Else
            'Continua el Proceso
            Mensaje = "No"
        End If

        Return Mensaje

    End Function



    ''' <summary>
    ''' Asks question n of the module (CodMod), then the working-month rule for the selected documents (one
    ''' outside My.Settings.MesCurso makes it ask question 5 instead of 4).
    ''' </summary>
    Function PermitidoDocumentos(ByVal Documentos As DataGridView, ByVal Pregunta As Integer, ByVal Accion As String) As Boolean
        Dim Mes As String = My.Settings.MesCurso
        For Each Fila As DataGridViewRow In Documentos.SelectedRows
            If IsDate(Fila.Cells("FechaE").Value) AndAlso Format(CDate(Fila.Cells("FechaE").Value), "yyyyMM") <> My.Settings.MesCurso Then
                Mes = Format(CDate(Fila.Cells("FechaE").Value), "yyyyMM")
            End If
        Next
        Dim Resp As String = RespPreguntaOtros(Pregunta)
        If Resp = "Si" Then
            Autorizado = "2"
            Resp = RespPreguntaMesCurso(CInt(CodMod), 4, Mes)
            Accion &= If(Mes = My.Settings.MesCurso, " del mes en curso", " de otros meses")
        End If
        If Resp = "Si" Then
            Autorizado = "2"
            Return True
        ElseIf Autorizado = "0" Then
            Autorizado = "2"
            MsgBox("El nivel de este Usuario no permite autorizar cambios", MsgBoxStyle.Critical)
        Else
            MsgBox("No tiene permiso para " & Accion, MsgBoxStyle.Critical)
        End If
        Return False
    End Function

End Module
