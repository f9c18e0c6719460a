Imports System.Data.SqlClient
Module Clientes
    Public Seleccion As String
    Public CodClie As String
    Public DesClie As String
    Public ImagClie As Image
    ''' <summary>
    ''' Checking sysobjects by name lets this run when the procedure is missing, so install can
    ''' always drop before it creates. CREATE would fail if the object were still there.
    ''' </summary>
    Public Sub Borrar_SP_CambioCodClie()
        Conexion()
        Dim Qry1 As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_ADM_CAMBCODCLIE_SOLDANEX_FE') 
                 BEGIN
                 DROP PROCEDURE [dbo].[SP_ADM_CAMBCODCLIE_SOLDANEX_FE]
                 END"
        Dim Cmd As New SqlCommand(Qry1, cnn)
        Try
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Procedimiento A. Camibio CodClie", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the procedure drop. Run it before CrearVistaSaclieFE.
    ''' </summary>
    Public Sub BorrarVistaSaclieFE()
        Conexion()
        Dim Qry1 As String = "IF EXISTS (SELECT * FROM sysobjects WHERE name='VW_ADM_SACLIE_SOLDANEX_FE') 
                 BEGIN
                 DROP VIEW [dbo].[VW_ADM_SACLIE_SOLDANEX_FE]
                 END"
        Dim Cmd As New SqlCommand(Qry1, cnn)
        Try
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar Vista Clientes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    Public Sub CrearSPCambioCodClie()
        Conexion()
        ' The procedure renames a customer code in every table that has a column named CodClie,
        ' found at run time from sys.tables and sys.columns and visited in table-name order. In
        ' SACLIE it also rewrites CodAlte references to the old code. No transaction wraps the
        ' loop, so an error partway leaves the tables already visited with the new code. Both
        ' codes are VARCHAR(15), and SQL Server cuts longer values to 15 characters without an
        ' error.
        Dim Qry1 As String = "CREATE PROCEDURE [dbo].[SP_ADM_CAMBCODCLIE_SOLDANEX_FE] @CODCLIE VARCHAR(15), @CODCLIEN VARCHAR(15) AS
                DECLARE @NAMECOLU VARCHAR(15)
                DECLARE @SQLQry NVARCHAR(4000)
                DECLARE @NameTable SYSNAME
                DECLARE Cur_Clie CURSOR FOR
                SELECT t.name AS table_name
                FROM sys.tables AS t
                INNER JOIN sys.columns c ON t.OBJECT_ID = c.OBJECT_ID
                WHERE c.name IN('CodClie')
                ORDER BY T.Name
                OPEN Cur_Clie 
                FETCH NEXT FROM Cur_Clie 
                INTO @NameTable 
                WHILE @@fetch_status = 0 
                BEGIN
                IF @NameTable='SACLIE'
				BEGIN
				UPDATE SACLIE SET CodAlte=@CODCLIEN WHERE CodAlte=@CODCLIE 
				END;
                SET @NAMECOLU=(SELECT c.name AS column_name FROM sys.tables AS t
                INNER JOIN sys.columns c ON t.OBJECT_ID = c.OBJECT_ID
                WHERE t.name=@NameTable AND c.name IN('CodClie'))
                SET @SQLQry=N'UPDATE ' + QUOTENAME(@NameTable)  + N' SET '+ QUOTENAME(@NAMECOLU) + N'=@CODCLIEN WHERE ' + QUOTENAME(@NAMECOLU) + N'=@CODCLIE'
                EXEC sp_executesql @SQLQry, N'@CODCLIE VARCHAR(15), @CODCLIEN VARCHAR(15)', @CODCLIE, @CODCLIEN
                FETCH NEXT FROM Cur_Clie 
                INTO @NameTable 
                END;
                CLOSE Cur_Clie 
                DEALLOCATE Cur_Clie"
        Dim Cmd As New SqlCommand(Qry1, cnn)
        Try
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Procedimiento A. CodClie", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    Public Sub CrearVistaSaclieFE()
        Conexion()
        ' LEFT JOINs keep customers that have no zone, vendor, agreement, alternate customer or
        ' picture, with NULL in those columns. The SACLIE self-join gives DesCxC, the name of the
        ' customer whose code sits in CodAlte. A NULL FechaE shows as the current date, and money
        ' columns are rounded to 2 decimals.
        Dim Qry1 As String = "CREATE VIEW [dbo].[VW_ADM_SACLIE_SOLDANEX_FE] AS   
                 SELECT A.CodClie,A.Descrip,A.ID3,A.Activo,A.Clase,A.Represent,A.Direc1,A.Direc2,A.ZipCode,
                 A.Telef,A.Movil,A.Email,ISNULL(A.FechaE,GETDATE()) FechaE,
                 A.CodZona,B.Descrip DesZona,
                 A.CodVend,C.Descrip DesVend,
                 A.CodConv,D.Descrip DesConv,
                 A.CodAlte,E.Descrip DesCxC,
                 A.TipoCli,
                 A.TipoPVP,A.Observa,A.DescripExt,A.EsCredito,
                 CAST(A.LimiteCred AS DECIMAL(18,2)) LimiteCred,
                 A.DiasCred,A.EsToleran,A.DiasTole,A.IntMora,A.EsMoneda,
                 CAST(A.Descto AS DECIMAL(18,2)) Descto,
                 CAST(A.Saldo AS DECIMAL(18,2)) Saldo,
                 CAST(A.PagosA AS DECIMAL(18,2)) PagosA,
                 A.FechaAct,F.Imagen 
                 FROM SACLIE A
                 LEFT JOIN SAZONA B ON B.CodZona=A.CodZona
                 LEFT JOIN SAVEND C ON C.CodVend=A.CodVend
                 LEFT JOIN SACONV D ON D.CodConv=A.CodConv
                 LEFT JOIN SACLIE E ON E.CodClie=A.CodAlte
                 LEFT JOIN SAICLI F ON F.CodClie=A.CodClie"
        Dim Cmd As New SqlCommand(Qry1, cnn)
        Try
            Cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Vista Clientes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    Public Function MostrarClientesFE(ByRef CodClie_F As String, Filtro_F As String) As DataTable
        Dim QryCli As String = "", Query As String = ""
        ' (1=1) lets each optional filter be appended as an AND clause. The filter is a prefix
        ' match: "AB" becomes "AB%" and matches on code, ID3 or name. Both parameters are always
        ' added, even when the clause that uses them is left out.
        If CodClie_F <> "" Then QryCli = "AND CodClie=@CodClie "
        If Filtro_F <> "" Then Query = "AND (CodClie LIKE @Filtro OR ID3 LIKE @Filtro OR Descrip LIKE @Filtro) "
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM VW_ADM_SACLIE_SOLDANEX_FE WHERE (1=1) " & QryCli & Query)
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@CodClie", If(CodClie_F, ""))
            cmd.Parameters.AddWithValue("@Filtro", Filtro_F & "%")
            ' 30 * 60 = 1800 seconds.
            Dim CommandTimeout As Integer = 30 * 60
            With cmd
                .CommandType = CommandType.Text
                .CommandTimeout = CommandTimeout
            End With
            ' The SELECT runs here and again in Fill. A SELECT reports -1 rows affected, which
            ' converts to True, so the Fill branch is the one taken.
            If cmd.ExecuteNonQuery Then
                Using DataTable1 As New DataTable()
                    Using SqlDataAdapter1 As New SqlDataAdapter(cmd)
                        SqlDataAdapter1.Fill(DataTable1)
                        Return DataTable1
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ejecutar Query MostrarClientes!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    Public Function VerCampoClientes(ByRef CodClie_F As String, Campo As String) As String
        Conexion()
        Dim DesInd As String = "", SeekQuery As String = "SELECT * FROM SACLIE WHERE CodClie=@CodClie"
        Dim Recuperar As New SqlCommand(SeekQuery, cnn)
        Recuperar.Parameters.AddWithValue("@CodClie", If(CodClie_F, ""))
        Try
            Dim DataReader1 As SqlDataReader = Recuperar.ExecuteReader
            If DataReader1.Read Then
                ' Campo must be a column of SACLIE, or the read throws and the error is shown. An
                ' unknown customer or a NULL value gives "".
                DesInd = DataReader1(Campo).ToString
            End If
            Return DesInd
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar " & Campo & " de SACLIE", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return ""
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' The filter is a prefix match on zone code or description.
    ''' </summary>
    Public Function MostrarZonas(ByRef Filtro_F As String) As DataTable
        Dim QryCli As String = ""
        If Filtro_F <> "" Then QryCli = "AND CodZona LIKE @Filtro OR Descrip LIKE @Filtro "
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM SAZONA WHERE (1=1) " & QryCli)
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@Filtro", Filtro_F & "%")
            If cmd.ExecuteNonQuery Then
                Using DataTable1 As New DataTable()
                    Using SqlDataAdapter1 As New SqlDataAdapter(cmd)
                        SqlDataAdapter1.Fill(DataTable1)
                        Return DataTable1
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar zonas!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    Public Function MostrarConvenios() As DataTable
        Try
            Conexion()
            cmd = New SqlCommand("SELECT * FROM SACONV")
            cmd.Connection = cnn
            If cmd.ExecuteNonQuery Then
                Using DataTable1 As New DataTable()
                    Using SqlDataAdapter1 As New SqlDataAdapter(cmd)
                        SqlDataAdapter1.Fill(DataTable1)
                        Return DataTable1
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar convenios!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    Public Function FiltrarConvenios(ByRef Texto As String) As DataTable
        Try
            Conexion()
            ' Prefix match on agreement code or description. An empty Texto becomes "%" and
            ' returns every agreement.
            Dim QrySFC As String = "SELECT * FROM SACONV WHERE CodConv LIKE @Texto OR Descrip LIKE @Texto"
            cmd = New SqlCommand(QrySFC)
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@Texto", Texto & "%")
            If cmd.ExecuteNonQuery Then
                Using DataTable1 As New DataTable()
                    Using SqlDataAdapter1 As New SqlDataAdapter(cmd)
                        SqlDataAdapter1.Fill(DataTable1)
                        Return DataTable1
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar convenios filtrados!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    Public Function ComprobarCodClie(ByRef CodClie As String) As String
        Conexion()
        Dim CodC As String = "", DesC As String = ""
        Dim QryGCI As String = "SELECT CodClie,Descrip FROM SACLIE WHERE CodClie=@CodClie"
        Dim Recuperar As New SqlCommand(QryGCI, cnn)
        Recuperar.Parameters.AddWithValue("@CodClie", If(CodClie, ""))
        Try
            Dim ConsultarDS As SqlDataReader = Recuperar.ExecuteReader
            If ConsultarDS.Read Then
                CodC = CStr(ConsultarDS("CodClie"))
                DesC = CStr(ConsultarDS("Descrip"))
            End If
            ' Returns "DISPONIBLE" when the code is free, a message with the existing name when it
            ' is taken, or Nothing after an error.
            If CodC = CodClie Then
                CodC = "Ya existe un cliente con este codigo (" & DesC & ")"
            Else
                CodC = "DISPONIBLE"
            End If
            Return CodC
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al comprobar codigo de cliente", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    Public Sub ModificarCliente(CodClie_F As String)
        ' yyyyMMdd is read the same way by SQL Server under any language or DATEFORMAT setting.
        Dim FechaE As String = Format(Form40.DateTimePicker1.Value, "yyyyMMdd")
        ' Commas become dots so SQL Server can convert the text to a number, for example "1500,50"
        ' becomes "1500.50".
        Dim LimiteCred As String = Replace(Form40.TextBox6.Text, ",", ".")
        Dim Descto As String = Replace(Form40.TextBox9.Text, ",", ".")
        ' Empty or non-numeric text throws here, before the Try block and before the UPDATE, so
        ' the exception goes to the caller.
        Dim DiasCred As Integer = CType(Form40.TextBox7.Text, Integer)
        Dim DiasTole As Integer = CType(Form40.TextBox8.Text, Integer)
        Dim IntMora As Integer
        If Form40.CheckBox1.Checked = True Then IntMora = 1 Else IntMora = 0
        Dim EsMoneda As Integer
        If Form40.CheckBox4.Checked = True Then EsMoneda = 1 Else EsMoneda = 0
        Dim EsCredito As Integer
        If Form40.CheckBox2.Checked = True Then EsCredito = 1 Else EsCredito = 0
        Dim EsToleran As Integer
        If Form40.CheckBox3.Checked = True Then EsToleran = 1 Else EsToleran = 0
        Conexion()
        Dim QryIC As String = "UPDATE SACLIE SET 
                 Descrip=@Descrip,ID3=@ID3,Clase=@Clase,LimiteCred=@LimiteCred,
                 DiasCred=@DiasCred,DiasTole=@DiasTole,Descto=@Descto,
                 Direc1=@Direc1,Direc2=@Direc2,Telef=@Telef,Movil=@Movil,
                 Email=@Email,ZipCode=@ZipCode,CodZona=@CodZona,CodConv=@CodConv,
                 CodVend=@CodVend,CodAlte=@CodAlte,Observa=@Observa, 
                 TipoPVP=@TipoPVP,TipoCli=@TipoCli,
                 Activo=@Activo,EsCredito=@EsCredito,EsToleran=@EsToleran,EsMoneda=@EsMoneda,
                 FechaE=@FechaE,FechaAct=GETDATE(),
                 Represent=@Represent
                 WHERE CodClie=@CodClie;"
        Dim cmdatos As New SqlCommand(QryIC, cnn)
        cmdatos.Parameters.AddWithValue("@Descrip", Form40.TextBox3.Text)
        cmdatos.Parameters.AddWithValue("@ID3", Form40.TextBox4.Text)
        cmdatos.Parameters.AddWithValue("@Clase", Form40.TextBox5.Text)
        cmdatos.Parameters.AddWithValue("@LimiteCred", LimiteCred)
        cmdatos.Parameters.AddWithValue("@DiasCred", DiasCred)
        cmdatos.Parameters.AddWithValue("@DiasTole", DiasTole)
        cmdatos.Parameters.AddWithValue("@Descto", Descto)
        cmdatos.Parameters.AddWithValue("@Direc1", Form40.TextBox10.Text)
        cmdatos.Parameters.AddWithValue("@Direc2", Form40.TextBox11.Text)
        cmdatos.Parameters.AddWithValue("@Telef", Form40.TextBox12.Text)
        cmdatos.Parameters.AddWithValue("@Movil", Form40.TextBox13.Text)
        cmdatos.Parameters.AddWithValue("@Email", Form40.TextBox14.Text)
        cmdatos.Parameters.AddWithValue("@ZipCode", Form40.TextBox15.Text)
        cmdatos.Parameters.AddWithValue("@CodZona", Form40.TextBox16.Text)
        cmdatos.Parameters.AddWithValue("@CodConv", Form40.TextBox17.Text)
        cmdatos.Parameters.AddWithValue("@CodVend", Form40.TextBox18.Text)
        cmdatos.Parameters.AddWithValue("@CodAlte", Form40.TextBox19.Text)
        cmdatos.Parameters.AddWithValue("@Observa", Form40.TextBox20.Text)
        ' SelectedIndex is -1 when nothing is selected, and that -1 is stored as text.
        cmdatos.Parameters.AddWithValue("@TipoPVP", CStr(Form40.ComboBox1.SelectedIndex))
        cmdatos.Parameters.AddWithValue("@TipoCli", Convert.ToString(Form40.ComboBox2.SelectedValue))
        cmdatos.Parameters.AddWithValue("@Activo", IntMora)
        cmdatos.Parameters.AddWithValue("@EsCredito", EsCredito)
        cmdatos.Parameters.AddWithValue("@EsToleran", EsToleran)
        cmdatos.Parameters.AddWithValue("@EsMoneda", EsMoneda)
        cmdatos.Parameters.AddWithValue("@FechaE", FechaE)
        cmdatos.Parameters.AddWithValue("@Represent", Form40.TextBox21.Text)
        cmdatos.Parameters.AddWithValue("@CodClie", If(CodClie_F, ""))
        Try
            cmdatos.ExecuteNonQuery()
            ' The picture is saved only if the UPDATE did not throw. GuardarImagenCliente closes
            ' cnn in its own Finally.
            GuardarImagenCliente(CodClie_F, Form40.PictureBox2.Image)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar cliente", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    Public Sub CrearClienteNuevo()
        Dim FechaE As String = Format(Form40.DateTimePicker1.Value, "yyyyMMdd")
        Dim LimiteCred As String = Replace(Form40.TextBox6.Text, ",", ".")
        Dim Descto As String = Replace(Form40.TextBox9.Text, ",", ".")
        ' Empty or non-numeric text throws here, before the INSERT runs.
        Dim DiasCred As Integer = CType(Form40.TextBox7.Text, Integer)
        Dim DiasTole As Integer = CType(Form40.TextBox8.Text, Integer)
        Dim IntMora As Integer
        If Form40.CheckBox1.Checked = True Then IntMora = 1 Else IntMora = 0
        Dim EsMoneda As Integer
        If Form40.CheckBox4.Checked = True Then EsMoneda = 1 Else EsMoneda = 0
        Dim EsCredito As Integer
        If Form40.CheckBox2.Checked = True Then EsCredito = 1 Else EsCredito = 0
        Dim EsToleran As Integer
        If Form40.CheckBox3.Checked = True Then EsToleran = 1 Else EsToleran = 0
        Conexion()
        Dim QryIC As String = "INSERT INTO SACLIE (CodClie,Descrip,ID3,Clase,
                        LimiteCred,DiasCred,DiasTole,Descto,
                        Direc1,Direc2,Telef,Movil,
                        Email,ZipCode,CodZona,CodConv,
                        CodVend,CodAlte,Observa,
				        TipoPVP,TipoCli,
                        Activo,EsCredito,EsToleran,EsMoneda,
                        FechaE,FechaAct,Represent) 
				  VALUES (
				  @CodClie,@Descrip,@ID3,@Clase,
                  @LimiteCred,@DiasCred,@DiasTole,@Descto,
                  @Direc1,@Direc2,@Telef,@Movil,
                  @Email,@ZipCode,@CodZona,@CodConv,
                  @CodVend,@CodAlte,@Observa,
                  @TipoPVP,@TipoCli,
				  @Activo,@EsCredito,@EsToleran,@EsMoneda,
				  @FechaE,GETDATE(),@Represent);"
        Dim cmdatos As New SqlCommand(QryIC, cnn)
        cmdatos.Parameters.AddWithValue("@CodClie", Form40.TextBox2.Text)
        cmdatos.Parameters.AddWithValue("@Descrip", Form40.TextBox3.Text)
        cmdatos.Parameters.AddWithValue("@ID3", Form40.TextBox4.Text)
        cmdatos.Parameters.AddWithValue("@Clase", Form40.TextBox5.Text)
        cmdatos.Parameters.AddWithValue("@LimiteCred", LimiteCred)
        cmdatos.Parameters.AddWithValue("@DiasCred", CType(DiasCred, String))
        cmdatos.Parameters.AddWithValue("@DiasTole", CType(DiasTole, String))
        cmdatos.Parameters.AddWithValue("@Descto", Descto)
        cmdatos.Parameters.AddWithValue("@Direc1", Form40.TextBox10.Text)
        cmdatos.Parameters.AddWithValue("@Direc2", Form40.TextBox11.Text)
        cmdatos.Parameters.AddWithValue("@Telef", Form40.TextBox12.Text)
        cmdatos.Parameters.AddWithValue("@Movil", Form40.TextBox13.Text)
        cmdatos.Parameters.AddWithValue("@Email", Form40.TextBox14.Text)
        cmdatos.Parameters.AddWithValue("@ZipCode", Form40.TextBox15.Text)
        cmdatos.Parameters.AddWithValue("@CodZona", Form40.TextBox16.Text)
        cmdatos.Parameters.AddWithValue("@CodConv", Form40.TextBox17.Text)
        cmdatos.Parameters.AddWithValue("@CodVend", Form40.TextBox18.Text)
        cmdatos.Parameters.AddWithValue("@CodAlte", Form40.TextBox19.Text)
        cmdatos.Parameters.AddWithValue("@Observa", Form40.TextBox20.Text)
        cmdatos.Parameters.AddWithValue("@TipoPVP", CStr(Form40.ComboBox1.SelectedIndex))
        cmdatos.Parameters.AddWithValue("@TipoCli", Convert.ToString(Form40.ComboBox2.SelectedValue))
        cmdatos.Parameters.AddWithValue("@Activo", CType(IntMora, String))
        cmdatos.Parameters.AddWithValue("@EsCredito", CType(EsCredito, String))
        cmdatos.Parameters.AddWithValue("@EsToleran", CType(EsToleran, String))
        cmdatos.Parameters.AddWithValue("@EsMoneda", CType(EsMoneda, String))
        cmdatos.Parameters.AddWithValue("@FechaE", FechaE)
        cmdatos.Parameters.AddWithValue("@Represent", Form40.TextBox21.Text)
        Try
            cmdatos.ExecuteNonQuery()
            ' The picture is stored under the code just inserted, and only if the INSERT
            ' succeeded.
            GuardarImagenCliente(Form40.TextBox2.Text, Form40.PictureBox2.Image)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al insertar cliente", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    Public Sub GuardarImagenCliente(CodClie_F As String, ImgClie_F As Image)
        Conexion()
        ' MERGE keeps at most one SAICLI row per code, which keeps the view at one row per
        ' customer. With no image, the row is kept or created with Imagen NULL instead of being
        ' deleted.
        Dim QryMIC As String = "MERGE SAICLI A
    USING (SELECT @CodClie AS CodClie) AS SRC ON SRC.CodClie = A.CodClie
        WHEN MATCHED THEN
            UPDATE SET CodClie = @CodClie, Imagen = @Imagen
        WHEN NOT MATCHED THEN
            INSERT (CodClie,Imagen) VALUES (@CodClie,@Imagen);",
            QryEIC As String = "MERGE SAICLI A
    USING (SELECT @CodClie AS CodClie) AS SRC ON SRC.CodClie = A.CodClie
        WHEN MATCHED THEN
            UPDATE SET CodClie = @CodClie, Imagen = NULL
        WHEN NOT MATCHED THEN
            INSERT (CodClie,Imagen) VALUES (@CodClie,NULL);"
        Dim cmdatosMIC As New SqlCommand(QryMIC, cnn)
        Dim cmdatosEIC As New SqlCommand(QryEIC, cnn)
        Try
            ' Only one of the two prepared commands runs, chosen by whether an image is given.
            If ImgClie_F IsNot Nothing Then
                cmdatosMIC.Parameters.Clear()
                cmdatosMIC.Parameters.AddWithValue("@CodClie", CodClie_F)
                ' The image is converted to SQL data by Utilitarios.DevolverImagenesSQL.
                cmdatosMIC.Parameters.AddWithValue("@Imagen", Utilitarios.DevolverImagenesSQL(ImgClie_F))
                cmdatosMIC.ExecuteNonQuery()
            Else
                cmdatosEIC.Parameters.Clear()
                cmdatosEIC.Parameters.AddWithValue("@CodClie", CodClie_F)
                cmdatosEIC.ExecuteNonQuery()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar imagen cliente", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    Public Sub CambiarCodigoCliente(CodClie As String, CodClieN As String)
        Conexion()
        ' The procedure must already exist; CrearSPCambioCodClie installs it. Nothing here checks
        ' that CodClieN is unused. A Nothing code is passed as "".
        Dim QryECC As String = "EXEC SP_ADM_CAMBCODCLIE_SOLDANEX_FE @CodClie,@CodClieN;"
        Dim cmdatosECC As New SqlCommand(QryECC, cnn)
        cmdatosECC.Parameters.AddWithValue("@CodClie", If(CodClie, ""))
        cmdatosECC.Parameters.AddWithValue("@CodClieN", If(CodClieN, ""))
        Try
            cmdatosECC.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al cambiar codigo de cliente", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the number of SAACXC documents for the code as text. On failure it returns "Error "
    ''' plus the message instead of showing a message box.
    ''' </summary>
    Public Function VerEdoCtasClie(ByRef CodClie As String) As String
        Conexion()
        Dim CantDoc As String = "", SeekQuery As String = "SELECT COUNT(*) CantDoc FROM SAACXC WHERE CodClie=@CodClie"
        Dim Recuperar As New SqlCommand(SeekQuery, cnn)
        Recuperar.Parameters.AddWithValue("@CodClie", If(CodClie, ""))
        Try
            Dim DataReader1 As SqlDataReader = Recuperar.ExecuteReader
            If DataReader1.Read Then
                CantDoc = CStr(DataReader1("CantDoc"))
            End If
            Return CantDoc
        Catch ex As Exception
            Return "Error " & ex.Message
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    Public Sub BorrarCliente()
        Conexion()
        ' These statements run as one batch for each selected code, without a transaction. Other
        ' customers that point to the deleted one through CodAlte get an empty CodAlte, so the
        ' view's self-join no longer finds them. Images, SAECLI rows and SAACXC documents of the
        ' code are removed as well.
        Dim QryBC As String = "DELETE FROM SACLIE WHERE (CodClie=@CodClie)
                  DELETE FROM SAICLI WHERE (CodClie=@CodClie)
                  DELETE FROM SAECLI WHERE (CodClie=@CodClie)
                  DELETE FROM SAACXC WHERE (CodClie=@CodClie)
                  UPDATE SACLIE SET CodAlte='' WHERE CodAlte=@CodClie;"

        Dim cmd As New SqlCommand(QryBC, cnn)

        Try
            ' Rows are deleted one code at a time. An exception ends the loop, and codes handled
            ' before it stay deleted.
            For i As Integer = 0 To Form40.DatosClie.SelectedRows.Count - 1
                Dim Row As DataGridViewRow = Form40.DatosClie.SelectedRows(i)
                cmd.Parameters.Clear()
                cmd.Parameters.AddWithValue("@CodClie", Convert.ToString(Row.Cells("CodClie").Value))
                cmd.ExecuteNonQuery()
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar cliente", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    Public Function VerSaldosClientes(ByRef CodClie_F As String) As String
        Conexion()
        ' Saldo and SaldoRef add the positive balances of TipoCxC 10 and 20, and Anticipos adds
        ' the positive balances of TipoCxC 50. NOLOCK lets the sums include rows from transactions
        ' that have not committed yet.
        Dim EdoCtaC As String = "", EdoCta As String = "SET DATEFORMAT YMD;
                 DECLARE @SALDO DECIMAL(18,2)
                 DECLARE @SALDR DECIMAL(18,2)
                 DECLARE @ANTIC DECIMAL(18,2)
                 DECLARE @CODCLIE VARCHAR(20)
                 SET @CODCLIE=@CodClie_F
                 SET @SALDO=CAST((SELECT ISNULL(SUM(Saldo),0) FROM SAACXC WITH (NOLOCK) WHERE (CodClie=@CODCLIE) AND (Saldo>0) AND TipoCxC=10) AS DECIMAL(18,2))+
							CAST((SELECT ISNULL(SUM(Saldo),0) FROM SAACXC WITH (NOLOCK) WHERE (CodClie=@CODCLIE) AND (Saldo>0) AND TipoCxC=20) AS DECIMAL(18,2))
                 SET @SALDR=CAST((SELECT ISNULL(SUM(SaldoMEx),0) FROM SAACXC WITH (NOLOCK) WHERE (CodClie=@CODCLIE) AND (SaldoMEx>0) AND TipoCxC=10) AS DECIMAL(18,2))+
							CAST((SELECT ISNULL(SUM(SaldoMEx),0) FROM SAACXC WITH (NOLOCK) WHERE (CodClie=@CODCLIE) AND (SaldoMEx>0) AND TipoCxC=20) AS DECIMAL(18,2))
                 SET @ANTIC=CAST((SELECT ISNULL(SUM(Saldo),0) FROM SAACXC WITH (NOLOCK) WHERE (CodClie=@CODCLIE) AND (Saldo>0) AND TipoCxC=50) AS DECIMAL(18,2))
                 SELECT @CODCLIE CodClie,@SALDO Saldo,@ANTIC Anticipos,@SALDR SaldoRef"
        Dim RecuperarEC As New SqlCommand(EdoCta, cnn)
        ' A Nothing code is passed as "", and @CODCLIE holds up to 20 characters.
        RecuperarEC.Parameters.AddWithValue("@CodClie_F", If(CodClie_F, ""))
        Try
            Dim DataReaderEC As SqlDataReader = RecuperarEC.ExecuteReader
            If DataReaderEC.Read Then
                ' The result is three values joined by spaces, for example "150.00 20.00 3.75".
                ' The decimals are turned into text with the current culture, so the decimal
                ' separator follows the machine's settings.
                EdoCtaC = CStr(DataReaderEC("Saldo") & " " & DataReaderEC("Anticipos") & " " & DataReaderEC("SaldoRef"))
            End If
            Return EdoCtaC
        Catch ex As Exception
            ' Any failure returns "0 0 0", which callers cannot tell apart from a customer with no
            ' balances.
            Return "0 0 0"
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    Public Sub CrearClienteBasico(ByRef CodClie_F As String, Descrip_F As String)
        Conexion()
        Dim ERROR_ As Integer = 0, DesCli As String = ""
        ' The existence check and the INSERT run in one SERIALIZABLE transaction. The range lock
        ' taken by the SELECT is held until commit, so a concurrent insert of the same code waits
        ' and then sees the row. 1004 is only a local marker for a duplicate code, and @@ERROR
        ' adds any insert error to the count. A new customer gets ID3 equal to its code, with
        ' Activo and EsMoneda set to 1. The description is put into the SQL text through
        ' Utilitarios.CadSQL, not passed as a parameter.
        Dim QryInsertar As String = "SET TRANSACTION ISOLATION LEVEL SERIALIZABLE
BEGIN TRANSACTION CLIENTE
SET DATEFORMAT YMD;
    DECLARE 
        @NUMERRORS INT,
        @CODCLIE1   VARCHAR(20),
        @CODCLIE2   VARCHAR(20),
        @DESCRIP1   VARCHAR(60),
        @DESCRIP2   VARCHAR(60);
    SET @NUMERRORS=0;
    SET @CODCLIE1=@CodClie_F;
    SET @DESCRIP1='" & Utilitarios.CadSQL(Descrip_F) & "';
    SELECT @CODCLIE2=CodClie,@DESCRIP2=Descrip FROM SACLIE WHERE CodClie=@CODCLIE1
        IF @CODCLIE1=@CODCLIE2
            BEGIN
                SET @NUMERRORS=1004;
            END
        ELSE
            BEGIN
                INSERT INTO SACLIE(CodClie,Descrip,ID3,Activo,EsMoneda) VALUES(@CODCLIE1,@DESCRIP1,@CODCLIE1,1,1)
                SET @NUMERRORS=@NUMERRORS+@@ERROR;
            END;
IF @NUMERRORS>0
   ROLLBACK TRANSACTION CLIENTE;
ELSE
   COMMIT TRANSACTION CLIENTE;
SELECT @NUMERRORS AS ERROR,@DESCRIP2 AS Descrip"
        Dim Cmd As New SqlCommand(QryInsertar, cnn)
        Cmd.Parameters.AddWithValue("@CodClie_F", If(CodClie_F, ""))
        Try
            Dim DataReader1 As SqlDataReader = Cmd.ExecuteReader
            If DataReader1.Read Then
                ' If the batch returns no row, ERROR_ stays 0 and the success message is shown.
                ' Descrip is NULL unless a customer with this code already exists, and NULL
                ' becomes "" here.
                ERROR_ = CType(DataReader1("ERROR").ToString, Integer)
                DesCli = DataReader1("Descrip").ToString
            End If
            If ERROR_ = 1004 Then
                Throw New ArgumentException("Ya existe un cliente con estas caracteristicas con nombre " & vbCrLf & DesCli & "!!!")
            ElseIf ERROR_ > 0 And Not ERROR_ = 1004 Then
                Throw New ArgumentException("Error ejecutando acción en base de datos!!!")
            Else
                MsgBox("Cliente " & Descrip_F & " creado con éxito", MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al crear cliente", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
End Module
