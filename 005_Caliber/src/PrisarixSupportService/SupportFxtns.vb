' Declares the support service's WCF contract with late binding allowed (Option Strict Off). A
' client or channel built on it takes its address and binding from the configuration entry named
' by ConfigurationName. Each call goes out under the Action of its operation attribute.
Option Strict Off
Option Explicit On


Namespace PrisarixSupportService
    
    ''' <summary>
    ''' Uses the same interface name and Action URIs as CaliberSupportSVC.SupportFxtns but a
    ''' different ConfigurationName, so it binds to its own configured endpoint. It has no
    ''' UpdateSupportUserCredential operation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="NaviSupportService.SupportFxtns")>  _
    Public Interface SupportFxtns
        
        ''' <summary>
        ''' Sends an integer and receives a string.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SupportFxtns/GetData", ReplyAction:="http://tempuri.org/SupportFxtns/GetDataResponse")>  _
        Function GetData(ByVal value As Integer) As String
        
        ''' <summary>
        ''' Round-trips a CompositeType, so that type must be serializable for the call to succeed.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SupportFxtns/GetDataUsingDataContract", ReplyAction:="http://tempuri.org/SupportFxtns/GetDataUsingDataContractResponse")>  _
        Function GetDataUsingDataContract(ByVal composite As CompositeType) As CompositeType
        
        ''' <summary>
        ''' The Boolean is the reply, and ermsg is ByRef, so WCF carries its value back in the
        ''' reply; read it after the call.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SupportFxtns/UpdateSupportUser", ReplyAction:="http://tempuri.org/SupportFxtns/UpdateSupportUserResponse")>  _
        Function UpdateSupportUser(ByVal hsh As String, ByVal customerid As Integer, ByVal calrefid As Integer, ByVal badmin As Boolean, ByVal supportuser As Boolean, ByVal email As String, ByVal name As String, ByVal phone As String, ByVal binactive As Boolean, ByRef ermsg As String) As Boolean
        
    End Interface
End Namespace
