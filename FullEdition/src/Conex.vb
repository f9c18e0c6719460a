Imports System.Data.SqlClient
Imports System.Web.Script.Serialization
Imports System.IO
''' <summary>
''' Keeps the program's database connection entries in an encrypted, pipe-delimited text file, and
''' uses them to reach SQL Server, create the FULLEDITION objects and read company data from SACONF.
''' MostrarConexiones loads the file into a DataTable, callers change that table in memory, and
''' GuardarTablaEnTxT writes it back whole; the Status column marks the active FULLEDITION entry.
''' CadConexDLL turns the active entry into the ConxSQL string that Conexion opens through the
''' shared cnn, which each database routine opens on entry and closes in its Finally block.
''' IdVersion must hold a dotted numeric version before the DMXPARAM routines run, and
''' CrearBaseDatos must succeed before the routines that switch to FullEdition.
''' </summary>
Module Conex
    ''' <summary>
    ''' Shared command reused by MostrarSACONF, MostrarRegionesSaconf, MostrarParamInstal and
    ''' MostrarInstal; other routines declare a local cmd that hides it.
    ''' </summary>
    Public cmd As New SqlCommand
    ''' <summary>
    ''' Shared connection that Conexion replaces with a new object on every call; routines close it
    ''' in their Finally block, so it stays open only for one routine.
    ''' </summary>
    Public cnn As New SqlConnection
    Public PaisAct As String
    Public conx As String
    ''' <summary>
    ''' Starts from the saved setting and is overwritten by CadConexDLL whenever the active entry is
    ''' resolved; Conexion opens this string.
    ''' </summary>
    Public ConxSQL As String = My.Settings.ConxSQL

    Public Directorio As String = "C:\SOLDANEX"
    ''' <summary>
    ''' Station name used in FullInstal: the computer name cut to its first 10 characters and
    ''' trimmed, so 'CONTABILIDAD-01' becomes 'CONTABILID'.
    ''' </summary>
    Public Estacion As String = Trim(Mid(My.Computer.Name, 1, 10))
    ''' <summary>
    ''' Despite the extension, this is the text file of connection entries that MostrarConexiones
    ''' reads and GuardarTablaEnTxT rewrites.
    ''' </summary>
    Public Dir_ConexApp As String = Directorio & "\ConexApp.dll"
    ''' <summary>
    ''' Dotted version text such as '1.2.3'; the DMXPARAM routines drop the dots and treat the rest
    ''' as an integer (123).
    ''' </summary>
    Public IdVersion As String
    Public Txt_Conex As String
    Public ImagEmp As Image
    Public CodEsta As String

    ''' <summary>
    ''' Opens ConxSQL on a fresh connection and returns True; on any failure it shows an alert and
    ''' returns False with cnn closed. Most callers ignore the result, so a failed open shows up
    ''' later as an exception from their command, which their own Catch reports.
    ''' </summary>
    Function Conexion() As Boolean
        Try
            cnn = New SqlConnection(ConxSQL)
            cnn.Open()
            Return True

        Catch ex As Exception
            MsgBox("Sin conexión a base de datos", vbInformation, "Alerta de conexión")
            Return False
        End Try
    End Function

    Sub CrearBaseDatos()
        ' The statement switches to master, so this works while FULLEDITION does not yet exist,
        ' and IF NOT EXISTS turns repeated calls into a no-op.
        Conexion()
        Dim Query As String = "USE [master]
              IF NOT EXISTS (SELECT * FROM sysdatabases WHERE (name = 'FULLEDITION')) 
              BEGIN
	          CREATE DATABASE FULLEDITION
              END"
        Dim cmd = New SqlCommand(Query, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Base de Datos FULLEDITION", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    Sub CrearTablaParametros()
        ' Removing the dots and converting turns '1.2.3' into 123. This runs outside the Try, so a
        ' non-numeric IdVersion raises an InvalidCastException to the caller before any connection
        ' opens.
        Dim VersionInt As Integer = Replace(IdVersion, ".", "")
        Conexion()
        ' Creates DMXPARAM on first run, in whatever database ConxSQL selects. The MERGE then
        ' keeps one FULLEDITION row: an existing row only gets its IdVersion updated, and a
        ' missing row is inserted with the serial from settings and the server's current time.
        Dim Query As String = "SET DATEFORMAT YMD;
    IF OBJECT_ID (N'dbo.DMXPARAM', N'U') IS NULL
        BEGIN
            CREATE TABLE DMXPARAM(
                App VARCHAR(60) PRIMARY KEY NOT NULL,
                Serial VARCHAR(40),
                IdVersion INT,
                FechaI DATETIME);
        END;
    MERGE DMXPARAM
    USING (SELECT 'FULLEDITION' AS App) AS SRC ON SRC.App = DMXPARAM.App
        WHEN MATCHED THEN
            UPDATE SET IdVersion = '" & VersionInt & "'
        WHEN NOT MATCHED THEN
            INSERT (App,Serial,IdVersion,FechaI) VALUES ('FULLEDITION',@Serial,'" & VersionInt & "',GETDATE());"
        Dim cmd = New SqlCommand(Query, cnn)
        ' An unset serial setting is sent as an empty string, so the parameter always has a value.
        cmd.Parameters.AddWithValue("@Serial", If(My.Settings.Serial, ""))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla de parametros", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    Sub CrearDirectorioConexiones()

        Dim Delimitador As String = "|"
        Try
            ' My.Computer.FileSystem.CreateDirectory does nothing when the folder already exists.
            My.Computer.FileSystem.CreateDirectory(Directorio)

            ' Header with the nine column names that the rest of the module looks up by name; only
            ' a header is written, so a new file loads as an empty table.
            Dim Cadena() As String = Split("Descrip|DesIstan|DesBD|Usuario|Pass|CadConex|Pais|App|Status", "|")

            ' An existing file is never overwritten, so saved entries survive repeated calls.
            If System.IO.File.Exists(Dir_ConexApp) = False Then

                Dim sw As New System.IO.StreamWriter(Dir_ConexApp)
                For i As Integer = 0 To Cadena.Count - 1

                    ' The last name gets no trailing '|', which matches the layout
                    ' GuardarTablaEnTxT writes and MostrarConexiones splits.
                    If i = Cadena.Count - 1 Then Delimitador = ""
                    sw.Write(Encriptar(Cadena(i)) & Delimitador)

                Next
                sw.Close()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al crear directorio de conexiones", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Delimitador = "|"
    End Sub

    Sub ModificarStatus()
        Try
            ' Reads the whole file, clears the flag on every active FULLEDITION entry and writes
            ' the file back, so a caller can then mark a single entry active. A missing file gives
            ' Nothing here, and the resulting exception is reported by the Catch.
            Dim dt As DataTable = MostrarConexiones()

            ' Stays 0 when there is no Status column; in that case the Select below fails on the
            ' unknown column before this index is used.
            Dim NomCampo As Integer = 0
            For Each columna As DataColumn In dt.Columns
                If columna.ColumnName = "Status" Then
                    NomCampo = dt.Columns.IndexOf(columna)
                End If
            Next

            ' Status is stored as text, so the filter compares it with the string '1'.
            For Each row As DataRow In dt.Select("Status='1' AND App='FULLEDITION'")
                row.SetField(NomCampo, "0")
            Next

            GuardarTablaEnTxT(dt)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar Status de conexión", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub CambiarStatusConexActual(ByRef Cadena As String)
        ' Clears all flags and saves first, then re-reads the file, so afterwards the only active
        ' entries are those whose CadConex equals Cadena exactly.
        ModificarStatus()

        Try
            Dim dt As DataTable = MostrarConexiones()

            Dim NomCampo As Integer = 0
            For Each columna As DataColumn In dt.Columns
                If columna.ColumnName = "Status" Then
                    NomCampo = dt.Columns.IndexOf(columna)
                End If
            Next

            ' Single quotes are doubled because the filter is a DataColumn expression with quoted
            ' literals; a password part such as pa'ss becomes 'pa''ss' inside the literal.
            For Each row As DataRow In dt.Select("CadConex='" & Replace(Cadena, "'", "''") & "' AND App='FULLEDITION'")
                row.SetField(NomCampo, "1")
            Next
            GuardarTablaEnTxT(dt)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al cambiar status conexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub InsertarRegConex()
        ' ModificarStatus saves the cleared flags before the file is read again, so the entry
        ' written below becomes the only active FULLEDITION entry.
        ModificarStatus()
        Try
            Dim dt As DataTable = MostrarConexiones

            ' Built in the same layout as CadConexDLL, and used as the match key: SRV, DB, sa and
            ' x give 'Data Source=SRV; initial catalog = DB; user id =sa; password =x'. Any
            ' difference in any part creates a new entry instead of updating one.
            Dim CadConex As String = "Data Source=" & Form2.TextBox1.Text & "; initial catalog = " & Form2.TextBox2.Text & "; user id =" & Form2.TextBox3.Text & "; password =" & Form2.TextBox4.Text

            Dim Cont As Integer = 0
            Dim Pos As Integer = 0

            For j As Integer = 0 To dt.Rows.Count - 1

                Dim fila As DataRow = dt.Rows(j)

                ' CStr of a DBNull field throws, so a stored line with fewer fields than the
                ' header stops the whole insert through the Catch.
                If CStr(fila("CadConex")) = CadConex And CStr(fila("App")) = "FULLEDITION" Then
                    Cont = 1
                    Pos = j
                    Exit For
                End If
            Next

            ' On a match, the description and parts are refreshed and the entry reactivated;
            ' CadConex is left alone because it already equals the built string.
            If Cont > 0 Then
                Dim Fila As DataRow = dt.Rows(Pos)
                Fila("Descrip") = Form2.TextBox5.Text
                Fila("DesIstan") = Form2.TextBox1.Text
                Fila("DesBD") = Form2.TextBox2.Text
                Fila("Usuario") = Form2.TextBox3.Text
                Fila("Pass") = Form2.TextBox4.Text
                Fila("Pais") = Form2.ComboBox1.Text
                Fila("App") = "FULLEDITION"
                Fila("Status") = "1"

            Else
                Dim nuevaFila As DataRow = dt.NewRow()

                nuevaFila("Descrip") = Form2.TextBox5.Text
                nuevaFila("DesIstan") = Form2.TextBox1.Text
                nuevaFila("DesBD") = Form2.TextBox2.Text
                nuevaFila("Usuario") = Form2.TextBox3.Text
                nuevaFila("Pass") = Form2.TextBox4.Text
                nuevaFila("CadConex") = CadConex
                nuevaFila("Pais") = Form2.ComboBox1.Text
                nuevaFila("App") = "FULLEDITION"
                nuevaFila("Status") = "1"

                dt.Rows.Add(nuevaFila)
            End If

            GuardarTablaEnTxT(dt)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al insertar registro de conexión", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the whole file from the table: an encrypted header line, then one line per row,
    ''' with each field encrypted separately and joined with '|'. A table without columns leaves the
    ''' file untouched.
    ''' </summary>
    Sub GuardarTablaEnTxT(ByRef DataTable As DataTable)
        Try
            If DataTable.Columns.Count > 0 Then
                ' A StreamWriter created from a path alone truncates any existing file.
                Using writer As New StreamWriter(Dir_ConexApp)
                    ' Escribir los nombres de las columnas en la primera línea
                    For col As Integer = 0 To DataTable.Columns.Count - 2
                        writer.Write(Encriptar(DataTable.Columns(col).ColumnName) & "|")
                    Next
                    ' The header ends with a line break only when rows follow, so an empty table
                    ' leaves a single header line.
                    writer.Write(Encriptar(DataTable.Columns(DataTable.Columns.Count - 1).ColumnName) & If(DataTable.Rows.Count > 0, Environment.NewLine, ""))

                    ' Escribir los datos de cada fila en líneas subsiguientes
                    For row As Integer = 0 To DataTable.Rows.Count - 2
                        For col As Integer = 0 To DataTable.Columns.Count - 2
                            writer.Write(Encriptar(DataTable.Rows(row)(col).ToString()) & "|")
                        Next
                        writer.Write(Encriptar(DataTable.Rows(row)(DataTable.Columns.Count - 1).ToString()) & Environment.NewLine)
                    Next

                    ' Escribir los datos de la última fila sin el separador de línea al final
                    If DataTable.Rows.Count > 0 Then
                        ' The last row gets no trailing line break: MostrarConexiones splits on
                        ' line breaks, and a trailing one would come back as an extra empty row.
                        For col As Integer = 0 To DataTable.Columns.Count - 2
                            writer.Write(Encriptar(DataTable.Rows(DataTable.Rows.Count - 1)(col).ToString()) & "|")
                        Next
                        writer.Write(Encriptar(DataTable.Rows(DataTable.Rows.Count - 1)(DataTable.Columns.Count - 1).ToString()))
                    End If
                End Using
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al guardar Tabla en TxT_Conex", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    Sub CambiarVersion()
        Conexion()
        ' Stores the version with the dots removed, so '1.2.3' becomes '123', which SQL Server
        ' converts for the INT column. Only the FULLEDITION row is touched, and nothing changes if
        ' that row is missing.
        Dim VersionInt As String = Replace(IdVersion, ".", "")
        Dim Query As String
        Query = "UPDATE DMXPARAM SET IdVersion='" & VersionInt & "' WHERE App='FULLEDITION'"
        Dim cmd = New SqlCommand(Query, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al guardar versión", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    Sub ResetVersion()
        Conexion()
        ' Converted to Integer so that the subtraction below is numeric: '1.2.3' gives 123, and
        ' the row is set to 122, one below the running version.
        Dim VersionInt As Integer = Replace(IdVersion, ".", "")
        Dim Query As String
        Query = "UPDATE DMXPARAM SET IdVersion='" & VersionInt - 1 & "' WHERE App='FULLEDITION'"
        Dim cmd = New SqlCommand(Query, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al hacer reset versión", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    Function MostrarConexiones() As DataTable
        Try

            ' Parses the file into a DataTable of text columns: the first line supplies the
            ' decrypted column names, and every later line becomes a row. Returns Nothing when the
            ' file is missing or any step fails.
            Dim Contenido As String = String.Empty
            Dim dt As New DataTable


            If File.Exists(Dir_ConexApp) Then

                Contenido = File.ReadAllText(Dir_ConexApp)

            Else

                Return Nothing
            End If


            ' Splits on the platform line break that GuardarTablaEnTxT writes;
            ' StringSplitOptions.None keeps empty lines, so a blank line becomes a row.
            Dim lines As String() = Contenido.Split(New String() {Environment.NewLine}, StringSplitOptions.None)

            ' Fields are split on '|' before they are decrypted, so an encrypted field must
            ' contain no '|' and no line break for the layout to load back correctly.
            For i As Integer = 0 To lines(0).Split("|").Length - 1

                Dim NomColumn As String = Desencriptar(lines(0).Split("|")(i))
                dt.Columns.Add(NomColumn)
            Next

            For i As Integer = 1 To lines.Length - 1

                Dim dr As DataRow = dt.NewRow()

                For j As Integer = 0 To lines(i).Split("|").Length - 1

                    ' A line with fewer fields than the header leaves the remaining columns
                    ' DBNull. A line with more fields stops the parse with an error, and i counts
                    ' data lines from 1 after the header.
                    If j <= dt.Columns.Count - 1 Then

                        dr(j) = Desencriptar(lines(i).Split("|")(j))

                    Else

                        Throw New Exception("El número de columnas en fila " & i + 0 & "es mayor que la cantidad de columnas en el encabezado.")
                    End If


                Next

                dt.Rows.Add(dr)
            Next

            Return dt

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar conexiones", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function

    Function MostrarConexionesAPP() As DataTable
        Try
            Dim dv As New DataView

            ' ToTable copies the filtered FULLEDITION rows into a new table, separate from the
            ' loaded file contents.
            dv = New DataView(MostrarConexiones())
            dv.RowFilter = "App='FULLEDITION'"


            Return dv.ToTable
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar conexiones APP", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    Function MostrarConeXActiva(Cadena As Propiedades) As DataTable
        Try
            Dim dv As New DataView

            dv = New DataView(MostrarConexiones())
            ' Matches the full connection string exactly, with single quotes doubled for the
            ' filter expression.
            dv.RowFilter = "CadConex ='" & Replace(Cadena.Cadena, "'", "''") & "' AND App='FULLEDITION'"

            Return dv.ToTable
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar conexión activa", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    Function MostrarConexEstatus1() As DataTable
        Try
            Dim dv As New DataView
            dv = New DataView(MostrarConexiones())
            ' CadConexDLL takes the first row of this result as the active entry.
            dv.RowFilter = "Status ='1' AND App='FULLEDITION'"
            Return dv.ToTable
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar conexión activa", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try
    End Function

    Sub ModificarEmpConex()
        Try
            ' Renames every FULLEDITION entry for the instance and database typed in Form2 to the
            ' TextBox5 description, whatever user the entry has, then saves the file.
            Dim dt As DataTable = MostrarConexiones()

            Dim NomCampo As Integer = 0
            For Each columna As DataColumn In dt.Columns
                If columna.ColumnName = "Descrip" Then
                    NomCampo = dt.Columns.IndexOf(columna)
                End If
            Next

            For Each row As DataRow In dt.Select("DesIstan='" & Replace(Form2.TextBox1.Text, "'", "''") & "' AND DesBD='" & Replace(Form2.TextBox2.Text, "'", "''") & "' AND App='FULLEDITION'")
                row.SetField(NomCampo, Form2.TextBox5.Text)
            Next

            GuardarTablaEnTxT(dt)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar Nombre de conexión", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub BorrarConexion()
        Try

            ' Nothing happens unless at least one grid row is selected.
            If Not Form3.Conexiones.SelectedRows.Count() > 0 Then
                Exit Sub
            Else
                Dim Cadena As String
                ' For each selected grid row, the file is read afresh, matching FULLEDITION
                ' entries are removed and the file is saved, so removals from earlier rows are
                ' kept.
                For i As Integer = 0 To Form3.Conexiones.Rows.Count - 1
                    If Form3.Conexiones.Rows(i).Selected = True Then
                        Cadena = Convert.ToString(Form3.Conexiones.Rows(i).Cells("CadConex").Value)
                        Dim dt As DataTable = MostrarConexiones()

                        ' Select returns a separate array, so removing its rows from the table
                        ' inside this loop does not break the enumeration.
                        For Each fila As DataRow In dt.Select("CadConex ='" & Replace(Cadena, "'", "''") & "' AND App='FULLEDITION'")
                            dt.Rows.Remove(fila)
                        Next
                        dt.AcceptChanges()
                        GuardarTablaEnTxT(dt)

                    End If

                Next
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al eliminar registro de conexión", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Sub CrearTablaInstalaciones()
        Conexion()
        ' Runs in the FullEdition database, so CrearBaseDatos must have created it first; the
        ' table is created only when missing, and the server assigns CodPC.
        Dim Query As String = "USE FullEdition 
                 IF OBJECT_ID (N'dbo.FullInstal', N'U') IS NULL
                 CREATE TABLE FullInstal(
                 CodPC INT IDENTITY(1,1) PRIMARY KEY NOT NULL, 
                 Estacion VARCHAR(60), 
                 IP VARCHAR(40),
				 EsServidor INT,
                 Estatus INT)"
        Dim cmd = New SqlCommand(Query, cnn)
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla de instalación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    Sub InsertarRegInstal()

        ' The server name is fetched before the connection opens, and the query compares it with
        ' this station's name.
        Dim NombreServSQL As String = Respaldos.NombreServSQL()

        Conexion()
        ' Sets EsServidor to '1' when the station name equals the SQL Server name, otherwise '0'.
        ' The MERGE is keyed on station name: a known station gets its IP refreshed and Estatus
        ' set to 1, and a new station is inserted with Estatus 0.
        Dim Query As String = "USE FullEdition
				  DECLARE @NOMSERV AS VARCHAR(40)
				  DECLARE @NOMESTA AS VARCHAR(40)
				  DECLARE @ESSERVID AS VARCHAR(1)
				  SET @NOMESTA= @Estacion
				  SET @NOMSERV= @NombreServ
				  IF @NOMSERV=@NOMESTA 
				  BEGIN
				  SET @ESSERVID='1' 
				  END
				  ELSE
				  BEGIN
				  SET @ESSERVID='0'
				  END;
                  MERGE FullInstal
                  USING (SELECT @NOMESTA AS Estacion) AS SRC ON SRC.Estacion = FullInstal.Estacion
                  WHEN MATCHED THEN
                  UPDATE SET IP = @IP1, Estatus = '1', EsServidor=@ESSERVID
                  WHEN NOT MATCHED THEN
                  INSERT (Estacion,IP,EsServidor,Estatus) VALUES (@NOMESTA,@IP2,@ESSERVID,'0');"

        Dim cmd = New SqlCommand(Query, cnn)
        cmd.Parameters.AddWithValue("@Estacion", If(Estacion, ""))
        cmd.Parameters.AddWithValue("@NombreServ", If(NombreServSQL, ""))
        ' The IP is bound twice because the update and insert branches use separate parameter
        ' names; MiIp is called once for each.
        cmd.Parameters.AddWithValue("@IP1", If(Email_Installer.MiIp(), ""))
        cmd.Parameters.AddWithValue("@IP2", If(Email_Installer.MiIp(), ""))
        Try
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Insertar Instalación", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Sub

    Function MostrarSACONF() As DataTable
        Try
            ' Queries whatever database ConxSQL selects. ExecuteNonQuery returns -1 for a SELECT,
            ' which converts to True, so the branch is taken and the adapter then runs the query
            ' again to fill the table.
            Conexion()
            cmd = New SqlCommand("SELECT * FROM SACONF")
            cmd.Connection = cnn
            If cmd.ExecuteNonQuery() Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error mostrando SACONF", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    Function VerCampoSACONF(ByRef Nombre_Campo As String) As String
        ' Returns the named column of the first SACONF row as text, or an empty string when SACONF
        ' has no rows. A missing column or a NULL value throws on conversion and gives Nothing
        ' after the message.
        Conexion()
        Dim Contenido As String = ""
        Dim Query As String = "SELECT * FROM SACONF"
        Dim cmd = New SqlCommand(Query, cnn)
        Try
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            If dr.Read() Then
                Contenido = dr(Nombre_Campo)
            End If

            Return Contenido

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al consultar campo SACONF", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Function

    Function MostrarRegionesSaconf() As DataTable
        Try
            Conexion()
            ' The left joins turn SACONF's country, state, city and municipality codes into
            ' descriptions; IsNull makes unmatched codes empty strings, so the row is still
            ' returned.
            cmd = New SqlCommand("SELECT 
                                  IsNull(B.Descrip,'') Pais,
                                  IsNull(C.Descrip,'') Estado,
                                  IsNull(D.Descrip,'') Ciudad,
                                  IsNull(E.Descrip,'') Municipio 
                                  FROM SACONF A 
                                  Left Join SAPAIS B On A.Pais = B.Pais 
                                  Left Join SAESTADO C On A.Estado = C.Estado 
                                  Left Join SACIUDAD D On A.Ciudad = D.Ciudad 
                                  Left Join SAMUNICIPIO E On A.Municipio = E.Municipio")

            cmd.Connection = cnn
            If cmd.ExecuteNonQuery() Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            ' Only a fixed alert is shown here, not the exception text.
            MsgBox("Error al mostrar regiones de SACONF", vbInformation, "Alerta de comando")
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function


    Function VerCampoDMXPARAM(ByRef Nombre_Campo As String, ByVal Cadena_F As String) As String
        Try
            ' Opens the connection string passed in rather than ConxSQL, replacing the shared cnn.
            ' Returns the named FULLEDITION field, an empty string when the row is missing, and
            ' Nothing on any failure without showing a message.
            cnn = New SqlConnection(Cadena_F)
            cnn.Open()
            Dim Contenido As String = ""
            Dim Query As String = "SELECT * FROM DMXPARAM WHERE App='FULLEDITION'"
            Dim cmd = New SqlCommand(Query, cnn)
            Dim dr As SqlDataReader = cmd.ExecuteReader()
            If dr.Read() Then
                Contenido = dr(Nombre_Campo)
            End If
            Return Contenido
        Catch ex As Exception
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function


    Function MostrarParamInstal() As DataTable
        Try
            ' Unlike CrearTablaParametros, the conversion is inside the Try, so a non-numeric
            ' IdVersion is reported by the Catch.
            Dim VersionInt As Integer = Replace(IdVersion, ".", "")

            Conexion()
            ' Creates DMXPARAM if it is missing and inserts the FULLEDITION row only when it is
            ' absent, with the version one below the current (122 for '1.2.3'). An existing row
            ' keeps its stored version, and when the adapter re-runs the batch only the final
            ' SELECT has any effect.
            cmd = New SqlCommand("IF OBJECT_ID (N'dbo.DMXPARAM', N'U') IS NULL
                                  BEGIN
                                  CREATE TABLE DMXPARAM(
	 			                  App VARCHAR(60) PRIMARY KEY NOT NULL,
	 			                  Serial VARCHAR(40),
	 			                  IdVersion INT,
	 			                  FechaI DATETIME);
		  		                  END;
                                  IF NOT EXISTS(SELECT * FROM DMXPARAM WHERE App='FULLEDITION')
                                  INSERT INTO DMXPARAM (App,Serial,IdVersion,FechaI) VALUES ('FULLEDITION',@Serial,'" & VersionInt - 1 & "',GETDATE());
                                  SELECT * FROM DMXPARAM WHERE App='FULLEDITION';")
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@Serial", If(My.Settings.Serial, ""))
            If cmd.ExecuteNonQuery() Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ejecutar Query Mostrar DMXPARAM", MessageBoxButtons.OK, MessageBoxIcon.Error)

            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    Sub MostrarImagenEmpresa()
        Try
            Conexion()
            ' Reads the Imagen column of the first SACONF row into ImagEmp.
            Dim Query As String = "Select * From SACONF"

            Dim cmd As New SqlCommand(Query, cnn)
            Dim dr As SqlDataReader = cmd.ExecuteReader()

            If dr.Read = True Then
                ' DirectCast fails when Imagen is NULL; the Catch then sets ImagEmp to Nothing
                ' without a message.
                Dim imageBytes As Byte() = DirectCast(dr("Imagen"), Byte())
                Using Stream As New MemoryStream(imageBytes)
                    Using Img As Image = Image.FromStream(Stream)
                        ' Copying into a new Bitmap lets ImagEmp outlive the stream and source
                        ' image disposed here; GDI+ needs the stream to stay open for the life of
                        ' an image loaded from it.
                        ImagEmp = New Bitmap(Img)
                    End Using
                End Using
            End If
            dr.Close()
        Catch ex As Exception
            ImagEmp = Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub


    Sub GuardarImagenesSaconf(ByVal Imagen_F As Image, ByVal Campo_F As String)
        Conexion()
        ' Campo_F is placed into the SQL as a column name, so it must name a SACONF column that
        ' can hold the image; only the row with CodSucu '00000' is updated.
        Dim Query1 As String = "UPDATE SACONF SET " & Campo_F & "=@Imagen WHERE CodSucu='00000';"
        Dim Query2 As String = "UPDATE SACONF SET " & Campo_F & "=NULL WHERE CodSucu='00000';"
        Dim Cmd As New SqlCommand(Query1, cnn)
        Dim Cmd2 As New SqlCommand(Query2, cnn)
        Try
            ' Passing Nothing clears the column to NULL instead of storing bytes.
            If Not Imagen_F Is Nothing Then
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@Imagen", DevolverImagenesSQL(Imagen_F))
                Cmd.ExecuteNonQuery()

            Else
                Cmd2.ExecuteNonQuery()

            End If
            MsgBox("Imagen Guardada satisfactoriamente!!!", vbInformation)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al modificar imagenes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    Function MostrarInstal(CodEsta_F As String) As DataTable
        Dim Filtro As String = ""
        ' An empty station code leaves the filter out, so every station is returned; WHERE (1=1)
        ' lets the optional AND clause be appended without changing the syntax.
        If CodEsta_F <> "" Then Filtro = "AND Estacion=@Estacion "
        Try
            Conexion()
            cmd = New SqlCommand("USE FullEdition
                                  SELECT * FROM FullInstal WHERE (1=1) " & Filtro)
            cmd.Connection = cnn
            If CodEsta_F <> "" Then cmd.Parameters.AddWithValue("@Estacion", CodEsta_F)
            If cmd.ExecuteNonQuery() Then
                Using dt As New DataTable
                    Using da As New SqlDataAdapter(cmd)
                        da.Fill(dt)
                        Return dt
                    End Using
                End Using
            End If
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Mostrar estaciones", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try
    End Function

    Function CadConexDLL() As String
        ' Turns the active entry into a connection string, saves it as ConxSQL and in settings,
        ' and refreshes settings from SACONF. Returns Nothing when the file is missing, no entry
        ' is active, FULLEDITION is absent on that server, or any step fails.
        Dim CadenaConex As String = ""
        Try
            If System.IO.File.Exists(Dir_ConexApp) Then
                Dim dt As DataTable = MostrarConexEstatus1()
                Dim DesIstan, DesBD, Usuario, Pass, Cadena, Pais As String

                ' When several entries are active, only the first row is used.
                If dt.Rows().Count = 0 Then
                    CadenaConex = Nothing
                Else
                    DesIstan = dt.Rows(0)("DesIstan").ToString()
                    DesBD = dt.Rows(0)("DesBD").ToString()
                    Usuario = dt.Rows(0)("Usuario").ToString()
                    Pass = dt.Rows(0)("Pass").ToString()
                    Cadena = dt.Rows(0)("Descrip").ToString()
                    Pais = dt.Rows(0)("Pais").ToString()

                    ' The description and country are saved before the server is contacted, so
                    ' they persist even if the open below fails.
                    My.Settings.EmpAct = Cadena
                    My.Settings.PaisAct = Pais
                    PaisAct = Pais
                    My.Settings.Save()


                    CadenaConex = "Data Source=" & DesIstan & "; initial catalog = " & DesBD & "; user id =" & Usuario & "; password =" & Pass

                    Dim Cnn As New SqlConnection
                    Cnn.ConnectionString = CadenaConex
                    ' Opening here checks that the server accepts the entry; a failure jumps to
                    ' the Catch and leaves ConxSQL and the saved setting unchanged.
                    Cnn.Open()

                    ' Both report connection strings are built from the same parts: one with an
                    ' OLE DB provider prefix, and one as a semicolon list ending in 'Yes'.
                    Reportes.CNX_Report1 = "Provider= Sqlncli11.1;" & CadenaConex
                    Reportes.CNX_Report2 = DesIstan & ";" & DesBD & ";" & Usuario & ";" & Pass & ";Yes"

                    ' The entry is accepted only when the FULLEDITION database exists on that
                    ' server; otherwise the result becomes Nothing.
                    Dim Query As String = "USE MASTER
                                     SELECT NAME FROM sysdatabases WHERE (name = 'FULLEDITION')"
                    Dim Cmd As New SqlCommand(Query, Cnn)
                    Dim Dr As SqlDataReader = Cmd.ExecuteReader

                    If Dr.Read Then
                        CadenaConex = CadenaConex
                    Else
                        CadenaConex = Nothing
                    End If
                    Dr.Close()
                    Cnn.Close()
                End If
            Else
                CadenaConex = Nothing
            End If

            ' ConxSQL is updated before MostrarSACONF runs, so the SACONF query below goes to the
            ' newly chosen database.
            ConxSQL = CadenaConex
            My.Settings.ConxSQL = CadenaConex
            My.Settings.Save()

            ' In VB a Nothing string compares equal to "", so this block is skipped whenever the
            ' entry was rejected.
            If CadenaConex <> "" Then
                Dim dt As DataTable = MostrarSACONF()
                ' Settings come from the first SACONF row; an empty SACONF throws here, and the
                ' Catch returns Nothing even though ConxSQL was already saved.
                My.Settings.VerSaint = CInt(dt.Rows(0)("IdVersion").ToString)
                My.Settings.LicenSaintClient = dt.Rows(0)("NroSerial").ToString
                My.Settings.CodSucu = dt.Rows(0)("CodSucu").ToString
                My.Settings.Save()

            End If

            Return CadenaConex
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error Actualizando Cadena Conex.dll", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function

    Sub EjecutarQuerysTerceros()

        Try

            Dim scriptString As String = ""
            ' When this file exists, its script is run batch by batch against ConxSQL; the file is
            ' left in place, so it runs again on every call.
            Dim ArchivoTXT As String = Directorio + "\QuerysTemp_FE.txt"
            If My.Computer.FileSystem.FileExists(ArchivoTXT) Then

                Dim scriptDataTable As New DataTable()
                scriptDataTable.Columns.Add("Querys")

                ' Leer el contenido del archivo TXT
                Dim lines As String() = File.ReadAllLines(ArchivoTXT)
                Dim currentRow As DataRow = scriptDataTable.NewRow()

                ' Procesar cada línea y agruparlas en filas de la tabla temporal
                For Each line As String In lines
                    ' Batches are split at GO lines: the upper-cased line must be exactly GO, or
                    ' GO followed by a character that is not a letter, digit or one of _@#$. So
                    ' 'go', 'GO 2' and 'GO;' split, 'GOTO' stays in the batch, and leading spaces
                    ' prevent a match.
                    If Not (line.ToUpper Like "GO" OrElse line.ToUpper Like "GO[!A-Z0-9_@#$]*") Then
                        scriptString &= line & vbCrLf
                    Else
                        ' Consecutive GO lines produce no empty batches.
                        If scriptString <> "" Then
                            currentRow = scriptDataTable.NewRow()
                            currentRow("Querys") = scriptString
                            scriptDataTable.Rows.Add(currentRow)

                            scriptString = ""
                        End If
                    End If
                Next

                ' Agregar la última fila parcial si queda alguna línea sin procesar
                If Not scriptString = "" Then
                    ' Text after the last GO, or a script with no GO at all, becomes the final
                    ' batch.
                    currentRow = scriptDataTable.NewRow()
                    currentRow("Querys") = scriptString
                    scriptDataTable.Rows.Add(currentRow)
                End If

                If scriptDataTable.Rows.Count > 0 Then
                    ' Batches run in file order on one connection; the first failing batch stops
                    ' the rest and is reported, while earlier batches stay applied.
                    Conexion()
                    For Each row As DataRow In scriptDataTable.Rows
                        Dim command As New SqlCommand(row("Querys"), cnn)
                        command.ExecuteNonQuery()
                    Next
                End If

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error ejecutando querys de terceros! ! !", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then
                cnn.Close()
            End If
        End Try

    End Sub


End Module
