Imports System.Data.OleDb
Imports System.Net
Imports System.Text.RegularExpressions
Imports AlmeVo
Imports AlmeVo.Enums
Imports Xunit

' The data layer's calls on the web service route, answered by a SOAP service played on this machine.
Public Class WebServiceDataTests

    ' A procedure read as an object scalar gives the first column of its first row, as the direct
    ' route's ExecuteScalar does.
    <Fact>
    Public Sub ScalarObject_TakesTheFirstRowOfTheResult()
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim url As String = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        Using listener As New HttpListener
            listener.Prefixes.Add(url)
            listener.Start()
            Threading.Tasks.Task.Run(Sub() Answer(listener.GetContext(), "North", "South"))
            If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
            SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, Enums.UserTypes.Employee, "manager", "Welcome1")
            Dim data As New CaliberData.Data("", url & "wsCaliber.asmx", ConnectionTypes.WebServiceOnly)
            Dim scal As Object = Nothing, er As String = ""
            Assert.True(data.ExecuteSPScalarObject("[GetCostCenterName]", {BuildParam.BuildParam(OleDbType.Integer, 3, "@CostCenterID")}, scal, er), er)
            Assert.Equal("North", scal)
        End Using
    End Sub

    ' The service's answer to ExecuteSPFill: the parameters as sent, and a result of one row per value.
    Private Shared Sub Answer(c As HttpListenerContext, ParamArray values As String())
        Dim request As String = New IO.StreamReader(c.Request.InputStream).ReadToEnd()
        Dim ds As New DataSet
        ds.Tables.Add("RET").Columns.Add("Value")
        For Each v As String In values
            ds.Tables(0).Rows.Add(v)
        Next
        Dim sw As New IO.StringWriter
        Using w As Xml.XmlWriter = Xml.XmlWriter.Create(sw, New Xml.XmlWriterSettings With {.ConformanceLevel = Xml.ConformanceLevel.Fragment})
            w.WriteStartElement("ds", "http://tempuri.org/")
            ds.WriteXmlSchema(w)
            ds.WriteXml(w, XmlWriteMode.DiffGram)
            w.WriteEndElement()
        End Using
        Dim body As Byte() = Text.Encoding.UTF8.GetBytes("<?xml version=""1.0"" encoding=""utf-8""?><soap:Envelope xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/""><soap:Body>" &
            "<ExecuteSPFillResponse xmlns=""http://tempuri.org/""><ExecuteSPFillResult>true</ExecuteSPFillResult>" & Regex.Match(request, "<dsP>.*</dsP>", RegexOptions.Singleline).Value &
            sw.ToString() & "<erMsg /></ExecuteSPFillResponse></soap:Body></soap:Envelope>")
        c.Response.ContentType = "text/xml; charset=utf-8"
        c.Response.OutputStream.Write(body, 0, body.Length)
        c.Response.Close()
    End Sub
End Class
