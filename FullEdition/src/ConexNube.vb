Imports MySql.Data.MySqlClient
''' <summary>
''' Holds one shared MySQL connection and command for the whole module. Every method below reopens
''' the connection through ConexMysql and closes it in its own Finally block, so the calls run one
''' after another and never share an open session.
''' </summary>
Module ConexNube

    Public CmdMysql As New MySqlCommand
    Public Conectado As Boolean

    Public Conectado1 As Integer
    Public cnnMysql As New MySqlConnection
    ''' <summary>
    ''' Returns True and sets Conectado1 to 1 when the connection opens, or False and 0 when it
    ''' fails. Callers in this module ignore the result and rely on the later query failing inside
    ''' their own Try block.
    ''' </summary>
    Function ConexMysql()

        Dim miexper As Exception

        Try
            ' Turns off the HTTP 100-Continue handshake for the whole process, not just for this
            ' connection.
            System.Net.ServicePointManager.Expect100Continue = False
            ' Builds a fresh connection object on every call, so any earlier reference to cnnMysql
            ' points to an object that is no longer used.
            cnnMysql = New MySqlConnection(My.Settings.ConexNube)
            cnnMysql.Open()
            Conectado1 = 1
            Return True

        Catch miexper
            Conectado1 = 0
            ' Before the error is shown, the nested Replace calls swap the connection values
            ' inside the message for generic labels, so the real host, database, user and password
            ' never reach the dialog.
            MessageBox.Show(Replace(Replace(Replace(Replace(miexper.Message, "cloud.example", "Servidor_Web_FE"), "<DATABASE>", "Base_Datos_FE"), "<USER>", "Usuario_FE"), "<PASSWORD>", "Password_FE"), "Alerta de Conexión", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns the client row only when the client is both a channel (EsCanal=1) and active
    ''' (Status=1). Rows inserted by InsertarClienteNube start with both flags at 0, so they stay
    ''' invisible here until something else changes those flags.
    ''' </summary>
    Function MostrarClieNube(ID_Client As Propiedades) As DataTable
        Form2.ProgressBar2.Maximum = 100
        Form2.ProgressBar2.Minimum = 0

        Try
            Form2.ProgressBar2.Visible = True
            ' The progress bar moves through 10, 20, 40, 60 and 100 as the steps finish, and it is
            ' hidden on success and on error.
            Form2.ProgressBar2.Value = 10

            ConexMysql()

            Form2.ProgressBar2.Value = 20
            CmdMysql = New MySqlCommand("SELECT * FROM DMXCLIENT WHERE ID_Client=@ID_Client AND EsCanal=1 AND Status=1")
            CmdMysql.Parameters.AddWithValue("@ID_Client", ID_Client.Filtro)
            CmdMysql.Connection = cnnMysql

            ' The integer result of ExecuteNonQuery is used as a Boolean: a nonzero value fills
            ' the table, and zero falls through to return Nothing.
            If CmdMysql.ExecuteNonQuery Then
                Form2.ProgressBar2.Value = 40
                Using DataTable As New DataTable()
                    Form2.ProgressBar2.Value = 60
                    Using DataAdapter As New MySqlDataAdapter(CmdMysql)
                        DataAdapter.Fill(DataTable)
                        Form2.ProgressBar2.Value = 100
                        Form2.ProgressBar2.Visible = False

                        Return DataTable
                    End Using
                End Using
            End If

            ' Callers must handle Nothing both here and on an exception, because no message is
            ' shown in either case.
            Return Nothing
        Catch ex As Exception
            Form2.ProgressBar2.Visible = False
            Return Nothing
        Finally
            If cnnMysql.State = ConnectionState.Open Then
                cnnMysql.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Reads one named column, given by Campo, from the product registration that matches the saved
    ''' license and serial. It returns "" when no row matches and Nothing after an error, so callers
    ''' can tell "no registration" apart from "query failed".
    ''' </summary>
    Function VerCampoProdNube(ByRef Campo As String) As String

        ConexMysql()

        Dim resp As String = ""
        ' LicenSaintClient is written by InsertarRegConexNube, so this lookup only finds a row
        ' after that registration step has run.
        Dim licen As String = My.Settings.LicenSaintClient
        Dim ser As String = My.Settings.Serial

        Dim queryString As String = "SELECT * FROM DMXREGPROD WHERE LicenSaint = @LicenSaint AND SeriProd=@SeriProd"

        Dim command As New MySqlCommand(queryString, cnnMysql)
        command.Parameters.AddWithValue("@LicenSaint", licen)
        command.Parameters.AddWithValue("@SeriProd", ser)
        Dim dataReader As MySqlDataReader

        Try
            dataReader = command.ExecuteReader()
            If dataReader.Read() Then
                resp = dataReader(Campo).ToString()
            End If

            Return resp
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ver campo en nube", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnnMysql.State = ConnectionState.Open Then
                cnnMysql.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Counts the registrations for this license and serial pair. COUNT always yields exactly one
    ''' row, so on success the result is a numeric string such as "0" or "1". Nothing means the
    ''' query failed, and no message is shown in that case.
    ''' </summary>
    Function ExisteReg() As String

        ConexMysql()

        ' Takes the license from the local configuration table rather than from saved settings. It
        ' is the same NroSerial value that InsertarRegConexNube later saves as LicenSaintClient.
        Dim licenSaint As String = MostrarSACONF.Rows(0)("NroSerial").ToString
        Dim serial As String = My.Settings.Serial

        Dim queryString As String = "SELECT COUNT(ID) ID FROM DMXREGPROD WHERE LicenSaint = @LicenSaint AND SeriProd=@SeriProd"

        Dim command As New MySqlCommand(queryString, cnnMysql)
        command.Parameters.AddWithValue("@LicenSaint", licenSaint)
        command.Parameters.AddWithValue("@SeriProd", serial)
        Dim dataReader As MySqlDataReader

        Try
            dataReader = command.ExecuteReader()
            Dim idr As String = ""
            If dataReader.Read() Then
                idr = dataReader("ID")
            End If

            Return idr
        Catch ex As Exception

            Return Nothing
        Finally
            If cnnMysql.State = ConnectionState.Open Then
                cnnMysql.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Returns the count of cloud clients with the current fiscal ID as a string, or Nothing after
    ''' a shown error.
    ''' </summary>
    Function ExisteCliente() As String

        ConexMysql()

        Dim idFisCliente As String = ApiSaintWeb.Api_Rif

        Dim queryString As String = "SELECT COUNT(ID_Client) ID_Client FROM DMXCLIENT WHERE ID_Client = @ID_Client"

        Dim command As New MySqlCommand(queryString, cnnMysql)
        command.Parameters.AddWithValue("@ID_Client", idFisCliente)
        Dim dataReader As MySqlDataReader

        Try
            dataReader = command.ExecuteReader()
            Dim ncl As String = ""
            If dataReader.Read() Then
                ncl = dataReader("ID_Client")
            End If

            Return ncl
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al verificar cliente en nube", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnnMysql.State = ConnectionState.Open Then
                cnnMysql.Close()
            End If
        End Try

    End Function
    ''' <summary>
    ''' Updates the client when exactly one row already has this fiscal ID, and inserts it
    ''' otherwise. For example, a count of "0" inserts the client, while a count of "2" also goes to
    ''' the insert branch, because only 1 selects the update.
    ''' </summary>
    Sub InsertarClienteNube()

        Dim resCliente As String = ExisteCliente()
        ' Stops here when the existence check failed, so a failed lookup is never mistaken for a
        ' count of zero.
        If resCliente Is Nothing Then Exit Sub
        Dim existe As Integer = resCliente
        ConexMysql()

        Dim sacon_info As DataTable = MostrarSACONF()
        Dim regiones_saconf As DataTable = MostrarRegionesSaconf()

        Dim idfiscal As String = ApiSaintWeb.Api_Rif
        Dim descripcion As String = ApiSaintWeb.Api_DescripEmp

        Dim direc1 = sacon_info.Rows(0)("Direc1").ToString + " " + sacon_info.Rows(0)("Direc2").ToString
        ' Two empty address lines join into a single space, " ", and that case is caught here as
        ' well as a plain empty string, so the address falls back to the one from the web API.
        If direc1 = " " Or direc1 = "" Then
            direc1 = ApiSaintWeb.Api_DirecEmp
        End If
        Dim telefono1 = sacon_info.Rows(0)("Telef").ToString
        Dim telefono2 = ApiSaintWeb.Api_Telefono

        Dim email = sacon_info.Rows(0)("Email").ToString
        If email = "" Then
            email = ApiSaintWeb.Api_Email
        End If

        Dim ciudad = regiones_saconf.Rows(0)("Ciudad").ToString
        Dim estado = regiones_saconf.Rows(0)("Estado").ToString

        Dim pais = Form2.ComboBox1.Text
        Dim representante = Form2.TextBox6.Text

        Dim sqlexiste As String = "UPDATE DMXCLIENT SET Direc=@Direc,Ciudad=@Ciudad,Estado=@Estado,Pais=@Pais,Telf=@Telf" _
                             & ",TelCel=@TelCel,Email=@Email,Represent=@Represent WHERE ID_Client = @IdFiscal;"

        ' The fiscal ID fills both ID_Client and IdFiscal. New clients start with EsCanal=0 and
        ' Status=0.
        Dim sqlnoexiste As String = "INSERT INTO DMXCLIENT (ID_Client,IdFiscal,Descrip,Direc,Telf,TelCel,Email,Ciudad,Estado,Pais,Represent,FechaAct,EsCanal,Status)
                    VALUES (
                    @IdFiscal,
                    @IdFiscal,
                    @Descrip,
                    @Direc,
                    @Telf,
                    @TelCel,
                    @Email,
                    @Ciudad,
                    @Estado,
                    @Pais,
                    @Represent,
                    NOW(),0,0);"

        Dim sql As String

        If existe = 1 Then
            sql = sqlexiste
        Else
            sql = sqlnoexiste
        End If

        Dim objCmd As New MySqlCommand(sql, cnnMysql)
        objCmd.Parameters.AddWithValue("@IdFiscal", idfiscal)
        objCmd.Parameters.AddWithValue("@Descrip", descripcion)
        objCmd.Parameters.AddWithValue("@Direc", direc1)
        objCmd.Parameters.AddWithValue("@Telf", telefono1)
        objCmd.Parameters.AddWithValue("@TelCel", telefono2)
        objCmd.Parameters.AddWithValue("@Email", email)
        objCmd.Parameters.AddWithValue("@Ciudad", ciudad)
        objCmd.Parameters.AddWithValue("@Estado", estado)
        objCmd.Parameters.AddWithValue("@Pais", pais)
        objCmd.Parameters.AddWithValue("@Represent", representante)

        Try
            objCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Insertar Conexión", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnnMysql.State = ConnectionState.Open Then
                cnnMysql.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Creates or refreshes this installation's registration row, keyed by license and serial. The
    ''' key is written to settings first, so VerCampoProdNube and UpdateUltValidac can find the row
    ''' later.
    ''' </summary>
    Sub InsertarRegConexNube()

        Dim existe As Integer = ExisteReg()
        ConexMysql()

        Dim sacon_info As DataTable = MostrarSACONF()
        Dim lic As String = sacon_info.Rows(0)("NroSerial").ToString
        Dim key As String = sacon_info.Rows(0)("KeySerial").ToString
        Dim idvers = sacon_info.Rows(0)("IdVersion").ToString
        Dim mescur = sacon_info.Rows(0)("MesCurso").ToString

        Dim idcliente As String = lic
        ' Strips the dots from IdVersion, so "9.5.1" becomes "951".
        Dim versprod As String = Replace(IdVersion, ".", "")
        Dim bdatos As String = Form2.TextBox2.Text
        Dim serie As String = My.Settings.Serial
        Dim canal As String = Form2.TextBox6.Text
        Dim consul As String = Form2.Label20.Text

        My.Settings.LicenSaintClient = lic
        ' The license is saved before the SQL runs, so it is kept even if the insert or update
        ' below fails.
        My.Settings.Save()

        ' A new registration gets a 30-day license, with FechaFin set to now plus 30 days and
        ' DiasLic set to 30.
        Dim sqlnoexiste As String = "INSERT INTO DMXREGPROD (ID_Canal,ID_Client,Producto,VersProd,SeriProd,FechaInst,FechaIni,FechaFin,DiasLic,LicenSaint,
                    KeySaint,MesCurso,BaseDatos,Estacion,Consultor,UltValidac) 
                    VALUES (
                    @ID_Canal,
                    @ID_Client,
                    'FULLEDITION',
                    @VersProd,
                    @SeriProd,
                    NOW(),
                    NOW(),
                    ADDDATE(NOW(), INTERVAL 30 DAY),
                    30,
                    @LicenSaint,
                    @KeySaint,
                    @MesCurso,
                    @BaseDatos,
                    @Estacion,
                    @Consultor,
                    NOW())"

        ' The update leaves FechaIni, FechaFin, DiasLic and UltValidac unchanged, so registering
        ' again never extends the license period.
        Dim sesexiste As String = "UPDATE DMXREGPROD SET ID_Canal = @ID_Canal,ID_Client = @ID_Client, VersProd = @VersProd, KeySaint = @KeySaint, 
                  MesCurso = @MesCurso, BaseDatos=@BaseDatos, Estacion = @Estacion, Consultor = @Consultor
                  WHERE LicenSaint = @LicenSaint AND SeriProd=@SeriProd;"

        Dim sql As String

        ' As in InsertarClienteNube, only a count of exactly 1 selects the update. Any other value
        ' selects the insert.
        If existe = 1 Then
            sql = sesexiste
        Else
            sql = sqlnoexiste
        End If

        Dim objCmd As New MySqlCommand(sql, cnnMysql)
        objCmd.Parameters.AddWithValue("@ID_Canal", canal)
        objCmd.Parameters.AddWithValue("@ID_Client", idcliente)
        objCmd.Parameters.AddWithValue("@VersProd", versprod)
        objCmd.Parameters.AddWithValue("@SeriProd", serie)
        objCmd.Parameters.AddWithValue("@LicenSaint", lic)
        objCmd.Parameters.AddWithValue("@KeySaint", key)
        objCmd.Parameters.AddWithValue("@MesCurso", mescur)
        objCmd.Parameters.AddWithValue("@BaseDatos", bdatos)
        objCmd.Parameters.AddWithValue("@Estacion", Estacion)
        objCmd.Parameters.AddWithValue("@Consultor", consul)

        Try
            objCmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Insertar Conexión", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnnMysql.State = ConnectionState.Open Then
                cnnMysql.Close()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Stamps the current server time as the last validation for the saved serial and license. If
    ''' no row matches, the update changes zero rows and no error is shown.
    ''' </summary>
    Sub UpdateUltValidac()
        ConexMysql()

        Dim serial As String = My.Settings.Serial
        Dim sql As String = "UPDATE DMXREGPROD SET UltValidac=NOW() WHERE SeriProd=@SeriProd AND LicenSaint= @LicenSaint"
        Dim cmd As New MySqlCommand(sql, cnnMysql)
        cmd.Parameters.AddWithValue("@SeriProd", serial)
        cmd.Parameters.AddWithValue("@LicenSaint", My.Settings.LicenSaintClient)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error actualizando licencia en plataforma", "Error verificando registro", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnnMysql.State = ConnectionState.Open Then
                cnnMysql.Close()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Reports whether an HTTPS request to a public site succeeds. Any exception, such as a DNS
    ''' failure, a timeout or an error status raised by GetResponse, returns False.
    ''' </summary>
    Function ConexionInternet() As Boolean
        Dim resp As Boolean

        'Comprobar si hay conexion a internet
        Dim request As System.Net.WebRequest
        Dim response As System.Net.WebResponse
        request = System.Net.WebRequest.Create(New Uri("https://www.google.com/"))
        Try
            response = request.GetResponse()
            ' The response is closed right away because only the success of the request matters,
            ' not its content.
            response.Close()
            request = Nothing
            resp = True
        Catch ex As Exception
            request = Nothing
            resp = False
        End Try

        Return resp

    End Function
End Module
