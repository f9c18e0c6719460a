' Installs and removes the SQL Server objects that number IVA and ISLR retention documents stored
' in SAACXP. A TallyTable of consecutive integers is joined to views that read each retention's
' number from NumeroD, which gives one row per number with the unused ones marked 'DISPONIBLE'.
' Two functions pick the lowest free number in the current period. Insert and delete triggers on
' SAACXP write that pick into SACORRELSIS. Every method calls Conexion(), runs one batch on the
' shared cnn, shows any error in a MessageBox without rethrowing, and closes cnn if it is open.
Imports System.Data.SqlClient
Module Retenciones
    ''' <summary>
    ''' Drops functions before the views and triggers that call them, which SQL Server allows
    ''' because none of these objects is created WITH SCHEMABINDING. Each call reports its own error
    ''' and the next call still runs. TallyTable is not dropped, so its rows survive a
    ''' drop-and-create cycle.
    ''' </summary>
    Public Sub Borrar_V_F_T_Retenciones()
        BorrarFuncionRetencionesIVA()
        BorrarFuncionRetencionesISLR()
        BorrarFuncionSoloNumeros()
        BorrarVistaRetencionesIVA()
        BorrarVistaRetencionesISLR()
        BorrarVistaRetenDisponIVA()
        BorrarVistaRetenDisponISLR()
        BorrarTriggerRetencionesIVA()
        BorrarTriggerRetencionesISLR()
    End Sub
    ''' <summary>
    ''' Order matters. CREATE VIEW needs the objects it reads to exist, so TallyTable and
    ''' FN_SoloNum_SOLDANEX come before the views, and the two base views come before the DISPONIBLE
    ''' views that join them. The triggers come last, because they call the numbering functions.
    ''' None of the CREATE statements checks for an existing object, so run Borrar_V_F_T_Retenciones
    ''' first.
    ''' </summary>
    Public Sub Crear_V_F_T_Retenciones()
        CrearTallyTable()
        CrearFuncionRetencionesIVA()
        CrearFuncionRetencionesISLR()
        CrearFuncionSoloNumeros()
        CrearVistaRetencionesIVA()
        CrearVistaRetencionesISLR()
        CrearVistaRetenDisponIVA()
        CrearVistaRetenDisponISLR()
        CrearTriggerDelRetencionesIVA()
        CrearTriggerDelRetencionesISLR()
        CrearTriggerInsRetencionesIVA()
        CrearTriggerInsRetencionesISLR()
    End Sub

    Public Sub CrearTallyTable()
        Conexion()
        ' @IMax stays 100000 unless PrxRetenIVA reaches 99950, in which case 100000 is added to
        ' it. For example, a counter of 99960 gives 199960. A NULL counter makes the IIF test
        ' unknown, which leaves 100000. The second block also runs right after the table is
        ' created, but then @IMin is @IMax+1 and nothing is inserted. On an existing table it only
        ' appends IDs above the current maximum.
        Dim strSql As String = "SET DATEFORMAT YMD;
DECLARE @IMin INT = 1
DECLARE @IMax INT = 100000
DECLARE @IMaxIva INT = (SELECT TOP 1 ValueInt FROM SACORRELSIS WITH(NOLOCK) WHERE FieldName='PrxRetenIVA')
SET @IMax=(IIF(@IMaxIva>=(@IMax-50),@IMaxIva+@IMax,@IMax))
IF OBJECT_ID (N'dbo.TallyTable', N'U') IS NULL
	BEGIN
		CREATE TABLE dbo.TallyTable(ID INT NOT NULL, PRIMARY KEY(ID));
		WHILE @IMin<=@IMax
			BEGIN
				INSERT INTO dbo.TallyTable VALUES (@IMin)
				SET @IMin=@IMin+1
			END
	END;
IF OBJECT_ID (N'dbo.TallyTable', N'U') IS NOT NULL
	BEGIN
		SET @IMin=(SELECT ISNULL(MAX(ID),0)+1 FROM TallyTable)
			IF @IMin < @IMax
				WHILE @IMin<=@IMax
					BEGIN
						INSERT INTO dbo.TallyTable VALUES (@IMin)
						SET @IMin=@IMin+1
					END
	END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Dim timeout As Integer
        ' A long limit of 1800 seconds is set because a fresh table is filled with up to 100000
        ' single-row INSERTs.
        timeout = 1800
        cmd.CommandType = CommandType.Text
        cmd.CommandTimeout = timeout
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear TallyTable", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Closing only when open leaves cnn reusable by the next method, which calls
            ' Conexion() again.
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Views, functions and triggers are all dropped with the same pattern. Because of the
    ''' existence check, running it on a database that lacks the object does nothing.
    ''' </summary>
    Public Sub BorrarVistaRetencionesIVA()
        Conexion()
        ' The sysobjects lookup matches by name only, whatever the object type.
        Dim strSql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_RETIVACXP_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_RETIVACXP_SOLDANEX_FE]
                 END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Borrar Vista RetencionesIVA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Sub BorrarVistaRetencionesISLR()
        Conexion()
        Dim strSql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_RETISLRCXP_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_RETISLRCXP_SOLDANEX_FE] 
                 END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Borrar Vista RetencionesISLR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Sub BorrarVistaRetenDisponIVA()
        Conexion()
        Dim strSql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_RETDISPON_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_RETDISPON_SOLDANEX_FE]
                 END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Borrar Vista ReteDisponIVA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Sub BorrarVistaRetenDisponISLR()
        Conexion()
        Dim strSql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_RETDISPONISLR_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_RETDISPONISLR_SOLDANEX_FE]
                 END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Borrar Vista ReteDisponISLR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Dropping this function does not drop the IVA triggers that execute it. Those triggers would
    ''' fail at run time until the function is created again.
    ''' </summary>
    Public Sub BorrarFuncionRetencionesIVA()
        Conexion()
        Dim strSql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='FN_CorrelRetIva_SOLDANEX_FE')
                   BEGIN
                   DROP FUNCTION [dbo].[FN_CorrelRetIva_SOLDANEX_FE]
                   END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Borrar Funcion RetencionesIVA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Sub BorrarFuncionRetencionesISLR()
        Conexion()
        Dim strSql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='FN_CorrelRetISLR_SOLDANEX_FE')
                   BEGIN
                   DROP FUNCTION [dbo].[FN_CorrelRetISLR_SOLDANEX_FE]
                   END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Borrar Funcion RetencionesISLR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' The two retention views call FN_SoloNum_SOLDANEX, so those views fail when read until it is
    ''' recreated.
    ''' </summary>
    Public Sub BorrarFuncionSoloNumeros()
        Conexion()
        Dim strSql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='FN_SoloNum_SOLDANEX')
                   BEGIN
                   DROP FUNCTION [dbo].[FN_SoloNum_SOLDANEX]
                   END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Borrar Funcion FN_SoloNum_SOLDANEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Drops both the DELETE and the INSERT trigger for IVA in one batch. Each drop has its own
    ''' existence check, so either one may be missing.
    ''' </summary>
    Public Sub BorrarTriggerRetencionesIVA()
        Conexion()
        Dim strSql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='TR_ADM_CORRELRETIVA_DEL_SOLDANEX_FE')
                   BEGIN
                   DROP TRIGGER [dbo].[TR_ADM_CORRELRETIVA_DEL_SOLDANEX_FE]
                   END;
                   IF EXISTS (SELECT * FROM sysobjects WHERE name='TR_ADM_CORRELRETIVA_INS_SOLDANEX_FE')
                   BEGIN
                   DROP TRIGGER [dbo].[TR_ADM_CORRELRETIVA_INS_SOLDANEX_FE]
                   END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Borrar Trigger RetencionesIVA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same as the IVA pair, for the ISLR DELETE and INSERT triggers.
    ''' </summary>
    Public Sub BorrarTriggerRetencionesISLR()
        Conexion()
        Dim strSql As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='TR_ADM_CORRELRETISLR_DEL_SOLDANEX_FE')
                   BEGIN
                   DROP TRIGGER [dbo].[TR_ADM_CORRELRETISLR_DEL_SOLDANEX_FE]
                   END;
                   IF EXISTS (SELECT * FROM sysobjects WHERE name='TR_ADM_CORRELRETISLR_INS_SOLDANEX_FE')
                   BEGIN
                   DROP TRIGGER [dbo].[TR_ADM_CORRELRETISLR_INS_SOLDANEX_FE]
                   END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Borrar Trigger RetencionesISLR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub

    Public Sub CrearVistaRetencionesIVA()
        Conexion()
        ' NroReten drops every non-digit from NumeroD, skips the first six digits and reads up to
        ' the next eight. Example: digits '99999900000042' give 42. Types 81 and 82 are the IVA
        ' retentions. FN_CorrelRetIva_SOLDANEX_FE and the IVA triggers use the same pair. MesCurso
        ' is 'yyyyMM'.
        Dim strSql As String = "CREATE VIEW [dbo].[VW_ADM_RETIVACXP_SOLDANEX_FE] WITH ENCRYPTION AS
                 SELECT CAST(SUBSTRING(dbo.FN_SoloNum_SOLDANEX (NumeroD),7,8) AS INT) NroReten,FORMAT(FechaE,'yyyyMM') MesCurso,NumeroN,NumeroD,TipoCxP,Document,FechaE
                 FROM SAACXP WHERE TipoCxP IN(81,82);"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Vista RetencionesIVA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Lists ISLR retentions: types 21 and 31 flagged EsReten=1, the same filter the ISLR triggers
    ''' test.
    ''' </summary>
    Public Sub CrearVistaRetencionesISLR()
        Conexion()
        ' Unlike the IVA view, every digit of NumeroD becomes the number: '00000123' gives 123.
        ' The digits must fit an INT, or reading the view raises a conversion error.
        Dim strSql As String = "CREATE VIEW [dbo].[VW_ADM_RETISLRCXP_SOLDANEX_FE] WITH ENCRYPTION AS
				 SELECT CONVERT(INT ,dbo.FN_SoloNum_SOLDANEX (NumeroD)) NroReten,FORMAT(FechaE,'yyyyMM') MesCurso,NumeroN,NumeroD,TipoCxP,Document,FechaE
                 FROM SAACXP WHERE TipoCxP IN(21,31) AND EsReten=1"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Vista RetencionesISLR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Must run after TallyTable and the IVA view exist, since the view joins both.
    ''' </summary>
    Public Sub CrearVistaRetenDisponIVA()
        Conexion()
        ' Yields one row per TallyTable ID from 1 up to the larger of the highest used NroReten +
        ' 1 and PrxRetenIVA. Used IDs show their number and MesCurso; others show 'DISPONIBLE', ''
        ' and a NULL FechaE. Example: used 1, 2 and 4 with PrxRetenIVA 5 give rows 1 to 5, where 3
        ' and 5 are DISPONIBLE. A number used twice produces two rows. With no retentions, MAX is
        ' NULL, the upper bound is NULL and the view is empty.
        Dim strSql As String = "CREATE VIEW [dbo].[VW_ADM_RETDISPON_SOLDANEX_FE] WITH ENCRYPTION AS
                 SELECT A.ID,ISNULL(CONVERT(VARCHAR(20),B.NroReten),'DISPONIBLE') NroDisp,ISNULL(B.MesCurso,'') MesCurso,B.FechaE
                 FROM TallyTable A
                 LEFT JOIN VW_ADM_RETIVACXP_SOLDANEX_FE B ON B.NRORETEN=A.ID
                 WHERE A.ID BETWEEN '1' AND (
                 CASE WHEN
                 (SELECT MAX(NroReten)+1 FROM VW_ADM_RETIVACXP_SOLDANEX_FE)<(SELECT valueint FROM SACORRELSIS WHERE FieldName='PrxRetenIVA')
                 THEN
                 (SELECT valueint FROM SACORRELSIS WHERE FieldName='PrxRetenIVA')
                 ELSE
                 (SELECT MAX(NroReten)+1 FROM VW_ADM_RETIVACXP_SOLDANEX_FE)
                 END);"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Vista RetenDisponIVA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ISLR counterpart of the DISPONIBLE view, bounded by PrxImpue instead of PrxRetenIVA.
    ''' </summary>
    Public Sub CrearVistaRetenDisponISLR()
        Conexion()
        Dim strSql As String = "CREATE VIEW [dbo].[VW_ADM_RETDISPONISLR_SOLDANEX_FE] WITH ENCRYPTION AS
			     SELECT A.ID,ISNULL(CONVERT(VARCHAR(20),B.NroReten),'DISPONIBLE') NroDisp,ISNULL(B.MesCurso,'') MesCurso,B.FechaE
                 FROM TallyTable A
                 LEFT JOIN VW_ADM_RETISLRCXP_SOLDANEX_FE B ON B.NRORETEN=A.ID
                 WHERE A.ID BETWEEN '1' AND (
                 CASE WHEN
                 (SELECT MAX(NroReten)+1 FROM VW_ADM_RETISLRCXP_SOLDANEX_FE)<(SELECT valueint FROM SACORRELSIS WHERE FieldName='PrxImpue')
                 THEN
                 (SELECT valueint FROM SACORRELSIS WHERE FieldName='PrxImpue')
                 ELSE
               	 (SELECT MAX(NroReten)+1 FROM VW_ADM_RETISLRCXP_SOLDANEX_FE)
                 END);"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Vista RetenDisponISLR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Must be created after VW_ADM_RETDISPON_SOLDANEX_FE, and before the IVA triggers, which
    ''' execute it.
    ''' </summary>
    Public Sub CrearFuncionRetencionesIVA()
        Conexion()
        ' The window runs from the first day of @MesCurso ('yyyyMM' + '01') to the last second of
        ' the month of GETDATE(). @DESDE is the lowest used ID dated in that window, since
        ' DISPONIBLE rows have no FechaE. @HASTA is the larger of the highest such ID and
        ' PrxRetenIVA. The lowest DISPONIBLE ID between them is returned. Example: 11 and 13 used
        ' this period, counter 14, view 1 to 14: 12 is returned. Once 12 is used, 14 is returned.
        ' With nothing dated in the window, @DESDE is NULL, so the view's top ID (or the counter
        ' when it is empty) is returned.
        Dim strSql As String = "CREATE FUNCTION FN_CorrelRetIva_SOLDANEX_FE (   
    @MesCurso VARCHAR(6)) 
        RETURNS INT WITH ENCRYPTION AS
            BEGIN
	            DECLARE @CORREL VARCHAR(20)
	            DECLARE @FechaMin DATETIME
	            DECLARE @FechaMax DATETIME
	            DECLARE @CORRELACT INT
	            DECLARE @DESDE INT
	            DECLARE @HASTA INT
		            SET @CORRELACT=(SELECT TOP 1 ValueInt FROM SACORRELSIS WITH(NOLOCK) WHERE FieldName='PrxRetenIVA')
		            SET @FechaMin=(@MesCurso + '01')
		            SET @FechaMax= DATEADD(s,-1,DATEADD(mm, DATEDIFF(m,0,GETDATE())+1,0))
		            SET @DESDE=(SELECT MIN(ID) FROM VW_ADM_RETDISPON_SOLDANEX_FE WHERE FECHAE>= @FechaMin AND FECHAE<=@FechaMax)
		            SET @HASTA=(SELECT IIF(MAX(ID)<@CORRELACT,@CORRELACT,MAX(ID)) FROM VW_ADM_RETDISPON_SOLDANEX_FE WHERE FECHAE>= @FechaMin AND FECHAE<=@FechaMax)
                IF NOT EXISTS (SELECT ID FROM VW_ADM_RETDISPON_SOLDANEX_FE WHERE ID BETWEEN @DESDE AND @HASTA AND NroDisp='DISPONIBLE') 
                    SELECT @CORREL = ISNULL(MAX(ID),@CORRELACT) FROM VW_ADM_RETDISPON_SOLDANEX_FE
                ELSE
                    SELECT @CORREL = MIN(ID) FROM VW_ADM_RETDISPON_SOLDANEX_FE WHERE ID BETWEEN @DESDE AND @HASTA AND NroDisp='DISPONIBLE'
                RETURN @CORREL;
            END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Funcion RetencionesIVA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    Public Sub CrearFuncionRetencionesISLR()
        Conexion()
        ' Same search as FN_CorrelRetIva_SOLDANEX_FE, using the ISLR DISPONIBLE view and PrxImpue.
        Dim strSql As String = "CREATE FUNCTION FN_CorrelRetISLR_SOLDANEX_FE    
                    (@MesCurso VARCHAR(6)) RETURNS INT WITH ENCRYPTION AS
                    BEGIN
                    DECLARE @CORREL DECIMAL(14,2)
                    DECLARE @FechaMin DATETIME
                    DECLARE @FechaMax DATETIME
                    DECLARE @DESDE INT
                    DECLARE @HASTA INT
                    SET @FechaMin=(@MesCurso + '01')
                    SET @FechaMax= DATEADD(s,-1,DATEADD(mm, DATEDIFF(m,0,GETDATE())+1,0))
                    SET @DESDE=(SELECT MIN(ID) FROM VW_ADM_RETDISPONISLR_SOLDANEX_FE WHERE FECHAE>= @FechaMin AND FECHAE<=@FechaMax)
                    SET @HASTA=(SELECT 
                    CASE WHEN
                    MAX(ID) < (SELECT valueint FROM SACORRELSIS WHERE FieldName='PrxImpue') THEN
                    (SELECT valueint FROM SACORRELSIS WHERE FieldName='PrxImpue')
                    ELSE MAX(ID) END
                    FROM VW_ADM_RETDISPONISLR_SOLDANEX_FE WHERE FECHAE>= @FechaMin AND FECHAE<=@FechaMax)
                    IF NOT EXISTS (SELECT ID FROM VW_ADM_RETDISPONISLR_SOLDANEX_FE WHERE ID BETWEEN @DESDE AND @HASTA AND NroDisp='DISPONIBLE') 
                    BEGIN
                    SELECT @CORREL = ISNULL(MAX(ID),(SELECT valueint FROM SACORRELSIS WHERE FieldName='PrxImpue')) FROM VW_ADM_RETDISPONISLR_SOLDANEX_FE
                    END
                    ELSE
                    BEGIN
                    SELECT @CORREL =MIN(ID) FROM VW_ADM_RETDISPONISLR_SOLDANEX_FE WHERE ID BETWEEN @DESDE AND @HASTA AND NroDisp='DISPONIBLE'
                    END
                    RETURN @CORREL;
                    END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Funcion RetencionesISLR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Used by both retention views to turn NumeroD into a digit string before it is converted to a
    ''' number.
    ''' </summary>
    Public Sub CrearFuncionSoloNumeros()
        Conexion()
        ' Removes one non-digit per pass until PATINDEX finds none, so 'A-12/3' becomes '123'
        ' after three passes. Input is cut to 256 characters by the parameter type. A NULL input
        ' makes PATINDEX NULL, the loop is skipped, and ISNULL returns '0'.
        Dim strSql As String = "CREATE FUNCTION dbo.FN_SoloNum_SOLDANEX
                   (@StrAlphaNumeric VARCHAR(256))
                   RETURNS VARCHAR(256)
                   WITH ENCRYPTION AS
                   BEGIN
                   DECLARE @intAlpha INT
                   SET @intAlpha = PATINDEX('%[^0-9]%', @StrAlphaNumeric)
                   BEGIN
                   WHILE @intAlpha > 0
                   BEGIN
                   SET @StrAlphaNumeric = STUFF(@strAlphaNumeric, @intAlpha, 1, '' )
                   SET @intAlpha = PATINDEX('%[^0-9]%', @StrAlphaNumeric )
                   END
                   END
                   RETURN ISNULL(@StrAlphaNumeric,0)
                   END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Funcion SoloNum_SOLDANEX", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Must follow FN_CorrelRetIva_SOLDANEX_FE, because the trigger executes it on every qualifying
    ''' delete.
    ''' </summary>
    Public Sub CrearTriggerDelRetencionesIVA()
        Conexion()
        ' Fires once per DELETE statement, not per row. If any deleted row is an IVA retention
        ' (81/82), it recomputes the next number for SACONF's MesCurso and stores it in
        ' PrxRetenIVA, so a freed number is offered again. SACONF must yield a single row, or the
        ' subquery fails and so does the DELETE.
        Dim strSql As String = "CREATE TRIGGER TR_ADM_CORRELRETIVA_DEL_SOLDANEX_FE ON SAACXP  
                   AFTER DELETE  
                   AS  
                   IF EXISTS (SELECT * FROM DELETED    
                              WHERE TIPOCXP IN ('81','82')) 
                   BEGIN  
                   DECLARE @MESCURSO AS VARCHAR(8)
                   DECLARE @NRORETEN AS INT
                   SET @MESCURSO=(SELECT MESCURSO FROM SACONF)
                   EXEC @NRORETEN=FN_CorrelRetIva_SOLDANEX_FE @MESCURSO
                   UPDATE SACORRELSIS SET ValueInt=@NRORETEN WHERE FieldName='PrxRetenIVA'
                   END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Trigger RetencionesIVA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ISLR version of the delete trigger. It is guarded by the same 21/31 and EsReten=1 filter as
    ''' the ISLR view, and it writes PrxImpue.
    ''' </summary>
    Public Sub CrearTriggerDelRetencionesISLR()
        Conexion()
        Dim strSql As String = "CREATE TRIGGER TR_ADM_CORRELRETISLR_DEL_SOLDANEX_FE ON SAACXP  
                   AFTER DELETE  
                   AS  
                   IF EXISTS (SELECT * FROM DELETED    
                              WHERE TIPOCXP IN ('21','31') AND EsReten=1) 
                   BEGIN  
                   DECLARE @MESCURSO AS VARCHAR(8)
                   DECLARE @NRORETEN AS INT
                   SET @MESCURSO=(SELECT MESCURSO FROM SACONF)
                   EXEC @NRORETEN=FN_CorrelRetISLR_SOLDANEX_FE @MESCURSO
                   UPDATE SACORRELSIS SET ValueInt=@NRORETEN WHERE FieldName='PrxImpue'
                   END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Trigger RetencionesISLR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs within the same statement as the insert, so a failure in the function or in the
    ''' SACORRELSIS update rolls back the insert with it.
    ''' </summary>
    Public Sub CrearTriggerInsRetencionesIVA()
        Conexion()
        ' Joins INSERTED back to SAACXP on NROUNICO and tests the type on the table row. Once the
        ' new retention occupies its number, the function moves PrxRetenIVA to the next gap, or to
        ' the number after the highest.
        Dim strSql As String = "CREATE TRIGGER TR_ADM_CORRELRETIVA_INS_SOLDANEX_FE ON SAACXP  
                   AFTER INSERT  
                   AS  
                   IF EXISTS (SELECT * FROM SAACXP A   
                              JOIN INSERTED B   
                              ON A.NROUNICO = B.NROUNICO   
                              WHERE A.TIPOCXP IN ('81','82')) 
                   BEGIN  
                   DECLARE @MESCURSO AS VARCHAR(8)
                   DECLARE @NRORETEN AS INT
                   SET @MESCURSO=(SELECT MESCURSO FROM SACONF)
                   EXEC @NRORETEN=FN_CorrelRetIva_SOLDANEX_FE @MESCURSO
                   UPDATE SACORRELSIS SET ValueInt=@NRORETEN WHERE FieldName='PrxRetenIVA'
                   END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Trigger InsRetencionesIVA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' ISLR counterpart of the insert trigger, guarded by types 21/31 with EsReten=1.
    ''' </summary>
    Public Sub CrearTriggerInsRetencionesISLR()
        Conexion()
        ' Uses the same recompute-and-store step as the delete trigger. It runs
        ' FN_CorrelRetISLR_SOLDANEX_FE for SACONF's MesCurso and writes the result to PrxImpue.
        Dim strSql As String = "CREATE TRIGGER TR_ADM_CORRELRETISLR_INS_SOLDANEX_FE ON SAACXP  
                   AFTER INSERT  
                   AS  
                   IF EXISTS (SELECT * FROM SAACXP A   
                              JOIN INSERTED B   
                              ON A.NROUNICO = B.NROUNICO   
                              WHERE A.TIPOCXP IN ('21','31') AND A.EsReten=1) 
                   BEGIN  
                   DECLARE @MESCURSO AS VARCHAR(8)
                   DECLARE @NRORETEN AS INT
                   SET @MESCURSO=(SELECT MESCURSO FROM SACONF)
                   EXEC @NRORETEN=FN_CorrelRetISLR_SOLDANEX_FE @MESCURSO
                   UPDATE SACORRELSIS SET ValueInt=@NRORETEN WHERE FieldName='PrxImpue'
                   END;"
        Dim cmd As New SqlCommand(strSql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch s As Exception
            MessageBox.Show(s.Message, "Error al Crear Trigger InsRetencionesISLR", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If (cnn.State = ConnectionState.Open) Then
                cnn.Close()
            End If
        End Try
    End Sub
End Module
