Imports Xunit

Public Class EllelorTests

    ' Every item sent must be a 1099 form: anything else stops the run before a file is written or
    ' sent, and the reason comes back in the message.
    <Fact>
    Public Sub NonFormItem_StopsTheTransmission_WithTheReason()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        Dim erMsg As String = "", redirectUrl As String = ""
        Dim ok As Boolean = New APIntegration.EllelorIntegration().BuildAndTransmitEllelorFile(New ArrayList From {"not a form"}, IO.Path.Combine(dir, "f.xml"), IO.Path.Combine(dir, "f.zip"), "u", "p", False, redirectUrl, Nothing, erMsg)
        Assert.False(ok)
        Assert.NotEqual("", erMsg)
        Assert.False(IO.Directory.Exists(dir))
    End Sub

    ' The certification batch (the 1099 preview's test cases): every payer in the file carries its
    ' payer company, also where two associations share a name. The archive's folder is missing, so
    ' the run stops before anything is sent.
    <Fact>
    Public Sub ACertificationBatch_GivesEveryPayerItsCompany()
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
        Common_Objects.Globals.DT = New CaliberData.Data("Provider=SQLOLEDB;Server=local;Database=caliber;UID=caliber;PWD=caliber", "", AlmeVo.Enums.ConnectionTypes.DirectOnly)
        Dim dir As String = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim xmlPath As String = IO.Path.Combine(dir, "f.xml")
        Dim erMsg As String = "", redirectUrl As String = ""
        Dim cases As New APIntegration.EllelorIntegration.AvailableTestCases With {.TC52 = True, .TC53 = True}
        Assert.False(New APIntegration.EllelorIntegration().BuildAndTransmitEllelorFile(New ArrayList, xmlPath, IO.Path.Combine(dir, "missing", "f.zip"), "u", "p", True, redirectUrl, cases, erMsg))
        Assert.StartsWith("Failed to zip file", erMsg)

        Dim doc As New Xml.XmlDocument
        doc.Load(xmlPath)
        Dim payers As Xml.XmlNodeList = doc.SelectNodes("//Payer")
        Assert.Equal(2, payers.Count)
        For Each payer As Xml.XmlNode In payers
            Assert.Equal("GREAT LAKES HOME BUILDERS", payer.SelectSingleNode("PayerCompany/Name1")?.InnerText)
        Next
    End Sub

End Class
