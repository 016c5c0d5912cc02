' Declares a WCF service contract with four request-reply operations, each matched on the wire by
' its Action and ReplyAction strings. The ConfigurationName lets a client endpoint in
' configuration bind to the contract. UpdateSupportUser and UpdateSupportUserCredential take
' identical parameter lists and differ only in the operation they reach.
Option Strict Off
Option Explicit On


Namespace CaliberSupportSVC
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.ServiceModel.ServiceContractAttribute(ConfigurationName:="CaliberSupportSVC.SupportFxtns")>  _
    Public Interface SupportFxtns
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SupportFxtns/GetData", ReplyAction:="http://tempuri.org/SupportFxtns/GetDataResponse")>  _
        Function GetData(ByVal value As Integer) As String
        
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SupportFxtns/GetDataUsingDataContract", ReplyAction:="http://tempuri.org/SupportFxtns/GetDataUsingDataContractResponse")>  _
        Function GetDataUsingDataContract(ByVal composite As CompositeType) As CompositeType
        
        ''' <summary>
        ''' The ByRef ermsg travels back in the reply message, so the caller's variable is
        ''' overwritten with whatever text the service returns alongside the Boolean result.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SupportFxtns/UpdateSupportUser", ReplyAction:="http://tempuri.org/SupportFxtns/UpdateSupportUserResponse")>  _
        Function UpdateSupportUser(ByVal hsh As String, ByVal customerid As Integer, ByVal calrefid As Integer, ByVal badmin As Boolean, ByVal supportuser As Boolean, ByVal email As String, ByVal name As String, ByVal phone As String, ByVal binactive As Boolean, ByRef ermsg As String) As Boolean
        
        ''' <summary>
        ''' This has the same signature as UpdateSupportUser, so a caller that swaps one name for
        ''' the other still compiles but reaches a different service operation.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="http://tempuri.org/SupportFxtns/UpdateSupportUserCredential", ReplyAction:="http://tempuri.org/SupportFxtns/UpdateSupportUserCredentialResponse")>  _
        Function UpdateSupportUserCredential(ByVal hsh As String, ByVal customerid As Integer, ByVal calrefid As Integer, ByVal badmin As Boolean, ByVal supportuser As Boolean, ByVal email As String, ByVal name As String, ByVal phone As String, ByVal binactive As Boolean, ByRef ermsg As String) As Boolean
        
    End Interface
End Namespace
