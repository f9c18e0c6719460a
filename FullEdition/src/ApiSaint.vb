' Queries a remote license service by serial, reads its JSON reply and returns a readable
' multi-line report of the license status and company data, or an error text. The reply is parsed
' twice: the envelope's Status and Message are checked first, and only a status of "0" lets the
' code read the third top-level property as the license detail. Each call overwrites the shared
' module fields and the ApiSaint object, so the last call's values are what other code reads.
Imports System.Web.Script.Serialization
Imports Newtonsoft.Json.Linq

Module ApiSaintWeb


    ''' <summary>
    ''' Shared module state, rewritten by every call; on failure the fields set before the error
    ''' keep their new values.
    ''' </summary>
    Public Api_Status, Api_MsgLic As String
    Public Api_Rif As String
    Public Api_DescripEmp As String
    Public Api_DirecEmp As String
    Public Api_Telefono As String
    Public Api_Email As String
    Public Api_Pais As String
    Public Api_ExpLIc As String
    Public Api_StatusLic As String

    ''' <summary>
    ''' Receives the raw values before display formatting, so CodPais and StatusLic hold the service
    ''' codes, not the texts shown in the report.
    ''' </summary>
    Public ApiSaint As New ConsultaApiSaint
    Public SerJson As New JavaScriptSerializer
    ''' <summary>
    ''' Devuelve informacion de la Licencia del Cliente mediante una var..
    ''' </summary>
    ''' <param name="Licencia"></param>
    ''' <returns>Un String Listo para su uso</returns>
    Public Function ConsultarApiSaint(ByRef Licencia As String) As String

        ' Starts as empty; both the success path and the Catch block replace it, so callers always
        ' get a string.
        ConsultarApiSaint = ""

        Dim strArch As String = ""

        Try
            Dim SaintWS As New ServicioSaint.ServiceClient
            Dim CadJsonStatus As String


            '''''''''''''''''''''VALIDAR ESTATUS DEL WEB SERVICE/API Y extraer la respuesta
            '''Almacenamos en Cadena de Texto(Formato Json) los datos posteado
            CadJsonStatus = SaintWS.GetLicenseBySerial(Licencia, "YOUR_LICENSE_API_KEY")


            '''''''''''''''''''''CONVIRTIENDO JSON STRING A OBJEKTO''''''''''''''''''''''''
            Dim Json As JObject = JObject.Parse(CadJsonStatus)
            Dim JsonArray As List(Of JToken) = Json.Children.ToList
            Dim Items As String = ""
            Dim MainToken As Integer = 0
            ' Each JProperty holds one value, so Count adds 1 per property and Items takes the
            ' third property's value; for {"Status":"0","Message":"ok","X":{...}} Items becomes
            ' the JSON of X.
            For Each childToken As JProperty In JsonArray

                Dim Child = childToken.CreateReader()
                MainToken += childToken.Count
                If MainToken = 3 Then
                    Items = childToken.Value.ToString
                End If

            Next

            Dim Licen As New DatosLicen
            ' Properties missing from the envelope stay Nothing; only Status and Message are used
            ' from this pass.
            Licen = SerJson.Deserialize(Of DatosLicen)(CadJsonStatus)
            '''''DESERIALIZANDO OBJETOS '''' y  extrayendo info de cliente por el rif que envian
            '''Estatus general
            Api_Status = Licen.Status
            Api_MsgLic = Licen.Message

            strArch = "Estatus " & Api_Status & vbNewLine & "Mensaje de Api: " & Api_MsgLic & vbNewLine
            ApiSaint.Mensaje = Api_MsgLic
            ApiSaint.StatusConsulta = Api_Status

            ' Any status other than "0" raises an error that the Catch below turns into the
            ' returned text, which includes the status and message.
            If Not Api_Status = "0" Then


                Throw New ArgumentException("Error al consultar licencia " & vbNewLine & strArch)

            End If

            Licen = New DatosLicen
            '''DE SER 0  = TRUE SE EXTRAEN MAS DATOS

            Licen = SerJson.Deserialize(Of DatosLicen)(Items)
            Api_Rif = Licen.LegalId
            Api_DescripEmp = Licen.LegalName
            Api_DirecEmp = Licen.LegalAddress
            Api_Telefono = Licen.LegalPhone
            Api_Email = Licen.LegalEmail
            Api_Pais = Licen.LicenseCountry
            ' Parsing and formatting use the current culture; an unparseable date throws and ends
            ' up as the returned message.
            Api_ExpLIc = CStr(Convert.ToDateTime(Licen.LicenseExpire))
            Api_StatusLic = Licen.LicenseStatus

            ApiSaint.IdFiscal = Api_Rif
            ApiSaint.Descrip = Api_DescripEmp
            ApiSaint.Direc = Api_DirecEmp
            ApiSaint.Telef = Api_Telefono
            ApiSaint.Email = Api_Email
            ApiSaint.CodPais = Api_Pais
            ApiSaint.FechaExp = Api_ExpLIc
            ApiSaint.StatusLic = Api_StatusLic
            '''''VALIDANDO COD DE PAIS
            Dim strPais As String = ""
            ' Maps known codes to names; any other code is shown as received.
            If Api_Pais = "58" Then strPais = "Venezuela"
            If Api_Pais = "57" Then strPais = "Colombia"
            If Api_Pais = "51" Then strPais = "Perú"
            If Api_Pais = "809" Then strPais = "República Dominicana"
            If Api_Pais = "507" Then strPais = "Panamá"
            If Api_Pais = "505" Then strPais = "Nicaragua"
            If Api_Pais = "506" Then strPais = "Costa Rica"
            If Api_Pais = "593" Then strPais = "Ecuador"
            If Api_Pais = "202" Then strPais = "Internacional"
            If strPais = "" Then strPais = Api_Pais

            ' Changes only the display text, for example "1" becomes "1 Activa" and "0" becomes "0
            ' Inactiva".
            If Api_StatusLic = "0" Then Api_StatusLic = "0 Inactiva" Else Api_StatusLic = Api_StatusLic & " Activa"


            strArch = strArch & "Empresa " & Api_DescripEmp & vbNewLine & "Id Fiscal " & Api_Rif & vbNewLine
            strArch = strArch & "Dirección " & Api_DirecEmp & vbNewLine & "Telefono " & Api_Telefono & vbNewLine
            strArch = strArch & "Email " & Api_Email & vbNewLine & "Pais " & strPais & vbNewLine
            strArch = strArch & "Fecha Expiración " & Api_ExpLIc & vbNewLine & "Estatus Licencia " & Api_StatusLic


            ConsultarApiSaint = strArch


        Catch ex As Exception

            ' Service, parsing and status errors all return only the message, so a caller cannot
            ' tell an error from a report by type.
            ConsultarApiSaint = ex.Message
        End Try
    End Function

End Module

''' <summary>
''' Holds both the reply envelope and the nested detail, since both are read into this one shape.
''' </summary>
Class DatosLicen
    Public Property Status As String
    Public Property Message As String
    Public Property LegalId As String
    Public Property LegalName As String
    Public Property LegalAddress As String
    Public Property LegalPhone As String
    Public Property LegalEmail As String
    Public Property LicenseCountry As String
    Public Property LicenseExpire As String
    Public Property LicenseStatus As String
End Class

Class ConsultaApiSaint
    Public Property StatusConsulta As String
    Public Property Mensaje As String
    Public Property IdFiscal As String
    Public Property Descrip As String
    Public Property Direc As String
    Public Property Telef As String
    Public Property Email As String
    Public Property CodPais As String
    Public Property FechaExp As String
    Public Property StatusLic As String

End Class
