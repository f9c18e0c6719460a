Imports System.ServiceModel

Namespace ServicioSaint

    <CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
    Public Interface IServiceChannel
        Inherits IService, IClientChannel
    End Interface

    ''' <summary>
    ''' Client of the licence service. The parameterless constructor takes its address from the
    ''' UrlLicencias setting, so the program's config points it at a server.
    ''' </summary>
    <DebuggerStepThroughAttribute(), CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")> _
    Partial Public Class ServiceClient
        Inherits ClientBase(Of IService)
        Implements IService

        Public Sub New()
            MyBase.New(New BasicHttpBinding(), New EndpointAddress(My.Settings.UrlLicencias))
        End Sub

        Public Sub New(ByVal binding As Channels.Binding, ByVal remoteAddress As EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        Public Function GetLicenseBySerial(ByVal serial As String, ByVal apikey As String) As String Implements IService.GetLicenseBySerial
            Return MyBase.Channel.GetLicenseBySerial(serial, apikey)
        End Function

        Public Function GetLicenseBySerialAsync(ByVal serial As String, ByVal apikey As String) As System.Threading.Tasks.Task(Of String) Implements IService.GetLicenseBySerialAsync
            Return MyBase.Channel.GetLicenseBySerialAsync(serial, apikey)
        End Function
    End Class

End Namespace
