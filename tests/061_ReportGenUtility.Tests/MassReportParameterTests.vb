' Uses reflection to call private members of MassReportGenerator: looking up a saved option by
' type, choosing how a group's report ID is run, and merging PDF files into one. FindReportParam,
' NewGenerateIndividualReport and the field mDS are found by name with NonPublic and Instance
' flags, so renaming or making one Shared breaks these tests at run time rather than at compile
' time. The group test swaps a hand-built DataSet into mDS and sets the shared globals that the
' generator reads.
Imports System.Reflection
Imports AlmeVo.Enums
Imports ReportGenUtility
Imports Reports
Imports Xunit

Public Class MassReportParameterTests

    ''' <summary>
    ''' Only the type and value are set; FindReportParam is checked on nothing else.
    ''' </summary>
    Private Shared Function Param(type As ReportParam.ParamTypes, value As String) As ReportParam
        Return New ReportParam With {.ParamType = type, .ParamValue = value}
    End Function

    <Theory>
    <InlineData(ReportParam.ParamTypes.Landscape, "True")>
    <InlineData(ReportParam.ParamTypes.CostCenterID, "7")>
    <InlineData(ReportParam.ParamTypes.ShowCount, "none")>
    Public Sub TheFirstSavedOptionOfATypeWinsAndAMissingOneGivesTheDefault(type As ReportParam.ParamTypes, expected As String)
        ' CostCenterID appears twice, 7 before 9, and no ShowCount is saved.
        Dim saved As New ArrayList From {Param(ReportParam.ParamTypes.Landscape, "True"), Param(ReportParam.ParamTypes.CostCenterID, "7"), Param(ReportParam.ParamTypes.CostCenterID, "9")}
        Using g As New MassReportGenerator
            Dim find = GetType(MassReportGenerator).GetMethod("FindReportParam", BindingFlags.NonPublic Or BindingFlags.Instance)
            ' The arguments are the saved list, the wanted type and the default. Traced: Landscape
            ' gives "True", CostCenterID gives the first value "7", and ShowCount, absent, gives
            ' the default "none".
            Assert.Equal(expected, find.Invoke(g, New Object() {saved, type, "none"}))
        End Using
    End Sub

    ''' <summary>
    ''' A report group's report ID of zero or below is the report type negated; a positive one is a
    ''' user-defined report, looked up among the loaded definitions.
    ''' </summary>
    <Theory>
    <InlineData(5, "The user-defined report 5 was not found.")>
    <InlineData(-ReportTypes.PetReport, "The report type PetReport can't be run in a report group.")>
    Public Sub AGroupReportRunsByItsReportID(reportID As Integer, expected As String)
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("tests", Function(k) Nothing)
        ' The generator reads the user and data object from these shared globals; the connection
        ' strings are empty.
        SharedObjects.Globals.gUsr = New SharedObjects.Usr With {.RefID = 1}
        ReportGenUtility.Globals.DT = New CaliberData.Data(New CaliberData.ConnectionParameters("", "", ConnectionTypes.Direct, SharedObjects.Globals.gUsr))
        Dim ds As New DataSet
        Dim params = ds.Tables.Add("ReportParams")
        For Each c In {"ClientID", "ReportID", "ReportGroupID", "ParamType", "ParamValue", "ReportGroupReportsID"}
            params.Columns.Add(c)
        Next
        ' A single option row for client 3 in group 2, carrying the report ID under test.
        params.Rows.Add(3, reportID, 2, CInt(ReportParam.ParamTypes.TotParam), "True", 0)
        ' UDR gets a column but no rows, so user-defined report 5 can never be found.
        ds.Tables.Add("UDR").Columns.Add("ID", GetType(Integer))
        Dim cmro As New ClientMassReportObject(3, "Client", "CL", 2, 0, #1/1/2024#, #1/31/2024#)
        Using g As New MassReportGenerator
            ' Puts the hand-built data set in place of whatever mDS would otherwise hold.
            GetType(MassReportGenerator).GetField("mDS", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(g, ds)
            ' Kept in a variable because Invoke copies ByRef results back into the array, which is
            ' how the error message reaches args(4).
            Dim args As Object() = {cmro, New ReportListObject(0, reportID), 1, 2, ""}
            Dim ok = GetType(MassReportGenerator).GetMethod("NewGenerateIndividualReport", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(g, args)
            Assert.False(CBool(ok))
            Assert.Equal(expected, args(4))
        End Using
        ' A refused report must not be recorded as run.
        Assert.Empty(cmro.RanReports)
    End Sub

    ''' <summary>
    ''' A one-page report listed twice in a package gives its page twice.
    ''' </summary>
    <Fact>
    Public Sub CombinedPagesKeepAReportListedTwice()
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("tests", Function(k) Nothing)
        ' A fresh folder per run keeps files from other runs out of the result.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "mrg" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Try
            Dim onePage As String = IO.Path.Combine(dir, "a.pdf"), merged As String = IO.Path.Combine(dir, "all.pdf")
            Dim page As New EO.Pdf.PdfDocument
            EO.Pdf.HtmlToPdf.ConvertHtml("<p>Balance Sheet</p>", page)
            page.Save(onePage)
            Dim erMsg As String = ""
            Using g As New MassReportGenerator
                ' The same path is listed twice; both copies must be merged in.
                Assert.True(g.CombinePages(New ArrayList From {onePage, onePage}, merged, erMsg), erMsg)
            End Using
            Assert.Equal(2, New EO.Pdf.PdfDocument(merged).Pages.Count)
        Finally
            ' Recursive delete also removes the merged file.
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

End Class
