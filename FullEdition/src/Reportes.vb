Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports System.Runtime.InteropServices

Module Reportes
    ''' <summary>
    ''' V1 and V2 both export "ImprimirRPT", so each alias is bound to its own fixed DLL path. These
    ''' paths must match the copy targets in CrearDierctDllReport, or the first print call cannot
    ''' load the library.
    ''' </summary>
    Public Declare Function ImprimirRPT_V1 Lib "C:\SOLDANEX\PrnReports_V1.dll" Alias "ImprimirRPT" (ByVal sConecction As String, ByVal sTypeRep As String,
                                                                ByVal sFormatName As String, ByVal sPrinter As String, ByVal sCopy As String,
                                                                ByVal sfldnames As String, ByVal sfldvalues As String, ByVal sOperadores As String,
                                                                ByVal sDevice As String) As Integer

    Public Declare Function ImprimirRPT_V2 Lib "C:\SOLDANEX\PrnReports_V2.dll" Alias "ImprimirRPT" (ByVal sConecction As String, ByVal sTypeRep As String,
                                                            ByVal sFormatName As String, ByVal sPrinter As String, ByVal sCopy As String,
                                                            ByVal sfldnames As String, ByVal sfldvalues As String, ByVal sOperadores As String,
                                                            ByVal sDevice As String) As Integer

    ''' <summary>
    ''' A second entry point of the V2 library, with the same parameter list as ImprimirRPT.
    ''' </summary>
    Public Declare Function ImprimirNOM_V2 Lib "C:\SOLDANEX\PrnReports_V2.dll" Alias "ImprimirNOM" (ByVal sConecction As String, ByVal sTypeRep As String,
                                                                ByVal sFormatName As String, ByVal sPrinter As String, ByVal sCopy As String,
                                                                ByVal sfldnames As String, ByVal sfldvalues As String, ByVal sOperadores As String,
                                                                ByVal sDevice As String) As Integer
    Public RutaPrimerDoc As String, RutaRep1 As String, RutaRep2 As String, RutaRep3 As String, Descripcion As String
    '-- Rango por numeros de Documentos
    Public RepNumeroD_D As String, RepNumeroD_H As String, RepFDesde As String, RepFHasta As String, RepTipoDoc As String, RepNombre As String
    Public RepTipoFac As String, RepTipoCom As String, RepTipoCxC As String, RepTipoCxP As String
    Public RepNumeroD As String, RepNroUnico As String
    Public RepCodProv As String, RepCodClie As String, RepCodProvClie As String
    Public RepDescrip As String, RepEmail As String
    Public CantCopia As Integer
    Public NombreImp As String
    Public CNX_Report1 As String, CNX_Report2 As String

    ''' <summary>
    ''' The trailing backslash is required because file names are appended directly to this path.
    ''' </summary>
    Public RutReportEmail As String = "C:\SOLDANEX\ReportEmail\Report_FE\"
    Public RutReportRTM_FE As String = "C:\SOLDANEX\Reportes_RTM\"
    Public V_SaintRep As Integer = 9000602 '-- Version que migro DesignerReports

    Function ImprimirRPT(ByVal sTypeRep As String, ByVal sFormatName As String, ByVal sPrinter As String, ByVal sCopy As String,
                        ByVal sfldnames As String, ByVal sfldvalues As String, ByVal sOperadores As String, ByVal sDevice As String) As String
        Try
            Dim ConverRep As Integer
            ' VerSaint below V_SaintRep selects the V1 library, otherwise V2. For example, 9000601
            ' uses V1, and 9000602 or higher uses V2.
            ConverRep = My.Settings.VerSaint

            ' Only the first row is used. An empty table throws here, and the Catch below shows
            ' and returns the error.
            Dim DTConex As DataTable = MostrarConexEstatus1() '-- Servidor y BD a verificar
            Dim DesIstan, DesBD, Usuario, Pass, Descrip, Pais As String
            DesIstan = DTConex.Rows(0).Item("DesIstan").ToString
            DesBD = DTConex.Rows(0).Item("DesBD").ToString
            Usuario = DTConex.Rows(0).Item("Usuario").ToString
            Pass = DTConex.Rows(0).Item("Pass").ToString
            Descrip = DTConex.Rows(0).Item("Descrip").ToString
            Pais = DTConex.Rows(0).Item("Pais").ToString
            Dim CNX2 As String = "Data Source=" & DesIstan & "; initial catalog = " & DesBD & "; user id =" & Usuario & "; password =" & Pass
            ' V1 gets an OLE DB string with the SQL Server Native Client 11 provider prefix. V2
            ' gets the plain fields joined by ";" in fixed order:
            ' instance;database;user;password;Yes.
            CNX_Report1 = "Provider= Sqlncli11.1;" & CNX2
            CNX_Report2 = DesIstan & ";" & DesBD & ";" & Usuario & ";" & Pass & ";" & "Yes"

            If ConverRep < V_SaintRep Then
                ImprimirRPT_V1(CNX_Report1, sTypeRep, sFormatName, sPrinter, sCopy, sfldnames, sfldvalues, sOperadores, sDevice)
            Else
                ImprimirRPT_V2(CNX_Report2, sTypeRep, sFormatName, sPrinter, sCopy, sfldnames, sfldvalues, sOperadores, sDevice)
            End If

            ' An empty string means the library call returned without raising an exception.
            ' Otherwise the caller gets the error text.
            Return ""
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error en DLL Report", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return "Error en DLL Report" & vbNewLine & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Directory.GetFiles in CrearDierctorioReportes throws if the Reportes_RTM folder is missing
    ''' next to the executable. That exception is not caught here, so it reaches the caller.
    ''' </summary>
    Public Sub CrearReportes()
        Reportes_Formatos.CrearReportesBaseDatos()
        CrearTablaRutasReportes()
        CrearDierctorioReportes()
    End Sub

    ''' <summary>
    ''' A DLL is copied only when the source exists and the target does not. A newer DLL in the
    ''' startup folder never replaces one already in C:\SOLDANEX. The target folder must already
    ''' exist, or File.Copy throws.
    ''' </summary>
    Public Sub CrearDierctDllReport()
        Dim Dll1 As String = Application.StartupPath & "\PrnReports_V1.dll"
        Dim Dll2 As String = Application.StartupPath & "\PrnReports_V2.dll"

        Dim crear_dll As String = "C:\SOLDANEX\PrnReports_V1.dll"
        Dim crear_dll1 As String = "C:\SOLDANEX\PrnReports_V2.dll"

        If System.IO.File.Exists(Dll1) = True Then
            If Not System.IO.File.Exists(crear_dll) Then
                System.IO.File.Copy(Dll1, crear_dll)
            End If
        End If

        If System.IO.File.Exists(Dll2) = True Then
            If Not System.IO.File.Exists(crear_dll1) Then
                System.IO.File.Copy(Dll2, crear_dll1)
            End If
        End If
    End Sub

    ''' <summary>
    ''' CreateDirectory creates the whole path and does nothing if it already exists. Templates
    ''' already in the target are left as they are, so templates edited there survive a rerun.
    ''' </summary>
    Public Sub CrearDierctorioReportes()
        Dim ResportRTM As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Reportes_RTM") ' Carpeta original desde donde queremos copiar.
        Dim repoJSON As String = RutReportRTM_FE 'Carpeta donde quedaràn los archivos.
        My.Computer.FileSystem.CreateDirectory(repoJSON)

        Dim archivosRTM As String() = Directory.GetFiles(ResportRTM, "*.rtm")

        For Each archRep As String In archivosRTM
            Dim NombArch = System.IO.Path.GetFileName(archRep)
            Dim archDestRep As String = repoJSON & NombArch
            If Not System.IO.File.Exists(archDestRep) Then
                System.IO.File.Copy(archRep, archDestRep)
            End If
        Next
    End Sub

    Public Sub CrearTablaRutasReportes()
        Conexion()
        '-------------------------
        Dim Tabla As String
        ' The OBJECT_ID check makes this safe to run on every start. CodEsta holds at most 10
        ' characters and Ruta at most 300, and longer values make the insert fail.
        Tabla = "
    IF OBJECT_ID (N'dbo.FullConfReport', N'U') IS NULL
        BEGIN
            CREATE TABLE FullConfReport(
            CodRep INT IDENTITY(1,1) PRIMARY KEY NOT NULL, 
            Descrip VARCHAR(60),
            CodEsta VARCHAR(10),
            Modulo VARCHAR(40),
            Ruta VARCHAR(300),
            EsSQL INT DEFAULT((0)) NOT NULL,
            TipoRep INT DEFAULT((0)) NOT NULL)
        END;"
        Dim cmd3 As SqlCommand = New SqlCommand(Tabla, cnn)
        '-------------------------
        Try
            cmd3.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear Tabla de configuracion de reportes", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' CREATE PROCEDURE fails if the procedure already exists, so this must run before
    ''' CrearProcSP_ADDTOGRA.
    ''' </summary>
    Sub Borrar_SP_ADDTOGRA()
        Conexion()
        Dim Query As String
        Query = "IF EXISTS (SELECT * FROM sysobjects WHERE name='SP_ADDTOGRA') 
                  BEGIN
                  DROP PROCEDURE [dbo].[SP_ADDTOGRA]
                  END"
        Dim cmd3 As SqlCommand = New SqlCommand(Query, cnn)

        Try
            cmd3.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al borrar SP ADDTOGRA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub 'Fin Borrar_SP_ADDTOGRA

    Sub CrearProcSP_ADDTOGRA()
        Conexion()
        Dim Proc As String

        ' The procedure deletes and then reinserts the SATABL/SAFIEL rows for @tname, so repeated
        ' calls leave one set of rows. Column types not listed in the CASE get a NULL DataType.
        ' WITH ENCRYPTION hides the procedure text in the catalog.
        Proc = "CREATE PROCEDURE [dbo].[SP_ADDTOGRA]
	               @tname varchar(80), 
	               @alias varchar(80)
WITH ENCRYPTION
    AS BEGIN
        SET NOCOUNT ON 
        IF EXISTS (SELECT * FROM SYSOBJECTS WHERE NAME=@tname) 
            BEGIN
		            DELETE SATABL WHERE TableName=@tname 
		            DELETE SAFIEL WHERE TableName=@tname
		            INSERT INTO SATABL (tablename, tablealias) VALUES (@tname, @alias) 
		            INSERT INTO SAFIEL 
		            (TableName, FieldName, FieldAlias, DataType, Selectable, Searchable,Sortable, AutoSearch, Mandatory) 
		            (SELECT 
                      A.Name As TableName,
		              B.Name As FieldName,
		              B.Name As FieldAlias,
	                  Case B.XType 
			                When 56  Then 'dtLongInt'
				            When 58  Then 'dtInteger'
				            When 106 Then 'dtDouble'
				            When 167 Then 'dtString'
				            When 61  Then 'dtDateTime'
				            When 35  Then 'dtMemo'
				            When 52  Then 'dtInteger'
				            When 34  Then 'dtGraphic'
				            When 165 Then 'dtBlob'
				            End As DataType, 
			          'T' Selectable, 
			          'T' Searchable, 
			          'T' Sortable, 
			          'F' AutoSearch, 
			          'F' Mandatory 
		            FROM SysObjects A, syscolumns B WHERE A.id=B.id and A.name=@tname) 
            END
            ELSE
                PRINT 'OBJETO NO EXISTE . . .'
    END;"

        Dim cmd3 As SqlCommand = New SqlCommand(Proc, cnn)

        Try
            cmd3.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al Crear SP ADDTOGRA", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub 'Fin CrearProcSP_ADDTOGRA

    ''' <summary>
    ''' This returns the FmtNme of the first row matching the title, "" when no row matches, and
    ''' Nothing after an error. TipoReport is never reassigned.
    ''' </summary>
    Function ReportName(ByRef TipoReport As String) As String   '=> FmtNme
        Try
            Conexion()
            Dim Dato As String
            Dim SELECT_SQL As String
            Dato = ""
            SELECT_SQL = "SELECT FmtNme ReportName FROM SSFMTS WHERE FmtTit=@FmtTit"
            Dim cmd As SqlCommand = New SqlCommand(SELECT_SQL, cnn)
            cmd.Parameters.AddWithValue("@FmtTit", If(TipoReport, ""))
            Dim dr As SqlDataReader
            dr = cmd.ExecuteReader()
            If dr.Read Then
                Dato = dr("ReportName").ToString
            End If
            Return Dato
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al ver configuracion reportes Saint", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Function

    Public Function MostrarRutasReportes(ByRef CodEsta_F As String, ByVal Modulo_F As String) As DataTable
        ' An empty Modulo_F returns every module for the station. Only the fixed fragment is added
        ' to the SQL, and the values go in as parameters.
        Dim sw_Mod As String = ""
        If Modulo_F <> "" Then
            sw_Mod = "AND Modulo=@Modulo "
        End If

        Try
            Conexion()
            cmd = New SqlCommand("
    SELECT * FROM FullConfReport WHERE CodEsta=@CodEsta " & sw_Mod)
            cmd.Connection = cnn
            cmd.Parameters.AddWithValue("@CodEsta", If(CodEsta_F, ""))
            If Modulo_F <> "" Then
                cmd.Parameters.AddWithValue("@Modulo", Modulo_F)
            End If
            If cmd.ExecuteNonQuery Then
                Using table As New DataTable
                    Using adapter As New SqlDataAdapter(cmd)
                        adapter.Fill(table)
                        Return table
                    End Using
                End Using
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error mostrando FullConfReport", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
        '-----------
    End Function 'Fin MostrarRutasReportes

    ''' <summary>
    ''' Rows are keyed by CodEsta + Modulo + Descrip. On a match only Ruta changes, so EsSQL and
    ''' TipoRep keep the values from the first insert.
    ''' </summary>
    Public Sub CrearModfRutasReport(ByRef CodEsta_F As String, ByVal Modulo_F As String, Descrip_F As String, Ruta_F As String, EsSQL_F As String, TipoRep_F As String)
        Conexion()
        '-------------------------
        Dim Query As String
        Query = "
    MERGE FullConfReport A
        USING (SELECT @CodEsta AS CodEsta) AS B ON B.CodEsta = A.CodEsta AND A.Modulo=@Modulo AND A.Descrip=@Descrip
            WHEN MATCHED THEN
                UPDATE SET 
                    Ruta = @Ruta
            WHEN NOT MATCHED THEN
                INSERT (Descrip,CodEsta,Modulo,Ruta,EsSQL,TipoRep) VALUES 
                       (@Descrip,@CodEsta,@Modulo,@Ruta,@EsSQL,@TipoRep);"
        '--------------
        Dim cmd3 As SqlCommand = New SqlCommand(Query, cnn)
        ' Nothing is sent as "", so a missing station matches rows whose CodEsta is empty.
        cmd3.Parameters.AddWithValue("@CodEsta", If(CodEsta_F, ""))
        cmd3.Parameters.AddWithValue("@Modulo", If(Modulo_F, ""))
        cmd3.Parameters.AddWithValue("@Descrip", If(Descrip_F, ""))
        cmd3.Parameters.AddWithValue("@Ruta", If(Ruta_F, ""))
        ' EsSQL and TipoRep are sent as text into INT columns. SQL Server converts "" to 0 and "1"
        ' to 1. Non-numeric text fails the conversion, and that error is shown by the Catch.
        cmd3.Parameters.AddWithValue("@EsSQL", If(EsSQL_F, ""))
        cmd3.Parameters.AddWithValue("@TipoRep", If(TipoRep_F, ""))
        Try
            cmd3.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al registro en FullConfReport", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cnn.State = ConnectionState.Open Then cnn.Close()
        End Try
    End Sub 'Fin CrearModfRutasReport

End Module
