' The service contract and message wrappers of the CAB daily-reconciliation reference, which
' DailyReconciliationClient (Reference.vb) implements and sends.
Namespace CabAutoRecService

    <System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.fnbaonline.com/XML", ConfigurationName:="CabAutoRecService.IDailyReconciliation")>
    Public Interface IDailyReconciliation
        ''' <summary>
        ''' The ReplyAction "*" accepts any reply action. With SupportFaults, SOAP faults are read
        ''' by the XmlSerializer.
        ''' </summary>
        <System.ServiceModel.OperationContractAttribute(Action:="acceptBD", ReplyAction:="*")>
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function acceptBD(ByVal request As acceptBDRequest) As acceptBDResponse
    End Interface

    ''' <summary>
    ''' Because IsWrapped is False, DRRequest is placed directly in the SOAP body, with no wrapper
    ''' element around it.
    ''' </summary>
    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class acceptBDRequest
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.fnbaonline.com/XML", Order:=0)>
        Public DRRequest As DRRequest
    End Class

    <System.ServiceModel.MessageContractAttribute(IsWrapped:=False)>
    Public Class acceptBDResponse
        ''' <summary>
        ''' The reply body is one string element in the same XML namespace.
        ''' </summary>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://www.fnbaonline.com/XML", Order:=0)>
        Public PropertyManager As String
    End Class
End Namespace
