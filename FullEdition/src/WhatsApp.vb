' Stores WhatsApp sending settings and a log of sent documents in two SQL Server tables, creating
' them on demand, and offers helpers for the settings form. The create routines must run before
' the save, log and read routines, which assume the tables exist. Settings live in the single row
' with ApiID 1, which both the seed insert and the save routine produce. Each database routine
' calls Conexion() and closes the shared cnn in Finally; save and log report errors through the
' returned text, while the create and read routines show a message box.
Imports System.Data.SqlClient

Module WhatsApp
    ''' <summary>
    ''' Public module-wide strings shared across the program; no routine in this module assigns
    ''' them, so they hold Nothing until assigned.
    ''' </summary>
    Public Param_C_P_Nom, Param_C_P_Rif, Param_C_P_Dir, Param_C_P_Tlf, Param_C_P_Ema, Param_C_P_Sal, Param_C_P_Ant As String
    Public Datos_Wha_PH, Datos_Wha_TK, Datos_Wha_PL, Datos_Wha_P1, Datos_Wha_P2, Datos_Wha_P3, Datos_Wha_P4, Datos_Wha_P5, Datos_Wha_AC As String
    Public Env_ApiID, Env_Modul, Env_NroD, Env_TipD, Env_FilN, Env_Telf, Env_ID3, Env_Desc, Env_Tabl As String
    ''' <summary>
    ''' Creates the settings table only when OBJECT_ID finds no user table of that name, so repeated
    ''' calls change nothing. On creation it seeds one blank row, which IDENTITY(1,1) numbers as
    ''' ApiID 1, with every parameter and Activo defaulting to 0.
    ''' </summary>
    Sub CrearTabla_Conf_WhatsApp()
        Conexion()
        Dim Sql As String = "SET DATEFORMAT YMD;
    IF OBJECT_ID (N'dbo.FullConfWhatsApp', N'U') IS NULL
        BEGIN
            CREATE TABLE FullConfWhatsApp(
				ApiID     INT IDENTITY (1, 1) PRIMARY KEY NOT NULL,
                ApiPhone  VARCHAR(20),
                ApiToken  VARCHAR(400),
				ApiPlant  VARCHAR(40),
                ApiParam1 INT DEFAULT((0)) NOT NULL,
				ApiParam2 INT DEFAULT((0)) NOT NULL,
				ApiParam3 INT DEFAULT((0)) NOT NULL,
				ApiParam4 INT DEFAULT((0)) NOT NULL,
				ApiParam5 INT DEFAULT((0)) NOT NULL,
                Activo    INT DEFAULT((0)) NOT NULL);
            INSERT INTO FullConfWhatsApp(ApiPhone,ApiToken,ApiPlant)VALUES('','','');
        END;"
        Dim cmd As SqlCommand = New SqlCommand(Sql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla FullConfWhatsApp", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Creates the send log only when it is absent; EnvID comes from the identity and FechaE
    ''' defaults to GETDATE() at insert, so Insertar_Msg_WhatsApp supplies neither.
    ''' </summary>
    Sub CrearTabla_Envi_WhatsApp()
        Conexion()
        Dim Sql As String = "SET DATEFORMAT YMD;
    IF OBJECT_ID (N'dbo.FullEnviWhatsApp', N'U') IS NULL
        BEGIN
            CREATE TABLE FullEnviWhatsApp(
				EnvID  INT IDENTITY (1, 1) PRIMARY KEY NOT NULL,
				ApiID  INT DEFAULT((0)) NOT NULL,
				CodEsta  VARCHAR(10),
                CodUsua  VARCHAR(20),
                Modulo   VARCHAR(60),
				NumeroD  VARCHAR(20),
				TipoDoc  VARCHAR(10),
				NombArch VARCHAR(60),
				EnvPhone VARCHAR(20),
				EnvCodig VARCHAR(20),
				EnvNombr VARCHAR(60),
				EnvTabla VARCHAR(20),
				FechaE   DATETIME DEFAULT((GETDATE())) NOT NULL);
        END;"
        Dim cmd As SqlCommand = New SqlCommand(Sql, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla FullEnviWhatsApp", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Saves the settings into row ApiID 1, updating it when present and inserting it otherwise. It
    ''' returns an empty string on success or the error text on failure, leaving display to the
    ''' caller.
    ''' </summary>
    Function Modificar_Conf_WhatsApp(ByRef Phone_F As String, Token_F As String, Plant_F As String, P1 As String, P2 As String, P3 As String, P4 As String, P5 As String, Act As Integer) As String
        Conexion()
        ' The UPDATE has no WHERE clause and sets every row, which is row 1 alone while the table
        ' holds only the seeded row. IDENTITY_INSERT is switched on only around the insert, so the
        ' row can be given ApiID 1 explicitly.
        Dim Sql As String = "SET DATEFORMAT YMD
    IF EXISTS(SELECT * FROM FullConfWhatsApp WITH(NOLOCK) WHERE ApiID=1)
        BEGIN
            UPDATE FullConfWhatsApp WITH(ROWLOCK) SET
                ApiPhone=  @ApiPhone,
                ApiToken=  @ApiToken,
				ApiPlant=  @ApiPlant,
                ApiParam1= @ApiParam1,
				ApiParam2= @ApiParam2,
				ApiParam3= @ApiParam3,
				ApiParam4= @ApiParam4,
				ApiParam5= @ApiParam5,
                Activo=    @Activo
        END
    ELSE
        BEGIN
            SET IDENTITY_INSERT FullConfWhatsApp ON    
                INSERT INTO FullConfWhatsApp (ApiID,ApiPhone, ApiToken, ApiPlant, ApiParam1, ApiParam2, ApiParam3, ApiParam4, ApiParam5, Activo)
                                      VALUES (1,@ApiPhone,@ApiToken,@ApiPlant,@ApiParam1,@ApiParam2,@ApiParam3,@ApiParam4,@ApiParam5,@Activo)
            SET IDENTITY_INSERT FullConfWhatsApp OFF
        END;"
        Dim cmd As SqlCommand = New SqlCommand(Sql, cnn)
        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@ApiPhone", Convert.ToString(Phone_F))
            cmd.Parameters.AddWithValue("@ApiToken", Convert.ToString(Token_F))
            cmd.Parameters.AddWithValue("@ApiPlant", Convert.ToString(Plant_F))
            ' P1 to P5 and Act go as strings into INT columns, so SQL Server converts them; text
            ' that is not a whole number, such as 'abc', raises a conversion error that comes back
            ' through the returned message.
            cmd.Parameters.AddWithValue("@ApiParam1", Convert.ToString(P1))
            cmd.Parameters.AddWithValue("@ApiParam2", Convert.ToString(P2))
            cmd.Parameters.AddWithValue("@ApiParam3", Convert.ToString(P3))
            cmd.Parameters.AddWithValue("@ApiParam4", Convert.ToString(P4))
            cmd.Parameters.AddWithValue("@ApiParam5", Convert.ToString(P5))
            cmd.Parameters.AddWithValue("@Activo", Convert.ToString(Act))
            cmd.ExecuteNonQuery()

            Return ""
        Catch ex As Exception
            Return "Error al guardar en FullConfWhatsApp ! ! !" & vbCrLf & ex.Message
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Appends one row to the send log; the station code and user come from Estacion and
    ''' My.Settings rather than from arguments, and Rif_F is stored in EnvCodig.
    ''' </summary>
    Function Insertar_Msg_WhatsApp(ByRef ApiID_F As String, Modl_F As String, NroD_F As String, TDoc_F As String, FNam_F As String, Tlf_F As String, Rif_F As String, Nomb_F As String, Tabla_F As String) As String
        Conexion()
        Dim Sql As String = "SET DATEFORMAT YMD
    INSERT INTO FullEnviWhatsApp (ApiID, CodEsta, CodUsua, Modulo, NumeroD, TipoDoc, NombArch, EnvPhone, EnvCodig, EnvNombr, EnvTabla)
                          VALUES (@ApiID,@CodEsta,@CodUsua,@Modulo,@NumeroD,@TipoDoc,@NombArch,@EnvPhone,@EnvCodig,@EnvNombr,@EnvTabla)"
        Dim cmd As SqlCommand = New SqlCommand(Sql, cnn)
        Try
            cmd.Parameters.Clear()
            cmd.Parameters.AddWithValue("@ApiID", Convert.ToString(ApiID_F))
            cmd.Parameters.AddWithValue("@CodEsta", Convert.ToString(Estacion))
            cmd.Parameters.AddWithValue("@CodUsua", Convert.ToString(My.Settings.CodUsua))
            cmd.Parameters.AddWithValue("@Modulo", Convert.ToString(Modl_F))
            cmd.Parameters.AddWithValue("@NumeroD", Convert.ToString(NroD_F))
            cmd.Parameters.AddWithValue("@TipoDoc", Convert.ToString(TDoc_F))
            cmd.Parameters.AddWithValue("@NombArch", Convert.ToString(FNam_F))
            cmd.Parameters.AddWithValue("@EnvPhone", Convert.ToString(Tlf_F))
            cmd.Parameters.AddWithValue("@EnvCodig", Convert.ToString(Rif_F))
            cmd.Parameters.AddWithValue("@EnvNombr", Convert.ToString(Nomb_F))
            cmd.Parameters.AddWithValue("@EnvTabla", Convert.ToString(Tabla_F))
            cmd.ExecuteNonQuery()

            Return ""
        Catch ex As Exception
            Return "Error al guardar auditoria WhatsApp ! ! !" & vbCrLf & ex.Message
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reads settings row 1 into a new DataTable, or shows the error and returns Nothing. The
    ''' command is stored in the Cmd variable declared outside this function, not in a local.
    ''' </summary>
    Function Mostrar_Conf_WhatsApp() As DataTable
        Try
            Call Conexion()
            Cmd = New SqlCommand("SELECT * FROM FullConfWhatsApp WITH(NOLOCK) WHERE ApiID=1")
            Cmd.Connection = cnn

            ' ExecuteNonQuery on a SELECT reports -1, which converts to True, so the Fill branch
            ' runs and the query executes a second time inside the adapter; Fill uses the already
            ' open connection, and Finally closes it.
            If Cmd.ExecuteNonQuery Then
                Using dt As New DataTable
                    Using adapter As New SqlDataAdapter(Cmd)
                        adapter.Fill(dt)
                        Return dt
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar FullConfWhatsApp", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function
    ''' <summary>
    ''' Builds in memory, without database access, the fixed catalog of values a template parameter
    ''' can take: 0 for none, 1 to 5 for the company, 6 to 12 for the client or supplier, 13 to 17
    ''' for the user, and 18 and 19 for the application.
    ''' </summary>
    Function Mostrar_Parametros_WhatsApp() As DataTable
        Try
            Dim TablaParam As New DataTable

            ' Columns added by name alone are String columns, so IDs such as "10" are stored and
            ' compared as text.
            TablaParam.Columns.Add("ID")
            TablaParam.Columns.Add("Descrip")
            TablaParam.Columns.Add("Valor")

            TablaParam.Rows.Add("0", "NO APLICA PARAMETRO", "")

            TablaParam.Rows.Add("1", "Empresa Nombre", "")
            TablaParam.Rows.Add("2", "Empresa ID Fiscal", "")
            TablaParam.Rows.Add("3", "Empresa Dirección", "")
            TablaParam.Rows.Add("4", "Empresa Telefono", "")
            TablaParam.Rows.Add("5", "Empresa Email", "")

            TablaParam.Rows.Add("6", "Cliente o Proveedor Nombre", "")
            TablaParam.Rows.Add("7", "Cliente o Proveedor ID Fiscal", "")
            TablaParam.Rows.Add("8", "Cliente o Proveedor Dirección", "")
            TablaParam.Rows.Add("9", "Cliente o Proveedor Telefono", "")
            TablaParam.Rows.Add("10", "Cliente o Proveedor Email")
            TablaParam.Rows.Add("11", "Cliente o Proveedor Saldo Pendiente", "")
            TablaParam.Rows.Add("12", "Cliente o Proveedor Saldo Anticipos", "")

            TablaParam.Rows.Add("13", "Usuario Nombre", "")
            TablaParam.Rows.Add("14", "Usuario Telefono", "")
            TablaParam.Rows.Add("15", "Usuario Email", "")
            TablaParam.Rows.Add("16", "Usuario Cargo", "")
            TablaParam.Rows.Add("17", "Usuario Nivel", "")

            TablaParam.Rows.Add("18", "Aplicación Nombre", "")
            TablaParam.Rows.Add("19", "Aplicación Modulo", "")

            Return TablaParam
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar FullConfWhatsApp", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Strips parentheses, hyphens and spaces, so "(0212) 123-4567" becomes "02121234567"; other
    ''' characters such as '+' or dots stay. An empty string is returned as is, and so is Nothing,
    ''' because VB compares Nothing as equal to "".
    ''' </summary>
    Public Function Limpiar_Telf_WhatsApp(Telefono_F As String) As String
        Dim Telf_T As String = Telefono_F

        If Telefono_F <> "" Then
            Telf_T = Replace(Telf_T, "(", "")
            Telf_T = Replace(Telf_T, ")", "")
            Telf_T = Replace(Telf_T, "-", "")
            Telf_T = Replace(Telf_T, " ", "")
        End If

        Return Telf_T
    End Function
    ''' <summary>
    ''' Another public module-wide string, holding Nothing until assigned.
    ''' </summary>
    Public Repor_Wha_Nom As String
End Module
