''' <summary>
''' Holds a set of text values and one byte array so that other code can pass them around as a
''' single object. Each value sits in its own private field behind a read/write property whose
''' getter and setter only return or assign that field, with no checks or side effects. Nothing is
''' computed from the values, so callers may set and read them in any order. Only the image property
''' differs, as it is declared without a type.
''' </summary>
Public Class Propiedades
    ''' <summary>
    ''' No constructor fills these fields, so each one reads back as Nothing until it is assigned,
    ''' and readers must handle that case.
    ''' </summary>
    Private _CONTRASEÑA As String
    Private _USUARIO As String
    Private _CADENA As String
    Private _CAMPO As String
    Private _CONF As String
    Private _FDESDE As String
    Private _FHASTA As String
    Private _NUMEROD As String
    Private _TIPOFAC As String
    Private _FILTRO As String
    Private _NUMERON As String
    Private _DESCRIP As String
    Private _NIVEL As String
    Private _CODNIVEL As String
    Private _CODNIVAS As String
    Private _CODPRE As String
    Private _CODMOD As String
    Private _RESP As String
    Private _CODVEND As String
    ''' <summary>
    ''' Imagen hands out and takes in this same array object and never copies it.
    ''' </summary>
    Private _IMAGEN() As Byte

    ''' <summary>
    ''' Like every string property here, the value is stored exactly as given, so Nothing, an empty
    ''' string or surrounding spaces pass through unchanged.
    ''' </summary>
    Property Contraseña() As String
        Get
            Return _CONTRASEÑA
        End Get
        Set(ByVal Value As String)
            _CONTRASEÑA = Value
        End Set
    End Property
    Property Usuario() As String
        Get
            Return _USUARIO
        End Get
        Set(ByVal Value As String)
            _USUARIO = Value
        End Set
    End Property
    Property Campo() As String
        Get
            Return _CAMPO
        End Get
        Set(ByVal Value As String)
            _CAMPO = Value
        End Set
    End Property
    Property Conf() As String
        Get
            Return _CONF
        End Get
        Set(ByVal Value As String)
            _CONF = Value
        End Set
    End Property
    Property Cadena() As String
        Get
            Return _CADENA
        End Get
        Set(ByVal Value As String)
            _CADENA = Value
        End Set
    End Property
    ''' <summary>
    ''' Kept as plain text rather than a date type, so no format or ordering against Fhasta is
    ''' checked here.
    ''' </summary>
    Property Fdesde() As String
        Get
            Return _FDESDE
        End Get
        Set(ByVal Value As String)
            _FDESDE = Value
        End Set
    End Property
    Property Fhasta() As String
        Get
            Return _FHASTA
        End Get
        Set(ByVal Value As String)
            _FHASTA = Value
        End Set
    End Property
    Property NumeroD() As String
        Get
            Return _NUMEROD
        End Get
        Set(ByVal Value As String)
            _NUMEROD = Value
        End Set
    End Property

    Property TipoFac() As String
        Get
            Return _TIPOFAC
        End Get
        Set(ByVal Value As String)
            _TIPOFAC = Value
        End Set
    End Property
    Property Filtro() As String
        Get
            Return _FILTRO
        End Get
        Set(ByVal Value As String)
            _FILTRO = Value
        End Set
    End Property
    Property NumeroN() As String
        Get
            Return _NUMERON
        End Get
        Set(ByVal Value As String)
            _NUMERON = Value
        End Set
    End Property
    Property Descrip() As String
        Get
            Return _DESCRIP
        End Get
        Set(ByVal Value As String)
            _DESCRIP = Value
        End Set
    End Property
    Property Nivel() As String
        Get
            Return _NIVEL
        End Get
        Set(ByVal Value As String)
            _NIVEL = Value
        End Set
    End Property
    Property CodNivel() As String
        Get
            Return _CODNIVEL
        End Get
        Set(ByVal Value As String)
            _CODNIVEL = Value
        End Set
    End Property
    Property CodMod() As String
        Get
            Return _CODMOD
        End Get
        Set(ByVal Value As String)
            _CODMOD = Value
        End Set
    End Property
    Property Resp() As String
        Get
            Return _RESP
        End Get
        Set(ByVal Value As String)
            _RESP = Value
        End Set
    End Property
    Property CodPre() As String
        Get
            Return _CODPRE
        End Get
        Set(ByVal Value As String)
            _CODPRE = Value
        End Set
    End Property
    Property CodNivAs() As String
        Get
            Return _CODNIVAS
        End Get
        Set(ByVal Value As String)
            _CODNIVAS = Value
        End Set
    End Property
    Property CodVend() As String
        Get
            Return _CODVEND
        End Get
        Set(ByVal Value As String)
            _CODVEND = Value
        End Set
    End Property

    ''' <summary>
    ''' With no As clause the property is typed Object, which the language allows only when Option
    ''' Strict is off. Reading it returns the stored Byte array as an Object.
    ''' </summary>
    Property Imagen()
        Get
            Return _IMAGEN
        End Get
        Set(ByVal Value)
            ' The Object value is converted to Byte() at run time, so assigning anything other
            ' than a byte array or Nothing raises InvalidCastException. A caller who later changes
            ' the array also changes the stored image.
            _IMAGEN = Value
        End Set
    End Property
End Class
