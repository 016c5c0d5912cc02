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

End Class
