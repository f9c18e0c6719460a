Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Web
Imports System.Net.Security
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Module ApiDGII


    ''' <summary>
    ''' Single module-wide records. Every lookup overwrites them, and callers read the details
    ''' from here after a call.
    ''' </summary>
    Public API_RNC_ENC As New DatosRNCDet
    Public API_RNC_DET As New DatosRNCDet
    Public API_NCF_DET As New DatosNCFDet
    Public LlaveRNC As String = "<LLAVE_RNC>"
    Public RutaArchRNC As String = "C:\DMX\DGII_RNC.TXT"
    Public RutaArchNCF As String = "C:\DMX\DGII_NCF.TXT"
    Public DGII_SERVER As String = My.Settings.DGII_SERVER
    Public DGII_USER As String = My.Settings.DGII_USER
    Public DGII_PASSW As String = "<DGII_PASSWORD>"

    ''' <summary>
    ''' The file is used only when EsLocal is 1 and the file exists. Otherwise the lookup goes
    ''' online, including when local was asked for but the file is missing.
    ''' </summary>
    Public Function Consultar_RNC(ByRef RNC_F As String, EsLocal As Integer) As String
        Dim Resultado As String = ""

        'SOLO VERIFICA QUE EXISTE EL ARCHIVO Y SI EL USUARIO QUIERE USAR LOCAL EXISTA EL ARCHIVO 
        If File.Exists(RutaArchRNC) And EsLocal = 1 Then
            Return ConsultarArchivo_RNC(RNC_F)
        End If

        Resultado = ConsultarApiMarco(RNC_F)

        Return Resultado

    End Function

    ''' <summary>
    ''' RNC_F is ByRef, so the caller's variable is left holding the cleaned digits, e.g.
    ''' "101-01234-5" becomes "101012345". At least 9 digits are required, with no upper limit.
    ''' </summary>
    Public Function ConsultarApiMarco(ByRef RNC_F As String) As String

        Try


            '--------  VALIDACION DE DATOS BASICOS --------

            'Validar que no mande espcios
            RNC_F = Replace(Replace(Trim(RNC_F), "-", ""), " ", "")

            'Si lo envio en blanco
            If RNC_F = "" Then
                Throw New Exception("No puede enviar una consulta en blanco!!!")
            End If

            'Si lo envio con otro simbolo 
            For Q = 0 To RNC_F.Length - 1
                Dim Caracter As String = RNC_F(Q)

                'Verifica si el caracter no es un numero
                If (Not Caracter = "") AndAlso (Not IsNumeric(Caracter)) Then
                    Throw New Exception("Solo se admiten numeros en consulta!!!")
                End If
            Next

            'Que no envie un RNC con numeros insuficientes
            If RNC_F.Length < 9 Then
                Throw New Exception("No tiene la cantidad de digitos necesario para realizar consulta!!!")
            End If

            '////////////////// OBTENEMOS LLAVE DGII////////////////////////////////////////////
            Dim LLAVE As String = Desencriptar(VerCampoSACONF("LlaveRNC"))


            ' ------- CONECTES CON EL API ------
            Dim Result As String = ""
            Dim ResultJS As String = ""
            Dim RncDatos As String = ""

            ' This sets the protocol for every later connection the process makes, not just
            ' this request.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12


            Dim request As WebRequest = WebRequest.Create(My.Settings.UrlApiRNC + RNC_F)

            'Obtienes Cabecera para poner Llave Dgii
            request.Headers.Add("x-access-token: " + LLAVE)
            request.Credentials = CredentialCache.DefaultCredentials

            ' Obtienes la respuesta
            Using response As WebResponse = request.GetResponse()

            Dim dataStream As Stream = response.GetResponseStream()
            Dim reader As New StreamReader(dataStream)

            ResultJS = reader.ReadToEnd()

            Dim Num As Integer = 0
            Dim JsonItems = JObject.Parse(ResultJS)
            Dim list = JsonItems.Children().ToList

            For Each item As JProperty In list
                item.CreateReader()
                Num += item.Count

                ' A JProperty always holds exactly one value, so Num counts properties. This
                ' picks the value of the second top-level property of the response, which
                ' holds the taxpayer record.
                If Num = 2 Then
                    RncDatos = item.Value.ToString()

                End If

            Next

            ' The record comes as a JSON array. Stripping the brackets turns a one-element
            ' array into a single object for deserializing. An empty array leaves "" and is
            ' reported as not found below.
            RncDatos = Replace(RncDatos, "[", "")
            RncDatos = Replace(RncDatos, "]", "")
            If Not RncDatos = "" Then

                ' The whole response is deserialized only to read its top-level STATUS, which
                ' is copied into the detail record below.
                API_RNC_ENC = SerJson.Deserialize(Of DatosRNCDet)(ResultJS)
                API_RNC_DET = SerJson.Deserialize(Of DatosRNCDet)(RncDatos)

                API_RNC_DET.NOMBRE_SOCIAL = API_RNC_DET.Business_name
                API_RNC_DET.ESTADO = API_RNC_DET.State
                API_RNC_DET.STATUS = API_RNC_ENC.STATUS
                API_RNC_DET.NOMBRE_COMERCIAL = ""
                API_RNC_DET.ACT_ECONOMICA = ""
                ' Header names are upper-cased and matched as substrings, and the quota values
                ' are kept as raw text.
                For i As Integer = 0 To response.Headers.Count - 1
                    Dim header As String = Trim(response.Headers.Keys(i))

                    'An API key that restricts your request volume. This header will have a value of the limit of the numbers of requests the client is allowed to make. ex (5000).
                    'An APY key that reports the remaining consumption volume that a individual client has. This headers have as value how many requests we have before they reach the limit. ex(4000).
                    If UCase(header) Like "*X-QUOTA-REMAINING*" Then
                        API_RNC_DET.CANT_DISP = response.Headers(i)
                    ElseIf UCase(header) Like "*X-QUOTA-LIMIT*" Then
                        API_RNC_DET.CANT_ASIG = response.Headers(i)
                    End If

                Next

                ' The online result has 6 fields: RNC, name, state, status, TIPO_CONS and the
                ' quota text. The local result has 9 fields in another order, so callers must
                ' know which source answered.
                API_RNC_DET.TIPO_CONS = "Online"
                API_RNC_DET.RESP_ASIG = "Cant. Consultas " + API_RNC_DET.CANT_ASIG + Chr(13) + Chr(10) + "Restantes" + Chr(13) + Chr(10) + API_RNC_DET.CANT_DISP

                'AQUI TUVIMOS QUE HACERLO ASI 
                Result = API_RNC_DET.RNC & "|" & API_RNC_DET.NOMBRE_SOCIAL & "|" & API_RNC_DET.ESTADO & "|" & API_RNC_DET.STATUS & "|" & API_RNC_DET.TIPO_CONS & "|" & API_RNC_DET.RESP_ASIG


                reader.Close()
                response.Close()

            Else

                Throw New Exception("No se encontraron datos registrados de este contribuyente.!!!" & vbCrLf)
            End If
            End Using

            Return Result

        Catch ex As Exception
            Dim MENSSAGE As String = ex.Message
            ' GetResponse throws a WebException for an error status, and its message carries
            ' the code, e.g. "(429) Too Many Requests", so the code is recognised by text. Any
            ' other failure keeps its own message.
            If MENSSAGE Like "*429*" Then

                MENSSAGE = "¡Cuota excedida!" & vbCrLf &
                        "Alcanzaste el límite de solicitudes por 1 día" &
                        vbCrLf & "Si desea adquirir un plan de consultas comuníquese con su asesor SAINT para obtener información!!!"
            ElseIf MENSSAGE Like "*403*" Then

                MENSSAGE = "¡Llave DGII invalida!"

            End If

            ' Failures are returned, never thrown. Callers can tell them apart only by this
            ' leading text.
            Return "Error al consultar RNC" & vbCrLf & MENSSAGE

        End Try

    End Function
    ''' <summary>
    ''' Same input rules and ByRef cleanup as the online lookup. Returns the 9-field local
    ''' record or text starting "Error al consultar RNC".
    ''' </summary>
    Public Function ConsultarArchivo_RNC(ByRef RNC_F As String) As String
        Dim Result As String = ""

        Try


            '--------  VALIDACION DE DATOS BASICOS --------

            'Validar que el archivo exista
            If Not File.Exists(RutaArchRNC) Then
                Throw New Exception("No se encontro archivo: " + RutaArchRNC)
            End If

            'Validar que no mande espcios
            RNC_F = Replace(Replace(Trim(RNC_F), "-", ""), " ", "")

            'Si lo envio en blanco
            If RNC_F = "" Then
                Throw New Exception("RNC en blanco!!!")
            End If

            'Si lo envio con otro simbolo 
            For Q = 0 To RNC_F.Length - 1
                Dim Caracter As String = RNC_F(Q)

                'Verifica si el caracter no es un numero
                If (Not Caracter = "") AndAlso (Not IsNumeric(Caracter)) Then
                    Throw New Exception("Solo se admiten numeros en RNC!!!")
                End If


            Next

            'Que no envie un RNC con numeros insuficientes
            If RNC_F.Length < 9 Then
                Throw New Exception("RNC No tiene la cantidad de digitos necesario para realizar consulta!!!")
            End If
            '--------  VALIDACION DE DATOS BASICOS --------

            ' ------- COMENZAMOS CON LA BUSQUEDA EN ARCHIVO DE TEXTO ------

            'Creamos un objeto para manejar archivos
            Dim sr As New StreamReader(RutaArchRNC, System.Text.Encoding.Default) 'La ruta del archivo txt 

            ' Encoding.Default is the system ANSI code page, so accented names read correctly
            ' only if the file uses that code page.
            Dim linea As String
            Dim RNC As String

            Dim RAZON_SOCIAL As String = ""
            Dim NOMBRE_COMERCIAL As String = ""
            Dim REGIMEN_PAGO As String = ""
            Dim ACTIVIDAD_ECONOMICA As String = ""
            Dim ESTATUS As String = ""
            Dim FECHA_ULTIMA_ACTUALIZACION As String = ""


            'Creamos el bucle con la condición de lectura
            While True
                linea = sr.ReadLine() 'Se lee la línea

                If linea Is Nothing Then Exit While

                ' Only a line whose first field equals the digits counts. The
                ' search ends at the first such line. If that line does not have 11 fields,
                ' Result stays empty and the taxpayer is reported as not found.
                If linea.Contains(RNC_F) AndAlso Trim(Split(linea, "|")(0)) = RNC_F Then  'Si la línea leída contiene el RNC

                    Dim words() As String = Split(linea, "|")

                    ' A registry line has 11 pipe-separated fields, i.e. 10 pipes.
                    If words.LongCount = 11 Then
                        RNC = Trim(words(0))
                        RAZON_SOCIAL = Trim(words(1))
                        NOMBRE_COMERCIAL = Trim(words(2))
                        ACTIVIDAD_ECONOMICA = Trim(words(3))
                        Dim NOTAS1 As String = Trim(words(4))
                        Dim NOTAS2 As String = Trim(words(5))
                        Dim NOTAS3 As String = Trim(words(6))
                        Dim NOTAS4 As String = Trim(words(7))
                        FECHA_ULTIMA_ACTUALIZACION = Trim(words(8))
                        ESTATUS = Trim(words(9))
                        REGIMEN_PAGO = Trim(words(10))


                        'Solo si lo quiere mostrar
                        API_RNC_DET.RNC = RNC
                        API_RNC_DET.NOMBRE_SOCIAL = RAZON_SOCIAL
                        API_RNC_DET.NOMBRE_COMERCIAL = NOMBRE_COMERCIAL
                        API_RNC_DET.ACT_ECONOMICA = ACTIVIDAD_ECONOMICA
                        API_RNC_DET.FECHA_REG = FECHA_ULTIMA_ACTUALIZACION
                        API_RNC_DET.ESTADO = ESTATUS
                        API_RNC_DET.TIPO_PAGO = REGIMEN_PAGO
                        ' Local result fields, in order: RNC, name, commercial name, activity,
                        ' date, state, payment regime, TIPO_CONS, RESP_ASIG.
                        API_RNC_DET.TIPO_CONS = "Local"
                        API_RNC_DET.RESP_ASIG = "Cant. Consultas Ilimitadas"
                        API_RNC_DET.STATUS = ESTATUS
                        API_RNC_DET.STATUS = "RNC Valido..."

                        'AQUI TUVIMOS QUE HACERLO ASI 
                        Result = API_RNC_DET.RNC & "|" & API_RNC_DET.NOMBRE_SOCIAL & "|" & API_RNC_DET.NOMBRE_COMERCIAL & "|" & API_RNC_DET.ACT_ECONOMICA & "|" & API_RNC_DET.FECHA_REG & "|" & API_RNC_DET.ESTADO & "|" & API_RNC_DET.TIPO_PAGO & "|" & API_RNC_DET.TIPO_CONS & "|" & API_RNC_DET.RESP_ASIG

                    End If

                    Exit While
                End If
            End While

            'Cerramos el objeto
            sr.Close()

            If Result = "" Then
                Throw New Exception("No se encontraron datos registrados de este contribuyente.!!!")
            End If


            Return Result

        Catch ex As Exception

            Result = "Error al consultar RNC" & vbCrLf & ex.Message
            Return Result

        End Try

    End Function

    ''' <summary>
    ''' Also strips dots and commas before checking. Returns "RNC Valido..." only for an ACTIVO
    ''' taxpayer; everything else comes back as text starting "Error: ".
    ''' </summary>
    Public Function ConsultaMasiva_RNC(ByRef RNC_F As String) As String
        Dim Result As String = ""

        Try


            '--------  VALIDACION DE DATOS BASICOS --------

            'Validar que el archivo exista
            If Not File.Exists(RutaArchRNC) Then
                Throw New Exception("No se encontro archivo: " + RutaArchRNC)
            End If

            'Validar que no mande espcios
            RNC_F = Trim(Replace(Replace(Replace(Replace(RNC_F, ".", ""), ",", ""), "-", ""), " ", ""))

            'Si lo envio en blanco
            If RNC_F = "" Then
                Throw New Exception("RNC en blanco!!!")
            End If

            'Si no es un numero el String
            If Not IsNumeric(RNC_F) Then
                Throw New Exception("Solo se admiten numeros en RNC!!!")
            End If

            'Que no envie un RNC con numeros insuficientes
            If RNC_F.Length < 9 Then
                Throw New Exception("RNC No tiene la cantidad de digitos necesario para realizar consulta!!!")
            End If
            '--------  VALIDACION DE DATOS BASICOS --------

            ' ------- COMENZAMOS CON LA BUSQUEDA EN ARCHIVO DE TEXTO ------

            'Creamos un objeto para manejar archivos
            Dim sr As New StreamReader(RutaArchRNC, System.Text.Encoding.Default) 'La ruta del archivo txt 

            Dim linea As String


            'Creamos el bucle con la condición de lectura
            While True
                linea = sr.ReadLine() 'Se lee la línea

                If linea Is Nothing Then Exit While

                If linea.Contains(RNC_F) AndAlso Trim(Split(linea, "|")(0)) = RNC_F Then  'Si la línea leída contiene el RNC

                    Dim words() As String = Split(linea, "|")

                    If words.LongCount = 11 Then

                        'Solo si lo quiere mostrar
                        API_RNC_DET.RNC = Trim(words(0))
                        API_RNC_DET.NOMBRE_SOCIAL = Trim(words(1))
                        API_RNC_DET.NOMBRE_COMERCIAL = Trim(words(2))
                        API_RNC_DET.ACT_ECONOMICA = Trim(words(3))
                        API_RNC_DET.FECHA_REG = Trim(words(8))
                        API_RNC_DET.ESTADO = Trim(words(9))
                        API_RNC_DET.TIPO_PAGO = Trim(words(10))
                        API_RNC_DET.TIPO_CONS = "Local"
                        API_RNC_DET.RESP_ASIG = "Cant. Consultas Ilimitadas"

                        'AQUI TUVIMOS QUE HACERLO ASI 
                        Result = API_RNC_DET.RNC & "|" & API_RNC_DET.NOMBRE_SOCIAL & "|" & API_RNC_DET.NOMBRE_COMERCIAL & "|" & API_RNC_DET.ACT_ECONOMICA & "|" & API_RNC_DET.FECHA_REG & "|" & API_RNC_DET.ESTADO & "|" & API_RNC_DET.TIPO_PAGO & "|" & API_RNC_DET.TIPO_CONS & "|" & API_RNC_DET.RESP_ASIG

                        API_RNC_DET.STATUS = "RNC Valido..."

                        ' The record is already filled when a non-ACTIVO status throws.
                        ' API_RNC_DET still holds it while the caller gets only "Error: RNC
                        ' con estatus ...".
                        If Trim(API_RNC_DET.ESTADO) <> "ACTIVO" Then
                            sr.Close()
                            Throw New Exception("RNC con estatus: " + API_RNC_DET.ESTADO + " !!!")
                        End If

                    End If

                    Exit While
                End If
            End While

            'Cerramos el objeto
            sr.Close()

            If Result = "" Then
                Throw New Exception("No se encontraron datos registrados de este contribuyente.!!!")
            End If

            ' Only the status text is returned; the record fields stay in API_RNC_DET.
            Result = API_RNC_DET.STATUS


            Return Result

        Catch ex As Exception

            Result = "Error: " + ex.Message
            Return Result

        End Try

    End Function
    ''' <summary>
    ''' Returns "NCF Valido..." when the NCF falls in an authorized range of this RNC and the
    ''' invoice date is not past that range's period; otherwise returns text starting "Error: ".
    ''' FechaFac_F must be yyyyMMdd.
    ''' </summary>
    Public Function ConsultaMasiva_NCF(ByRef RNC_F As String, NCF_F As String, FechaFac_F As String) As String
        Dim Result As String = ""

        Try


            '--------  VALIDACION DE DATOS BASICOS --------

            'Validar que el archivo exista
            If Not File.Exists(RutaArchNCF) Then
                Throw New Exception("No se encontro archivo: " + RutaArchNCF)
            End If

            'Validar que no mande espcios
            RNC_F = Trim(Replace(Replace(Replace(Replace(RNC_F, ".", ""), ",", ""), "-", ""), " ", ""))

            'Si lo envio en blanco
            If RNC_F = "" Then
                Throw New Exception("RNC en blanco!!!")
            End If

            'Si no es un numero el String
            If Not IsNumeric(RNC_F) Then
                Throw New Exception("Solo se admiten numeros en RNC!!!")
            End If

            'Que no envie un RNC con numeros insuficientes
            If RNC_F.Length < 9 Then
                Throw New Exception("RNC no tiene la cantidad de digitos necesario para realizar consulta!!!")
            End If

            'Que no envie un NCF con numeros insuficientes
            Dim Secuencia_F = ""
            ' Only the listed series are accepted. Any other prefix leaves the sequence empty
            ' and the NCF is rejected. For "B0100000050" the series is "B01" and the sequence
            ' "00000050".
            Dim Serie_F = Mid(NCF_F, 1, 3)

            Select Case Serie_F
                Case "B01",
                     "B02",
                     "B03",
                     "B04",
                     "B11",
                     "B13",
                     "B14",
                     "B15",
                     "B17",
                     "E31",
                     "E33"
                    Secuencia_F = Mid(NCF_F, 4, Len(NCF_F))
            End Select

            If Trim(Secuencia_F) = "" Then
                Throw New Exception("NCF no es valido para realizar consulta!!!")
            End If

            If Not IsNumeric(Secuencia_F) Then
                Throw New Exception("NCF no es valido para realizar consulta!!!")
            End If

            ' The NCF detail is module-wide, so status and period are cleared here to keep
            ' values from an earlier lookup out of this one.
            API_NCF_DET.STATUS = ""
            API_NCF_DET.PERIODO = ""
            '--------  VALIDACION DE DATOS BASICOS --------

            ' ------- COMENZAMOS CON LA BUSQUEDA EN ARCHIVO DE TEXTO ------

            'Creamos un objeto para manejar archivos
            Dim sr As New StreamReader(RutaArchNCF, System.Text.Encoding.Default) 'La ruta del archivo txt 

            Dim linea As String

            'Creamos el bucle con la condición de lectura
            While True
                linea = sr.ReadLine() 'Se lee la línea

                If linea Is Nothing Then Exit While

                ' Unlike the RNC search, this loop keeps going past lines of this RNC whose
                ' prefix or range does not fit. Every authorized range of the taxpayer is
                ' tried until one matches.
                If linea.Contains(RNC_F) AndAlso Trim(Split(linea, "|")(0)) = RNC_F Then  'Si la línea leída contiene el RNC

                    Dim words() As String = Split(linea, "|")

                    If words.LongCount = 6 Then
                        API_NCF_DET.RNC = Trim(words(0))
                        API_NCF_DET.NOMBRE = Trim(words(1))
                        API_NCF_DET.PREFIJO = Trim(words(2))
                        API_NCF_DET.DESDE = Trim(words(3))
                        API_NCF_DET.HASTA = Trim(words(4))
                        API_NCF_DET.PERIODO = Trim(words(5))

                        ' DESDE, HASTA and the sequence are all strings, so this is a text
                        ' comparison. It follows numeric order only when all three have the
                        ' same number of digits, e.g. "00000050" falls between "00000001" and
                        ' "00000100". The prefix must also equal the series taken from the
                        ' NCF.
                        If (Secuencia_F >= API_NCF_DET.DESDE) And (Secuencia_F <= API_NCF_DET.HASTA) And (Serie_F = API_NCF_DET.PREFIJO) Then
                            API_NCF_DET.STATUS = "NCF Valido..."

                            Result = API_NCF_DET.RNC & "|" & API_NCF_DET.NOMBRE & "|" & API_NCF_DET.PREFIJO & "|" & API_NCF_DET.DESDE & "|" & API_NCF_DET.HASTA & "|" & API_NCF_DET.PERIODO
                            Exit While
                        End If

                    End If

                End If
            End While

            'Cerramos el objeto
            sr.Close()
            If Result = "" Then
                Throw New Exception("El Número de Comprobante no es correcto o no corresponde a este RNC!!!")
            End If

            'Ver si el ncf esta vencido actualmente
            Result = API_NCF_DET.STATUS

            ' Both dates are expected as yyyyMMdd text, e.g. "20241231". In that form text
            ' order equals date order, so the expiry test below compares the raw strings.
            ' Vence is rebuilt as "31/12/2024" only for the message, and that text becomes a
            ' Date read as day/month/year. An empty PERIODO skips the expiry
            ' check.
            If API_NCF_DET.STATUS = "NCF Valido..." AndAlso Not API_NCF_DET.PERIODO = "" Then
                Dim Vencimiento As String = API_NCF_DET.PERIODO
                Dim FechaFactura As String = FechaFac_F
                Dim Emision As Date = Date.ParseExact(Mid(FechaFactura, 7, 2) & "/" & Mid(FechaFactura, 5, 2) & "/" & Mid(FechaFactura, 1, 4), "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)
                Dim Vence As Date = Date.ParseExact(Mid(Vencimiento, 7, 2) & "/" & Mid(Vencimiento, 5, 2) & "/" & Mid(Vencimiento, 1, 4), "dd/MM/yyyy", System.Globalization.CultureInfo.InvariantCulture)

                'Si la fecha de la factura es mayor que la del NCF (esta vencido)
                If FechaFactura > Vencimiento Then
                    Throw New Exception("NCF Vencido limite de presentación hasta: " + Vence + " !!!")
                End If

            End If

            Return Result

        Catch ex As Exception

            Result = "Error: " + ex.Message
            Return Result

        End Try

    End Function

    ''' <summary>
    ''' Returns a success message, or text starting "Error consultando carpeta FTP" on any
    ''' failure.
    ''' </summary>
    Public Function Descargar_NCF_DGII_SFTPz(ByRef ProgressBar As ProgressBar, TEXTO1 As Label, Boton As Button) As String
        Dim result As String

        Try
            Boton.Visible = False
            ProgressBar.Visible = True

            Dim FileName As String = "ARCHIVO_SUPLIDORES_E.txt"
            Dim Resultado As String = ""

            ' Setup session options
            Dim sessionOptions As New WinSCP.SessionOptions
            With sessionOptions
                .Protocol = WinSCP.Protocol.Sftp
                .HostName = DGII_SERVER
                .UserName = DGII_USER
                .Password = DGII_PASSW
                ' The session opens only if the server presents this host key.
                .SshHostKeyFingerprint = My.Settings.DGII_HostKey
            End With

            Using session As New WinSCP.Session
                ' Connect
                session.Open(sessionOptions)

                Dim transferOptions As New WinSCP.TransferOptions
                transferOptions.TransferMode = WinSCP.TransferMode.Binary

                Dim transferResult As WinSCP.TransferOperationResult
                ' Download the file and throw on any error
                transferResult = session.GetFiles(FileName, RutaArchNCF, False, transferOptions)
                ' Throw on any error
                transferResult.Check()

                For Each transfer In transferResult.Transfers
                    Resultado = "Upload of {0} succeeded" & vbCrLf & transfer.FileName '  Name of the file that was created on the server
                Next
            End Using

            result = Resultado

            Return result
        Catch ex As Exception
            result = "Error consultando carpeta FTP " + vbCrLf + ex.Message
            Return result
        End Try


    End Function

    Public Sub Descargar_NCF_DGII_SFTP(ByRef ProgressBar As ProgressBar, TEXTO1 As Label)
        Try
            TEXTO1.Text = ""

            TEXTO1.Refresh()
            ProgressBar.Visible = True

            ProgressBar.Maximum = 100
            ProgressBar.Minimum = 0


            Using session As New WinSCP.Session

                Dim FileName As String = "ARCHIVO_SUPLIDORES_E.txt"

                ' Setup session options
                Dim sessionOptions As New WinSCP.SessionOptions
                With sessionOptions
                    .Protocol = WinSCP.Protocol.Sftp
                    .HostName = DGII_SERVER
                    .UserName = DGII_USER
                    .Password = DGII_PASSW
                    .SshHostKeyFingerprint = My.Settings.DGII_HostKey
                End With

                Dim transferOptions As New WinSCP.TransferOptions

                transferOptions.TransferMode = WinSCP.TransferMode.Binary

                Dim i As Integer = 0
                ' Progress events may arrive off the UI thread, so control updates go through
                ' Invoke. OverallProgress runs from 0 to 1, e.g. 0.37 becomes 37, matching the
                ' 0-100 range set above.
                AddHandler session.FileTransferProgress,
                    Sub(sender As Object, e As WinSCP.FileTransferProgressEventArgs)
                        Form55.ProgressBar1.Invoke(
                            Sub()
                                i = CInt(e.OverallProgress * 100)
                                Form55.ProgressBar1.Value = i
                                TEXTO1.Refresh()
                                TEXTO1.Text = i & "%  Descargando archivo espere un momento por favor . . ."
                            End Sub)
                    End Sub


                ' Connect
                session.Open(sessionOptions)


                ' Download
                Dim transferResult As WinSCP.TransferOperationResult
                transferResult = session.GetFiles(FileName, RutaArchNCF, False, transferOptions)

                ' Propague excepción
                transferResult.Check()

            End Using

            ' Reached only when Check did not throw.
            TEXTO1.Text = "100% de descarga Completada . . ."


            ProgressBar.Visible = False
        Catch ex As Exception
            TEXTO1.Text = "Error descargando archivo NCF DGII. . ." + vbCrLf + ex.Message
            ProgressBar.Visible = False
            ProgressBar.Visible = False
        End Try

    End Sub

    Public Sub Descargar_RNC_DGII_WEB(ByRef ProgressBar As ProgressBar, TEXTO1 As Label)
        Try

            TEXTO1.Text = ""

            TEXTO1.Refresh()
            ProgressBar.Visible = True

            ' Like the online lookup, this changes the protocol for the whole process.
            System.Net.ServicePointManager.SecurityProtocol = System.Net.SecurityProtocolType.Tls12


            Dim Req As System.Uri
            Dim ArchZipFiles As String
            Dim ArchZipFiles_txt As String

            Dim DownloadBufLen As Integer

            Req = New System.Uri(My.Settings.UrlRNCZip)
            ' The zip is a temporary file: an old copy is removed before the download and it
            ' is deleted again after extraction.
            ArchZipFiles = "C:\DMX\DGII_RNC.zip"
            ArchZipFiles_txt = RutaArchRNC

            DownloadBufLen = 6000
            ProgressBar.Maximum = DownloadBufLen + 5 'Give it an initial vaue for the maximum value for our progress bar
            ProgressBar.Minimum = 0

            Dim WR As System.Net.WebRequest = System.Net.WebRequest.Create(Req)
            WR.Method = "GET"

            'Borrar viejo backup

            If File.Exists(ArchZipFiles) Then
                File.Delete(ArchZipFiles)
            End If

            Using RESP As System.Net.WebResponse = DirectCast(WR.GetResponse, System.Net.HttpWebResponse)

                Using RESPST As System.IO.Stream = RESP.GetResponseStream
                    Using SavFStm As New System.IO.FileStream(ArchZipFiles, FileMode.Create)
                        ' VB array bounds are inclusive, so this buffer holds 6001 bytes. A
                        ' single Read returns at most that, which stays under the bar maximum
                        ' of 6005, so assigning the chunk size to Value never goes out of
                        ' range. The bar shows the size of the latest chunk, not the running
                        ' total.
                        Dim dnBuf As Byte() = New Byte(DownloadBufLen) {}

                        Dim bytesSize As Integer = 0
                        Do
                            TEXTO1.Refresh()
                            TEXTO1.Text = bytesSize & "Byte  Descargando archivo espere un momento por favor. . ."
                            ' Read returns 0 only at the end of the stream, which ends the
                            ' loop; the last pass writes zero bytes.
                            bytesSize = RESPST.Read(dnBuf, 0, dnBuf.Length)
                            SavFStm.Write(dnBuf, 0, bytesSize)
                            ProgressBar.Value = bytesSize
                        Loop While Not bytesSize = 0
                        RESPST.Close()
                        SavFStm.Flush()
                        SavFStm.Close()
                        TEXTO1.Refresh()
                        TEXTO1.Text = "100% de descarga Completada . . ."
                        ProgressBar.Value = DownloadBufLen
                    End Using
                    RESPST.Close()
                End Using
                RESP.Close()
            End Using
            TEXTO1.Refresh()
            TEXTO1.Text = TEXTO1.Text + vbCrLf + "Abriendo archivo descargado . . ."


            Using archive = ZipFile.OpenRead(ArchZipFiles)
                For Each entry As ZipArchiveEntry In archive.Entries
                    Dim ArchDentroZip As String
                    ArchDentroZip = entry.Name

                    If UCase(ArchDentroZip) Like ("*DGII_RNC*.TXT*") Then

                        ' ExtractToFile without the overwrite flag throws when the target
                        ' exists, so the old registry file is removed first. Only the first
                        ' entry whose name matches is extracted.
                        If File.Exists(ArchZipFiles_txt) Then
                            File.Delete(ArchZipFiles_txt)
                        End If

                        entry.ExtractToFile(ArchZipFiles_txt)
                        TEXTO1.Refresh()
                        TEXTO1.Text = TEXTO1.Text + vbCrLf + "Copiando archivo . . ." + vbCrLf + ArchDentroZip
                        Exit For
                    End If
                Next
            End Using

            ' Success is judged only by the text file existing. When no entry in the zip
            ' matches, the previous file stays and this branch still reports success.
            If File.Exists(ArchZipFiles_txt) Then
                TEXTO1.Refresh()
                TEXTO1.Text = TEXTO1.Text + vbCrLf + "Tarea finalizada con éxito. . ."
            Else
                TEXTO1.Refresh()
                TEXTO1.Text = TEXTO1.Text + vbCrLf + "La tarea no se pudo completar intente de nuevo. . ."
            End If

            If File.Exists(ArchZipFiles) Then
                File.Delete(ArchZipFiles)
            End If

            ProgressBar.Visible = False
        Catch ex As Exception
            TEXTO1.Text = "Error descargando archivo DGII. . ." + vbCrLf + ex.Message
            ProgressBar.Visible = False
            ProgressBar.Visible = False
        End Try

    End Sub
    ''' <summary>
    ''' Returns Nothing when the file is missing or any error occurs (after showing a message
    ''' box), so callers must check for Nothing. Lines without exactly 11 fields are skipped,
    ''' and all columns hold text.
    ''' </summary>
    Public Function MostrarRNC_DGII() As DataTable
        Try
            Dim lin As String = String.Empty 'Dec.
            Dim Datos_RNC_DT As New DataTable

            'Validamos antes de cargar archivo
            If File.Exists(RutaArchRNC) Then
                'Cargar archivo en formato texto
                lin = System.IO.File.ReadAllText(RutaArchRNC)
            Else
                Return Nothing
            End If

            Datos_RNC_DT.Columns.Add("RNC")
            Datos_RNC_DT.Columns.Add("Descrip1")
            Datos_RNC_DT.Columns.Add("Descrip2")
            Datos_RNC_DT.Columns.Add("Actividad")
            Datos_RNC_DT.Columns.Add("Notas1")
            Datos_RNC_DT.Columns.Add("Notas2")
            Datos_RNC_DT.Columns.Add("Notas3")
            Datos_RNC_DT.Columns.Add("Notas4")
            Datos_RNC_DT.Columns.Add("FechaE")
            Datos_RNC_DT.Columns.Add("Estatus")
            Datos_RNC_DT.Columns.Add("Regimen")

            Dim NomArch As String = RutaArchRNC
            Dim CantLin As Integer = 0

            'Declaramos un objeto filereader que nos permita leer el archivo
            Dim LeerArchivo As IO.StreamReader = New IO.StreamReader(NomArch, System.Text.Encoding.Default)

            While True

                CantLin = CantLin + 1

                'Declaramos una variable que tendr la cadena de texto
                Dim LineaArchivo As String = LeerArchivo.ReadLine()

                If LineaArchivo Is Nothing Then Exit While

                Dim Datos_RNC() As String = Split(LineaArchivo, "|")

                If Datos_RNC.LongCount = 11 Then

                    Dim nfila As DataRow = Datos_RNC_DT.NewRow
                    nfila.Item("RNC") = Trim(Datos_RNC(0))
                    nfila.Item("Descrip1") = Trim(Datos_RNC(1))
                    nfila.Item("Descrip2") = Trim(Datos_RNC(2))
                    nfila.Item("Actividad") = Trim(Datos_RNC(3))
                    nfila.Item("Notas1") = Trim(Datos_RNC(4))
                    nfila.Item("Notas2") = Trim(Datos_RNC(5))
                    nfila.Item("Notas3") = Trim(Datos_RNC(6))
                    nfila.Item("Notas4") = Trim(Datos_RNC(7))
                    nfila.Item("FechaE") = Trim(Datos_RNC(8))
                    nfila.Item("Estatus") = Trim(Datos_RNC(9))
                    nfila.Item("Regimen") = Trim(Datos_RNC(10))
                    Datos_RNC_DT.Rows.Add(nfila)

                End If



            End While

            LeerArchivo.Close()


            Return Datos_RNC_DT




        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error al mostrar rnc", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End Try

    End Function

End Module
