Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace com.mysmartstreet.www

    ''' <summary>
    ''' Client of the bank's HOA data-transfer web service (SOAP), with the one call the reports make.
    ''' Url starts from the CALIBER_HOADTS_URL setting, this machine when unset.
    ''' </summary>
    <WebServiceBinding(Name:="HOADTSSoap", [Namespace]:="http://www.mysmartstreet.com/")>
    <System.ComponentModel.DesignerCategory("code")>
    Partial Public Class HOADTS
        Inherits SoapHttpClientProtocol

        Public Sub New()
            Url = If(Environment.GetEnvironmentVariable("CALIBER_HOADTS_URL"), "http://localhost/hoadts/HOADTS.asmx")
        End Sub

        ''' <summary>
        ''' Fetches the association's statement for the date (MM/dd/yyyy). Returns the service's message;
        ''' the file's bytes, name and extension come back in the ByRef arguments.
        ''' </summary>
        <SoapDocumentMethod("http://www.mysmartstreet.com/GetStatementFileData", RequestNamespace:="http://www.mysmartstreet.com/", ResponseNamespace:="http://www.mysmartstreet.com/",
            Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetStatementFileData(ByVal userName As String, ByVal password As String, ByVal statementDate As String, ByVal assocCode As String,
                                             <System.Xml.Serialization.XmlElement(DataType:="base64Binary")> ByRef statementFile() As Byte,
                                             ByRef fileName As String, ByRef fileExtension As String) As String
            Dim results() As Object = Invoke("GetStatementFileData", New Object() {userName, password, statementDate, assocCode})
            statementFile = CType(results(1), Byte())
            fileName = CType(results(2), String)
            fileExtension = CType(results(3), String)
            Return CType(results(0), String)
        End Function
    End Class
End Namespace
