''' <summary>
''' Manages supplier records in SQL Server: lists and looks up rows in SAPROV, counts documents and
''' sums balances from SAACXP, stores images in SAIPRV, and creates, updates and deletes suppliers
''' from the controls of Form42. Every routine calls Conexion() before using the connection and
''' closes cnn in its Finally block. Because of this, CrearProveedorNuevo and ModificarProveedor
''' call Conexion() a second time when they hand off to GuardarImagenProveedor. Code changes go
''' through a stored procedure that this module installs itself, so Borrar_SP_CambioCodProv and then
''' CrearSPCambioCodProv must run before CambiarCodigoProveedor. Most failures are shown in a
''' message box and turned into a neutral return value instead of being rethrown.
''' </summary>
Module Proveedores

    ''' <summary>
    ''' Drops the code-change procedure only when sysobjects lists it by name, so it can run whether
    ''' or not the procedure exists. It must run before CrearSPCambioCodProv, because CREATE
    ''' PROCEDURE fails when the name is already taken.
    ''' </summary>
    Public Sub Borrar_SP_CambioCodProv()
        Conexion()

        Dim Consulta As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_ADM_CAMBCODPROV_SOLDANEX_FE') 
                 BEGIN
                 DROP PROCEDURE [dbo].[SP_ADM_CAMBCODPROV_SOLDANEX_FE]
                 END"
        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar SP Cambio CodProv", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Installs the procedure that CambiarCodigoProveedor executes. A cursor walks, in name order,
    ''' every table that has a column named CodProv. For each one it runs a dynamic UPDATE that
    ''' replaces the old code with the new one. For example, 'P1' → 'P2' rewrites matching rows in
    ''' SAPROV, SAACXP and any other such table.
    ''' </summary>
    Public Sub CrearSPCambioCodProv()
        Conexion()

        ' CREATE PROCEDURE starts the batch, as SQL Server requires. QUOTENAME brackets the table
        ' and column names. The two codes reach the dynamic UPDATE as sp_executesql parameters,
        ' not as spliced text. WITH ENCRYPTION keeps the procedure text out of the readable
        ' catalog.
        Dim Consulta As String = "CREATE PROCEDURE [dbo].[SP_ADM_CAMBCODPROV_SOLDANEX_FE] @CODPROV VARCHAR(15), @CODPROVN VARCHAR(15) WITH ENCRYPTION AS
                DECLARE @NAMECOLU VARCHAR(15)
                DECLARE @SQLQry NVARCHAR(4000)
                DECLARE @NameTable SYSNAME
                DECLARE Cur_Prov CURSOR FOR
                SELECT t.name AS table_name
                FROM sys.tables AS t
                INNER JOIN sys.columns c ON t.OBJECT_ID = c.OBJECT_ID
                WHERE c.name IN('CodProv')
                ORDER BY T.Name
                OPEN Cur_Prov 
                FETCH NEXT FROM Cur_Prov 
                INTO @NameTable 
                WHILE @@fetch_status = 0 
                BEGIN
                SET @NAMECOLU=(SELECT c.name AS column_name FROM sys.tables AS t
                INNER JOIN sys.columns c ON t.OBJECT_ID = c.OBJECT_ID
                WHERE t.name=@NameTable AND c.name IN('CodProv'))
                SET @SQLQry=N'UPDATE ' + QUOTENAME(@NameTable) + N' SET ' + QUOTENAME(@NAMECOLU) + N'=@NUEVO WHERE ' + QUOTENAME(@NAMECOLU) + N'=@VIEJO'
                EXEC sp_executesql @SQLQry, N'@NUEVO VARCHAR(15), @VIEJO VARCHAR(15)', @NUEVO=@CODPROVN, @VIEJO=@CODPROV
                FETCH NEXT FROM Cur_Prov 
                INTO @NameTable 
                END;
                CLOSE Cur_Prov 
                DEALLOCATE Cur_Prov"
        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear SP CodProv", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Starting with WHERE (1=1) lets each optional filter be appended as "AND …" without tracking
    ''' which condition comes first. CodProv_F gives an exact match. Filtro_F gives a prefix match:
    ''' "AB" becomes 'AB%' and is tested against code, ID3, Descrip and Email. The LEFT JOIN keeps
    ''' suppliers that have no SAIPRV row, returning Imagen as NULL for them. The function returns
    ''' Nothing after an error.
    ''' </summary>
    Public Function MostrarProveedores(ByRef CodProv_F As String, ByVal Filtro_F As String) As DataTable
        Dim Filtro1 As String = ""
        Dim Filtro As String = ""
        If CodProv_F <> "" Then Filtro = "AND A.CodProv=@CodProv "
        If Filtro_F <> "" Then Filtro1 = "AND (A.CodProv LIKE @Filtro OR A.ID3 LIKE @Filtro OR A.Descrip LIKE @Filtro OR A.Email LIKE @Filtro) "
        Try
            Conexion()

            cmd = New SqlClient.SqlCommand("SELECT A.*,B.Imagen FROM SAPROV A
                                  LEFT JOIN SAIPRV B ON B.CodProv=A.CodProv
                                  WHERE (1=1) " & Filtro & Filtro1)
            If CodProv_F <> "" Then cmd.Parameters.AddWithValue("@CodProv", CodProv_F)
            If Filtro_F <> "" Then cmd.Parameters.AddWithValue("@Filtro", Filtro_F & "%")

            cmd.Connection = cnn
            ' For a SELECT, ExecuteNonQuery returns -1. The If treats any nonzero value as True,
            ' so the adapter branch is the one taken, and the adapter then runs the query itself
            ' to fill the table.
            Dim arsql As Int32 = cmd.ExecuteNonQuery()
            If arsql Then
                Using dt As New DataTable
                    Using sqlda As New SqlClient.SqlDataAdapter(cmd)
                        sqlda.Fill(dt)
                        MostrarProveedores = dt
                    End Using
                End Using
            Else
                MostrarProveedores = Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar SAPROV", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MostrarProveedores = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Returns the named column of the matching SAPROV row as text. It returns "" when no row
    ''' matches or the value is NULL. A Campo that is not a SAPROV column makes the reader throw,
    ''' which shows a message titled with that name and returns "". A null code is sent as "".
    ''' </summary>
    Public Function VerCampoProveedor(ByRef CodProv_F As String, ByVal Campo As String) As String
        Conexion()

        Dim Resultado As String = ""

        Dim Consulta As String = "SELECT * FROM SAPROV WHERE CodProv=@CodProv"
        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        cmd.Parameters.AddWithValue("@CodProv", If(CodProv_F, ""))
        Try
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            If dr.Read() Then
                Resultado = dr(Campo).ToString
            End If
            Return Resultado

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar " & Campo & " de SAPROV", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' COUNT(*) always yields one row, so an unknown supplier gives "0" rather than "". On failure
    ''' it returns text beginning "Error " instead of showing a message, so callers must tell that
    ''' text apart from a number.
    ''' </summary>
    Public Function VerEdoCtasProv(ByRef CodProv As String) As String
        Conexion()

        Dim Resultado As String = ""

        Dim Consulta As String = "SELECT COUNT(*) CantDoc FROM SAACXP WHERE CodProv=@CodProv"

        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        cmd.Parameters.AddWithValue("@CodProv", If(CodProv, ""))
        Try
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            If dr.Read() Then
                Resultado = dr("CantDoc")
            End If
            Return Resultado
        Catch ex As Exception
            Return "Error " & ex.Message
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function


    ''' <summary>
    ''' Builds a new SAPROV row from Form42. A retention percentage typed with a comma, such as
    ''' "12,5", is sent as "12.5". TextBox7 is converted to Integer before the Try block, so
    ''' non-numeric text throws straight to the caller.
    ''' </summary>
    Public Sub CrearProveedorNuevo()
        Dim FechaE As String = Format(Form42.DateTimePicker1.Value, "yyyyMMdd")
        Dim PorctRet As String = Replace(Form42.TextBox6.Text, ",", ".")
        Dim DiasCred As Integer = Form42.TextBox7.Text
        Dim Activo As Integer
        Dim RetenISLR As Integer
        Dim EsMoneda As Integer

        ' The three checkboxes become the 0/1 flags stored in Activo, RetenISLR and EsMoneda.
        If Form42.CheckBox1.Checked = True Then Activo = 1 Else Activo = 0
        If Form42.CheckBox2.Checked = True Then RetenISLR = 1 Else RetenISLR = 0
        If Form42.CheckBox3.Checked = True Then EsMoneda = 1 Else EsMoneda = 0

        Conexion()

        ' Free-text fields go through Utilitarios.CadSQL and are embedded between quotes. Code,
        ' ID3, percentage, phones, email and zip code are bound as parameters. EsReten and TipoPrv
        ' store the combos' SelectedIndex, so the order of the combo items defines the stored
        ' value, and no selection stores -1. FechaE uses the yyyyMMdd form, which SQL Server reads
        ' the same way under any DATEFORMAT.
        Dim Consulta As String = "INSERT INTO SAPROV (CodProv,Descrip,ID3,Clase,PorctRet,DiasCred,Direc1,Direc2,Telef,Movil,Email,ZipCode,Observa,
                                     EsReten,TipoPrv,RetenISLR,Activo,EsMoneda,Represent,FechaE,FechaAct) 
				 VALUES (
				  @CodProv,'" & Utilitarios.CadSQL(Form42.TextBox3.Text) & "',@ID3,'" & Utilitarios.CadSQL(Form42.TextBox5.Text) & "',
                  @PorctRet,'" & DiasCred & "','" & Utilitarios.CadSQL(Form42.TextBox8.Text) & "','" & Utilitarios.CadSQL(Form42.TextBox9.Text) & "',@Telef,
                  @Movil,@Email,@ZipCode,'" & Utilitarios.CadSQL(Form42.TextBox14.Text) & "',
                  '" & Form42.ComboBox1.SelectedIndex & "','" & Form42.ComboBox2.SelectedIndex & "',
				  '" & RetenISLR & "','" & Activo & "','" & EsMoneda & "','" & Utilitarios.CadSQL(Form42.TextBox15.Text) & "',
				  '" & FechaE & "',GETDATE());"


        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        cmd.Parameters.AddWithValue("@CodProv", Form42.TextBox2.Text)
        cmd.Parameters.AddWithValue("@ID3", Form42.TextBox4.Text)
        cmd.Parameters.AddWithValue("@PorctRet", PorctRet)
        cmd.Parameters.AddWithValue("@Telef", Form42.TextBox10.Text)
        cmd.Parameters.AddWithValue("@Movil", Form42.TextBox11.Text)
        cmd.Parameters.AddWithValue("@Email", Form42.TextBox12.Text)
        cmd.Parameters.AddWithValue("@ZipCode", Form42.TextBox13.Text)
        Try
            cmd.ExecuteNonQuery()
            ' The image is written only after the insert succeeds, and it is keyed by the same
            ' code from TextBox2.
            GuardarImagenProveedor(Form42.PictureBox2.Image, Form42.TextBox2.Text)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al insertar proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same field mapping as CrearProveedorNuevo but updates the row found by CodProv_F
    ''' instead of TextBox2, so the code itself is not changed here; CambiarCodigoProveedor does
    ''' that. ImgProv_F set to Nothing clears the stored image.
    ''' </summary>
    Public Sub ModificarProveedor(ByVal CodProv_F As String, ByVal ImgProv_F As Image)
        Dim FechaE As String = Format(Form42.DateTimePicker1.Value, "yyyyMMdd")
        Dim PorctRet As String = Replace(Form42.TextBox6.Text, ",", ".")
        Dim DiasCred As Integer = Form42.TextBox7.Text
        Dim Activo As Integer
        Dim RetenISLR As Integer
        Dim EsMoneda As Integer

        If Form42.CheckBox1.Checked = True Then Activo = 1 Else Activo = 0
        If Form42.CheckBox2.Checked = True Then RetenISLR = 1 Else RetenISLR = 0
        If Form42.CheckBox3.Checked = True Then EsMoneda = 1 Else EsMoneda = 0

        Conexion()

        Dim Consulta As String = "UPDATE SAPROV SET 
                 Descrip='" & Utilitarios.CadSQL(Form42.TextBox3.Text) & "',ID3=@ID3,Clase='" & Utilitarios.CadSQL(Form42.TextBox5.Text) & "',
                 PorctRet=@PorctRet,DiasCred='" & DiasCred & "',
                 Direc1='" & Utilitarios.CadSQL(Form42.TextBox8.Text) & "',Direc2='" & Utilitarios.CadSQL(Form42.TextBox9.Text) & "',Telef=@Telef,
                 Movil=@Movil,Email=@Email,ZipCode=@ZipCode,
                 Observa='" & Utilitarios.CadSQL(Form42.TextBox14.Text) & "',
                 EsReten='" & Form42.ComboBox1.SelectedIndex & "',TipoPrv='" & Form42.ComboBox2.SelectedIndex & "',
                 RetenISLR='" & RetenISLR & "',Activo='" & Activo & "',EsMoneda='" & EsMoneda & "',
                 Represent='" & Utilitarios.CadSQL(Form42.TextBox15.Text) & "',
                 FechaE='" & FechaE & "',FechaAct=GETDATE()
                 WHERE CodProv=@CodProv;"

        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        cmd.Parameters.AddWithValue("@ID3", Form42.TextBox4.Text)
        cmd.Parameters.AddWithValue("@PorctRet", PorctRet)
        cmd.Parameters.AddWithValue("@Telef", Form42.TextBox10.Text)
        cmd.Parameters.AddWithValue("@Movil", Form42.TextBox11.Text)
        cmd.Parameters.AddWithValue("@Email", Form42.TextBox12.Text)
        cmd.Parameters.AddWithValue("@ZipCode", Form42.TextBox13.Text)
        cmd.Parameters.AddWithValue("@CodProv", If(CodProv_F, ""))
        Try
            cmd.ExecuteNonQuery()

            ' Runs only when the UPDATE did not throw, including when it matched no row.
            GuardarImagenProveedor(ImgProv_F, CodProv_F)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Upserts the supplier's SAIPRV row with MERGE on CodProv: it updates the row if one exists
    ''' and inserts one otherwise. After a successful call, a row exists for the code either way.
    ''' Both commands are prepared, but only one runs: a non-null image is converted by
    ''' Utilitarios.DevolverImagenesSQL and saved, and a null image stores NULL.
    ''' </summary>
    Public Sub GuardarImagenProveedor(ByVal ImgProv_F As Image, ByVal CodProv_F As String)
        Conexion()

        Dim ConsultaSaveImg As String =
            "MERGE SAIPRV
    USING (SELECT @CodProv AS CodProv) AS SRC ON SRC.CodProv = SAIPRV.CodProv
        WHEN MATCHED THEN
            UPDATE SET CodProv = @CodProv, Imagen = @Imagen
        WHEN NOT MATCHED THEN
            INSERT (CodProv,Imagen) VALUES (@CodProv,@Imagen);"

        Dim ConsultaRemoveImg As String =
            "MERGE SAIPRV
    USING (SELECT @CodProv AS CodProv) AS SRC ON SRC.CodProv = SAIPRV.CodProv
        WHEN MATCHED THEN
            UPDATE SET CodProv = @CodProv, Imagen = NULL
        WHEN NOT MATCHED THEN
            INSERT (CodProv,Imagen) VALUES (@CodProv,NULL);"

        Dim cmd As New SqlClient.SqlCommand(ConsultaSaveImg, Conex.cnn)
        Dim cmd1 As New SqlClient.SqlCommand(ConsultaRemoveImg, Conex.cnn)

        Try
            If (ImgProv_F IsNot Nothing) Then
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CodProv", CodProv_F)
                cmd.Parameters.AddWithValue("@Imagen", Utilitarios.DevolverImagenesSQL(ImgProv_F))
                cmd.ExecuteNonQuery()
            Else
                cmd1.Parameters.Clear()
                cmd1.Parameters.AddWithValue("@CodProv", CodProv_F)
                cmd1.ExecuteNonQuery()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar imagen proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes every supplier selected in DatosProv. For each code, one batch clears SAEPRV and
    ''' SAIPRV and removes the SAPROV row last. The loop stops at the first failure, and suppliers
    ''' deleted before it stay deleted.
    ''' </summary>
    Public Sub BorrarProveedor()
        Conexion()

        Dim Consulta As String = "DELETE FROM SAEPRV WHERE (CodProv=@CodProv)
                  DELETE FROM SAIPRV WHERE (CodProv=@CodProv)
                  DELETE FROM SAPROV WHERE (CodProv=@CodProv);"

        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        Try
            For i As Integer = 0 To Form42.DatosProv.SelectedRows.Count - 1
                Dim row As DataGridViewRow = Form42.DatosProv.SelectedRows(i)
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CodProv", Convert.ToString(row.Cells("CodProv").Value))
                cmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns "DISPONIBLE" when no SAPROV row has the code. Otherwise it returns a message that
    ''' includes the existing Descrip. It returns Nothing after a database error.
    ''' </summary>
    Public Function ComprobarCodProv(ByRef CodProv As String) As String
        Conexion()

        Dim Resultado As String = ""
        Dim Descrip As String = ""

        Dim Consulta As String = "SELECT CodProv,Descrip FROM SAPROV WHERE CodProv=@CodProv"
        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        cmd.Parameters.AddWithValue("@CodProv", If(CodProv, ""))
        Try
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            If dr.Read() Then
                ' Resultado takes the code only when a row was read, so the comparison below tells
                ' "found" from "not found".
                Resultado = CodProv
                Descrip = dr("Descrip")
            End If
            If Resultado = CodProv Then Resultado = "Ya existe un cliente con este codigo (" & Descrip & ")" Else Resultado = "DISPONIBLE"
            Return Resultado

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al comprobar codigo de proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' Executes the procedure installed by CrearSPCambioCodProv, which must already exist. That
    ''' procedure declares both codes as VARCHAR(15).
    ''' </summary>
    Public Sub CambiarCodigoProveedor(ByVal CodProv As String, ByVal CodProvN As String)
        Conexion()

        Dim Consulta As String = "EXEC SP_ADM_CAMBCODPROV_SOLDANEX_FE @CodProv,@CodProvN;"
        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        cmd.Parameters.AddWithValue("@CodProv", If(CodProv, ""))
        cmd.Parameters.AddWithValue("@CodProvN", If(CodProvN, ""))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al cambiar codigo de proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns "Saldo Anticipos SaldoRef" separated by spaces. Saldo sums positive Saldo for
    ''' TipoCxP=10, Anticipos sums positive Saldo for TipoCxP=50, and SaldoRef sums positive
    ''' SaldoMEx for TipoCxP=10. ISNULL turns a supplier with no rows into 0 for each sum. The
    ''' decimals are concatenated with the current culture's formatting. An error returns "0 0 0",
    ''' so splitting on spaces still gives three parts.
    ''' </summary>
    Public Function VerSaldosProveedor(ByRef CodProv_F As String) As String
        Conexion()

        Dim Resultado As String = ""
        ' WITH (NOLOCK) reads SAACXP without waiting for locks held by other transactions.
        Dim Consulta As String = "SET DATEFORMAT YMD;
                 DECLARE @SALDR DECIMAL(18,2)
                 DECLARE @SALDO DECIMAL(18,2)
                 DECLARE @ANTIC DECIMAL(18,2)
                 DECLARE @CODPROV VARCHAR(20)
                 SET @CODPROV=@PCODPROV
                 SET @SALDR=CAST((SELECT ISNULL(SUM(SaldoMEx),0) FROM SAACXP WITH (NOLOCK) WHERE (CodProv=@CODPROV) AND (SaldoMEx>0) AND TipoCxP=10) AS DECIMAL(18,2))
                 SET @SALDO=CAST((SELECT ISNULL(SUM(Saldo),0)    FROM SAACXP WITH (NOLOCK) WHERE (CodProv=@CODPROV) AND (Saldo>0)    AND TipoCxP=10) AS DECIMAL(18,2))
                 SET @ANTIC=CAST((SELECT ISNULL(SUM(Saldo),0)    FROM SAACXP WITH (NOLOCK) WHERE (CodProv=@CODPROV) AND (Saldo>0)    AND TipoCxP=50) AS DECIMAL(18,2))
                 SELECT @CODPROV CodProv,@SALDO Saldo,@ANTIC Anticipos,@SALDR SaldoRef"

        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        cmd.Parameters.AddWithValue("@PCODPROV", If(CodProv_F, ""))
        Try
            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            If dr.Read() Then
                Resultado = dr("Saldo") & " " & dr("Anticipos") & " " & dr("SaldoRef")
            End If
            Return Resultado
        Catch ex As Exception
            Return "0 0 0"
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    Public Sub CrearProveedorBasico(ByRef CodProv_F As String, ByVal Descrip_F As String)
        Conexion()

        Dim Error_F As Integer = 0
        Dim Descrip As String = ""
        ' SERIALIZABLE keeps the key range read by the lookup locked until commit, so another
        ' session cannot insert the same code between the check and the INSERT. When no row
        ' matches, @CODPROV2 stays NULL, the equality test is not true, and the ELSE branch
        ' inserts.
        Dim Consulta As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION PROVEEDOR
SET DATEFORMAT YMD;
    DECLARE 
        @NUMERRORS INT,
        @CODPROV1   VARCHAR(20),
        @CODPROV2   VARCHAR(20),
        @DESCRIP1   VARCHAR(60),
        @DESCRIP2   VARCHAR(60);
    SET @NUMERRORS=0;
    SET @CODPROV1=@PCODPROV;
    SET @DESCRIP1=@PDESCRIP;
    SELECT @CODPROV2=CodProv,@DESCRIP2=Descrip FROM SAPROV WHERE CodProv=@CODPROV1
        IF @CODPROV1=@CODPROV2
            BEGIN
                SET @NUMERRORS=1004;
            END
        ELSE
            BEGIN
                INSERT INTO SAPROV(CodProv,Descrip,ID3,Activo,EsMoneda) VALUES(@CODPROV1,@DESCRIP1,@CODPROV1,1,1)
                SET @NUMERRORS=@NUMERRORS+@@ERROR;
            END;
IF @NUMERRORS>0
   ROLLBACK TRANSACTION PROVEEDOR;
ELSE
   COMMIT TRANSACTION PROVEEDOR;
SELECT @NUMERRORS AS ERROR,@DESCRIP2 AS Descrip"

        Dim cmd As New SqlClient.SqlCommand(Consulta, Conex.cnn)
        cmd.Parameters.AddWithValue("@PCODPROV", If(CodProv_F, ""))
        cmd.Parameters.AddWithValue("@PDESCRIP", If(Descrip_F, ""))

        Try

            Dim dr As SqlClient.SqlDataReader = cmd.ExecuteReader
            If dr.Read Then
                ' A fresh insert returns Descrip as NULL, which ToString turns into "". A
                ' duplicate returns the existing supplier's name.
                Error_F = dr("ERROR").ToString
                Descrip = dr("Descrip").ToString
            End If
            ' Each outcome other than 0 is raised as an ArgumentException so that the Catch below
            ' shows it under the same title as database errors.
            If Error_F = 1004 Then
                Throw New System.ArgumentException("Ya existe un proveedor con estas caracteristicas con nombre " & vbCrLf & Descrip & "!!!")
            ElseIf Error_F > 0 And Error_F <> 1004 Then
                Throw New System.ArgumentException("Error ejecutando acción en base de datos!!!")
            Else
                MsgBox("Proveedor " & Descrip_F & " creado con éxito", MsgBoxStyle.Information)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al crear proveedor", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try

    End Sub

End Module
