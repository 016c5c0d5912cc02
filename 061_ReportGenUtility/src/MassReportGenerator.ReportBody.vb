' Turns one report-group entry into a run report for a client in a mass report run.
' GenerateReportBody builds connection parameters from Globals.DT and the global user, and
' resolves a user-defined definition from the "UDR" table of mDS when reportID is positive. It
' reads the report's options out of the ReportParam list with FindReportParam, builds the matching
' ReportBase subclass from the cmro's dates, names and retained-earnings accounts, and runs it.
' Every failure returns False with the reason in erMsg. A report reaches cmro.RanReports only
' after RunReport succeeds.
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports CommonClasses
Imports SharedObjects
Imports Reports
Imports PT = Reports.ReportParam.ParamTypes

Partial Public Class MassReportGenerator

    ''' <summary>
    ''' Builds one report of the given type for the client from its saved options (arParams), runs
    ''' it, and puts it first in cmro.RanReports (ToPDF and ToSinglePDF walk that list from the end,
    ''' so the reports come out in the order they were run). A positive reportID is a user-defined
    ''' report: its definition is the "UDR" row of mDS with that ID, and its base type picks the
    ''' report. Returns False with erMsg set when the report can't be built or fails to run.
    ''' </summary>
    Private Function GenerateReportBody(ByRef cmro As ClientMassReportObject, ByVal arParams As ArrayList, ByVal rptType As ReportTypes, ByVal reportID As Integer, ByVal bFlagged As Boolean, ByRef erMsg As String) As Boolean
        ' bFlagged: the callers set it when a row of the User or TotParam type was held back; no
        ' report below takes such an option.
        Dim cp As New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
        ' urd stays Nothing for a built-in report; each Case below tests it to pick between the
        ' constructor without a definition, which gets a fixed title, and the one that takes urd
        ' and its ReportName.
        Dim urd As UserReportDefinition = Nothing
        Dim baseType As ReportTypes = rptType
        If reportID > 0 Then
            ' The filter is built from the integer ID, for example "ID = 42", and only the first
            ' matching row is used.
            Dim rows() As DataRow = mDS.Tables("UDR").Select("ID = " & reportID)
            If rows.Length = 0 Then
                erMsg = "The user-defined report " & reportID & " was not found."
                Return False
            End If
            ' From here baseType replaces rptType, so a user-defined report runs as whatever
            ' report its definition is based on; rptType is not read again.
            urd = New UserReportDefinition(rows(0), mDS)
            baseType = urd.BaseType
        End If

        ' An option missing from arParams falls back to the default given to FindReportParam, here
        ' False, and bNull reads the stored value as a Boolean.
        Dim byCC As Boolean = bNull(FindReportParam(arParams, PT.ByCostCenter, False))
        Dim condensed As Boolean = bNull(FindReportParam(arParams, PT.CondensedCurrencyFormat, False))
        ' Saved cost center IDs and names, paired by position.
        Dim ccIDs As New ArrayList
        ' ccs holds each cost center as a ComboObj of ID and name for the reports that take names;
        ' the others take the bare ccIDs list.
        Dim ccs As New ArrayList
        Dim ccNames As New List(Of String)
        For Each p As ReportParam In arParams
            If p.ParamType = PT.CostCenterID Then ccIDs.Add(iNull(p.ParamValue))
            If p.ParamType = PT.CostCenterName Then ccNames.Add(p.ParamValue)
        Next
        ' Names pair with IDs by position, and an ID past the last saved name gets an empty name:
        ' IDs 5 and 9 with one saved name give (5, that name) and (9, "").
        For i As Integer = 0 To ccIDs.Count - 1
            ccs.Add(New ComboObj(CInt(ccIDs(i)), If(i < ccNames.Count, ccNames(i), "")))
        Next

        Dim rb As ReportBase
        ' Each Case passes the cmro's values in the argument order of that report's own
        ' constructor, and the orders differ (APAgingReport takes the title before the client
        ' name, IncomeStatement after it).
        Select Case baseType
            ' A balance sheet is as of cmro.EndDate alone; StartDate is not passed.
            Case ReportTypes.BalanceSheet
                If urd Is Nothing Then
                    rb = New BalanceSheetReport(cp, cmro.ClientID, cmro.ClientLegalName, "Balance Sheet", cmro.EndDate, True, cmro.REOperatingGLAccountID, cmro.REReserveGLAccountID, cmro.FYStartMonth, condensed)
                Else
                    rb = New BalanceSheetReport(cp, cmro.ClientID, cmro.ClientLegalName, urd.ReportName, cmro.EndDate, True, urd, cmro.REOperatingGLAccountID, cmro.REReserveGLAccountID, cmro.FYStartMonth, condensed)
                End If
            Case ReportTypes.BalanceSheetCC
                If urd Is Nothing Then
                    rb = New BalanceSheetReportCC(cp, cmro.ClientID, cmro.ClientLegalName, "Balance Sheet", cmro.EndDate, True, cmro.REOperatingGLAccountID, cmro.REReserveGLAccountID, cmro.FYStartMonth, ccIDs)
                Else
                    rb = New BalanceSheetReportCC(cp, cmro.ClientID, cmro.ClientLegalName, urd.ReportName, cmro.EndDate, True, urd, cmro.REOperatingGLAccountID, cmro.REReserveGLAccountID, cmro.FYStartMonth, ccIDs)
                End If
            Case ReportTypes.IncomeStatement
                ' An empty cost-center list is passed as Nothing, so the income statement then
                ' gets no list at all rather than an empty one.
                Dim arCC As ArrayList = If(ccIDs.Count > 0, ccIDs, Nothing)
                If urd Is Nothing Then
                    rb = New IncomeStatement(cp, cmro.ClientID, cmro.ClientLegalName, "Income Statement", cmro.StartDate, cmro.EndDate, "Net Income", True, arCC)
                Else
                    rb = New IncomeStatement(cp, cmro.ClientID, cmro.ClientLegalName, urd.ReportName, cmro.StartDate, cmro.EndDate, "Net Income", True, arCC, urd)
                End If
            Case ReportTypes.APAging
                ' The aging date type is saved as an integer and cast to the enum; when it is
                ' missing it is 0.
                Dim dateType As APAgingDateType = CType(iNull(FindReportParam(arParams, PT.APAgingDateType, 0)), APAgingDateType)
                Dim pageBreak As Boolean = bNull(FindReportParam(arParams, PT.PageBreakByCostCenter, False))
                If urd Is Nothing Then
                    rb = New APAgingReport(cp, cmro.ClientID, "Accounts Payable Aging Report", cmro.ClientLegalName, cmro.EndDate, dateType, byCC, pageBreak, ccs)
                Else
                    rb = New APAgingReport(cp, cmro.ClientID, urd.ReportName, cmro.ClientLegalName, cmro.EndDate, dateType, byCC, pageBreak, ccs, urd)
                End If
            Case ReportTypes.ARAging
                Dim showCounts As Boolean = bNull(FindReportParam(arParams, PT.ShowCount, False))
                ' Rental is True only when the client's main module is Rental.
                Dim rental As Boolean = cmro.ClientMM = CaliberMainModules.Rental
                If urd Is Nothing Then
                    rb = New ARAgingReport(cp, cmro.ClientID, "Accounts Receivable Aging Report", cmro.ClientLegalName, cmro.EndDate, byCC, showCounts, rental)
                Else
                    rb = New ARAgingReport(cp, cmro.ClientID, urd.ReportName, cmro.ClientLegalName, cmro.EndDate, urd, byCC, showCounts, rental)
                End If
            Case ReportTypes.BudgetComparison
                Dim vt As BudgetComparisonReport.VarianceTypes = CType(iNull(FindReportParam(arParams, PT.VarianceType, 0)), BudgetComparisonReport.VarianceTypes)
                If urd Is Nothing Then
                    rb = New BudgetComparisonReport(cp, cmro.ClientID, cmro.ClientLegalName, "Budget Comparison", cmro.StartDate, cmro.EndDate, "Net Income", True, vt, condensed)
                Else
                    rb = New BudgetComparisonReport(cp, cmro.ClientID, cmro.ClientLegalName, urd.ReportName, cmro.StartDate, cmro.EndDate, "Net Income", True, urd, vt, condensed)
                End If
            ' Both annual budget types build the same report for the calendar year of
            ' cmro.EndDate, so an end date in June gives that June's year, with NumberOfPriorYears
            ' defaulting to 0.
            Case ReportTypes.AnnualBudget, ReportTypes.AnnualBudgetReport
                Dim years As Integer = iNull(FindReportParam(arParams, PT.NumberOfPriorYears, 0))
                rb = New AnnualBudgetReport(cp, cmro.ClientID, If(urd Is Nothing, "Annual Budget", urd.ReportName), cmro.ClientLegalName, cmro.EndDate.Year, years, byCC)
            Case ReportTypes.GLAllJEEntriesReport
                rb = New AllJEReport(cp, cmro.ClientID, cmro.StartDate, cmro.EndDate, If(urd Is Nothing, "Journal Entries", urd.ReportName), cmro.ClientLegalName)
            Case ReportTypes.ExceptionReport
                If urd Is Nothing Then
                    rb = New ExceptionReport(cp, cmro.ClientID, "Exception Report", cmro.ClientLegalName, cmro.EndDate)
                Else
                    rb = New ExceptionReport(cp, cmro.ClientID, urd.ReportName, cmro.ClientLegalName, cmro.EndDate, urd, byCC)
                End If
            ' These three reports take no dates from cmro.
            Case ReportTypes.BillingRunVerification
                rb = New BillingRunVerification(cp, cmro.ClientID, cmro.ClientLegalName)
            Case ReportTypes.CaliberWebUsageReport
                rb = New CaliberWebUsageReport(cp, If(urd Is Nothing, "Web Usage Report", urd.ReportName), cmro.ClientLegalName, cmro.ClientID)
            Case ReportTypes.EmergencyContactReport
                rb = New EmergencyContactReport(cp, If(urd Is Nothing, "Emergency Contact Report", urd.ReportName), cmro.ClientLegalName, cmro.ClientID)
            ' Any other type, including a definition whose base type is not listed above, stops
            ' here before a report object exists.
            Case Else
                erMsg = "The report type " & baseType.ToString() & " can't be run in a report group."
                Return False
        End Select

        ' ReportID is set to the base type's number, not to the user-defined reportID.
        rb.ReportID = CInt(baseType)
        rb.ClientName = cmro.ClientLegalName
        ' Landscape is off unless the saved options turn it on.
        rb.Landscape = bNull(FindReportParam(arParams, PT.Landscape, False))
        ' erMsg is passed on to RunReport; when it fails, nothing is added to RanReports.
        If Not rb.RunReport(erMsg) Then Return False
        ' Inserting at index 0 keeps the list newest first.
        cmro.RanReports.Insert(0, rb)
        Return True
    End Function

End Class
