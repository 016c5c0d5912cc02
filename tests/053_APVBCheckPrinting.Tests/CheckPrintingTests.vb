Imports AlmeVo.Enums
Imports Xunit

' The check printer that Make Payments builds loads its MICR face from its own resources.
Public Class CheckPrintingTests
    Shared Sub New()
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
    End Sub

    <Fact>
    Public Sub New_LoadsTheMicrFace()
        Dim cp As New APVBCheckPrinting.CheckPrinting(False, False, "", "", ConnectionTypes.Direct, 0)
        Assert.Single(cp.GetFont({"micrenc.ttf"}).Families)
    End Sub
End Class
