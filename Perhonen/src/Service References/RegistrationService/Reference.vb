' Service-reference proxy of the vendor's licence web service (SOAP, endpoint "ServiceSoap" in
' app.config), written in the form Visual Studio generates for it, with the operations the program
' calls (fUserRegistration, fOrderWebShop, fLicenseUpgrade). The generated file is not in the
' sources and the service can't be had: its stand-in is no server at all. The app.config endpoint
' points at this machine, where nothing listens, so every call fails with
' EndpointNotFoundException and the program takes its own "not registered" path.
Namespace RegistrationService

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://tempuri.org/", ConfigurationName:="RegistrationService.ServiceSoap")>
    Public Interface ServiceSoap

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/HelloWorld", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function HelloWorld() As String

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/Register", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function Register(ByVal strRegistration As String, ByVal strPaidRegistration As String) As Boolean

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/RegisterAndActivate", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function RegisterAndActivate(ByVal strRegistration As String, ByVal strPaidRegistration As String) As String

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/ConfirmProductKey", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function ConfirmProductKey(ByVal strProductKey As String) As String

        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SendPaymentRequest", ReplyAction:="*"),
         System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function SendPaymentRequest(ByVal strProductKey As String, ByVal strPaidRegistration As String) As String
    End Interface

    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    Partial Public Class ServiceSoapClient
        Inherits System.ServiceModel.ClientBase(Of ServiceSoap)
        Implements ServiceSoap

        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        Public Function HelloWorld() As String Implements ServiceSoap.HelloWorld
            Return MyBase.Channel.HelloWorld
        End Function

        Public Function Register(ByVal strRegistration As String, ByVal strPaidRegistration As String) As Boolean Implements ServiceSoap.Register
            Return MyBase.Channel.Register(strRegistration, strPaidRegistration)
        End Function

        Public Function RegisterAndActivate(ByVal strRegistration As String, ByVal strPaidRegistration As String) As String Implements ServiceSoap.RegisterAndActivate
            Return MyBase.Channel.RegisterAndActivate(strRegistration, strPaidRegistration)
        End Function

        Public Function ConfirmProductKey(ByVal strProductKey As String) As String Implements ServiceSoap.ConfirmProductKey
            Return MyBase.Channel.ConfirmProductKey(strProductKey)
        End Function

        Public Function SendPaymentRequest(ByVal strProductKey As String, ByVal strPaidRegistration As String) As String Implements ServiceSoap.SendPaymentRequest
            Return MyBase.Channel.SendPaymentRequest(strProductKey, strPaidRegistration)
        End Function
    End Class

End Namespace
