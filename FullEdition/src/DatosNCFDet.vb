''' <summary>
''' DatosRNCDet and DatosNCFDet are data holders with only string properties and no behavior, so
''' dates, counts and states such as FECHA_REG or CANT_DISP stay text and must be converted by
''' whatever code reads them.
''' </summary>
Class DatosRNCDet
    Public Property RNC() As String

    Public Property NOMBRE_SOCIAL() As String
    Public Property NOMBRE_COMERCIAL() As String
    Public Property ACT_ECONOMICA() As String
    Public Property FECHA_REG() As String
    Public Property ESTADO() As String

    Public Property TIPO_PAGO() As String
    Public Property CANT_DISP() As String
    Public Property CANT_ASIG() As String
    Public Property RESP_ASIG() As String
    Public Property TIPO_CONS() As String
    Public Property STATUS() As String
    Public Property Business_name() As String
    Public Property State() As String
End Class
''' <summary>
''' Like the class above, it holds only text values, and it shares the RNC and STATUS names.
''' </summary>
Class DatosNCFDet
    Public Property RNC() As String
    Public Property NCF() As String
    Public Property NOMBRE() As String
    Public Property PREFIJO() As String
    Public Property DESDE() As String
    Public Property HASTA() As String
    Public Property PERIODO() As String
    Public Property STATUS() As String


End Class
