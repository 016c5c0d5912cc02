Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace com.mysmartstreet.www

    ''' <summary>
    ''' Client of the bank's HOA data-transfer web service (SOAP): transaction requests for a date or
    ''' range, the daily payment file and association statements. Url starts from the
    ''' CALIBER_HOADTS_URL setting, this machine when unset.
    ''' </summary>
    <WebServiceBinding(Name:="HOADTSSoap", [Namespace]:="http://www.mysmartstreet.com/")>
    <System.ComponentModel.DesignerCategory("code")>
    Public Class HOADTS
        Inherits SoapHttpClientProtocol

        Public Sub New()
            Url = If(Environment.GetEnvironmentVariable("CALIBER_HOADTS_URL"), "http://localhost/hoadts/HOADTS.asmx")
        End Sub

        ''' <summary>Returns the transactions of one date as the service's XML text.</summary>
        <SoapDocumentMethod("http://www.mysmartstreet.com/TranRq", RequestNamespace:="http://www.mysmartstreet.com/", ResponseNamespace:="http://www.mysmartstreet.com/",
            Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function TranRq(ByVal userName As String, ByVal password As String, ByVal tranDate As String) As String
            Return CType(Invoke("TranRq", New Object() {userName, password, tranDate})(0), String)
        End Function

        ''' <summary>Returns the transactions from fromDate to toDate as the service's XML text.</summary>
        <SoapDocumentMethod("http://www.mysmartstreet.com/TranRqDateRange", RequestNamespace:="http://www.mysmartstreet.com/", ResponseNamespace:="http://www.mysmartstreet.com/",
            Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function TranRqDateRange(ByVal userName As String, ByVal password As String, ByVal fromDate As String, ByVal toDate As String) As String
            Return CType(Invoke("TranRqDateRange", New Object() {userName, password, fromDate, toDate})(0), String)
        End Function

        ''' <summary>
        ''' Returns the payment file of the date (MM/dd/yyyy); the service's message, the file name and
        ''' extension come back in the ByRef arguments.
        ''' </summary>
        <SoapDocumentMethod("http://www.mysmartstreet.com/DownloadPaymentFile", RequestNamespace:="http://www.mysmartstreet.com/", ResponseNamespace:="http://www.mysmartstreet.com/",
            Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function DownloadPaymentFile(ByVal userName As String, ByVal password As String, ByVal fileDate As String, ByRef message As String, ByRef fileName As String, ByRef fileExtension As String) As <System.Xml.Serialization.XmlElement(DataType:="base64Binary")> Byte()
            Dim results() As Object = Invoke("DownloadPaymentFile", New Object() {userName, password, fileDate, message, fileName, fileExtension})
            message = CType(results(1), String)
            fileName = CType(results(2), String)
            fileExtension = CType(results(3), String)
            Return CType(results(0), Byte())
        End Function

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

        ''' <summary>
        ''' Fetches the images of the check with the service's transaction id. Returns the service's
        ''' message ("Success" when found); the front and back images come back in the ByRef arguments.
        ''' </summary>
        <SoapDocumentMethod("http://www.mysmartstreet.com/GetCheckImageData", RequestNamespace:="http://www.mysmartstreet.com/", ResponseNamespace:="http://www.mysmartstreet.com/",
            Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)>
        Public Function GetCheckImageData(ByVal userName As String, ByVal password As String, ByVal transactionID As String,
                                          <System.Xml.Serialization.XmlElement(DataType:="base64Binary")> ByRef frontImage() As Byte,
                                          <System.Xml.Serialization.XmlElement(DataType:="base64Binary")> ByRef backImage() As Byte) As String
            Dim results() As Object = Invoke("GetCheckImageData", New Object() {userName, password, transactionID, frontImage, backImage})
            frontImage = CType(results(1), Byte())
            backImage = CType(results(2), Byte())
            Return CType(results(0), String)
        End Function
    End Class
End Namespace
