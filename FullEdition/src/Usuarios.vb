Imports System.Data.SqlClient

''' <summary>
''' Users of the company database (SSUSRS), their levels (SSNIVL), vendors (SAVEND) and positions
''' (FullCargos). The password, security question and answer, inactive flag and level are packed
''' character by character in SData1-3 at the positions Form4 reads back (0-based, "S:pos").
''' </summary>
Module Usuarios
    Public CodNivel As String
    Public DesNivel As String

    ' Positions written by ModificarInsertRegUser and read by Form4 / ConsultarUsuario.
    Private ReadOnly PosClave As String() = Split("3:174 1:32 2:89 3:13 1:206 3:110 3:144 2:179 2:8 3:52", " ")
    Private ReadOnly PosPreg As String() = Split("1:12 1:1 1:2 3:70 3:72 3:73 3:74 3:75 3:76 3:77 2:78 2:79 2:99 2:100 2:101 3:102 3:104 3:107 3:108 3:109 3:199 3:200 3:201 1:202 1:203 1:204 1:205 1:210 1:207 1:208", " ")
    Private ReadOnly PosResp As String() = Split("1:10 1:14 2:200 1:219 3:234 3:189 3:166 2:249 2:10 1:13", " ")
    Private ReadOnly PosInact As String() = {"3:156"}
    Private ReadOnly PosNivel As String() = {"2:192", "1:76"}

    Const SelUsuarios As String = "SELECT A.CodUsua, A.Descrip, A.SData1, A.SData2, A.SData3,
        ISNULL(A.PinRes,'') PinRes, ISNULL(A.PinPos,'') PinPos, ISNULL(A.EsRes,0) EsRes, ISNULL(A.EsPos,0) EsPos,
        ISNULL(A.Movil,'') Movil, ISNULL(A.Email,'') Email, ISNULL(A.EmailPwd,'') EmailPwd, ISNULL(A.EmailHost,'') EmailHost,
        ISNULL(A.EmailPort,0) EmailPort, ISNULL(A.CodCargo,'') CodCargo, ISNULL(C.Descrip,'') DesCargo,
        ISNULL(V.CodVend,'') CodVend, ISNULL(V.Descrip,'') DesVend,
        CASE WHEN ISNULL(A.EsRes,0)=1 THEN 'Servidor' ELSE '' END DesServ,
        CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1))) CodNivl, ISNULL(N.Descrip,'') DesNivl,
        A.ImgFirma, A.ImgUsua
        FROM SSUSRS A
        LEFT JOIN FullCargos C ON C.CodCargo=A.CodCargo
        LEFT JOIN SAVEND V ON V.CodUsua=A.CodUsua
        LEFT JOIN SSNIVL N ON N.CodNivl=CONVERT(INT,CONCAT(SUBSTRING(A.SData2,193,1),SUBSTRING(A.SData1,77,1)))
        WHERE (1=1) "

    ''' <summary>Writes Texto (padded with spaces) into the SData strings at the given positions.</summary>
    Private Sub Empacar(SData As Char()(), Pos As String(), Texto As String)
        Texto = Left(If(Texto, ""), Pos.Length).PadRight(Pos.Length)
        For i = 0 To Pos.Length - 1
            Dim P = Split(Pos(i), ":")
            SData(CInt(P(0)) - 1)(CInt(P(1))) = Texto(i)
        Next
    End Sub

    Private Function Desempacar(SData As String(), Pos As String()) As String
        Dim Texto As String = ""
        For Each Item In Pos
            Dim P = Split(Item, ":")
            Texto &= SData(CInt(P(0)) - 1).PadRight(250).Substring(CInt(P(1)), 1)
        Next
        Return Texto
    End Function

    Private Function LeerSData(CodUsua_F As String) As String()
        Conexion()
        Dim cmd As New SqlCommand("SELECT SData1, SData2, SData3 FROM SSUSRS WHERE CodUsua=@CodUsua", cnn)
        cmd.Parameters.AddWithValue("@CodUsua", CodUsua_F)
        Try
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            If dr.Read() Then Return {dr("SData1").ToString, dr("SData2").ToString, dr("SData3").ToString}
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    Private Function Llenar(cmd As SqlCommand, Titulo As String) As DataTable
        Try
            Conexion()
            cmd.Connection = cnn
            Dim dt As New DataTable
            Using da As New SqlDataAdapter(cmd)
                da.Fill(dt)
            End Using
            Return dt
        Catch ex As Exception
            MessageBox.Show(ex.Message, Titulo, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    Private Sub Ejecutar(cmd As SqlCommand, Titulo As String)
        Try
            Conexion()
            cmd.Connection = cnn
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Titulo, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>CodUsua_F: exact user; Filtro_F: prefix of code or name. CodUsua and Descrip come first.</summary>
    Function MostrarUsuarios(CodUsua_F As String, Filtro_F As String) As DataTable
        Dim Filtro As String = ""
        If CodUsua_F <> "" Then Filtro &= "AND A.CodUsua=@CodUsua "
        If Filtro_F <> "" Then Filtro &= "AND (A.CodUsua LIKE @Filtro OR A.Descrip LIKE @Filtro) "
        Dim cmd As New SqlCommand(SelUsuarios & Filtro & "ORDER BY A.CodUsua")
        cmd.Parameters.AddWithValue("@CodUsua", If(CodUsua_F, ""))
        cmd.Parameters.AddWithValue("@Filtro", If(Filtro_F, "") & "%")
        Return Llenar(cmd, "Error al Mostrar Usuarios")
    End Function

    Function MostrarNiveles(Filtro_F As String) As DataTable
        Dim cmd As New SqlCommand("SELECT CAST(CodNivl AS VARCHAR(10)) CodNivl, Descrip FROM SSNIVL WHERE Descrip LIKE @Filtro ORDER BY SSNIVL.CodNivl")
        cmd.Parameters.AddWithValue("@Filtro", If(Filtro_F, "") & "%")
        Return Llenar(cmd, "Error al Mostrar Niveles")
    End Function

    Function MostrarVendedores(Filtro_F As String) As DataTable
        Dim cmd As New SqlCommand("SELECT CodVend, Descrip FROM SAVEND WHERE (CodVend LIKE @Filtro OR Descrip LIKE @Filtro) ORDER BY CodVend")
        cmd.Parameters.AddWithValue("@Filtro", If(Filtro_F, "") & "%")
        Return Llenar(cmd, "Error al Mostrar Vendedores")
    End Function

    Function FiltrarVendedores(Exp_F As String) As DataTable
        Dim cmd As New SqlCommand("SELECT CodVend, Descrip FROM SAVEND WHERE CodVend LIKE @Exp")
        cmd.Parameters.AddWithValue("@Exp", If(Exp_F, ""))
        Return Llenar(cmd, "Error al Filtrar Vendedores")
    End Function

    ''' <summary>1 = valid, 0 = wrong password, 2 = unknown user, 3 = inactive user.</summary>
    Function ConsultarUsuario(CodUsua_F As String, Clave_F As String) As Integer
        Try
            Dim SData = LeerSData(CodUsua_F)
            If SData Is Nothing Then Return 2
            If Desempacar(SData, PosClave).Replace(" ", "") <> Clave_F Then Return 0
            If Desempacar(SData, PosInact) = "1" Then Return 3
            Return 1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Consultar Usuario", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return -1
        End Try
    End Function

    ''' <summary>"nVentas nCompras" of the user, or "Error ..." when the count fails.</summary>
    Function ConsultarVentasComprasUsua(CodUsua_F As String) As String
        Dim cmd As New SqlCommand("SELECT (SELECT COUNT(*) FROM SAFACT WHERE CodUsua=@CodUsua) Ventas, (SELECT COUNT(*) FROM SACOMP WHERE CodUsua=@CodUsua) Compras")
        cmd.Parameters.AddWithValue("@CodUsua", CodUsua_F)
        Try
            Conexion()
            cmd.Connection = cnn
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            dr.Read()
            Return dr("Ventas").ToString & " " & dr("Compras").ToString
        Catch ex As Exception
            Return "Error al consultar movimientos del usuario: " & ex.Message
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    Sub EliminarRegUser(CodUsua_F As String)
        Dim cmd As New SqlCommand("DELETE FROM SSUSRS WHERE CodUsua=@CodUsua")
        cmd.Parameters.AddWithValue("@CodUsua", CodUsua_F)
        Ejecutar(cmd, "Error al Eliminar Usuario")
    End Sub

    ''' <summary>Inserts or updates the user shown in Form4 (the inverse of Form4's read-back).</summary>
    Sub ModificarInsertRegUser()
        Try
            Dim CodUsua As String = Form4.TextB_User.Text
            Dim Ant = LeerSData(CodUsua)
            Dim SData = If(Ant, {"", "", ""}).Select(Function(s) s.PadRight(250).ToCharArray()).ToArray()
            Empacar(SData, PosClave, Form4.TextB_Clav1.Text)
            Empacar(SData, PosPreg, Form4.TextB_Preg1.Text)
            Empacar(SData, PosResp, Form4.TextB_Preg2.Text)
            Empacar(SData, PosInact, If(Form4.CheckBox1.Checked, "0", "1"))
            Dim Nivel As Integer = Val(CStr(Form4.ComboBox1.SelectedValue))
            Empacar(SData, PosNivel, Nivel.ToString.PadLeft(2, "0"c))

            Dim Firma = DevolverImagenesSQL(Form4.PictureBox3.Image)
            Dim Foto = DevolverImagenesSQL(Form4.PictureBox4.Image)
            Dim Campos As String = "Descrip=@Descrip, SData1=@SData1, SData2=@SData2, SData3=@SData3, Movil=@Movil, Email=@Email,
                EmailPwd=@EmailPwd, EmailHost=@EmailHost, EmailPort=@EmailPort, CodCargo=@CodCargo, PinRes=@PinRes, PinPos=@PinPos,
                EsRes=@EsRes, Activo=@Activo, Level=@Level, ImgFirma=" & If(Firma Is Nothing, "NULL", "@ImgFirma") & ", ImgUsua=" & If(Foto Is Nothing, "NULL", "@ImgUsua")
            Dim Query As String
            If Ant Is Nothing Then
                Query = "INSERT INTO SSUSRS (CodUsua, EsPos, EmailSSL) VALUES (@CodUsua, 0, 0); "
            Else
                Query = ""
            End If
            Query &= "UPDATE SSUSRS SET " & Campos & " WHERE CodUsua=@CodUsua;
                UPDATE SAVEND SET CodUsua=NULL WHERE CodUsua=@CodUsua;
                UPDATE SAVEND SET CodUsua=@CodUsua WHERE CodVend=@CodVend;"
            Dim cmd As New SqlCommand(Query)
            With cmd.Parameters
                .AddWithValue("@CodUsua", CodUsua)
                .AddWithValue("@Descrip", Form4.TextB_Nomb.Text)
                .AddWithValue("@SData1", New String(SData(0)))
                .AddWithValue("@SData2", New String(SData(1)))
                .AddWithValue("@SData3", New String(SData(2)))
                .AddWithValue("@Movil", Form4.TextB_Telf.Text)
                .AddWithValue("@Email", Form4.TextB_Email.Text)
                .AddWithValue("@EmailPwd", EncTo64(Form4.TextB_Email_Pass.Text))
                .AddWithValue("@EmailHost", Form4.TextB_Email_Host.Text)
                .AddWithValue("@EmailPort", CInt(Val(Form4.TextB_Email_Port.Text)))
                .AddWithValue("@CodCargo", Form4.TextB_Cargo.Text)
                .AddWithValue("@PinRes", EncTo64(Form4.TextB_ClavR.Text))
                .AddWithValue("@PinPos", EncTo64(Form4.TextB_ClavP.Text))
                .AddWithValue("@EsRes", If(Form4.CheckBox3.Checked, 1, 0))
                .AddWithValue("@Activo", If(Form4.CheckBox1.Checked, 1, 0))
                .AddWithValue("@Level", Nivel)
                .AddWithValue("@CodVend", If(CStr(Form4.ComboBox2.SelectedValue), "0"))
                If Firma IsNot Nothing Then .AddWithValue("@ImgFirma", Firma)
                If Foto IsNot Nothing Then .AddWithValue("@ImgUsua", Foto)
            End With
            Ejecutar(cmd, "Error al Guardar Usuario")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Guardar Usuario", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Creates or renames the vendor whose code is the user code of Form4, linked to that user.</summary>
    Sub CrearModVendedor()
        Dim cmd As New SqlCommand("UPDATE SAVEND SET Descrip=@Descrip, CodUsua=@CodVend WHERE CodVend=@CodVend;
            INSERT INTO SAVEND (CodVend, Descrip, CodUsua, Activo) SELECT @CodVend, @Descrip, @CodVend, 1
            WHERE NOT EXISTS (SELECT CodVend FROM SAVEND WHERE CodVend=@CodVend);")
        cmd.Parameters.AddWithValue("@CodVend", Form4.TextB_User.Text)
        cmd.Parameters.AddWithValue("@Descrip", Form4.TextB_Nomb.Text)
        Ejecutar(cmd, "Error al Crear Vendedor")
    End Sub

    ''' <summary>Marks the user of Form4 as a server (EsRes=1); MostrarUsuarios then gives DesServ.</summary>
    Sub CrearModServidor()
        Dim cmd As New SqlCommand("UPDATE SSUSRS SET EsRes=1 WHERE CodUsua=@CodUsua")
        cmd.Parameters.AddWithValue("@CodUsua", Form4.TextB_User.Text)
        Ejecutar(cmd, "Error al Crear Servidor")
    End Sub

    Sub ModificarNivelUser(CodUsua_F As String, CodNivel_F As String)
        Try
            Dim Ant = LeerSData(CodUsua_F)
            If Ant Is Nothing Then Exit Sub
            Dim SData = Ant.Select(Function(s) s.PadRight(250).ToCharArray()).ToArray()
            Dim Nivel As Integer = Val(CodNivel_F)
            Empacar(SData, PosNivel, Nivel.ToString.PadLeft(2, "0"c))
            Dim cmd As New SqlCommand("UPDATE SSUSRS SET SData1=@SData1, SData2=@SData2, Level=@Level WHERE CodUsua=@CodUsua")
            cmd.Parameters.AddWithValue("@SData1", New String(SData(0)))
            cmd.Parameters.AddWithValue("@SData2", New String(SData(1)))
            cmd.Parameters.AddWithValue("@Level", Nivel)
            cmd.Parameters.AddWithValue("@CodUsua", CodUsua_F)
            Ejecutar(cmd, "Error al Modificar Nivel de Usuario")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Modificar Nivel de Usuario", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>Licence record of the installation (FULLEDITION database).</summary>
    Sub CrearTablaReg()
        Dim cmd As New SqlCommand("USE FullEdition
            IF OBJECT_ID (N'dbo.FullRegLic', N'U') IS NULL
            CREATE TABLE FullRegLic(
                LicenSaint VARCHAR(40) PRIMARY KEY NOT NULL,
                Serial VARCHAR(40),
                ID_Canal VARCHAR(40),
                BaseDatos VARCHAR(60),
                IdVersion INT,
                FechaI DATETIME);")
        Ejecutar(cmd, "Error al Crear Tabla de Licencia")
    End Sub

    Sub InsertarReg()
        Dim cmd As New SqlCommand("USE FullEdition
            DELETE FROM FullRegLic WHERE LicenSaint=@LicenSaint;
            INSERT INTO FullRegLic (LicenSaint, Serial, ID_Canal, BaseDatos, IdVersion, FechaI)
            VALUES (@LicenSaint, @Serial, @ID_Canal, @BaseDatos, @IdVersion, GETDATE());")
        cmd.Parameters.AddWithValue("@LicenSaint", If(My.Settings.LicenSaintClient, ""))
        cmd.Parameters.AddWithValue("@Serial", If(My.Settings.Serial, ""))
        cmd.Parameters.AddWithValue("@ID_Canal", Form2.TextBox6.Text)
        cmd.Parameters.AddWithValue("@BaseDatos", Form2.TextBox2.Text)
        cmd.Parameters.AddWithValue("@IdVersion", CInt(Val(Replace(IdVersion, ".", ""))))
        Ejecutar(cmd, "Error al Insertar Registro de Licencia")
    End Sub

    ''' <summary>
    ''' Adds the support user SOLDANEX at level 1 when it is missing. It is stored inactive and
    ''' without a password: an administrator activates it and sets its password in Form4.
    ''' </summary>
    Sub InsertarRegUserSOLDANEX()
        Dim SData = {"", "", ""}.Select(Function(s) s.PadRight(250).ToCharArray()).ToArray()
        Empacar(SData, PosInact, "1")
        Empacar(SData, PosNivel, "01")
        Dim cmd As New SqlCommand("INSERT INTO SSUSRS (CodUsua, Descrip, SData1, SData2, SData3, EsRes, EsPos, EmailPort, EmailSSL, Activo, Level)
            SELECT 'SOLDANEX', 'SOLDANEX', @SData1, @SData2, @SData3, 0, 0, 0, 0, 0, 1
            WHERE NOT EXISTS (SELECT CodUsua FROM SSUSRS WHERE CodUsua='SOLDANEX')")
        cmd.Parameters.AddWithValue("@SData1", New String(SData(0)))
        cmd.Parameters.AddWithValue("@SData2", New String(SData(1)))
        cmd.Parameters.AddWithValue("@SData3", New String(SData(2)))
        Ejecutar(cmd, "Error al Insertar Usuario SOLDANEX")
    End Sub
End Module
