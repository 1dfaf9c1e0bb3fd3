' Declares the SOAP service contract that a WCF client proxy uses to reach the remote service.
' Each of its six operations takes a request wrapper object and returns a response wrapper, both
' from the same namespace, so arguments and results travel inside those types rather than as plain
' parameters. The service has no required call order of its own, and each call is matched to the
' service by its action name.
Option Strict On
Option Explicit On


Namespace vtWebService
    
    ''' <summary>
    ''' ConfigurationName is the contract name that a client endpoint in the application
    ''' configuration must give for WCF to bind this interface.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="vtWebService.vtWebServiceSoap")>  _
    Public Interface vtWebServiceSoap
        
        ''' <summary>
        ''' The Action value is the SOAP action header sent with this call, and a ReplyAction of "*"
        ''' lets the proxy accept a reply carrying any action.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getClientIP", ReplyAction:="*")>  _
        Function getClientIP(ByVal request As FSAInstaller.vtWebService.getClientIPRequest) As FSAInstaller.vtWebService.getClientIPResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/getClientHostName", ReplyAction:="*")>  _
        Function getClientHostName(ByVal request As FSAInstaller.vtWebService.getClientHostNameRequest) As FSAInstaller.vtWebService.getClientHostNameResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/login", ReplyAction:="*")>  _
        Function login(ByVal request As FSAInstaller.vtWebService.loginRequest) As FSAInstaller.vtWebService.loginResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/newPwd", ReplyAction:="*")>  _
        Function newPwd(ByVal request As FSAInstaller.vtWebService.newPwdRequest) As FSAInstaller.vtWebService.newPwdResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/loginStatus", ReplyAction:="*")>  _
        Function loginStatus(ByVal request As FSAInstaller.vtWebService.loginStatusRequest) As FSAInstaller.vtWebService.loginStatusResponse
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/forgotPassword", ReplyAction:="*")>  _
        Function forgotPassword(ByVal request As FSAInstaller.vtWebService.forgotPasswordRequest) As FSAInstaller.vtWebService.forgotPasswordResponse
    End Interface
    
End Namespace
