' Declares a WCF service contract with one license lookup operation that takes a serial and an API
' key and returns a string, offered in blocking and Task-based forms.
Imports System.ServiceModel

Namespace ServicioSaint
    <CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"), _
     ServiceModel.ServiceContractAttribute(ConfigurationName:="ServicioSaint.IService")> _
    Public Interface IService
        <ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetLicenseBySerial", ReplyAction:="http://tempuri.org/IService/GetLicenseBySerialResponse")> _
        Function GetLicenseBySerial(ByVal serial As String, ByVal apikey As String) As String

        ''' <summary>
        ''' Shares the Action and ReplyAction of the blocking method, so both forms map to the same
        ''' service operation.
        ''' </summary>
        <ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/IService/GetLicenseBySerial", ReplyAction:="http://tempuri.org/IService/GetLicenseBySerialResponse")> _
        Function GetLicenseBySerialAsync(ByVal serial As String, ByVal apikey As String) As System.Threading.Tasks.Task(Of String)
    End Interface

End Namespace
