Option Strict On
Option Explicit On

Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.0.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property ConxSQL() As String
            Get
                Return CType(Me("ConxSQL"),String)
            End Get
            Set
                Me("ConxSQL") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property PaisAct() As String
            Get
                Return CType(Me("PaisAct"),String)
            End Get
            Set
                Me("PaisAct") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property EmpAct() As String
            Get
                Return CType(Me("EmpAct"),String)
            End Get
            Set
                Me("EmpAct") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VerSaint() As Integer
            Get
                Return CType(Me("VerSaint"),Integer)
            End Get
            Set
                Me("VerSaint") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property LicenSaintClient() As String
            Get
                Return CType(Me("LicenSaintClient"),String)
            End Get
            Set
                Me("LicenSaintClient") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CodSucu() As String
            Get
                Return CType(Me("CodSucu"),String)
            End Get
            Set
                Me("CodSucu") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property Serial() As String
            Get
                Return CType(Me("Serial"),String)
            End Get
            Set
                Me("Serial") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property CodUsua() As String
            Get
                Return CType(Me("CodUsua"),String)
            End Get
            Set
                Me("CodUsua") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DesUsua() As String
            Get
                Return CType(Me("DesUsua"),String)
            End Get
            Set
                Me("DesUsua") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property TlfUsua() As String
            Get
                Return CType(Me("TlfUsua"),String)
            End Get
            Set
                Me("TlfUsua") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DesEmail() As String
            Get
                Return CType(Me("DesEmail"),String)
            End Get
            Set
                Me("DesEmail") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DesCargo() As String
            Get
                Return CType(Me("DesCargo"),String)
            End Get
            Set
                Me("DesCargo") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property DesNivl() As String
            Get
                Return CType(Me("DesNivl"),String)
            End Get
            Set
                Me("DesNivl") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property MesCurso() As String
            Get
                Return CType(Me("MesCurso"),String)
            End Get
            Set
                Me("MesCurso") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
        Public Property InstAct() As String
            Get
                Return CType(Me("InstAct"),String)
            End Get
            Set
                Me("InstAct") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("UvO77oyqEc+gIHkyTd45ZapxiqsoL8qa")>  _
        Public Property ClaveEncrip() As String
            Get
                Return CType(Me("ClaveEncrip"),String)
            End Get
            Set
                Me("ClaveEncrip") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("AwjVmjO8")>  _
        Public Property VectorEncrip() As String
            Get
                Return CType(Me("VectorEncrip"),String)
            End Get
            Set
                Me("VectorEncrip") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("https://api.indexa.do/api/rnc/rnc?rnc=")>  _
        Public Property UrlApiRNC() As String
            Get
                Return CType(Me("UrlApiRNC"),String)
            End Get
            Set
                Me("UrlApiRNC") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("https://www.dgii.gov.do/app/WebApps/Consultas/RNC/DGII_RNC.zip")>  _
        Public Property UrlRNCZip() As String
            Get
                Return CType(Me("UrlRNCZip"),String)
            End Get
            Set
                Me("UrlRNCZip") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("files.dgii.gov.do")>  _
        Public Property DGII_SERVER() As String
            Get
                Return CType(Me("DGII_SERVER"),String)
            End Get
            Set
                Me("DGII_SERVER") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("usuario_sftp")>  _
        Public Property DGII_USER() As String
            Get
                Return CType(Me("DGII_USER"),String)
            End Get
            Set
                Me("DGII_USER") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("ssh-dss 1024 JDp8/Ipli/c88pRZzqr6Fobv7JktdLhuFmEY31WlbAg")>  _
        Public Property DGII_HostKey() As String
            Get
                Return CType(Me("DGII_HostKey"),String)
            End Get
            Set
                Me("DGII_HostKey") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("https://graph.facebook.com/v17.0/")>  _
        Public Property UrlWhatsApp() As String
            Get
                Return CType(Me("UrlWhatsApp"),String)
            End Get
            Set
                Me("UrlWhatsApp") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("server=cloud.example; Database=<DATABASE>; user id=<USER>; password=<PASSWORD>; port=3306;")>  _
        Public Property ConexNube() As String
            Get
                Return CType(Me("ConexNube"),String)
            End Get
            Set
                Me("ConexNube") = value
            End Set
        End Property
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>
        <Global.System.Configuration.DefaultSettingValueAttribute("http://localhost/Service.svc")>  _
        Public Property UrlLicencias() As String
            Get
                Return CType(Me("UrlLicencias"),String)
            End Get
            Set
                Me("UrlLicencias") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.FullEdition.My.MySettings
            Get
                Return Global.FullEdition.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
