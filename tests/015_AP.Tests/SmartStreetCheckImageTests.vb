' A local HttpListener answers the SOAP calls of the HOADTS proxy, which is pointed at it through
' its Url. The test calls TranRq, deserializes the transaction list it returns and picks a
' transaction by numeric check number. It then calls GetCheckImageData with that transaction's ID.
' The server task and the test share askedId, which the task sets from the second request's body
' before replying.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Xml.Serialization
Imports BelteLin.com.mysmartstreet.www
Imports Xunit

''' <summary>frmViewPayment's SmartStreet check image: the cleared-date transactions, the check picked by number, its images.</summary>
Public Class SmartStreetCheckImageTests

    Private Shared Function Soap(method As String, inner As String) As String
        Return "<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
            "<" & method & "Response xmlns=""http://www.mysmartstreet.com/"">" & inner & "</" & method & "Response></soap:Body></soap:Envelope>"
    End Function

    <Fact>
    Public Sub CheckIsFoundByNumberAndItsImagesComeBack()
        Dim port As Integer = New Random().Next(20000, 40000)
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://localhost:" & port & "/")
        listener.Start()
        ' Both check numbers carry leading zeros, so a match by string against "1001" would find
        ' neither; T1 (998) must be passed over.
        Dim tranXml As String = "<TranRqResp><Transaction><TransactionID>T1</TransactionID><CheckNumber>0998</CheckNumber></Transaction>" &
            "<Transaction><TransactionID>T2</TransactionID><CheckNumber>01001</CheckNumber></Transaction></TranRqResp>"
        Dim askedId As String = Nothing
        Dim server = Threading.Tasks.Task.Run(Sub()
            ' Serves exactly the two calls the test makes, telling them apart by the SOAPAction
            ' header; each GetContext blocks until a request arrives.
            For i As Integer = 1 To 2
                Dim ctx = listener.GetContext()
                Dim body As String = New StreamReader(ctx.Request.InputStream).ReadToEnd()
                Dim reply As String
                If ctx.Request.Headers("SOAPAction").Contains("TranRq") Then
                    ' The transaction XML is escaped text inside the result element, so the proxy
                    ' hands it back as a string for the deserializer below.
                    reply = Soap("TranRq", "<TranRqResult>" & System.Security.SecurityElement.Escape(tranXml) & "</TranRqResult>")
                Else
                    askedId = System.Xml.Linq.XElement.Parse(body).Descendants().First(Function(x) x.Name.LocalName = "transactionID").Value
                    ' The base64 texts AQI= and AwQF are the bytes 1,2 and 3,4,5 that the
                    ' assertions expect back.
                    reply = Soap("GetCheckImageData", "<GetCheckImageDataResult>Success</GetCheckImageDataResult><frontImage>AQI=</frontImage><backImage>AwQF</backImage>")
                End If
                Dim bytes = Encoding.UTF8.GetBytes(reply)
                ctx.Response.ContentType = "text/xml; charset=utf-8"
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
                ctx.Response.Close()
            Next
        End Sub)
        Try
            Dim smartStreet As New HOADTS() With {.Url = "http://localhost:" & port & "/HOADTS.asmx"}
            Dim checkNumber As Long = 1001
            Dim frontImage As Byte() = New Byte() {}
            Dim backImage As Byte() = New Byte() {}
            Dim response As String = smartStreet.TranRq("u", "p", "12/01/2026")
            Dim transaction As RqTransaction
            Using reader As New StringReader(response)
                ' CDbl("01001") is 1001 and CDbl("0998") is 998, so Find returns T2; if no number
                ' matched, Find would return Nothing.
                transaction = CType(New XmlSerializer(GetType(TranRqResp)).Deserialize(reader), TranRqResp).Transactions.Find(Function(t) CDbl(t.CheckNumber) = checkNumber)
            End Using
            Assert.Equal("T2", transaction.TransactionID)
            Assert.Equal("Success", smartStreet.GetCheckImageData("u", "p", transaction.TransactionID, frontImage, backImage))
            Assert.Equal("T2", askedId)
            Assert.Equal(New Byte() {1, 2}, frontImage)
            Assert.Equal(New Byte() {3, 4, 5}, backImage)
        Finally
            ' Waits up to five seconds for the server loop; closing the listener afterwards
            ' releases a GetContext that is still blocked.
            server.Wait(5000)
            listener.Close()
        End Try
    End Sub
End Class
