' Turns the report picked in the dgMain grid into report objects and hands them off for
' generation. RunReportNow reads the selected row's Tag to get a ReportTypes value, shows the
' options dialog that report needs, and builds each report object from one shared
' ConnectionParameters plus client values the form holds: mClientID, mClientMM, LocalClientName
' and the Local GL and fiscal year values. Nearly every case adds to mListThreadedReports, and a
' non-empty queue goes to a new BackgroundWorker wired to the bwReports_ handlers. A few cases
' instead load data or run a report on the UI thread and show it at once. MethodTimeLogger records
' entry, any fault and the elapsed time of every call.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Reflection
Imports CaliberData
Imports CommonClasses
Imports AlmeVo
Imports LoggingService
Imports Reports
Imports ReportGenUtility
Imports SharedObjects

Partial Public Class frmReports
  Inherits Common_Objects.ToolboxBase

#Region "Functions"

#Region "Run Report"

  ''' <summary>
  ''' Resolves the selected grid row to a report type, shows that report's options dialog, and
  ''' queues the built report objects in mListThreadedReports. It then starts one BackgroundWorker
  ''' for the whole queue. Cancelling any dialog leaves through Exit Sub before anything is queued.
  ''' The Finally block still runs and logs the elapsed time.
  ''' </summary>
  Private Sub RunReportNow()

    ' The empty type array picks the parameterless non-public overload. The same lookup is used
    ' for the fault and the timing entries so they pair up.
    MethodTimeLogger.Enter(GetType(frmReports).GetMethod("RunReportNow", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {}, Nothing), "Dashboard Toolboxes.Reporting")
    ' The stopwatch starts before the outer Try, so the Finally can stop it on every path: a
    ' normal finish, any Exit Sub from a cancelled or failed dialog, and an exception rethrown
    ' from the inner Catch. The logged time therefore includes all the time the user spends in the
    ' options dialogs, not only the building of report objects.
    Dim sw = Stopwatch.StartNew()
    Try
      ' For any given value, only one of the two Select Case blocks below does work. The first
      ' handles just the CA_ corporate accounting types and the second contains none of them, so a
      ' CA_ report never adds to the queue and never starts the worker.
      Dim reportToRun As Enums.ReportTypes
      ' One error buffer is shared by every data call and generator in the cases below. Where a
      ' case checks the Boolean result, this text is what its message box shows right after the
      ' failed call. It is never reset between calls, so its content is only meaningful straight
      ' after a call that reported failure.
      Dim strError As String = ""
      ' Holds the literal SQL for the pass/badge/key and drive order cases. Each of those cases
      ' assigns it before every use, so no text from an earlier statement carries into a later
      ' query.
      Dim query As String = ""
      Dim bFunctionFound As Boolean = False

      ' The inner Try exists so that an exception from any dialog, data call or report constructor
      ' is logged through MethodTimeLogger.Fault with the same method lookup as the timing entries
      ' and then rethrown. The outer Try only supplies the Finally that records the elapsed time.
      Try
        ' mClientID is refreshed only when a client is current. Otherwise it keeps whatever value
        ' the field already held.
        If Globals.gCore.CurrentClient IsNot Nothing Then
          mClientID = Globals.gCore.CurrentClient.ClientID
        End If

        ' One ConnectionParameters instance is shared by every report object queued in this call.
        Dim cp As New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
        ' now run the report 
        If dgMain.SelectedRows.Count > 0 Then

          ' The row Tag decides the source of the report. A ComboObj ID is cast straight to
          ' ReportTypes. A saved UserReportDefinition maps to UserCustom, and its BaseType picks
          ' the builder further down. Any other Tag leaves reportToRun at the enum's zero value.
          If TypeOf dgMain.SelectedRows(0).Tag Is ComboObj Then
            ' CType converts the ID to the enum without checking that a matching member exists. An
            ' ID that matches no case in either Select Case adds nothing to the queue, and the
            ' count check at the end then skips starting the worker.
            reportToRun = CType(DirectCast(dgMain.SelectedRows(0).Tag, ComboObj).ID, Enums.ReportTypes)
          ElseIf TypeOf dgMain.SelectedRows(0).Tag Is UserReportDefinition Then
            ' Only the report type is set here. The definition itself is fetched again from the
            ' same Tag by DirectCast inside the UserCustom case, where its BaseType chooses which
            ' saved report to build.
            reportToRun = Enums.ReportTypes.UserCustom
          End If

          ' Cleared first so the count check at the end reflects only the reports queued by this
          ' call.
          mListThreadedReports.Clear()
          ' These corporate accounting cases load their data synchronously on the UI thread and
          ' hand it to a ReportViewerHandler. They add nothing to mListThreadedReports, so the
          ' worker start at the end is skipped for them. A cancelled dialog here does not Exit
          ' Sub; control just moves on to the next Select Case.
          Select Case reportToRun
            ' Each corporate accounting case builds a fresh ReportDataGen from the same connection
            ' string, URL, connection type and user as cp, and calls it directly on the UI thread,
            ' so the form stays busy until the counts come back and the handler is created.
            Case Enums.ReportTypes.CA_LettersReport
              'AR Letters Report
              Dim frmRO As New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              ' These cases test for OK rather than Cancel, so closing the date dialog any way
              ' other than OK simply skips the report and leaves the queue empty, which means no
              ' worker is started afterwards.
              If frmRO.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim FromDate As Date = frmRO.FromDate
                Dim ToDate As Date = frmRO.ToDate
                Dim R As New CalveNix.LettersReport
                Dim letterCounts As List(Of MCBClasses.LetterCounts) = New MCBClasses.ReportDataGen(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr).GetLetterCounts(FromDate, ToDate)
                ' The subtitle is the two dates in the current culture's short date format, joined
                ' by a hyphen.
                Dim rvh As CalveNix.ReportViewerHandler = New CalveNix.ReportViewerHandler(R, letterCounts, "Corporate Accounting Letters Report ", FromDate.ToShortDateString + "-" + ToDate.ToShortDateString, Enums.ReportTypes.CA_LettersReport)
              End If
            ' Same flow as the letters report: a date range dialog, a synchronous count query for
            ' that range, then a handler given the report object, the counts, a fixed title, the
            ' date subtitle and the report type.
            Case Enums.ReportTypes.CA_InvoiceReport
              'AR Invoice Report
              Dim frmRO As New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              If frmRO.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim FromDate As Date = frmRO.FromDate
                Dim ToDate As Date = frmRO.ToDate
                Dim R As New CalveNix.InvoiceReport
                Dim invoiceCounts As List(Of MCBClasses.InvoiceCounts) = New MCBClasses.ReportDataGen(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr).GetInvoiceCounts(FromDate, ToDate)
                Dim rvh As CalveNix.ReportViewerHandler = New CalveNix.ReportViewerHandler(R, invoiceCounts, "Corporate Accounting Invoice Report ", FromDate.ToShortDateString + "-" + ToDate.ToShortDateString, Enums.ReportTypes.CA_InvoiceReport)
              End If
            ' The only corporate accounting case without a dialog. GetDelinquencyCounts takes no
            ' dates, so the handler is given an empty subtitle instead of a date range and the
            ' report is shown as soon as the row is run.
            Case Enums.ReportTypes.CA_DelinquencyReport
              'Delinquency Report
              Dim R As New CalveNix.DelinquencyReport
              Dim delinquencyCounts As List(Of MCBClasses.DelinquencyCounts) = New MCBClasses.ReportDataGen(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr).GetDelinquencyCounts()
              Dim rvh As CalveNix.ReportViewerHandler = New CalveNix.ReportViewerHandler(R, delinquencyCounts, "Corporate Accounting Delinquency Report ", "", Enums.ReportTypes.CA_DelinquencyReport)
            ' Management fee counts are fetched for the chosen range and shown with the same
            ' hyphenated date subtitle as the other dated corporate accounting reports.
            Case Enums.ReportTypes.CA_MgmtFeeReport
              'Management Fee Report
              Dim frmRO As New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              If frmRO.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim FromDate As Date = frmRO.FromDate
                Dim ToDate As Date = frmRO.ToDate
                Dim R As New CalveNix.MgmtFeeReport
                Dim mgmtFeeCounts As List(Of MCBClasses.MgmtFeeCounts) = New MCBClasses.ReportDataGen(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr).GetMgmtFeeCounts(FromDate, ToDate)
                Dim rvh As CalveNix.ReportViewerHandler = New CalveNix.ReportViewerHandler(R, mgmtFeeCounts, "Corporate Accounting Management Fee Report ", FromDate.ToShortDateString + "-" + ToDate.ToShortDateString, Enums.ReportTypes.CA_MgmtFeeReport)
              End If
            ' The vendor counts follow the same flow. The range picked in the dialog goes both to
            ' GetVendorCounts and, as short date text, to the handler's subtitle.
            Case Enums.ReportTypes.CA_VendorReport
              'Vendor Report
              Dim frmRO As New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              If frmRO.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim FromDate As Date = frmRO.FromDate
                Dim ToDate As Date = frmRO.ToDate
                Dim R As New CalveNix.VendorReport
                Dim vendorCounts As List(Of MCBClasses.VendorCounts) = New MCBClasses.ReportDataGen(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr).GetVendorCounts(FromDate, ToDate)
                Dim rvh As CalveNix.ReportViewerHandler = New CalveNix.ReportViewerHandler(R, vendorCounts, "Corporate Accounting Vendor Report ", FromDate.ToShortDateString + "-" + ToDate.ToShortDateString, Enums.ReportTypes.CA_VendorReport)
              End If

          End Select

          ' Each case either leaves on Cancel or queues its report objects. The bank statement and
          ' reconciliation cases queue one report per selected account.
          Select Case reportToRun
            ' frmReportOptionsCC supplies the as-of date, the by-cost-center choice and the
            ' show-counts choice. The title is fixed for the standard entry, while the
            ' saved-definition AR aging case takes its title from the definition.
            Case Enums.ReportTypes.ARAgingReport
              'AR Aging Report
              Dim frmOptCC = New Common_Objects.frmReportOptionsCC(True, True, True)
              ' Only Cancel stops the run here. Cases that test for OK instead skip silently on
              ' any other result.
              If frmOptCC.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              Dim isPELRAVEL As Boolean = False

              ' isPELRAVEL is set only for clients whose main module is ARModule. mClientMM is not
              ' refreshed in this method.
              If mClientMM = Enums.CaliberMainModules.ARModule Then
                isPELRAVEL = True
              End If

              ' Argument order differs between report families. The AR aging constructors take the
              ' title before the client name, while the balance sheet and income statement
              ' constructors below take the client name first. Both are strings, so swapping them
              ' still compiles but exchanges the two texts.
              Dim MyARCurrentReport = New Reports.ARAgingReport(cp, mClientID, "Accounts Receivable Aging Report", LocalClientName, frmOptCC.ToDate, frmOptCC.BYCostCenter, frmOptCC.ShowCounts, isPELRAVEL)
              mListThreadedReports.Add(MyARCurrentReport)

            ' The standard detail report reads ShowPostingCodeSummary and passes it before
            ' isPELRAVEL. The saved-definition detail case opens the same form with a different
            ' fifth flag and passes no summary choice.
            Case Enums.ReportTypes.ArAgingDetailReport
              Dim frmOpt = New Common_Objects.frmReportOptions(False, False, True, False, True, False, False)
              If frmOpt.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              Dim isPELRAVEL As Boolean = False

              If mClientMM = Enums.CaliberMainModules.ARModule Then
                isPELRAVEL = True
              End If

              Dim MyARCurrentReport = New Reports.ArAgingReportDetail(cp, mClientID, "Accounts Receivable Aging Report", LocalClientName, frmOpt.ToDate, frmOpt.ShowCounts, frmOpt.ShowPostingCodeSummary, isPELRAVEL)
              mListThreadedReports.Add(MyARCurrentReport)

            ' The operating and reserve GL IDs and the fiscal year start month are not asked for.
            ' They come from LocalOperatingREGLID, LocalReserveREGLID and LocalFYStartMonth, the
            ' values the form holds for the client, so only the as-of date and the condensed
            ' currency choice come from this dialog.
            Case Enums.ReportTypes.BalanceSheet
              Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, True)
              If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim MyBalanceSheet = New Reports.BalanceSheetReport(cp, mClientID, LocalClientName, "Balance Sheet", frmBS.ToDate, True, LocalOperatingREGLID, LocalReserveREGLID, LocalFYStartMonth, frmBS.UseCondensedCurrencyFormatting)
              mListThreadedReports.Add(MyBalanceSheet)

            Case Enums.ReportTypes.BalanceSheetCC
              ' This six-argument frmReportOptions overload receives mClientID.
              ' SelectedCostCenters is read back after the dialog closes and handed to the cost
              ' center balance sheet as its last argument.
              Dim frmBS = New Common_Objects.frmReportOptions(False, False, True, mClientID, False, False)
              If frmBS.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              Dim MyBalanceSheet = New Reports.BalanceSheetReportCC(cp, mClientID, LocalClientName, "Balance Sheet", frmBS.ToDate, True, LocalOperatingREGLID, LocalReserveREGLID, LocalFYStartMonth, frmBS.SelectedCostCenters)
              mListThreadedReports.Add(MyBalanceSheet)

            Case Enums.ReportTypes.IncomeStatement
              ' frmIncomeStatementReportOptions is built with the client ID and returns the start
              ' date, end date and cost center selection. The comparison, grouped and trend income
              ' statements further down use frmReportOptions instead.
              Dim frmIS = New Common_Objects.frmIncomeStatementReportOptions(mClientID)
              If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

              ' A reversed date range is refused before anything is queued.
              If frmIS.ToDate < frmIS.FromDate Then
                MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim MyIncomeStatement = New Reports.IncomeStatement(cp, mClientID, LocalClientName, "Income Statement", frmIS.FromDate, frmIS.ToDate, "Net Income", True, frmIS.SelectedCostCenters)
              mListThreadedReports.Add(MyIncomeStatement)

            ' Left with no body, so a grid row still carrying this type adds nothing to the queue
            ' and the worker is not started.
            Case Enums.ReportTypes.CashBalances
              '' removed from the list

            Case Enums.ReportTypes.CashFlow
              '' removed from the list

            Case Enums.ReportTypes.APAging
              ' The dialog is constructed with APAgingDateType.InvoiceDate, but the report
              ' receives whatever DateType returns after the dialog closes, together with the
              ' by-cost-center, page break and cost center choices.
              Dim frmAP = New Common_Objects.frmAPAgingReportOptions(False, Enums.APAgingDateType.InvoiceDate, mClientID)
              If frmAP.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim MyAPAging = New Reports.APAgingReport(cp, mClientID, "Accounts Payable Aging Report", LocalClientName, frmAP.ToDate, frmAP.DateType, frmAP.ByCostCenter, frmAP.PageBreakByCostCenter, frmAP.CostCenters)
              mListThreadedReports.Add(MyAPAging)

            ' Saved definitions reuse the standard report classes but pass rdef, which supplies
            ' the title, the columns and the sort order. A base type with no case here queues
            ' nothing.
            Case Enums.ReportTypes.UserCustom
              ' DirectCast cannot fail here, because reportToRun is set to UserCustom only when
              ' the row Tag was a UserReportDefinition.
              Dim rdef As UserReportDefinition = DirectCast(dgMain.SelectedRows(0).Tag, UserReportDefinition)
              ' Inner cases follow the matching standard case but take the title from
              ' rdef.ReportName and usually pass rdef into the report. The cash flow and cash
              ' statement cases keep fixed titles. The homeowner activity and owner roster reports
              ' take no title. The annual budget, lease expiration, owner roster and bank balance
              ' summary reports are not given rdef at all.
              Select Case rdef.BaseType
                Case Enums.ReportTypes.GLTrialBalance
                  ' These 18 positional arguments are the same as in the standard trial balance
                  ' call, so both entries open an identical dialog. Only the title and the extra
                  ' rdef argument differ in the report constructors.
                  Dim frmTB As New Common_Objects.frmGLReportOptions(mClientID, False, False, Nothing, True, Nothing, False, False, False, False, Nothing, False, False, False, False, False, False, False)
                  If frmTB.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                  ' This constructor takes the account selection and the date range before the
                  ' title and client name, and rdef comes last, after ZeroBalances.
                  Dim MyTrialBalance = New Reports.GLTrialBalanceReport(cp, mClientID, frmTB.ARAccounts, frmTB.StartDate, frmTB.EndDate, rdef.ReportName, LocalClientName, frmTB.ZeroBalances, rdef)
                  mListThreadedReports.Add(MyTrialBalance)

                Case Enums.ReportTypes.APAging
                  Dim frmAP = New Common_Objects.frmAPAgingReportOptions(False, Enums.APAgingDateType.InvoiceDate, mClientID)
                  If frmAP.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' rdef is appended after the cost center list, so the saved AP aging report
                  ' receives the same date type, page break and cost center choices as the
                  ' standard one.
                  Dim MyAPAging = New Reports.APAgingReport(cp, mClientID, rdef.ReportName, LocalClientName, frmAP.ToDate, frmAP.DateType, frmAP.ByCostCenter, frmAP.PageBreakByCostCenter, frmAP.CostCenters, rdef)
                  mListThreadedReports.Add(MyAPAging)

                Case Enums.ReportTypes.APDistribution
                  Dim frmAPD = New Common_Objects.frmAPDistReportOptions(mClientID, False, Nothing, False)
                  If frmAPD.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' The three False arguments after AccountNames are the same in every AP
                  ' distribution and reclass call in this method. Only the dates and the account
                  ' IDs and names come from the dialog.
                  Dim MyAPDistribution = New Reports.APDistributionReport(cp, mClientID, frmAPD.FromDate, frmAPD.ToDate, rdef.ReportName, LocalClientName, frmAPD.AccountIDS, frmAPD.AccountNames, False, False, False, rdef)
                  mListThreadedReports.Add(MyAPDistribution)

                Case Enums.ReportTypes.ARAgingReport
                  'AR Aging Report
                  Dim frmOptCC = New Common_Objects.frmReportOptionsCC(True, True, True)
                  If frmOptCC.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

                  Dim isPELRAVEL As Boolean = False

                  If mClientMM = Enums.CaliberMainModules.ARModule Then
                    isPELRAVEL = True
                  End If

                  ' In this overload rdef comes straight after the as-of date and before the
                  ' by-cost-center and count flags. The standard AR aging call has no rdef and
                  ' puts those flags right after the date.
                  Dim MyARCurrentReport = New Reports.ARAgingReport(cp, mClientID, rdef.ReportName, LocalClientName, frmOptCC.ToDate, rdef, frmOptCC.BYCostCenter, frmOptCC.ShowCounts, isPELRAVEL)
                  mListThreadedReports.Add(MyARCurrentReport)
                Case Enums.ReportTypes.ARAgingReportSingleCC
                  ' None of the single cost center AR aging variants computes isPELRAVEL. They
                  ' pass instead the one cost center chosen in the dialog as a separate ID and
                  ' name.
                  Dim frmOptCC = New Common_Objects.frmReportOptionsCCSingle(mClientID, True, True, False)
                  If frmOptCC.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

                  Dim MyARCurrentReport = New Reports.ARAgingReportByCCSingle(cp, mClientID, rdef.ReportName, LocalClientName, frmOptCC.ToDate, rdef, frmOptCC.ShowCounts, frmOptCC.SelectedCostCenterID, frmOptCC.SelectedCostCenterName)
                  mListThreadedReports.Add(MyARCurrentReport)

                Case Enums.ReportTypes.ARAgingReportByPCS
                  ' A fourth dialog argument of True appears only in the two
                  ' by-posting-code-selection cases. The detail-by-posting-code cases construct
                  ' the same form with three arguments and Nothing as the initial list.
                  Dim frmPC = New Common_Objects.frmAgingbyPCOptions(mClientID, False, New ArrayList, True)
                  If frmPC.ShowDialog = DialogResult.Cancel Then Exit Sub

                  ' Only the posting code IDs are passed on. Every selected item must be a
                  ' ComboObj, and an empty selection passes an empty list.
                  Dim AL As New ArrayList
                  For Each c As ComboObj In frmPC.SelectedPostingCodes
                    AL.Add(c.ID)
                  Next

                  Dim isPELRAVEL As Boolean = False

                  If mClientMM = Enums.CaliberMainModules.ARModule Then
                    isPELRAVEL = True
                  End If

                  ' AL holds only the IDs taken from the ComboObj items, so the report never sees
                  ' the posting codes' display text. It is passed after ShowCounts and before
                  ' isPELRAVEL.
                  Dim MyARCurrentReport = New Reports.ARAgingReportByPostingCodeSelection(cp, mClientID, rdef.ReportName, LocalClientName, frmPC.ToDate, rdef, frmPC.ByCostCenter, frmPC.ShowCounts, AL, isPELRAVEL)
                  mListThreadedReports.Add(MyARCurrentReport)

                Case Enums.ReportTypes.ARAgingReportByPCSSingleCC
                  ' The single cost center posting code form returns both the posting codes and
                  ' one cost center. The report receives the cost center as an ID and a name after
                  ' the code list.
                  Dim frmPC = New Common_Objects.frmAgingbyPCOptionsSingleCC(mClientID, False, New ArrayList)
                  If frmPC.ShowDialog = DialogResult.Cancel Then Exit Sub

                  Dim AL As New ArrayList
                  For Each c As ComboObj In frmPC.SelectedPostingCodes
                    AL.Add(c.ID)
                  Next

                  Dim MyARCurrentReport = New Reports.ARAgingReportByPostingCodeSelectionAndSingleCC(cp, mClientID, rdef.ReportName, LocalClientName, frmPC.ToDate, rdef, frmPC.ShowCounts, AL, frmPC.SelectedCostCenterID, frmPC.SelectedCostCenterName)
                  mListThreadedReports.Add(MyARCurrentReport)

                ' ArAgingReportDetailReport is a different enum member from the
                ' ArAgingDetailReport handled in the standard block, yet both build
                ' ArAgingReportDetail. This saved version passes rdef and no summary option.
                Case Enums.ReportTypes.ArAgingReportDetailReport
                  Dim frmOpt = New Common_Objects.frmReportOptions(False, False, True, False, False, False, False)
                  If frmOpt.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

                  Dim isPELRAVEL As Boolean = False

                  If mClientMM = Enums.CaliberMainModules.ARModule Then
                    isPELRAVEL = True
                  End If

                  Dim MyARCurrentReport = New Reports.ArAgingReportDetail(cp, mClientID, rdef.ReportName, LocalClientName, frmOpt.ToDate, rdef, frmOpt.ShowCounts, isPELRAVEL)
                  mListThreadedReports.Add(MyARCurrentReport)

                Case Enums.ReportTypes.ArAgingReportDetailReportSingleCC
                  ' Here frmReportOptionsCCSingle gets three arguments. The standard detail single
                  ' cost center case passes a fourth True and then reads ShowPostingCodeSummary,
                  ' which this case does not read.
                  Dim frmOptCC = New Common_Objects.frmReportOptionsCCSingle(mClientID, True, True)
                  If frmOptCC.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

                  Dim MyARCurrentReport = New Reports.ArAgingReportDetailBySingleCC(cp, mClientID, rdef.ReportName, LocalClientName, frmOptCC.ToDate, rdef, frmOptCC.ShowCounts, frmOptCC.SelectedCostCenterID, frmOptCC.SelectedCostCenterName)
                  mListThreadedReports.Add(MyARCurrentReport)

                Case Enums.ReportTypes.ARAgingReportDetailTAcct
                  ' frmArAgingTAcctOptions takes two flags. The first is True only in the two
                  ' standard T account cases, which are also the only ones that read
                  ' ShowPostingCodeSummary. The second is True in the single cost center variants,
                  ' which read the selected cost center ID and name.
                  Dim frmOpt = New Common_Objects.frmArAgingTAcctOptions(mClientID, False, False)
                  If frmOpt.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

                  Dim isPELRAVEL As Boolean = False

                  If mClientMM = Enums.CaliberMainModules.ARModule Then
                    isPELRAVEL = True
                  End If

                  ' This dialog exposes the as-of date as EndDate and the count choice as
                  ' ShowCount, unlike the aging dialogs that use ToDate and ShowCounts.
                  Dim MyARCurrentReport = New Reports.ArAgingReportDetailbyTAcct(cp, mClientID, rdef.ReportName, LocalClientName, frmOpt.EndDate, rdef, frmOpt.ShowCount, frmOpt.TAcctIDs, isPELRAVEL)
                  mListThreadedReports.Add(MyARCurrentReport)

                Case Enums.ReportTypes.ARAgingReportDetailTAcctSingleCC
                  Dim frmOpt = New Common_Objects.frmArAgingTAcctOptions(mClientID, False, True)
                  If frmOpt.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

                  Dim MyARCurrentReport = New Reports.ArAgingReportDetailbyTAcctAndSingleCC(cp, mClientID, rdef.ReportName, LocalClientName, frmOpt.EndDate, rdef, frmOpt.ShowCount, frmOpt.TAcctIDs, frmOpt.SelectedCostCenterID, frmOpt.SelectedCostCenterName)
                  mListThreadedReports.Add(MyARCurrentReport)

                Case Enums.ReportTypes.ARAgingReportDetailbyPC
                  ' Unlike the by-posting-code-selection cases, this detail report receives
                  ' SelectedPostingCodes as returned by the dialog rather than an ID list built
                  ' from it.
                  Dim frmOpt = New Common_Objects.frmAgingbyPCOptions(mClientID, False, Nothing)
                  If frmOpt.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

                  Dim isPELRAVEL As Boolean = False

                  If mClientMM = Enums.CaliberMainModules.ARModule Then
                    isPELRAVEL = True
                  End If

                  Dim MyARCurrentReport = New Reports.ARAgingDetailByPC(cp, mClientID, rdef.ReportName, LocalClientName, frmOpt.SelectedPostingCodes, frmOpt.ToDate, frmOpt.ShowCounts, rdef, isPELRAVEL)
                  mListThreadedReports.Add(MyARCurrentReport)
                Case Enums.ReportTypes.IncomeStatement
                  Dim frmIS = New Common_Objects.frmIncomeStatementReportOptions(mClientID)
                  If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

                  ' Same dialog and arguments as the standard income statement. The title is taken
                  ' from the definition, and rdef is added after the cost center selection.
                  Dim MyIncomeStatement = New Reports.IncomeStatement(cp, mClientID, LocalClientName, rdef.ReportName, frmIS.FromDate, frmIS.ToDate, "Net Income", True, frmIS.SelectedCostCenters, rdef)
                  mListThreadedReports.Add(MyIncomeStatement)

                Case Enums.ReportTypes.IncomeStatementComparison
                  Dim frmIS = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
                  If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

                  ' Only an end date strictly before the start date is refused. Equal dates pass
                  ' the check and the report is queued.
                  If frmIS.ToDate < frmIS.FromDate Then
                    MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                  End If
                  Dim MyIncomeStatement = New Reports.IncomeStatementComparisonReport(cp, mClientID, LocalClientName, rdef.ReportName, frmIS.FromDate, frmIS.ToDate, "Net Income", True, rdef)
                  mListThreadedReports.Add(MyIncomeStatement)

                Case Enums.ReportTypes.IncomeStatementSingleCC
                  ' frmReportOptionsTwoDatesAndSingleCC returns a date range plus one cost center
                  ' ID and name. IncomeStatementComparisonReportByCC serves both this case and the
                  ' standard single cost center income statement.
                  Dim frmIS = New Common_Objects.frmReportOptionsTwoDatesAndSingleCC(mClientID)
                  If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

                  If frmIS.ToDate < frmIS.FromDate Then
                    MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                  End If
                  Dim MyIncomeStatement = New Reports.IncomeStatementComparisonReportByCC(cp, mClientID, LocalClientName, rdef.ReportName, frmIS.FromDate, frmIS.ToDate, "Net Income", True, rdef, frmIS.SelectedCostCenterID, frmIS.SelectedCostCenterName)
                  mListThreadedReports.Add(MyIncomeStatement)

                Case Enums.ReportTypes.IncomeStatementComparisonCombined
                  Dim frmIS = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
                  If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

                  If frmIS.ToDate < frmIS.FromDate Then
                    MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                  End If
                  ' The combined comparison uses the same two-date dialog and range check as the
                  ' other income statement comparisons and adds rdef as the last argument.
                  Dim MyIncomeStatement = New Reports.IncomeStatementComparisonCombinedReport(cp, mClientID, LocalClientName, rdef.ReportName, frmIS.FromDate, frmIS.ToDate, "Net Income", True, rdef)
                  mListThreadedReports.Add(MyIncomeStatement)

                Case Enums.ReportTypes.APDistributionReclass
                  Dim frmAPD = New Common_Objects.frmAPDistReportOptions(mClientID, False, Nothing, False)
                  If frmAPD.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' Built exactly like the saved AP distribution case; only the report class
                  ' differs.
                  Dim MyAPReclass = New Reports.APDistributionReclassReport(cp, mClientID, frmAPD.FromDate, frmAPD.ToDate, rdef.ReportName, LocalClientName, frmAPD.AccountIDS, frmAPD.AccountNames, False, False, False, rdef)
                  mListThreadedReports.Add(MyAPReclass)

                Case Enums.ReportTypes.BalanceSheet
                  Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, True)
                  If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' For the saved balance sheet, rdef sits between the True flag and the operating
                  ' GL ID. The condensed currency choice is still read from the dialog and passed
                  ' last.
                  Dim MyBalanceSheet = New Reports.BalanceSheetReport(cp, mClientID, LocalClientName, rdef.ReportName, frmBS.ToDate, True, rdef, LocalOperatingREGLID, LocalReserveREGLID, LocalFYStartMonth, frmBS.UseCondensedCurrencyFormatting)
                  mListThreadedReports.Add(MyBalanceSheet)
                Case Enums.ReportTypes.BankBalanceSummaryByCostCenter
                  ' No title and no rdef reach this report, even for a saved definition. The
                  ' account ID, cost center IDs and report date come from the dialog, so the
                  ' result matches the standard bank balance summary case.
                  Dim frmBS = New Common_Objects.frmReportOptionsAccountAndCostCenters(mClientID)
                  If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
                  Dim MyBankBalanceSummaryByCostCenter = New Reports.BankBalanceSummaryByCostCenter(cp, mClientID, frmBS.SelectedAccountID, frmBS.SelectedCostCenterIDS, frmBS.ReportDate)
                  mListThreadedReports.Add(MyBankBalanceSummaryByCostCenter)
                Case Enums.ReportTypes.BalanceSheetComparison    'Comparison of 2 balance sheets for two periods
                  Dim MyForm = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
                  Dim bIncomplete As Boolean = True
                  ' The date range form is reused with new captions. In the loop below, FromDate
                  ' is treated as the current period end and ToDate as the prior period end.
                  MyForm.lblTop.Text = "Select End Date For Current Period"
                  MyForm.lblBottom.Text = "Select End Date For Prior Period"

                  ' The current-period date defaults to the last day of the previous month. The
                  ' prior-period date defaults to the day before the fiscal year containing that
                  ' month starts. Example with FY start month 7 in March: the current period ends
                  ' on the last day of February (month 2). Since 7 > 2, the fiscal year began July
                  ' 1 of the previous year, so the prior period defaults to June 30 of the
                  ' previous year. With FY start month 1, it defaults to December 31 of the
                  ' previous year. LocalFYStartMonth must be 1 to 12, or New Date throws.
                  Dim dtEndDatePriorPeriod As Date = New Date(Date.Today.Year, Date.Today.Month, 1).AddDays(-1)
                  ' dtpFrom is set before the dialog opens, so the user sees the current period
                  ' default and can change it before pressing OK.
                  MyForm.dtpFrom.Value = dtEndDatePriorPeriod

                  Dim month As Integer = dtEndDatePriorPeriod.Month
                  Dim dtEndDatePriorPreviousPeriod As Date
                  ' Example for the equal case: run in August with fiscal start month 7, the
                  ' current period ends July 31, month is 7, the fiscal year began July 1 of that
                  ' year, and the prior period defaults to June 30.
                  If month = LocalFYStartMonth Then
                    dtEndDatePriorPreviousPeriod = New Date(dtEndDatePriorPeriod.Year, month, 1)
                  ElseIf LocalFYStartMonth < month Then 'need to go back into just this year
                    ' Example: run in May with fiscal start month 1, the current period ends April
                    ' 30. Since 1 is less than 4, the fiscal year began January 1 of that year,
                    ' and the prior period defaults to December 31 of the previous year.
                    dtEndDatePriorPreviousPeriod = New Date(dtEndDatePriorPeriod.Year, LocalFYStartMonth, 1)
                  ElseIf LocalFYStartMonth > month Then  'need to go back last year
                    dtEndDatePriorPreviousPeriod = New Date(dtEndDatePriorPeriod.Year - 1, LocalFYStartMonth, 1)
                  End If
                  ' One of the three branches above always assigns the variable, because equal,
                  ' less and greater together cover every integer value of the fiscal start month.
                  MyForm.dtpTo.Value = dtEndDatePriorPreviousPeriod.AddDays(-1)

                  ' The same form instance is shown again after a rejected entry, so the dates the
                  ' user picked stay in place. Equal dates are accepted; only a current date
                  ' earlier than the prior date is refused. Cancel is the only way out without
                  ' valid dates.
                  While bIncomplete
                    ' A form closed after ShowDialog is hidden rather than disposed, so the same
                    ' instance can be shown again and keeps the control values from the previous
                    ' try.
                    If MyForm.ShowDialog = DialogResult.Cancel Then Exit Sub

                    If MyForm.FromDate < MyForm.ToDate Then
                      MsgBox("Prior period date must be prior to current period date.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Else
                      bIncomplete = False
                    End If
                  End While
                  ' FromDate goes in as the current period end and ToDate as the prior one. After
                  ' the loop, FromDate is never earlier than ToDate.
                  Dim bcr = New Reports.BalanceSheetComparison(cp, mClientID, LocalClientName, rdef.ReportName, MyForm.FromDate, MyForm.ToDate, True, "Net Income", rdef, LocalOperatingREGLID, LocalReserveREGLID, LocalFYStartMonth)
                  mListThreadedReports.Add(bcr)
                Case Enums.ReportTypes.BalanceSheetCC
                  Dim frmBS = New Common_Objects.frmReportOptions(False, False, True, mClientID, False, False)
                  If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' Same cost center balance sheet as the standard case, with rdef inserted before
                  ' the GL IDs and the title taken from the definition.
                  Dim MyBalanceSheet = New Reports.BalanceSheetReportCC(cp, mClientID, LocalClientName, rdef.ReportName, frmBS.ToDate, True, rdef, LocalOperatingREGLID, LocalReserveREGLID, LocalFYStartMonth, frmBS.SelectedCostCenters)
                  mListThreadedReports.Add(MyBalanceSheet)
                Case Enums.ReportTypes.BalanceSheetAlternate
                  Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
                  If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' The alternate balance sheet takes only the operating GL ID and the fiscal
                  ' start month. No reserve GL ID is passed, in this case or in the standard one.
                  Dim MyBalanceSheet = New Reports.BalanceSheetAlternate(cp, mClientID, LocalClientName, rdef.ReportName, frmBS.ToDate, True, "Net Income", rdef, LocalOperatingREGLID, LocalFYStartMonth)
                  mListThreadedReports.Add(MyBalanceSheet)

                Case Enums.ReportTypes.AllHomeowners
                  ' iExclude starts at 0. The opt-out question below is asked only when the count
                  ' lookup leaves a positive value in it.
                  Dim iExclude As Integer = 0
                  ' The opt-out question is asked only when the client has opt-out contacts.
                  ' Otherwise they are always included.
                  bFunctionFound = Globals.DT.SelectScalarInteger("EXEC [GetOptOutCount] " & xNullFunctions.iNull(mClientID, 1, True), iExclude, strError)
                  Dim bExcludeOptOut = False
                  If iExclude > 0 Then
                    ' MsgBoxStyle.Information combined with YesNo shows an information icon with
                    ' Yes and No buttons. Any answer other than Yes keeps opt-out contacts in the
                    ' report.
                    Dim result As MsgBoxResult = MsgBox("Do you wish to exclude contacts marked as 'Opt Out'?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, AlmeVo.Globals.gBrandName)
                    If result = vbYes Then
                      bExcludeOptOut = True
                    End If
                  End If
                  ' Here the saved definition already carries the columns, owner flags and sort,
                  ' so no URDCol list is built, unlike the standard homeowner entry further down.
                  Dim MyOwners = New Reports.HomeownerReport(cp, rdef, rdef.ReportName, LocalClientName, mClientID, bExcludeOptOut)
                  mListThreadedReports.Add(MyOwners)

                Case Enums.ReportTypes.HomeownerResale
                  ' This frmReportOptions overload takes the report type as its first argument.
                  ' FromDate, ToDate and UseProcessDateInstead are read after it closes and passed
                  ' last.
                  Dim frmDates As New Common_Objects.frmReportOptions(Enums.ReportTypes.HomeownerResale, False, False)
                  If frmDates.ShowDialog = DialogResult.Cancel Then Exit Sub
                  Dim HomeownerR = New Reports.HomeOwnerResaleReport(cp, rdef, rdef.ReportName, LocalClientName, mClientID, frmDates.FromDate, frmDates.ToDate, frmDates.UseProcessDateInstead)
                  mListThreadedReports.Add(HomeownerR)

                Case Enums.ReportTypes.UnitReport
                  ' No dialog is shown: the definition alone shapes the unit report, so it is
                  ' queued as soon as the row is run. The contact report case below works the same
                  ' way.
                  Dim MyUnits = New Reports.UnitReport(cp, rdef, rdef.ReportName, LocalClientName, mClientID)
                  mListThreadedReports.Add(MyUnits)

                Case Enums.ReportTypes.ContactReport
                  Dim MyContacts = New Reports.ContactBasedReport(cp, rdef, rdef.ReportName, LocalClientName, mClientID)
                  mListThreadedReports.Add(MyContacts)

                Case Enums.ReportTypes.BudgetComparison
                  Dim frmBC = New Common_Objects.frmReportOptions(True, False, False, False, False, False, True)
                  If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' For saved definitions the variance type is fixed to ActualVsBudget. The
                  ' standard budget comparison case lets frmBCReportOptions choose it.
                  Dim MyBudgetComparison = New Reports.BudgetComparisonReport(cp, mClientID, LocalClientName, rdef.ReportName, frmBC.FromDate, frmBC.ToDate, "Net Income", True, rdef, Reports.BudgetComparisonReport.VarianceTypes.ActualVsBudget, frmBC.UseCondensedCurrencyFormatting)
                  mListThreadedReports.Add(MyBudgetComparison)

                Case Enums.ReportTypes.BudgetComparisonSummary
                  Dim frmBC = New Common_Objects.frmReportOptions(True, False, False, False, False, False, True)
                  If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
                  Dim MyBudgetComparison = New Reports.BudgetComparisonSummary(cp, mClientID, LocalClientName, rdef.ReportName, frmBC.FromDate, frmBC.ToDate, "Net Income", True, rdef, Reports.BudgetComparisonSummary.VarianceTypes.ActualVsBudget, frmBC.UseCondensedCurrencyFormatting)
                  mListThreadedReports.Add(MyBudgetComparison)

                Case Enums.ReportTypes.BudgetComparisonCC
                  ' This eight-argument frmReportOptions overload receives mClientID. Both
                  ' SelectedCostCenters and the condensed currency choice are read back after it
                  ' closes.
                  Dim frmBC = New Common_Objects.frmReportOptions(True, False, True, mClientID, False, False, True, False)
                  If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
                  Dim MyBudgetComparison = New Reports.BudgetComparisonReportCC(cp, mClientID, LocalClientName, rdef.ReportName, frmBC.FromDate, frmBC.ToDate, "Net Income", True, rdef, frmBC.SelectedCostCenters, frmBC.UseCondensedCurrencyFormatting)
                  mListThreadedReports.Add(MyBudgetComparison)

                Case Enums.ReportTypes.BudgetComparisonAltSort
                  Dim frmBC = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
                  If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' The alternate sort variant is given no condensed formatting choice, in this
                  ' case or in the standard one.
                  Dim MyBudgetComparison = New Reports.BudgetComparisonReportAltSort(cp, mClientID, LocalClientName, rdef.ReportName, frmBC.FromDate, frmBC.ToDate, "Net Income", True, rdef, Reports.BudgetComparisonReportAltSort.VarianceTypes.ActualVsBudget)
                  mListThreadedReports.Add(MyBudgetComparison)

                Case Enums.ReportTypes.PrePaid
                  Dim frmPR = New Common_Objects.frmReportOptions(False, True, False, False, False, False, False)
                  If frmPR.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' Only ToDate and ShowCostCenters are taken from the dialog, and rdef comes
                  ' between them in this constructor.
                  Dim MyPrepaidReport = New Reports.PrePaidReport(cp, mClientID, rdef.ReportName, LocalClientName, frmPR.ToDate, rdef, frmPR.ShowCostCenters)
                  mListThreadedReports.Add(MyPrepaidReport)

                Case Enums.ReportTypes.AnnualBudget
                  Dim frmAB As New Common_Objects.frmReportOptionsAnnualBudget(mClientID)
                  If frmAB.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' The saved annual budget takes only its title from the definition. The year,
                  ' year count and cost center sort come from the dialog, and InitialYearID is
                  ' read only in the standard annual budget case.
                  Dim MyAnnualBudgetReport As New Reports.AnnualBudgetReport(cp, mClientID, rdef.ReportName, LocalClientName, frmAB.Year, frmAB.YearCount, frmAB.CostCenterSort)
                  mListThreadedReports.Add(MyAnnualBudgetReport)

                Case Enums.ReportTypes.ARTransaction
                  Dim frmAB As New Common_Objects.frmReportOptionsARTransaction(mClientID)
                  If frmAB.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' frmReportOptionsARTransaction supplies the posting codes and the date range,
                  ' and rdef is appended last.
                  Dim MyARTransactionReport As New Reports.ARTransactionReport(cp, mClientID, rdef.ReportName, LocalClientName, frmAB.PostingCodes, frmAB.StartDate, frmAB.EndDate, rdef)
                  mListThreadedReports.Add(MyARTransactionReport)

                Case Enums.ReportTypes.RentRoll
                  Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
                  If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' mClientMM, the main module value the form holds, is passed to the rent roll
                  ' right after the client ID. The title comes from the definition, and rdef
                  ' follows the as-of date.
                  Dim rentRollReport = New Reports.RentRollReport(cp, mClientID, mClientMM, rdef.ReportName, LocalClientName, frmBS.ToDate, rdef)
                  mListThreadedReports.Add(rentRollReport)

                Case Enums.ReportTypes.RentRollCC
                  Dim frmRR = New Common_Objects.frmReportOptionsCCAndDate(mClientID, True, True)
                  If frmRR.ShowDialog = DialogResult.Cancel Then Exit Sub

                  ' frmReportOptionsCCAndDate returns AsOfDate rather than ToDate, plus the cost
                  ' center list and a page break choice, all passed before rdef.
                  Dim rentRollReport = New Reports.RentRollReportCC(cp, mClientID, mClientMM, rdef.ReportName, LocalClientName, frmRR.AsOfDate, frmRR.CostCenters, frmRR.PageBreakByCostCenter, rdef)
                  mListThreadedReports.Add(rentRollReport)

                Case Enums.ReportTypes.SecurityDeposit
                  Dim frmSD = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
                  If frmSD.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' The security deposit report needs only the as-of date. The saved version adds
                  ' rdef after it.
                  Dim mySD = New Reports.SecurityDepositReport(cp, mClientID, rdef.ReportName, LocalClientName, frmSD.ToDate, rdef)
                  mListThreadedReports.Add(mySD)
                Case Enums.ReportTypes.RentRollDetailed
                  Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
                  If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' The detailed rent roll mirrors the plain one: same dialog, same mClientMM
                  ' argument, and rdef after the date.
                  Dim rentRollReport = New Reports.RentRollDetailed(cp, mClientID, mClientMM, rdef.ReportName, LocalClientName, frmBS.ToDate, rdef)
                  mListThreadedReports.Add(rentRollReport)

                Case Enums.ReportTypes.RentRollDetailedCC
                  Dim frmRR = New Common_Objects.frmReportOptionsCCAndDate(mClientID, True, True)
                  If frmRR.ShowDialog = DialogResult.Cancel Then Exit Sub

                  ' Same shape as the cost center rent roll, using the detailed report class.
                  Dim rentRollReport = New Reports.RentRollDetailedCC(cp, mClientID, mClientMM, rdef.ReportName, LocalClientName, frmRR.AsOfDate, frmRR.CostCenters, frmRR.PageBreakByCostCenter, rdef)
                  mListThreadedReports.Add(rentRollReport)


                Case Enums.ReportTypes.LeaseExpiration
                  Dim frmLE = New Common_Objects.frmReportOptions(False, False, False, False, False, True, False)
                  If frmLE.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' The If/Else pair sets the same value as the IIf expression used by the
                  ' standard lease expiration case.
                  Dim bisPELRAVEL As Boolean = False

                  If mClientMM = Enums.CaliberMainModules.ARModule Then
                    bisPELRAVEL = True
                  Else
                    bisPELRAVEL = False
                  End If

                  ' The title comes from the definition, but rdef itself is not passed.
                  ' ShowCostCenters and WithinXDays are read from the dialog.
                  Dim myLR = New Reports.LeaseExpirationReport(cp, mClientID, rdef.ReportName, LocalClientName, frmLE.ToDate, bisPELRAVEL, frmLE.ShowCostCenters, frmLE.WithinXDays)
                  mListThreadedReports.Add(myLR)

                Case Enums.ReportTypes.OwnerRoster
                  Dim frmLE = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
                  If frmLE.ShowDialog = DialogResult.Cancel Then Exit Sub
                  ' Neither the definition's title nor rdef is used, so this produces the same
                  ' report as the standard owner roster case.
                  Dim myLR = New Reports.OwnerRosterReport(cp, mClientID, frmLE.ToDate, LocalClientName)
                  mListThreadedReports.Add(myLR)

                Case Enums.ReportTypes.PassBadgeKey
                  Dim ds As New DataSet : Dim iSelectedPBK As Integer = 0
                  query = "EXEC LoadPassBadgeKeyTypes"
                  ' A failed type lookup shows strError and stops the run before any picker
                  ' appears.
                  If Not Globals.DT.SelectFill(query, "PBKT", ds, strError) Then
                    MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                  End If
                  ' The type picker appears only when more than one type exists. With zero or one
                  ' type, iSelectedPBK stays 0.
                  If ds.Tables("PBKT").Rows.Count > 1 Then
                    ' frmPBKTypes is given the dataset just loaded, so it lists the same rows that
                    ' were counted.
                    Dim FPT As New frmPBKTypes(ds)
                    If FPT.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                      Exit Sub
                    Else
                      iSelectedPBK = FPT.SelectedType
                    End If
                  End If
                  Dim MyPBK = New Reports.PassBadgeKeyReport(cp, rdef.ReportName, LocalClientName, mClientID, iSelectedPBK, rdef)
                  mListThreadedReports.Add(MyPBK)

                Case Enums.ReportTypes.PrepaidByTAcct
                  ' frmReportOptionsTAcct is opened with -1 as its second argument. The chosen T
                  ' account comes back through SelectedTAcctID and is passed after rdef.
                  Dim frmPR = New Common_Objects.frmReportOptionsTAcct(mClientID, -1)
                  If frmPR.ShowDialog = DialogResult.Cancel Then Exit Sub
                  Dim MyPrepaidReport = New Reports.PrepaidByTAcct(cp, mClientID, rdef.ReportName, LocalClientName, frmPR.ToDate, rdef, frmPR.SelectedTAcctID)
                  mListThreadedReports.Add(MyPrepaidReport)

                Case Enums.ReportTypes.GLReport
                  ' This dialog call has 15 arguments, where the standard GL report passes 17, and
                  ' ShowGLIDs is not read here.
                  Dim frmreportoptions As New Common_Objects.frmGLReportOptions(mClientID, False, True, Nothing, False, Nothing, False, False, False, False, Nothing, True, False, False, False)
                  If frmreportoptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                  ' In this overload rdef comes before ZeroBalances, RemoveVoids and
                  ' SelectedSources. The standard GL report puts ZeroBalances right after the
                  ' client name.
                  Dim MyGLReport = New Reports.GLReport(cp, mClientID, frmreportoptions.ARAccounts, frmreportoptions.StartDate, frmreportoptions.EndDate, rdef.ReportName, LocalClientName, rdef, frmreportoptions.ZeroBalances, frmreportoptions.RemoveVoids, frmreportoptions.SelectedSources)
                  mListThreadedReports.Add(MyGLReport)

                Case Enums.ReportTypes.GLReportRefined
                  Dim frmreportoptions As New Common_Objects.frmGLReportOptions(mClientID, False, True, Nothing, False, Nothing, False, False, False, False, Nothing, True, False, False, False, False, True) 'the last optional param is for the showGLID checkbox 
                  If frmreportoptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                  Dim MyGLReport = New Reports.GLReportRefined(cp, mClientID, frmreportoptions.ARAccounts, frmreportoptions.StartDate, frmreportoptions.EndDate, rdef.ReportName, LocalClientName, rdef, frmreportoptions.ZeroBalances, frmreportoptions.RemoveVoids, frmreportoptions.SelectedSources, frmreportoptions.ShowGLIDs)
                  mListThreadedReports.Add(MyGLReport)

                Case Enums.ReportTypes.GLReportRefinedByCC
                  Dim frmreportoptions As New Common_Objects.frmGLReportOptions(mClientID, True, False, Nothing, False, Nothing, False, False, False, False, Nothing, True, False, False, False, False, True) 'the last optional param is for the showGLID checkbox 
                  If frmreportoptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                  ' The by-cost-center version adds the dialog's CostCenters list between
                  ' ZeroBalances and RemoveVoids.
                  Dim MyGLReportCC = New Reports.GLReportRefinedByCC(cp, mClientID, frmreportoptions.ARAccounts, frmreportoptions.StartDate, frmreportoptions.EndDate, rdef.ReportName, LocalClientName, rdef, frmreportoptions.ZeroBalances, frmreportoptions.CostCenters, frmreportoptions.RemoveVoids, frmreportoptions.SelectedSources, frmreportoptions.ShowGLIDs)
                  mListThreadedReports.Add(MyGLReportCC)

                Case Enums.ReportTypes.CashFlowStatement
                  ' The tenth dialog flag is True in exactly the cash flow and cash statement
                  ' calls in this method; no other GL options call sets it.
                  Dim frmreportoptions As New Common_Objects.frmGLReportOptions(mClientID, False, False, Nothing, False, Nothing, False, False, False, True)
                  If frmreportoptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                  ' The title stays "Cash Flow Statement" even for a saved definition. Only rdef
                  ' carries the saved settings into the report.
                  Dim MyCashFlow = New Reports.CashFlowStatement(cp, mClientID, frmreportoptions.ARAccounts, frmreportoptions.StartDate, frmreportoptions.EndDate, "Cash Flow Statement", LocalClientName, rdef)
                  mListThreadedReports.Add(MyCashFlow)

                Case Enums.ReportTypes.CashStatement
                  Dim frmreportoptions As New Common_Objects.frmGLReportOptions(mClientID, False, False, Nothing, False, Nothing, False, False, False, True)
                  If frmreportoptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                  ' Only the cash statement cases pass ARAccountNames along with the account IDs.
                  ' The cash flow cases pass the IDs alone.
                  Dim MyCash = New Reports.CashStatement(cp, mClientID, frmreportoptions.ARAccounts, frmreportoptions.ARAccountNames, frmreportoptions.StartDate, frmreportoptions.EndDate, "Cash Statement", LocalClientName, rdef)
                  mListThreadedReports.Add(MyCash)

                Case Enums.ReportTypes.CashFlowStatementByMonth
                  Dim frmreportoptions As New Common_Objects.frmGLReportOptions(mClientID, False, False, Nothing, False, Nothing, False, False, False, True)
                  If frmreportoptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                  Dim MyCashFlow = New Reports.CashFlowReportByMonth(cp, mClientID, frmreportoptions.ARAccounts, frmreportoptions.StartDate, frmreportoptions.EndDate, "Cash Flow Statement by Month", LocalClientName, rdef)
                  mListThreadedReports.Add(MyCashFlow)

                Case Enums.ReportTypes.CashFlowStatementCC
                  Dim frmreportoptions As New Common_Objects.frmGLReportOptions(mClientID, False, False, Nothing, False, Nothing, False, False, False, True, Nothing, False, False, True, False, False)
                  If frmreportoptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                  ' Removes duplicate cost centers by ID, keeping the first occurrence. Example:
                  ' IDs 4, 7, 4 become 4, 7. Every item in CostCenters must be a ComboObj, or
                  ' DirectCast throws.
                  Dim tempCostCenters As New List(Of ComboObj)
                  For Each v In frmreportoptions.CostCenters
                    Dim foundCostCenter = tempCostCenters.Find(Function(f) f.ID = DirectCast(v, ComboObj).ID)
                    If foundCostCenter Is Nothing Then
                      tempCostCenters.Add(DirectCast(v, ComboObj))
                    End If
                  Next
                  ' IncludeZero is read only here and in the standard cash flow by cost center
                  ' case. The deduplicated list is passed instead of the dialog's CostCenters.
                  Dim MyCashFlowCC = New Reports.CashFlowStatementCC(cp, mClientID, frmreportoptions.ARAccounts, frmreportoptions.StartDate, frmreportoptions.EndDate, "Cash Flow Statement", LocalClientName, rdef, tempCostCenters, frmreportoptions.IncludeZero)
                  mListThreadedReports.Add(MyCashFlowCC)

                Case Enums.ReportTypes.GLReportByCC
                  Dim frmreportoptions As New Common_Objects.frmGLReportOptions(mClientID, True, True, Nothing, True, Nothing, False, False, False, False, Nothing, True, True, False, False, True)
                  If frmreportoptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
                  ' PageBreakByCostCenter is read from frmGLReportOptions only in the two GL by
                  ' cost center cases, and it is the final argument in this saved overload.
                  Dim MyGLReportByCC = New Reports.GLReportByCC(cp, mClientID, frmreportoptions.ARAccounts, frmreportoptions.StartDate, frmreportoptions.EndDate, rdef.ReportName, LocalClientName, rdef, frmreportoptions.ZeroBalances, frmreportoptions.CostCenters, frmreportoptions.RemoveVoids, frmreportoptions.SelectedSources, frmreportoptions.PageBreakByCostCenter)
                  mListThreadedReports.Add(MyGLReportByCC)

                Case Enums.ReportTypes.ACHReport
                  Dim frmACHRunOptions As New Common_Objects.frmSelectACHPaymentPlanReportOptions()
                  ' The five flags Recurring, Manual, OneTime, Active and Inactive are passed to
                  ' the report in that order, after the role check.
                  If frmACHRunOptions.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
                  ' The user's "Manage Unit ACH Definitions" role is read here and passed in. The
                  ' client name comes from CurrentClient rather than LocalClientName.
                  Dim achReport = New Reports.ACHReport(cp, mClientID, rdef.ReportName, rdef, Globals.gCore.CurrentClient.Name, SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Unit ACH Definitions", True), frmACHRunOptions.Recurring, frmACHRunOptions.Manual, frmACHRunOptions.OneTime, frmACHRunOptions.Active, frmACHRunOptions.Inactive)
                  mListThreadedReports.Add(achReport)

                Case Enums.ReportTypes.HomeownerActivityTAcct
                  Dim frmOpt As New Common_Objects.frmHomeownerActivityReportOpts(mClientID, Nothing, False, False)
                  If frmOpt.ShowDialog = DialogResult.Cancel Then Exit Sub
                  Dim al As ArrayList = frmOpt.SelectedTAccts
                  ' SelectedTAccts is passed as an ArrayList with the date range. No title is
                  ' passed, and rdef is the last argument.
                  Dim R As New Reports.HomeownerActivityReport(cp, mClientID, LocalClientName, frmOpt.StartDate, frmOpt.EndDate, al, rdef)
                  mListThreadedReports.Add(R)

                Case Enums.ReportTypes.HomeownerActivityTAcctBasicCC
                  Dim frmOpt As New Common_Objects.frmHomeownerActivityReportOpts(mClientID, Nothing, False, True)
                  If frmOpt.ShowDialog = DialogResult.Cancel Then Exit Sub
                  Dim al As ArrayList = frmOpt.SelectedTAccts
                  ' The single cost center chosen in the dialog is passed as an ID and a name
                  ' after the T account list.
                  Dim R As New Reports.HomeownerActivityReportBasicCC(cp, mClientID, LocalClientName, frmOpt.StartDate, frmOpt.EndDate, al, frmOpt.SelectedCostCenter, frmOpt.SelectedCostCenterName, rdef)
                  mListThreadedReports.Add(R)

                Case Enums.ReportTypes.HomeownerActivityTAcctDetail
                  Dim frmOpt As New Common_Objects.frmHomeownerActivityReportOpts(mClientID, Nothing, False, False)
                  If frmOpt.ShowDialog = DialogResult.Cancel Then Exit Sub
                  Dim al As ArrayList = frmOpt.SelectedTAccts
                  ' The detail variant takes the same dialog values as the basic one and differs
                  ' only in report class.
                  Dim R As New Reports.HomeownerActivityReportDetail(cp, mClientID, LocalClientName, frmOpt.StartDate, frmOpt.EndDate, al, rdef)
                  mListThreadedReports.Add(R)

                Case Enums.ReportTypes.HomeownerActivityTAcctDetailCC
                  Dim frmOpt As New Common_Objects.frmHomeownerActivityReportOpts(mClientID, Nothing, False, False)
                  If frmOpt.ShowDialog = DialogResult.Cancel Then Exit Sub
                  Dim al As ArrayList = frmOpt.SelectedTAccts
                  ' The detail cost center variant passes the selected cost center ID and name,
                  ' like the basic cost center case.
                  Dim R As New Reports.HomeownerActivityReportDetailCC(cp, mClientID, LocalClientName, frmOpt.StartDate, frmOpt.EndDate, al, frmOpt.SelectedCostCenter, frmOpt.SelectedCostCenterName, rdef)
                  mListThreadedReports.Add(R)
              End Select

            Case Enums.ReportTypes.AllHomeowners
              Dim iExclude As Integer = 0
              ' This reads CurrentClient directly rather than mClientID, so it needs a current
              ' client.
              bFunctionFound = Globals.DT.SelectScalarInteger("EXEC [GetOptOutCount] " & xNullFunctions.iNull(Globals.gCore.CurrentClient.ClientID, 1, True), iExclude, strError)

              Dim bExcludeOptOut = False
              If iExclude > 0 Then
                Dim result As MsgBoxResult = MsgBox("Do you wish to exclude contacts marked as 'Opt Out'?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, AlmeVo.Globals.gBrandName)
                If result = vbYes Then
                  bExcludeOptOut = True
                End If
              End If

              ' The standard entry builds a fixed definition in code so it can share
              ' HomeownerReport with saved definitions. It covers current owners only and sorts by
              ' account.
              Dim urd As New UserReportDefinition
              urd.BaseType = Enums.ReportTypes.AllHomeowners
              urd.IncludeCurrentOwners = True
              urd.IncludePriorOwners = False
              urd.ReportName = "Homeowner Report"
              urd.SortColumn = UserReportDefinition.ColumnTypes.Account
              Dim alCols As New ArrayList

              alCols.Add(New UserReportDefinition.URDCol("AccountNumber", "Account Number", 0, True, UserReportDefinition.ColumnTypes.Account))
              alCols.Add(New UserReportDefinition.URDCol("Address1", "Address1", 1, True, UserReportDefinition.ColumnTypes.Address1))
              alCols.Add(New UserReportDefinition.URDCol("UnitNumber", "Unit Number", 3, True, UserReportDefinition.ColumnTypes.UnitNumber))
              alCols.Add(New UserReportDefinition.URDCol("City", "City", 4, True, UserReportDefinition.ColumnTypes.City))
              alCols.Add(New UserReportDefinition.URDCol("State", "State", 5, True, UserReportDefinition.ColumnTypes.State))
              alCols.Add(New UserReportDefinition.URDCol("ZipCode", "Zip", 6, True, UserReportDefinition.ColumnTypes.Zip))
              alCols.Add(New UserReportDefinition.URDCol("FirstName", "First Name", 7, True, UserReportDefinition.ColumnTypes.FirstName))
              alCols.Add(New UserReportDefinition.URDCol("LastName", "Last Name", 8, True, UserReportDefinition.ColumnTypes.LastName))
              alCols.Add(New UserReportDefinition.URDCol("DisplayName", "Display Name", 9, True, UserReportDefinition.ColumnTypes.DisplayName))
              alCols.Add(New UserReportDefinition.URDCol("FirstName2", "First Name 2", 10, True, UserReportDefinition.ColumnTypes.FirstName2))
              alCols.Add(New UserReportDefinition.URDCol("LastName2", "Last Name 2", 11, True, UserReportDefinition.ColumnTypes.LastName2))

              ' URDColumns1 receives the whole ArrayList. HomeownerReport then gets the definition
              ' and its ReportName, so the title stays "Homeowner Report".
              urd.URDColumns1 = alCols
              Dim MyHomeownerReport = New Reports.HomeownerReport(cp, urd, urd.ReportName, LocalClientName, mClientID, bExcludeOptOut)
              mListThreadedReports.Add(MyHomeownerReport)

            Case Enums.ReportTypes.PrePaid
              Dim frmPR = New Common_Objects.frmReportOptions(False, True, False, False, False, False, False)
              If frmPR.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Same dialog as the saved prepaid case, with a fixed title and no rdef.
              Dim MyPrepaidReport = New Reports.PrePaidReport(cp, mClientID, "Prepaid Report", LocalClientName, frmPR.ToDate, frmPR.ShowCostCenters)
              mListThreadedReports.Add(MyPrepaidReport)

            Case Enums.ReportTypes.GLReport
              Dim frmOptions As New Common_Objects.frmGLReportOptions(mClientID, False, True, Nothing, True, Nothing, False, False, False, False, Nothing, True, False, False, False, True, True)
              If frmOptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              ' With no rdef in this overload, ZeroBalances follows the client name directly and
              ' ShowGLIDs is the last argument.
              Dim MyGLReport = New Reports.GLReport(cp, mClientID, frmOptions.ARAccounts, frmOptions.StartDate, frmOptions.EndDate, "General Ledger Report", LocalClientName, frmOptions.ZeroBalances, frmOptions.RemoveVoids, frmOptions.SelectedSources, frmOptions.ShowGLIDs)
              mListThreadedReports.Add(MyGLReport)

            Case Enums.ReportTypes.GenerateDisbursements
            'obsolete... see Write Checks

            Case Enums.ReportTypes.UserDisplay

            Case Enums.ReportTypes.BudgetComparison
              ' The third frmBCReportOptions argument is True in both calls that read
              ' UseCondensedCurrencyFormatting and False in the alternate sort call, which does
              ' not read it. VarianceType is chosen in the dialog.
              Dim frmBC As New Common_Objects.frmBCReportOptions(False, 0, True)
              If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim MyBudgetComparison As New Reports.BudgetComparisonReport(cp, mClientID, LocalClientName, "Budget Comparison Report", frmBC.FromDate, frmBC.ToDate, "Net Income", True, frmBC.VarianceType, frmBC.UseCondensedCurrencyFormatting)
              mListThreadedReports.Add(MyBudgetComparison)

            ' No body: a row with this type adds nothing to the queue, and the worker is not
            ' started.
            Case Enums.ReportTypes.CashReceived

            Case Enums.ReportTypes.BudgetComparisonCC
              Dim frmBC = New Common_Objects.frmReportOptions(True, False, True, mClientID, False, False, True, False)
              If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Without rdef, SelectedCostCenters follows the True flag directly and the condensed
              ' currency choice comes last.
              Dim MyBudgetComparison = New Reports.BudgetComparisonReportCC(cp, mClientID, LocalClientName, "Budget Comparison Report", frmBC.FromDate, frmBC.ToDate, "Net Income", True, frmBC.SelectedCostCenters, frmBC.UseCondensedCurrencyFormatting)
              mListThreadedReports.Add(MyBudgetComparison)

            Case Enums.ReportTypes.ReserveStatement
              Dim frmRS As New Common_Objects.frmResStatementOptions(mClientID)
              If frmRS.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim al As ArrayList = frmRS.ARAccounts
              Dim AsOFDate As Date = frmRS.AsOFDate
              Dim StartDate As Date = frmRS.StartDate

              ' The as-of date is passed before the start date, and the account list from the
              ' dialog comes last.
              Dim MyReserveStatement As Reports.ReserveStatement = New Reports.ReserveStatement(cp, mClientID, "Reserve Statement", LocalClientName, AsOFDate, StartDate, al)
              mListThreadedReports.Add(MyReserveStatement)

            Case Enums.ReportTypes.ARAgingReportDetailbyPC
              Dim frmPC = New Common_Objects.frmAgingbyPCOptions(mClientID, False, Nothing)
              If frmPC.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim isPELRAVEL As Boolean = False

              If mClientMM = Enums.CaliberMainModules.ARModule Then
                isPELRAVEL = True
              End If

              ' This standard case reads ShowPostingCodeSummary and passes it before isPELRAVEL.
              ' The saved detail-by-posting-code case passes rdef in that position instead.
              Dim MyARCurrentReport = New Reports.ARAgingDetailByPC(cp, mClientID, "Accounts Receivable Aging Report by Posting Code", LocalClientName, frmPC.SelectedPostingCodes, frmPC.ToDate, frmPC.ShowCounts, frmPC.ShowPostingCodeSummary, isPELRAVEL)
              mListThreadedReports.Add(MyARCurrentReport)

            Case Enums.ReportTypes.ACHReport
              Dim frmACHRunOptions As New Common_Objects.frmSelectACHPaymentPlanReportOptions()
              If frmACHRunOptions.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
              ' Same role check as the custom ACH case. No client name is passed to this overload.
              Dim achReport = New Reports.ACHReport(cp, mClientID, "ACH Payment Plan Report", SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Unit ACH Definitions", True), frmACHRunOptions.Recurring, frmACHRunOptions.Manual, frmACHRunOptions.OneTime, frmACHRunOptions.Active, frmACHRunOptions.Inactive)
              mListThreadedReports.Add(achReport)

            Case Enums.ReportTypes.GLTrialBalance
              Dim frmTB As New Common_Objects.frmGLReportOptions(mClientID, False, False, Nothing, True, Nothing, False, False, False, False, Nothing, False, False, False, False, False, False, False)
              If frmTB.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              ' Same 18-argument dialog call as the saved trial balance. The report gets a fixed
              ' title and no rdef.
              Dim MyTrialBalance = New Reports.GLTrialBalanceReport(cp, mClientID, frmTB.ARAccounts, frmTB.StartDate, frmTB.EndDate, "General Ledger Trial Balance Report", LocalClientName, frmTB.ZeroBalances)
              mListThreadedReports.Add(MyTrialBalance)

            Case Enums.ReportTypes.ClientListByCounty
              Dim countyParams As New ArrayList
              ' The user's RefID is the only parameter, built as an OleDb integer input named
              ' @UserID.
              countyParams.Add(BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True), "@UserID", ParameterDirection.Input, 0))
              ' ArrayList.ToArray with a type argument creates an array of that element type, so
              ' the DirectCast to OleDbParameter() succeeds. An element that is not an
              ' OleDbParameter would make ToArray throw instead.
              Dim countyPrms As OleDbParameter() = DirectCast(countyParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
              ' Apart from the procedure name, the title and the two label strings, this call
              ' matches the manager listing below argument for argument.
              Dim countyReport As New Reports.DataGridReportGrouped(cp, "LoadAllClientsByCounty", countyPrms, "Client List by County", "County", "County:  ", "", Nothing, True, True, 0, True, 0)
              mListThreadedReports.Add(countyReport)

            Case Enums.ReportTypes.ClientListByManager
              Dim managerParams As New ArrayList
              managerParams.Add(BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True), "@UserID", ParameterDirection.Input, 0))
              Dim managerPrms As OleDbParameter() = DirectCast(managerParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
              ' The manager listing builds its own @UserID parameter in the same way for its own
              ' procedure.
              Dim managerReport As New Reports.DataGridReportGrouped(cp, "LoadAllClientsByManager", managerPrms, "Client List by Manager", "Manager", "Manager:  ", "", Nothing, True, True, 0, True, 0)
              mListThreadedReports.Add(managerReport)

            Case Enums.ReportTypes.HomeownerResale
              Dim frmDates As New Common_Objects.frmReportOptions(Enums.ReportTypes.HomeownerResale, False, False)
              If frmDates.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' A fixed definition for the standard entry, covering current owners only and sorted
              ' by resale date.
              Dim resaleDef As New UserReportDefinition
              resaleDef.BaseType = Enums.ReportTypes.HomeownerResale
              resaleDef.IncludeCurrentOwners = True
              resaleDef.IncludePriorOwners = False
              resaleDef.ReportName = "Homeowner Resale Report"
              resaleDef.SortColumn = UserReportDefinition.ColumnTypes.ResaleDate
              Dim resaleCols As New ArrayList
              ' Column orders here run 0 to 6 without a gap, and the headers rename some fields,
              ' for example AccountNumber shown as "New Account #".
              resaleCols.Add(New UserReportDefinition.URDCol("AccountNumber", "New Account #", 0, True, UserReportDefinition.ColumnTypes.Account))
              resaleCols.Add(New UserReportDefinition.URDCol("DisplayName", "New Owner", 1, True, UserReportDefinition.ColumnTypes.DisplayName))
              resaleCols.Add(New UserReportDefinition.URDCol("Address1", "Unit Address 1", 2, True, UserReportDefinition.ColumnTypes.Address1))
              resaleCols.Add(New UserReportDefinition.URDCol("LotNumber", "Lot #", 3, True, UserReportDefinition.ColumnTypes.LotNumber))
              resaleCols.Add(New UserReportDefinition.URDCol("PreviousOwner", "Previous Owner", 4, True, UserReportDefinition.ColumnTypes.PreviousOwner))
              resaleCols.Add(New UserReportDefinition.URDCol("ProcessDate", "Process Date", 5, True, UserReportDefinition.ColumnTypes.ProcessDate))
              resaleCols.Add(New UserReportDefinition.URDCol("EscrowDate", "Escrow Date", 6, True, UserReportDefinition.ColumnTypes.EscrowDate))
              resaleDef.URDColumns1 = resaleCols
              ' The fixed definition and the dialog's dates and process-date choice go to the same
              ' resale report class that the saved case uses.
              Dim HomeownerR = New Reports.HomeOwnerResaleReport(cp, resaleDef, resaleDef.ReportName, LocalClientName, mClientID, frmDates.FromDate, frmDates.ToDate, frmDates.UseProcessDateInstead)
              mListThreadedReports.Add(HomeownerR)

            Case Enums.ReportTypes.CashApplication
              ' This eight-argument overload with mClientID returns a date range and a cost center
              ' choice. SelectedCostCenterCBOs is read only on the cost center branch.
              Dim frmCA = New Common_Objects.frmReportOptions(True, True, True, mClientID, False, False, False, False)
              If frmCA.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The cost center option chooses between two report classes rather than passing a
              ' flag.
              If frmCA.ShowCostCenters Then
                Dim cashAppCC = New Reports.CashApplicationReportCC(cp, mClientID, frmCA.FromDate, frmCA.ToDate, "Cash Application Report", LocalClientName, frmCA.SelectedCostCenterCBOs)
                mListThreadedReports.Add(cashAppCC)
              Else
                Dim cashApp = New Reports.CashApplicationReport(cp, mClientID, frmCA.FromDate, frmCA.ToDate, "Cash Application Report", LocalClientName)
                mListThreadedReports.Add(cashApp)
              End If

            Case Enums.ReportTypes.APDistribution
              Dim frmAPD = New Common_Objects.frmAPDistReportOptions(mClientID, False, Nothing, False)
              If frmAPD.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The standard AP distribution has a fixed title and otherwise matches the saved
              ' case argument for argument, minus rdef.
              Dim MyAPDistribution = New Reports.APDistributionReport(cp, mClientID, frmAPD.FromDate, frmAPD.ToDate, "AP Distribution Report", LocalClientName, frmAPD.AccountIDS, frmAPD.AccountNames, False, False, False)
              mListThreadedReports.Add(MyAPDistribution)

            Case Enums.ReportTypes.BalanceSheetComparison
              Dim MyForm = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              Dim bIncomplete As Boolean = True
              MyForm.lblTop.Text = "Select End Date For Current Period"
              MyForm.lblBottom.Text = "Select End Date For Prior Period"

              ' Same defaulting and validation as the custom balance sheet comparison: current
              ' period ends the last day of the previous month, and the prior period ends the day
              ' before the fiscal year start.
              Dim dtEndDatePriorPeriod As Date = New Date(Date.Today.Year, Date.Today.Month, 1).AddDays(-1)
              MyForm.dtpFrom.Value = dtEndDatePriorPeriod

              Dim month As Integer = dtEndDatePriorPeriod.Month
              Dim dtEndDatePriorPreviousPeriod As Date
              If month = LocalFYStartMonth Then
                dtEndDatePriorPreviousPeriod = New Date(dtEndDatePriorPeriod.Year, month, 1)
              ElseIf LocalFYStartMonth < month Then 'need to go back into just this year
                dtEndDatePriorPreviousPeriod = New Date(dtEndDatePriorPeriod.Year, LocalFYStartMonth, 1)
              ElseIf LocalFYStartMonth > month Then  'need to go back last year
                dtEndDatePriorPreviousPeriod = New Date(dtEndDatePriorPeriod.Year - 1, LocalFYStartMonth, 1)
              End If
              MyForm.dtpTo.Value = dtEndDatePriorPreviousPeriod.AddDays(-1)

              While bIncomplete
                If MyForm.ShowDialog = DialogResult.Cancel Then Exit Sub

                If MyForm.FromDate < MyForm.ToDate Then
                  MsgBox("Prior period date must be prior to current period date.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Else
                  bIncomplete = False
                End If
              End While
              ' Same order as the saved comparison without rdef: current period end, prior period
              ' end, the True flag, then the caption and GL values.
              Dim bcr = New Reports.BalanceSheetComparison(cp, mClientID, LocalClientName, "Balance Sheet Comparison Report", MyForm.FromDate, MyForm.ToDate, True, "Net Income", LocalOperatingREGLID, LocalReserveREGLID, LocalFYStartMonth)
              mListThreadedReports.Add(bcr)

            Case Enums.ReportTypes.IncomeStatementComparison
              Dim frmIS = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

              If frmIS.ToDate < frmIS.FromDate Then
                MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              ' The range check is the only guard before this comparison is queued under its fixed
              ' prior-year title.
              Dim MyComparison = New Reports.IncomeStatementComparisonReport(cp, mClientID, LocalClientName, "Income Statement - Prior Year Comparison", frmIS.FromDate, frmIS.ToDate, "Net Income", True)
              mListThreadedReports.Add(MyComparison)

            Case Enums.ReportTypes.VendorReport
              ' Everything for this report is assembled here. The report mode, grouping expression
              ' and column SQL come from the dialog and are sent to LoadVendorReportData as
              ' parameters.
              Dim frmVR As New frmVendorReportOptions
              If frmVR.ShowDialog = DialogResult.OK Then
                Dim reportTitle As String = frmVR.ReportTitle
                Dim groupBy As String = ""
                Dim vendorReportType As Integer = 0
                Dim selectedClientID As Integer = 0
                ' DisplayedColumns is the pipe-separated list that is parsed into SQL columns
                ' below.
                Dim displayedColumns As String = frmVR.DisplayedColumns
                Dim columns As String = ""
                Dim activityTypeID As Integer = 0
                Dim showInsurance As Boolean = False
                ' activeOnly feeds both the @ShowActiveOnly parameter and the choice to append the
                ' Active column.
                Dim activeOnly As Boolean = frmVR.chkActiveOnly.Checked
                ' Only the chosen mode fills its own ID; the others stay 0. Type 1 carries a
                ' client ID and type 2 an activity type ID.
                If frmVR.rMaster.Checked Then
                  vendorReportType = 0
                  selectedClientID = 0
                  activityTypeID = 0
                ElseIf frmVR.rSelected.Checked Then
                  vendorReportType = 1
                  ' The client comes from the selected ListItem's Value, converted with CInt.
                  selectedClientID = CInt(DirectCast(frmVR.cboClients.SelectedItem, Common_Objects.ListItem).Value)
                  activityTypeID = 0
                ElseIf frmVR.rActivityType.Checked Then
                  vendorReportType = 2
                  selectedClientID = 0
                  activityTypeID = CInt(DirectCast(frmVR.cboActivityTypes.SelectedItem, Common_Objects.ListItem).Value)
                End If
                ' The selected display text is translated to the SQL expression sent as @GroupBy.
                ' Any other selection sends an empty string, which means no grouping.
                Select Case frmVR.cboGroupBy.SelectedItem.ToString
                  Case "Client Assignment"
                    groupBy = "c.ClientName"
                  Case "Activity Type"
                    groupBy = "ActivityType"
                  Case Else
                    groupBy = ""
                End Select
                ' DisplayedColumns is a pipe-separated list of display names. Known names map to
                ' aliased SQL expressions, any other non-blank name is prefixed with "v.", and
                ' "Insurance" never becomes a column but sets showInsurance. Example:
                ' "CompanyName|Phone|Insurance" gives "v.CompanyName AS Company, v.Phone" with
                ' showInsurance True.
                Dim columnNames() As String = displayedColumns.Split("|"c)
                ' Pieces are processed in order, so the SQL column order follows the order in
                ' DisplayedColumns.
                For i As Integer = 0 To columnNames.Length - 1
                  Dim columnSql As String = ""
                  ' Insurance is tested before the Select Case, so it never reaches Case Else and
                  ' never gets the "v." prefix.
                  If columnNames(i) <> "Insurance" Then
                    Select Case columnNames(i)
                      Case "CompanyName - Location"
                        ' Appends " - " and the location only when the location is non-empty after
                        ' ISNULL. Example: company X with location Y gives "X - Y"; with a null
                        ' location the result is just "X".
                        columnSql = "v.CompanyName + CASE WHEN ISNULL(v.Location, '') <> '' THEN ' - ' + v.Location ELSE '' END AS Vendor"
                      Case "CompanyName"
                        columnSql = "v.CompanyName AS Company"
                      Case "dba Name"
                        columnSql = "v.DBA AS [dba Name]"
                      Case "ZipCode"
                        ' The ZipCode display name maps to the v.Zip column, which keeps its own
                        ' name because no alias is given.
                        columnSql = "v.Zip"
                      Case "PrimaryContact"
                        ' The contact columns read from the vc source rather than v, each aliased
                        ' to a readable header.
                        columnSql = "vc.Name AS Contact"
                      Case "ContactPhone"
                        columnSql = "vc.Phone AS [Contact Phone]"
                      Case "ContactMobile"
                        columnSql = "vc.Mobile AS [Contact Cell]"
                      Case "ContactFax"
                        columnSql = "vc.Fax AS [Contact Fax]"
                      Case "ContactEmail"
                        columnSql = "vc.Email AS [Contact Email]"
                      Case Else
                        If columnNames(i).Trim <> "" Then
                          ' Any unrecognised name is passed through verbatim after "v.", so each
                          ' DisplayedColumns entry must be a real column of the v source.
                          columnSql = "v." & columnNames(i)
                        End If
                    End Select
                    If columnSql = "" Then
                      ' A blank name adds no column.
                    ElseIf columns = "" Then
                      ' The first column starts the list, and each later one is appended after a
                      ' comma and space.
                      columns = columnSql
                    Else
                      columns = columns & ", " & columnSql
                    End If
                  Else
                    showInsurance = True
                  End If
                Next
                ' Falls back to the company name so the column list sent as @Columns is never
                ' empty.
                If columns = "" Then
                  columns = "v.CompanyName"
                End If
                ' When inactive vendors are included, an Active column is appended so they can be
                ' told apart. SetTrueFalseValues below shows it as Yes/No.
                If Not activeOnly Then
                  columns = columns & ", v.IsActive AS [Active]"
                End If
                Dim vendorParams As New ArrayList
                ' OleDb binds parameters by position rather than by name, so this order must match
                ' the stored procedure's parameter order.
                vendorParams.Add(BuildParam.BuildParam(OleDbType.Integer, vendorReportType, "@ReportType", ParameterDirection.Input, 0))
                vendorParams.Add(BuildParam.BuildParam(OleDbType.Integer, selectedClientID, "@ClientID", ParameterDirection.Input, 0))
                vendorParams.Add(BuildParam.BuildParam(OleDbType.Integer, activityTypeID, "@ActivityTypeID", ParameterDirection.Input, 0))
                vendorParams.Add(BuildParam.BuildParam(OleDbType.VarChar, groupBy, "@GroupBy", ParameterDirection.Input, 50))
                vendorParams.Add(BuildParam.BuildParam(OleDbType.LongVarChar, columns, "@Columns", ParameterDirection.Input, 0))
                vendorParams.Add(BuildParam.BuildParam(OleDbType.Boolean, showInsurance, "@ShowInsurance", ParameterDirection.Input, 0))
                vendorParams.Add(BuildParam.BuildParam(OleDbType.Boolean, activeOnly, "@ShowActiveOnly", ParameterDirection.Input, 0))
                Dim vendorPrms As OleDbParameter() = DirectCast(vendorParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
                Dim vendorReport As New Reports.DataGridReportGrouped(cp, "LoadVendorReportData", vendorPrms, reportTitle, "Vendor Report", groupBy, "", Nothing, True, True, 1, True, selectedClientID)
                ' Both display settings are applied after construction but before the report is
                ' queued, so they are in place when the worker runs it.
                vendorReport.MinimumColumnSpacing = 10
                vendorReport.SetTrueFalseValues("Yes", "No")
                mListThreadedReports.Add(vendorReport)
              End If

            Case Enums.ReportTypes.InsuranceReport
              Dim frmIns As New frmInsuranceReportOptions
              If frmIns.ShowDialog = DialogResult.OK Then
                Dim insPrms As OleDbParameter() = Nothing
                Dim reportTitle As String = frmIns.ReportTitle
                Dim columns As String = ""
                Dim insParams As New ArrayList
                ' The options object from the dialog is cast to InsuranceReportOptions. It
                ' supplies the filter values and the GetColumnName lookup used below.
                Dim insOptions As InsuranceReportOptions = CType(frmIns.InsReportOptions, InsuranceReportOptions)
                ' Each checked item's display text becomes both the lookup key for GetColumnName
                ' and the column alias. A checked item "X" becomes "<expression for X> AS [X]".
                For i As Integer = 0 To frmIns.clstColumns.Items.Count - 1
                  If frmIns.clstColumns.GetItemChecked(i) Then
                    If columns = "" Then
                      columns = insOptions.GetColumnName(frmIns.clstColumns.Items(i).ToString) & " AS [" & frmIns.clstColumns.Items(i).ToString & "]"
                    Else
                      columns = columns & ", " & insOptions.GetColumnName(frmIns.clstColumns.Items(i).ToString) & " AS [" & frmIns.clstColumns.Items(i).ToString & "]"
                    End If
                  End If
                Next
                Dim allInsurance As Boolean = False
                ' AllInsurance1 of 0 means all insurance and 1 means not all. Any other value also
                ' leaves allInsurance False.
                If insOptions.AllInsurance1 = 0 Then
                  allInsurance = True
                ElseIf insOptions.AllInsurance1 = 1 Then
                  allInsurance = False
                End If
                ' Like the vendor report's, these ten parameters are positional, starting with
                ' @AllInsurance and ending with the user's RefID.
                insParams.Add(BuildParam.BuildParam(OleDbType.Boolean, allInsurance, "@AllInsurance", ParameterDirection.Input, 0))
                insParams.Add(BuildParam.BuildParam(OleDbType.Integer, insOptions.Days, "@Days", ParameterDirection.Input, 0))
                insParams.Add(BuildParam.BuildParam(OleDbType.Integer, insOptions.InsuredType, "@InsuredType", ParameterDirection.Input, 0))
                insParams.Add(BuildParam.BuildParam(OleDbType.Integer, insOptions.InsuredTypeID, "@InsuredTypeID", ParameterDirection.Input, 0))
                insParams.Add(BuildParam.BuildParam(OleDbType.Boolean, insOptions.ShowNoInsurance, "@ShowNoInsurance", ParameterDirection.Input, 0))
                insParams.Add(BuildParam.BuildParam(OleDbType.Boolean, insOptions.IncludeExempt, "@IncludeExempt", ParameterDirection.Input, 0))
                insParams.Add(BuildParam.BuildParam(OleDbType.Boolean, insOptions.IncludeInactive, "@IncludeInactive", ParameterDirection.Input, 0))
                ' columns is sent exactly as assembled. If no item was checked, it is an empty
                ' string.
                insParams.Add(BuildParam.BuildParam(OleDbType.LongVarChar, columns, "@Columns", ParameterDirection.Input, 0))
                insParams.Add(BuildParam.BuildParam(OleDbType.Boolean, insOptions.IncludeAllExpiredPolicies, "@IncludeAllExpired", ParameterDirection.Input, 0))
                insParams.Add(BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True), "@UserID", ParameterDirection.Input, 0))
                insPrms = DirectCast(insParams.ToArray(GetType(OleDbParameter)), OleDbParameter())
                ' Rows are grouped by insured name unless ShowNoInsurance is set, in which case
                ' the grouping column is blank. False cells are shown blank rather than "No".
                Dim insReport As New Reports.DataGridReportGrouped(cp, "LoadInsuranceReport", insPrms, reportTitle, frmIns.ReportTitleShort, CStr(IIf(insOptions.ShowNoInsurance, "", "Insured Name")), "", Nothing, True, False, 0, False, insOptions.CID)
                insReport.MinimumColumnSpacing = 10
                insReport.SetTrueFalseValues("Yes", "")
                mListThreadedReports.Add(insReport)
              End If

            Case Enums.ReportTypes.IncomeStatementGrouped
              Dim frmIS = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

              If frmIS.ToDate < frmIS.FromDate Then
                MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              ' Uses the same two-date dialog and range check as the comparison reports, and
              ' queues under the fixed "Income Statement" title.
              Dim MyGrouped = New Reports.IncomeStatementGrouped(cp, mClientID, LocalClientName, "Income Statement", frmIS.FromDate, frmIS.ToDate, "Net Income", True)
              mListThreadedReports.Add(MyGrouped)

            Case Enums.ReportTypes.IncomeStatementTrend
              ' The second flag is set here, and ShowCostCenters afterwards decides which trend
              ' class is built.
              Dim frmIS = New Common_Objects.frmReportOptions(True, True, False, False, False, False, False)
              If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

              If frmIS.ToDate < frmIS.FromDate Then
                MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              ' Typed as ReportBase so either trend variant can be queued through the same
              ' variable.
              Dim trendReport As ReportBase
              If frmIS.ShowCostCenters Then
                trendReport = New Reports.IncomeStatementTrendbyCC(cp, mClientID, LocalClientName, "Income Statement", frmIS.FromDate, frmIS.ToDate, "Net Income", True)
              Else
                trendReport = New Reports.IncomeStatementTrend(cp, mClientID, LocalClientName, "Income Statement", frmIS.FromDate, frmIS.ToDate, "Net Income", True)
              End If
              mListThreadedReports.Add(trendReport)

            Case Enums.ReportTypes.ContactReport
              ' The standard contact entry lists renters only, under the title "Tenant Report".
              Dim tenantDef As New UserReportDefinition
              tenantDef.BaseType = Enums.ReportTypes.ContactReport
              tenantDef.IncludeCurrentOwners = False
              tenantDef.IncludePriorOwners = False
              tenantDef.IncludeRenters = True
              tenantDef.ReportName = "Tenant Report"
              tenantDef.SortColumn = UserReportDefinition.ColumnTypes.Account
              Dim tenantCols As New ArrayList
              ' Columns are numbered 0 to 5 and add home phone and email to the address columns.
              tenantCols.Add(New UserReportDefinition.URDCol("AccountNumber", "Account Number", 0, True, UserReportDefinition.ColumnTypes.Account))
              tenantCols.Add(New UserReportDefinition.URDCol("Address1", "Address1", 1, True, UserReportDefinition.ColumnTypes.Address1))
              tenantCols.Add(New UserReportDefinition.URDCol("UnitNumber", "Unit Number", 2, True, UserReportDefinition.ColumnTypes.UnitNumber))
              tenantCols.Add(New UserReportDefinition.URDCol("DisplayName", "Display Name", 3, True, UserReportDefinition.ColumnTypes.DisplayName))
              tenantCols.Add(New UserReportDefinition.URDCol("HomePhone", "Home Phone", 4, True, UserReportDefinition.ColumnTypes.HomePhone))
              tenantCols.Add(New UserReportDefinition.URDCol("Email1", "Email Address", 5, True, UserReportDefinition.ColumnTypes.Email1))
              tenantDef.URDColumns1 = tenantCols
              Dim MyContacts = New Reports.ContactBasedReport(cp, tenantDef, tenantDef.ReportName, LocalClientName, mClientID)
              mListThreadedReports.Add(MyContacts)

            Case Enums.ReportTypes.EmergencyContact
              ' This case and the next two queue a report with no options dialog, passing a fixed
              ' title, LocalClientName and mClientID.
              Dim emergencyReport = New Reports.EmergencyContactReport(cp, "Emergency Contact Report", LocalClientName, mClientID)
              mListThreadedReports.Add(emergencyReport)

            Case Enums.ReportTypes.ParkingReport
              Dim parkingReport = New Reports.ParkingReport(cp, "Parking Report", LocalClientName, mClientID)
              mListThreadedReports.Add(parkingReport)

            Case Enums.ReportTypes.VehicleReport
              Dim vehicleReport = New Reports.VehicleReport(cp, "Vehicle Report", LocalClientName, mClientID)
              mListThreadedReports.Add(vehicleReport)

            Case Enums.ReportTypes.ActiveClientUnitCount
              ' Titled with the management company name instead of a client name.
              Dim unitCountReport = New Reports.ActiveClientUnitCountReport(cp, Globals.gMgmtCO.Name)
              mListThreadedReports.Add(unitCountReport)

            Case Enums.ReportTypes.GLReportByCC
              ' The standard call passes 18 arguments and reads ShowGLIDs. The saved GL by cost
              ' center case passes 16 and does not read it.
              Dim frmOptions As New Common_Objects.frmGLReportOptions(mClientID, True, True, Nothing, True, Nothing, False, False, False, False, Nothing, True, True, False, False, True, True, False)
              If frmOptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              Dim MyGLReportByCC = New Reports.GLReportByCC(cp, mClientID, frmOptions.ARAccounts, frmOptions.StartDate, frmOptions.EndDate, "General Ledger Report", LocalClientName, frmOptions.ZeroBalances, frmOptions.CostCenters, frmOptions.RemoveVoids, frmOptions.SelectedSources, frmOptions.PageBreakByCostCenter, frmOptions.ShowGLIDs)
              mListThreadedReports.Add(MyGLReportByCC)

            Case Enums.ReportTypes.BalanceSheetAlternate
              Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Only the operating GL ID and the fiscal start month go to the alternate balance
              ' sheet.
              Dim MyBalanceSheet = New Reports.BalanceSheetAlternate(cp, mClientID, LocalClientName, "Balance Sheet", frmBS.ToDate, True, "Net Income", LocalOperatingREGLID, LocalFYStartMonth)
              mListThreadedReports.Add(MyBalanceSheet)

            Case Enums.ReportTypes.HomeownerActivityTAcct
              Dim frmOpt As New Common_Objects.frmHomeownerActivityReportOpts(mClientID, Nothing, False, False)
              If frmOpt.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim al As ArrayList = frmOpt.SelectedTAccts
              ' The standard T account activity report takes just the range and the selected T
              ' accounts, with no title or definition.
              Dim R As New Reports.HomeownerActivityReport(cp, mClientID, LocalClientName, frmOpt.StartDate, frmOpt.EndDate, al)
              mListThreadedReports.Add(R)

            Case Enums.ReportTypes.PELRAVELBudgetComparison
              Dim frmBC = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Unlike most cases, this report is generated, run and shown synchronously on the UI
              ' thread and is never queued. The worker is not started for it. The dataset must be
              ' generated successfully before the report object is built.
              Dim bcGenerator = New Reports.PELRAVELCustomReportDataGenerator(cp, mClientID, LocalClientName, "Budget Comparison Report", frmBC.FromDate, frmBC.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, 0, 0, Enums.ReportTypes.PELRAVELBudgetComparison)
              If Not bcGenerator.GenerateDataset(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim bcDataset As DataSet = bcGenerator.Dataset
              ' The report is built with the same dates and GL values as the generator, plus the
              ' dataset the generator produced.
              Dim bcReport = New Reports.PELRAVELBudgetComparison(cp, mClientID, LocalClientName, "Budget Comparison Report", frmBC.FromDate, frmBC.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, bcDataset)
              ' On failure only the error text is shown. Nothing is added to the queue either way.
              If Not bcReport.RunReport(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
              Else
                ReportGenUtility.Functions.ShowReportViewer(bcReport, False)
              End If

            Case Enums.ReportTypes.CaliberWebUsage
              ' The portal usage report needs only a title, the client name and the client ID.
              Dim usageReport = New Reports.CaliberWebUsageReport(cp, "Caliber Portal Usage Report", LocalClientName, mClientID)
              mListThreadedReports.Add(usageReport)

            Case Enums.ReportTypes.GLTrialBalanceCC
              ' Same 18-argument pattern as the trial balance with the second flag True. The
              ' dialog's CostCenters list is passed last.
              Dim frmTB As New Common_Objects.frmGLReportOptions(mClientID, True, False, Nothing, True, Nothing, False, False, False, False, Nothing, False, False, False, False, False, False, False)
              If frmTB.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              Dim MyTrialBalanceCC = New Reports.GLTrialBalanceCC(cp, mClientID, frmTB.ARAccounts, frmTB.StartDate, frmTB.EndDate, "General Ledger Trial Balance Report", LocalClientName, frmTB.ZeroBalances, frmTB.CostCenters)
              mListThreadedReports.Add(MyTrialBalanceCC)

            Case Enums.ReportTypes.PassBadgeKey
              Dim ds As New DataSet : Dim iSelectedPBK As Integer = 0
              query = "EXEC LoadPassBadgeKeyTypes"
              Globals.DT.SelectFill(query, "PBKT", ds, strError)
              ' Same rule as the custom pass/badge/key case: the picker appears only for more than
              ' one type, otherwise the type stays 0.
              If ds.Tables("PBKT").Rows.Count > 1 Then
                Dim FPT As New frmPBKTypes(ds)
                If FPT.ShowDialog = Windows.Forms.DialogResult.Cancel Then
                  Exit Sub
                Else
                  iSelectedPBK = FPT.SelectedType
                End If
              End If
              ' The fixed title and the chosen type, or 0, are passed; no definition is involved.
              Dim MyPBK = New Reports.PassBadgeKeyReport(cp, "Pass/Badge/Key Report", LocalClientName, mClientID, iSelectedPBK)
              mListThreadedReports.Add(MyPBK)

            Case Enums.ReportTypes.FineReport
              Dim frmDR As New frmDateRange
              ' ShowCheckBox adds a checkbox to each picker, and Checked = False starts it
              ' unticked. Today is the value shown if the user ticks it.
              With frmDR.dtpStart
                .ShowCheckBox = True
                .Checked = False
                .Value = Today
              End With
              With frmDR.dtpEnd
                .ShowCheckBox = True
                .Checked = False
                .Value = Today
              End With
              ' Tests for OK, so Cancel adds nothing without Exit Sub. Control reaches the queue
              ' check with an empty list, and the worker is not started.
              If frmDR.ShowDialog = DialogResult.OK Then
                ' An unchecked date picker leaves the value that dNull returns. A checked one is
                ' round-tripped through ToShortDateString, which drops the time of day.
                Dim startDate As Date = CDate(xNullFunctions.dNull(Nothing, 0, True))
                Dim endDate As Date = CDate(xNullFunctions.dNull(Nothing, 0, True))
                Dim reportName As String = "Fine Report - All Clients"
                ' The current client's name goes into the title only when a client ID is set.
                ' Otherwise the title says all clients.
                If mClientID > 0 Then
                  reportName = "Fine Report - " & Globals.gCore.CurrentClient.Name
                End If
                If frmDR.dtpStart.Checked Then
                  ' Example: a checked picker showing a date at 3:45 PM becomes that date at
                  ' midnight after the round trip.
                  startDate = CDate(frmDR.dtpStart.Value.ToShortDateString)
                End If
                If frmDR.dtpEnd.Checked Then
                  endDate = CDate(frmDR.dtpEnd.Value.ToShortDateString)
                End If
                ' Each date is either a picked day at midnight or the dNull value. The report also
                ' gets the title built above.
                Dim fineReport = New Reports.FineReport(cp, mClientID, startDate, endDate, reportName)
                mListThreadedReports.Add(fineReport)
              End If

            Case Enums.ReportTypes.APIChangeLog
              Dim frmDR As New frmDateRange
              With frmDR.dtpStart
                .ShowCheckBox = True
                .Checked = False
                .Value = Today
              End With
              With frmDR.dtpEnd
                .ShowCheckBox = True
                .Checked = False
                .Value = Today
              End With
              If frmDR.ShowDialog = DialogResult.OK Then
                ' Same optional-date handling as the fine report: unchecked pickers keep the dNull
                ' value, and checked ones lose the time part.
                Dim startDate As Date = CDate(xNullFunctions.dNull(Nothing, 0, True))
                Dim endDate As Date = CDate(xNullFunctions.dNull(Nothing, 0, True))
                Dim reportName As String = "API Change Log"
                ' The suffix uses CurrentClient.Name rather than LocalClientName.
                If mClientID > 0 Then
                  reportName = "API Change Log - " & Globals.gCore.CurrentClient.Name
                End If
                If frmDR.dtpStart.Checked Then
                  startDate = CDate(frmDR.dtpStart.Value.ToShortDateString)
                End If
                If frmDR.dtpEnd.Checked Then
                  endDate = CDate(frmDR.dtpEnd.Value.ToShortDateString)
                End If
                Dim changeLog = New Reports.APIChangeLog(cp, mClientID, startDate, endDate, reportName)
                mListThreadedReports.Add(changeLog)
              End If

            Case Enums.ReportTypes.PetReport
              ' Same title rule as the fine report: the client name is appended only when
              ' mClientID is above 0.
              Dim reportName As String = "Pet Report"
              If mClientID > 0 Then
                reportName = "Pet Report - " & Globals.gCore.CurrentClient.Name
              End If
              Dim petReport = New Reports.PetReport(cp, mClientID, reportName)
              mListThreadedReports.Add(petReport)

            Case Enums.ReportTypes.MelretroCustomBalanceSheetReport
              Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim melretroBalanceSheet As New Reports.MelretroCustomBalanceSheet(cp, mClientID, LocalClientName, "Balance Sheet", frmBS.ToDate, True, "Net Income", LocalOperatingREGLID, LocalFYStartMonth)
              ' The balance sheet is run here only to fill CustomReportDataSet. That dataset, not
              ' this object, feeds the custom report that is queued.
              If Not melretroBalanceSheet.RunReport(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim melretroDataset As DataSet = melretroBalanceSheet.CustomReportDataSet
              ' Both FromDate and ToDate are passed to the custom report, along with the dataset
              ' filled by the balance sheet run.
              Dim kcr = New Caliber.CustomReports.Melretro.CustomReport(cp, mClientID, LocalClientName, "Balance Sheet", frmBS.FromDate, frmBS.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, melretroDataset)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.CashFlowStatement
              ' The standard call spells out 18 dialog arguments where the saved one passes 10.
              ' The report gets a fixed title and no rdef.
              Dim frmOptions As New Common_Objects.frmGLReportOptions(mClientID, False, False, Nothing, False, Nothing, False, False, False, True, Nothing, False, False, False, False, False, False, False)
              If frmOptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              Dim MyCashFlow = New Reports.CashFlowStatement(cp, mClientID, frmOptions.ARAccounts, frmOptions.StartDate, frmOptions.EndDate, "Cash Flow Statement", LocalClientName)
              mListThreadedReports.Add(MyCashFlow)

            Case Enums.ReportTypes.PELRAVELCashFlowReport
              Dim frmCF = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              If frmCF.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The generator builds the dataset synchronously on the UI thread. Only on success
              ' is the custom report built and queued with that dataset.
              Dim cfGenerator = New Reports.PELRAVELCustomReportDataGenerator(cp, mClientID, LocalClientName, "Cash Flow", frmCF.FromDate, frmCF.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, 0, 0, Enums.ReportTypes.PELRAVELCashFlowReport)
              If Not cfGenerator.GenerateDataset(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim cfDataset As DataSet = cfGenerator.Dataset
              Dim kcr = New Caliber.CustomReports.PELRAVEL.CustomReport(cp, mClientID, LocalClientName, "Cash Flow", frmCF.FromDate, frmCF.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, cfDataset, Enums.ReportTypes.PELRAVELCashFlowReport)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.GLReportRefined
              ' Standard refined GL: the 18-argument dialog call reads ShowGLIDs, and no rdef is
              ' passed.
              Dim frmOptions As New Common_Objects.frmGLReportOptions(mClientID, False, True, Nothing, True, Nothing, False, False, False, False, Nothing, True, False, False, False, False, True, False)
              If frmOptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              Dim MyGLReport = New Reports.GLReportRefined(cp, mClientID, frmOptions.ARAccounts, frmOptions.StartDate, frmOptions.EndDate, "General Ledger Report", LocalClientName, frmOptions.ZeroBalances, frmOptions.RemoveVoids, frmOptions.SelectedSources, frmOptions.ShowGLIDs)
              mListThreadedReports.Add(MyGLReport)

            Case Enums.ReportTypes.GLReportRefinedByCC
              Dim frmOptions As New Common_Objects.frmGLReportOptions(mClientID, True, True, Nothing, True, Nothing, False, False, False, False, Nothing, True, False, False, False, False, True, False)
              If frmOptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              ' The cost center version adds CostCenters between ZeroBalances and RemoveVoids.
              Dim MyGLReportCC = New Reports.GLReportRefinedByCC(cp, mClientID, frmOptions.ARAccounts, frmOptions.StartDate, frmOptions.EndDate, "General Ledger Report", LocalClientName, frmOptions.ZeroBalances, frmOptions.CostCenters, frmOptions.RemoveVoids, frmOptions.SelectedSources, frmOptions.ShowGLIDs)
              mListThreadedReports.Add(MyGLReportCC)

            Case Enums.ReportTypes.IxrivoCustomBalanceSheet
              Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The generator receives both the operating and reserve GL IDs, while the custom
              ' report below receives only the operating one.
              Dim ixrivoGenerator = New Reports.IxrivoCustomBalanceSheetDataGenerator(cp, mClientID, LocalClientName, "Balance Sheet", frmBS.ToDate, True, LocalOperatingREGLID, LocalReserveREGLID, LocalFYStartMonth, Enums.ReportTypes.IxrivoCustomBalanceSheet)
              If Not ixrivoGenerator.GenerateDataset(strError) Then
                ' DoEvents pumps pending window messages so the form repaints before the modal
                ' error box blocks the UI thread.
                System.Windows.Forms.Application.DoEvents()
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim ixrivoDataset As DataSet = ixrivoGenerator.Dataset
              ' The custom report gets both dialog dates and the generated dataset, along with the
              ' report type.
              Dim kcr = New Caliber.CustomReports.Ixrivo.CustomReport(cp, mClientID, LocalClientName, "Balance Sheet", frmBS.FromDate, frmBS.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, ixrivoDataset, Enums.ReportTypes.IxrivoCustomBalanceSheet)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.HomeLevelAccountBalance
              ' frmAccountNumberSelector(False) supplies an account number and an end date. The
              ' activity case further down passes True and also reads StartDate.
              Dim frm As New frmAccountNumberSelector(False)
              If frm.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The account number is appended to the title, so each run's heading names the
              ' account it covers.
              Dim myName As String = "Client Account Balance Report: " & frm.SelectedAccountNumber
              Dim R As New Reports.HomeLevelClientGLBalanceReport(cp, frm.SelectedAccountNumber, frm.EndDate, myName)
              mListThreadedReports.Add(R)

            Case Enums.ReportTypes.PELRAVELBudgetProjectionReport
              Dim frmBP As New Common_Objects.frmMSIBProjection(mClientID)
              If frmBP.ShowDialog = DialogResult.Cancel Then Exit Sub

              ' The from date is Nothing here. Only the report date and the current and projected
              ' budget IDs come from frmMSIBProjection.
              Dim bpr = New Reports.PELRAVELCustomReportDataGenerator(cp, mClientID, LocalClientName, "Budget Projection Report", Nothing, frmBP.ReportDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, frmBP.SelectedCurrentBudgetID, frmBP.ProjectedBudgetID, Enums.ReportTypes.PELRAVELBudgetProjectionReport)
              ' The result is kept in bSuccess, and on success bpr.Dataset goes straight to the
              ' custom report.
              Dim bSuccess As Boolean = bpr.GenerateDataset(strError)
              If Not bSuccess Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim kcr = New Caliber.CustomReports.PELRAVEL.CustomReport(cp, mClientID, LocalClientName, "Budget Projection Report", Nothing, frmBP.ReportDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, bpr.Dataset, Enums.ReportTypes.PELRAVELBudgetProjectionReport)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.ReserveStatementCC
              ' This overload returns a single cost center, whose name is appended to the title.
              ' Example: a cost center named Pool gives "Reserve Statement - Pool".
              Dim frmRS As New Common_Objects.frmResStatementOptions(mClientID, False, Nothing, True, 0)
              If frmRS.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim al As ArrayList = frmRS.ARAccounts
              Dim AsOFDate As Date = frmRS.AsOFDate
              Dim StartDate As Date = frmRS.StartDate

              Dim MyReserveStatementCC As New Reports.ReserveStatementCC(cp, mClientID, "Reserve Statement - " & frmRS.CostCenterName, LocalClientName, AsOFDate, StartDate, al, frmRS.CostCenterID, frmRS.CostCenterName)
              mListThreadedReports.Add(MyReserveStatementCC)

            Case Enums.ReportTypes.ARAgingReportDetailTAcct
              Dim frmOpt = New Common_Objects.frmArAgingTAcctOptions(mClientID, True, False)
              If frmOpt.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub

              Dim isPELRAVEL As Boolean = False

              If mClientMM = Enums.CaliberMainModules.ARModule Then
                isPELRAVEL = True
              End If

              ' The standard T account report passes ShowPostingCodeSummary before isPELRAVEL.
              Dim MyARCurrentReport = New Reports.ArAgingReportDetailbyTAcct(cp, mClientID, "Accounts Receivable Aging Report by TAcct", LocalClientName, frmOpt.EndDate, frmOpt.ShowCount, frmOpt.TAcctIDs, frmOpt.ShowPostingCodeSummary, isPELRAVEL)
              mListThreadedReports.Add(MyARCurrentReport)

            Case Enums.ReportTypes.KeysCustomReport
              Dim frmKeys = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmKeys.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim keysGenerator As New Reports.KeysCustomReportGenerator(cp, mClientID, LocalClientName, "Resident/Staff Requests", frmKeys.ToDate)
              ' Run only to produce CustomReportDataSet for the custom report that is queued
              ' below.
              If Not keysGenerator.RunReport(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim keysDataset As DataSet = keysGenerator.CustomReportDataSet
              ' Here ToDate is passed before FromDate, and the remaining values are False, False,
              ' an empty caption, 0 and 0.
              Dim kcr = New Caliber.CustomReports.Keys.CustomReport(cp, mClientID, LocalClientName, "Resident/Staff Requests", frmKeys.ToDate, frmKeys.FromDate, False, False, "", 0, 0, keysDataset)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.BellanexBudgetComparison
              Dim frmBC = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' This generator call has one numeric argument before the report type, where the
              ' budget comparison generator above passes two.
              Dim bellanexGenerator = New Reports.BellanexCustomReportDataGenerator(cp, mClientID, LocalClientName, "Budget Comparison Report", frmBC.FromDate, frmBC.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, 0, Enums.ReportTypes.BellanexBudgetComparison)
              If Not bellanexGenerator.GenerateDataset(strError) Then
                System.Windows.Forms.Application.DoEvents()
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim bellanexDataset As DataSet = bellanexGenerator.Dataset
              Dim kcr = New Caliber.CustomReports.Bellanex.CustomReport(cp, mClientID, LocalClientName, "Budget Comparison Report", frmBC.FromDate, frmBC.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, bellanexDataset, Enums.ReportTypes.BellanexBudgetComparison)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.AllJEReport
              Dim frmJE = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              If frmJE.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' A plain date range report. In this constructor the dates come before the title and
              ' client name.
              Dim allJE = New Reports.AllJEReport(cp, mClientID, frmJE.FromDate, frmJE.ToDate, "GL all Journals Report", LocalClientName)
              mListThreadedReports.Add(allJE)

            Case Enums.ReportTypes.PrepaidByTAcct
              Dim frmPR = New Common_Objects.frmReportOptionsTAcct(mClientID, -1)
              If frmPR.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Standard prepaid by T account: fixed title, the as-of date and the chosen T
              ' account.
              Dim MyPrepaidReport = New Reports.PrepaidByTAcct(cp, mClientID, "Prepaid Report", LocalClientName, frmPR.ToDate, frmPR.SelectedTAcctID)
              mListThreadedReports.Add(MyPrepaidReport)

            Case Enums.ReportTypes.RentRoll
              Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' mClientMM is passed directly after the client ID, as in the saved rent roll.
              Dim rentRollReport = New Reports.RentRollReport(cp, mClientID, mClientMM, "Rent Roll", LocalClientName, frmBS.ToDate)
              mListThreadedReports.Add(rentRollReport)

            Case Enums.ReportTypes.LeaseExpiration
              ' The cost center option and the report's ARModule flag are both driven only by
              ' whether the client's module is ARModule.
              Dim frmLE = New Common_Objects.frmReportOptions(False, CBool(IIf(mClientMM = Enums.CaliberMainModules.ARModule, True, False)), False, False, False, True, False)
              If frmLE.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim myLR = New Reports.LeaseExpirationReport(cp, mClientID, "Lease Expiration", LocalClientName, frmLE.ToDate, CBool(IIf(mClientMM = Enums.CaliberMainModules.ARModule, True, False)), frmLE.ShowCostCenters, frmLE.WithinXDays)
              mListThreadedReports.Add(myLR)

            Case Enums.ReportTypes.BankBalanceSummaryByCostCenter
              Dim frmBS = New Common_Objects.frmReportOptionsAccountAndCostCenters(mClientID)
              If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Same call as the saved bank balance summary case.
              Dim MyBankBalanceSummaryByCostCenter = New Reports.BankBalanceSummaryByCostCenter(cp, mClientID, frmBS.SelectedAccountID, frmBS.SelectedCostCenterIDS, frmBS.ReportDate)
              mListThreadedReports.Add(MyBankBalanceSummaryByCostCenter)

            Case Enums.ReportTypes.DriveOrderList
              Dim groupCount As Integer = 0
              Dim groupID As Integer = 0
              Dim groupName As String = ""
              ' With exactly one group, it is used without a dialog. With none, the report is
              ' abandoned silently. With several, the user picks one, and an ID of 0 from the
              ' picker also abandons the run.
              query = "SELECT COUNT(GroupID) FROM Groups WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
              Globals.DT.SelectScalarInteger(query, groupCount, strError)
              If groupCount = 1 Then
                ' The count, ID and name queries share one WHERE clause, so with exactly one group
                ' all three read that group. The client value is concatenated into the SQL text.
                query = "SELECT GroupID FROM Groups WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
                Globals.DT.SelectScalarInteger(query, groupID, strError)
                query = "SELECT GroupName FROM Groups WHERE IsDeleted = 0 AND ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
                Globals.DT.SelectScalarString(query, groupName, strError)
              Else
                ' Reached with a count of 0 or less, meaning no group to report on.
                If groupCount <= 1 Then Exit Sub
                ' frmSelectGroup receives the client ID and the current client's name.
                Dim frmGroup As New frmSelectGroup(mClientID, Globals.gCore.CurrentClient.Name)
                If frmGroup.ShowDialog <> DialogResult.OK Then Exit Sub
                groupID = frmGroup.GroupID
                groupName = frmGroup.GroupName
                If groupID = 0 Then Exit Sub
              End If
              ' The group name is appended to the title. Example: a group named North gives "Drive
              ' Order List - North".
              Dim driveOrder = New Reports.DriveOrderList(cp, mClientID, groupID, "Drive Order List - " & groupName)
              mListThreadedReports.Add(driveOrder)

            Case Enums.ReportTypes.PrepaidAndAR
              Dim frmPR = New Common_Objects.frmReportOptions(False, True, False, False, False, False, False)
              If frmPR.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Uses the same dialog flags as the prepaid report but reads only ToDate.
              Dim prepaidAndAR = New Reports.PrepaidAndAR(cp, mClientID, "AR Aging/Prepaid Dual Listing", LocalClientName, frmPR.ToDate)
              mListThreadedReports.Add(prepaidAndAR)

            Case Enums.ReportTypes.CheckRegister
              Dim frmCR As New frmCRReportOptions(False)
              If frmCR.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' frmCRReportOptions(False) supplies the range and the show-voids flag. The two
              ' trailing False arguments are fixed.
              Dim checkRegister = New Reports.FullCheckRegisterReport(cp, mClientID, frmCR.FromDate, frmCR.ToDate, "Check Register", LocalClientName, frmCR.ShowVoids, False, False)
              mListThreadedReports.Add(checkRegister)

            Case Enums.ReportTypes.RentRollDetailed
              Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim rentRollReport = New Reports.RentRollDetailed(cp, mClientID, mClientMM, "Rent Roll Detailed", LocalClientName, frmBS.ToDate)
              ' Standard detailed rent roll: fixed title, mClientMM and the as-of date, with no
              ' rdef.
              mListThreadedReports.Add(rentRollReport)

            Case Enums.ReportTypes.CaliberWebUsageSummary
              ' No client context: the summary is built from cp and a title only.
              Dim usageSummary = New Reports.CaliberWebUsageSummary(cp, "Caliber Portal Usage Summary Report")
              mListThreadedReports.Add(usageSummary)

            Case Enums.ReportTypes.PELRAVELBudgetDetailReport
              ' frmReportOptionsBudgetSelect is opened with 1 as its second argument.
              ' SelectedBudget becomes the generator's first numeric argument, and the second is
              ' 0.
              Dim frmBudget As New Common_Objects.frmReportOptionsBudgetSelect(mClientID, 1)
              If frmBudget.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim detailGenerator = New Reports.PELRAVELCustomReportDataGenerator(cp, mClientID, LocalClientName, "Budget Detail Report", Nothing, frmBudget.ReportDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, frmBudget.SelectedBudget, 0, Enums.ReportTypes.PELRAVELBudgetDetailReport)
              If Not detailGenerator.GenerateDataset(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim detailDataset As DataSet = detailGenerator.Dataset
              Dim kcr = New Caliber.CustomReports.PELRAVEL.CustomReport(cp, mClientID, LocalClientName, "Budget Detail Report", Nothing, frmBudget.ReportDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, detailDataset, Enums.ReportTypes.PELRAVELBudgetDetailReport)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.UnitReport
              ' A fixed four-column address layout, sorted by unit address.
              Dim unitDef As New UserReportDefinition
              unitDef.BaseType = Enums.ReportTypes.UnitReport
              unitDef.IncludeCurrentOwners = True
              unitDef.IncludePriorOwners = False
              unitDef.ReportName = "Unit Report"
              unitDef.SortColumn = UserReportDefinition.ColumnTypes.UnitAddress1
              Dim unitCols As New ArrayList
              ' Unit address is both the first column and the sort column.
              unitCols.Add(New UserReportDefinition.URDCol("UnitAddress1", "Unit Address", 0, True, UserReportDefinition.ColumnTypes.UnitAddress1))
              unitCols.Add(New UserReportDefinition.URDCol("UnitCity", "City", 1, True, UserReportDefinition.ColumnTypes.UnitCity))
              unitCols.Add(New UserReportDefinition.URDCol("UnitState", "State", 2, True, UserReportDefinition.ColumnTypes.UnitState))
              unitCols.Add(New UserReportDefinition.URDCol("UnitZipCode", "Zip", 3, True, UserReportDefinition.ColumnTypes.UnitZip))
              unitDef.URDColumns1 = unitCols
              Dim MyUnits = New Reports.UnitReport(cp, unitDef, unitDef.ReportName, LocalClientName, mClientID)
              mListThreadedReports.Add(MyUnits)

            Case Enums.ReportTypes.VacantClosings
              Dim frmVC = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              If frmVC.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim fromDate As Date = frmVC.FromDate
              Dim toDate As Date = frmVC.ToDate
              ' No client is passed; the title and range alone define the report.
              Dim vacantClosings = New Reports.VacantClosings(cp, "Vacancy Closings", fromDate, toDate)
              mListThreadedReports.Add(vacantClosings)

            Case Enums.ReportTypes.AssessmentIncome
              Dim frmAcct As New Common_Objects.frmReportOptionsWithAccountSelection(mClientID, True)
              If frmAcct.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Builds a CashReceivedReport for the account chosen in the dialog. The title is
              ' what names it as assessment income.
              Dim cashReceived = New Reports.CashReceivedReport(cp, mClientID, frmAcct.SelectedAccountID, frmAcct.SelectedAccountName, frmAcct.FromDate, frmAcct.ToDate, "Assessment Income Report", LocalClientName)
              mListThreadedReports.Add(cashReceived)

            Case Enums.ReportTypes.ClientLockbox
              ' Queued at once with only cp and a title.
              Dim lockboxReport = New Reports.ClientLockboxReport(cp, "Client Lockbox Code Listing")
              mListThreadedReports.Add(lockboxReport)

            Case Enums.ReportTypes.DepositList
              Dim frmGL As New Common_Objects.frmReportGLAccountAndDates(mClientID)
              If frmGL.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' frmReportGLAccountAndDates returns one GL account as an ID and a name plus a
              ' range. The client name comes before them here.
              Dim depositList = New Reports.DepositList(cp, mClientID, LocalClientName, frmGL.AccountID, frmGL.AccountName, frmGL.StartDate, frmGL.EndDate)
              mListThreadedReports.Add(depositList)

            Case Enums.ReportTypes.MaintenanceCompanyInvoices
              Dim frmMI = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              ' Tests for OK, so any other result skips queueing without Exit Sub.
              If frmMI.ShowDialog = DialogResult.OK Then
                Dim invoiceReport = New Reports.MaintenanceCompanyInvoiceReport(cp, "Maintenance Company Invoices", frmMI.FromDate, frmMI.ToDate)
                mListThreadedReports.Add(invoiceReport)
              End If

            Case Enums.ReportTypes.SecurityDeposit
              Dim frmSD = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmSD.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Standard security deposit: fixed title and the as-of date only.
              Dim mySD = New Reports.SecurityDepositReport(cp, mClientID, "Security Deposits", LocalClientName, frmSD.ToDate)
              mListThreadedReports.Add(mySD)

            Case Enums.ReportTypes.PELRAVELBudgetSummaryReport
              Dim frmBudget As New Common_Objects.frmReportOptionsBudgetSelect(mClientID, 1)
              If frmBudget.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Same shape as the budget detail report: the chosen budget is the first numeric
              ' argument and the second is 0.
              Dim summaryGenerator = New Reports.PELRAVELCustomReportDataGenerator(cp, mClientID, LocalClientName, "Budget Summary Report", Nothing, frmBudget.ReportDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, frmBudget.SelectedBudget, 0, Enums.ReportTypes.PELRAVELBudgetSummaryReport)
              If Not summaryGenerator.GenerateDataset(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim summaryDataset As DataSet = summaryGenerator.Dataset
              Dim kcr = New Caliber.CustomReports.PELRAVEL.CustomReport(cp, mClientID, LocalClientName, "Budget Summary Report", Nothing, frmBudget.ReportDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, summaryDataset, Enums.ReportTypes.PELRAVELBudgetSummaryReport)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.OwnerRoster
              Dim frmLE = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmLE.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim myLR = New Reports.OwnerRosterReport(cp, mClientID, frmLE.ToDate, LocalClientName)
              mListThreadedReports.Add(myLR)

            Case Enums.ReportTypes.CaliberWebUserName
              ' This report and the mailing report below are built from cp alone.
              Dim userNameReport = New Reports.CaliberWebUserNameReport(cp)
              mListThreadedReports.Add(userNameReport)

            Case Enums.ReportTypes.CaliberWebMailing
              Dim mailingReport = New Reports.CaliberWebMailingReport(cp)
              mListThreadedReports.Add(mailingReport)

            Case Enums.ReportTypes.ExceptionReport
              Dim frmEx = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmEx.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The exception report needs only the as-of date.
              Dim exceptionReport = New Reports.ExceptionReport(cp, mClientID, "Exception Report", LocalClientName, frmEx.ToDate)
              mListThreadedReports.Add(exceptionReport)

            Case Enums.ReportTypes.AnnualBudget
              Dim frmAB As New Common_Objects.frmReportOptionsAnnualBudget(mClientID)
              If frmAB.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' InitialYearID is read from the dialog only in this case and is passed after the
              ' cost center sort choice.
              Dim MyAnnualBudgetReport As New Reports.AnnualBudgetReport(cp, mClientID, "Annual Budget Report", LocalClientName, frmAB.Year, frmAB.YearCount, frmAB.CostCenterSort, frmAB.InitialYearID)
              mListThreadedReports.Add(MyAnnualBudgetReport)

            Case Enums.ReportTypes.ARTransaction
              Dim frmAB As New Common_Objects.frmReportOptionsARTransaction(mClientID)
              If frmAB.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Standard AR transaction: fixed title, posting codes and range, with no rdef.
              Dim MyARTransactionReport As New Reports.ARTransactionReport(cp, mClientID, "AR Transaction Report", LocalClientName, frmAB.PostingCodes, frmAB.StartDate, frmAB.EndDate)
              mListThreadedReports.Add(MyARTransactionReport)

            Case Enums.ReportTypes.MailingMatrix
              ' Queued immediately with a fixed title, the client name and mClientID.
              Dim matrixReport = New Reports.MailingMatrixReport(cp, "Mailing Matrix Report", LocalClientName, mClientID)
              mListThreadedReports.Add(matrixReport)

            Case Enums.ReportTypes.UnitPhoto
              Dim showAllUnits As Boolean = True
              ' Yes shows only units with photos. No, or closing the box, shows all units.
              If MsgBox("Do you want to display only units with photos or all units?" & vbCrLf & vbCrLf & "Click 'Yes' to show only units with photos, or 'No' to show all.", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Show Only Units With Photos") = MsgBoxResult.Yes Then
                showAllUnits = False
              End If
              Dim photoReport = New Reports.UnitPhotoReport(cp, "Unit Photo Report", LocalClientName, mClientID, showAllUnits)
              mListThreadedReports.Add(photoReport)

            Case Enums.ReportTypes.PELRAVELBudgetComparisonByCC
              Dim frmBC = New Common_Objects.frmReportOptions(True, False, True, mClientID, False, False, False, False)
              If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The user's cost center selection travels to the custom report as an extra table in
              ' the generated dataset. It is added after generation succeeds. A DataTable can
              ' belong to only one DataSet, and the generated dataset must not already hold a
              ' table with this name, or Tables.Add throws.
              Dim inputCostCenters As New DataTable
              inputCostCenters.TableName = "InputCostCenters"
              inputCostCenters.Columns.Add("CostCenterName", GetType(String))
              inputCostCenters.Columns.Add("CostCenterID", GetType(Integer))
              ' Each selected ComboObj becomes one row, with its ToString text in the name column
              ' and its ID in the ID column.
              For Each costCenter As ComboObj In frmBC.SelectedCostCenterCBOs
                Dim costCenterRow As DataRow = inputCostCenters.NewRow
                costCenterRow("CostCenterName") = costCenter.ToString
                costCenterRow("CostCenterID") = costCenter.ID
                inputCostCenters.Rows.Add(costCenterRow)
              Next
              ' AcceptChanges marks the new rows as unchanged before the table is merged into the
              ' report dataset.
              inputCostCenters.AcceptChanges()
              ' The cost center choice is not given to the generator, which gets 0 and 0. It
              ' reaches the custom report only through the table added below.
              Dim bcGenerator = New Reports.PELRAVELCustomReportDataGenerator(cp, mClientID, LocalClientName, "Operating Budget Comparison Report By Cost Center", frmBC.FromDate, frmBC.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, 0, 0, Enums.ReportTypes.PELRAVELBudgetComparisonByCC)
              If Not bcGenerator.GenerateDataset(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim bcDataset As DataSet = bcGenerator.Dataset
              bcDataset.Tables.Add(inputCostCenters)
              ' DataSet.AcceptChanges marks the rows of every table as unchanged, including the
              ' table just added.
              bcDataset.AcceptChanges()
              Dim kcr = New Caliber.CustomReports.PELRAVEL.CustomReport(cp, mClientID, LocalClientName, "Budget Comparison Report By Cost Center", frmBC.FromDate, frmBC.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, bcDataset, Enums.ReportTypes.PELRAVELBudgetComparisonByCC)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.PELRAVELBudgetDetailReportByCC
              Dim frmBudget As New Common_Objects.frmReportOptionsBudgetSelect(mClientID, 1)
              If frmBudget.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Same pattern as the budget detail report, with a cost center title and report
              ' type.
              Dim detailGenerator = New Reports.PELRAVELCustomReportDataGenerator(cp, mClientID, LocalClientName, "Budget Detail Report By Cost Center", Nothing, frmBudget.ReportDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, frmBudget.SelectedBudget, 0, Enums.ReportTypes.PELRAVELBudgetDetailReportByCC)
              If Not detailGenerator.GenerateDataset(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim detailDataset As DataSet = detailGenerator.Dataset
              Dim kcr = New Caliber.CustomReports.PELRAVEL.CustomReport(cp, mClientID, LocalClientName, "Budget Detail Report By Cost Center", Nothing, frmBudget.ReportDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, detailDataset, Enums.ReportTypes.PELRAVELBudgetDetailReportByCC)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.PELRAVELBudgetProjectionReportByCC
              Dim frmBP As New Common_Objects.frmMSIBProjection(mClientID)
              If frmBP.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' As with the budget projection report, the from date is Nothing and the two budget
              ' IDs come from frmMSIBProjection.
              Dim bpr = New Reports.PELRAVELCustomReportDataGenerator(cp, mClientID, LocalClientName, "Budget Projection Report By Cost Center", Nothing, frmBP.ReportDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, frmBP.SelectedCurrentBudgetID, frmBP.ProjectedBudgetID, Enums.ReportTypes.PELRAVELBudgetProjectionReportByCC)
              If Not bpr.GenerateDataset(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim projectionDataset As DataSet = bpr.Dataset
              Dim kcr = New Caliber.CustomReports.PELRAVEL.CustomReport(cp, mClientID, LocalClientName, "Budget Projection Report By Cost Center", Nothing, frmBP.ReportDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, projectionDataset, Enums.ReportTypes.PELRAVELBudgetProjectionReportByCC)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.PELRAVELCashFlowReportByCC
              Dim frmCF = New Common_Objects.frmReportOptions(True, False, True, mClientID, False, False, False, False)
              If frmCF.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Same cost center table as the budget comparison by cost center, here attached to
              ' the cash flow dataset.
              Dim inputCostCenters As New DataTable
              inputCostCenters.TableName = "InputCostCenters"
              inputCostCenters.Columns.Add("CostCenterName", GetType(String))
              inputCostCenters.Columns.Add("CostCenterID", GetType(Integer))
              For Each costCenter As ComboObj In frmCF.SelectedCostCenterCBOs
                Dim costCenterRow As DataRow = inputCostCenters.NewRow
                costCenterRow("CostCenterName") = costCenter.ToString
                costCenterRow("CostCenterID") = costCenter.ID
                inputCostCenters.Rows.Add(costCenterRow)
              Next
              inputCostCenters.AcceptChanges()
              Dim cfGenerator = New Reports.PELRAVELCustomReportDataGenerator(cp, mClientID, LocalClientName, "Cash Flow By Cost Center", frmCF.FromDate, frmCF.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, 0, 0, Enums.ReportTypes.PELRAVELCashFlowReportByCC)
              If Not cfGenerator.GenerateDataset(strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim cfDataset As DataSet = cfGenerator.Dataset
              ' Added only after generation succeeds. On failure the prepared table is dropped
              ' along with the other locals.
              cfDataset.Tables.Add(inputCostCenters)
              cfDataset.AcceptChanges()
              Dim kcr = New Caliber.CustomReports.PELRAVEL.CustomReport(cp, mClientID, LocalClientName, "Cash Flow By Cost Center", frmCF.FromDate, frmCF.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, cfDataset, Enums.ReportTypes.PELRAVELCashFlowReportByCC)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.LettersReport
              Dim frmLetters As New Common_Objects.frmLettersReportOptions
              If frmLetters.ShowDialog = DialogResult.OK Then
                Dim lettersClientID As Integer = mClientID
                Dim lettersClientName As String = ""
                ' A client ID of 0 is passed as -1 with an empty name. Any other ID is passed with
                ' LocalClientName.
                If lettersClientID = 0 Then
                  lettersClientID = -1
                  lettersClientName = ""
                Else
                  lettersClientID = mClientID
                  lettersClientName = LocalClientName
                End If
                ' Six flags from Violations to Statements, then the three Include flags, then the
                ' start and end dates are passed in this order.
                Dim lettersReport = New Reports.LettersReport(cp, lettersClientID, lettersClientName, frmLetters.Violations, frmLetters.Maint, frmLetters.Arc, frmLetters.Del, frmLetters.Misc, frmLetters.Statements, frmLetters.IncludeUnitNumbers, frmLetters.IncludeLotNumbers, frmLetters.IncludeAddr2Numbers, frmLetters.StartDate, frmLetters.EndDate)
                mListThreadedReports.Add(lettersReport)
              End If

            Case Enums.ReportTypes.BillingRunVerification
              Dim billingClientID As Integer = 0
              Dim billingClientName As String = ""
              ' The client is read from CurrentClient rather than mClientID, so with no current
              ' client the report runs with ID 0 and an empty name.
              If Globals.gCore.CurrentClient IsNot Nothing Then
                billingClientID = Globals.gCore.CurrentClient.ClientID
                billingClientName = Globals.gCore.CurrentClient.Name
              End If
              Dim billingReport = New Reports.BillingRunVerification(cp, billingClientID, billingClientName)
              mListThreadedReports.Add(billingReport)

            Case Enums.ReportTypes.BudgetComparisonTwelveMonths
              Dim frmBC = New Common_Objects.frmReportOptions(False, False, False, False, False, False, True)
              If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Only the seventh dialog flag is set. Both dates and the condensed currency choice
              ' go to the report.
              Dim twelveMonths = New Reports.BudgetComparisonTwelveMonths(cp, mClientID, LocalClientName, "Budget Comparison Report - 12 Months", frmBC.FromDate, frmBC.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, frmBC.UseCondensedCurrencyFormatting)
              mListThreadedReports.Add(twelveMonths)

            Case Enums.ReportTypes.CashFlowStatementCC
              Dim frmOptions As New Common_Objects.frmGLReportOptions(mClientID, True, False, Nothing, False, Nothing, False, False, False, True, Nothing, False, False, True, False, False, False, False)
              If frmOptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              ' Same ID-based duplicate removal as the custom cash flow by cost center case.
              Dim tempCostCenters As New List(Of ComboObj)
              For Each v In frmOptions.CostCenters
                Dim foundCostCenter = tempCostCenters.Find(Function(f) f.ID = DirectCast(v, ComboObj).ID)
                If foundCostCenter Is Nothing Then
                  tempCostCenters.Add(DirectCast(v, ComboObj))
                End If
              Next
              Dim MyCashFlowCC = New Reports.CashFlowStatementCC(cp, mClientID, frmOptions.ARAccounts, frmOptions.StartDate, frmOptions.EndDate, "Cash Flow Statement", LocalClientName, tempCostCenters, frmOptions.IncludeZero)
              mListThreadedReports.Add(MyCashFlowCC)

            Case Enums.ReportTypes.BankStatements
              ' The bank cases take the client ID from CurrentClient, falling back to 0, rather
              ' than from mClientID.
              Dim bankClientID As Integer = 0
              If Globals.gCore.CurrentClient IsNot Nothing Then
                bankClientID = Globals.gCore.CurrentClient.ClientID
              End If
              ' frmBankAccountOptions gets True, False for statements and False, True for
              ' reconciliations in its second and third arguments. Each case then reads the
              ' matching account list.
              Dim frmBank As New Reports.frmBankAccountOptions(bankClientID, True, False, "", "", False, False)
              If frmBank.ShowDialog <> DialogResult.OK Then Exit Sub
              ' Only the end date comes from the user; the start is fixed in code. One report is
              ' queued per selected account. An empty account list queues nothing, and the worker
              ' is not started.
              Dim startDate As Date = #1/1/2010#
              ' endDate is replaced by the picked date before use, because the case exits unless
              ' frmSelectDate returns OK.
              Dim endDate As Date = Now
              Dim frmDate As New frmSelectDate("Please select a 'latest statement' date:")
              If frmDate.ShowDialog <> DialogResult.OK Then Exit Sub
              endDate = frmDate.SelectedDate
              ' Example: three selected accounts queue three statement reports, all handled by the
              ' one worker started below.
              For Each accountID As Integer In frmBank.listStatementAccounts
                Dim statementsReport = New Reports.BankStatementsReport(cp, bankClientID, accountID, startDate, endDate, False)
                mListThreadedReports.Add(statementsReport)
              Next

            Case Enums.ReportTypes.BankReconciliations
              Dim bankClientID As Integer = 0
              If Globals.gCore.CurrentClient IsNot Nothing Then
                bankClientID = Globals.gCore.CurrentClient.ClientID
              End If
              Dim frmBank As New Reports.frmBankAccountOptions(bankClientID, False, True, "", "", False, False)
              If frmBank.ShowDialog <> DialogResult.OK Then Exit Sub
              ' Same per-account queueing as bank statements. The final False distinguishes this
              ' from the all-pages variant, which passes True.
              Dim startDate As Date = #1/1/2010#
              Dim endDate As Date = Now
              Dim frmDate As New frmSelectDate("Please select a 'latest reconciliation report' date:")
              If frmDate.ShowDialog <> DialogResult.OK Then Exit Sub
              endDate = frmDate.SelectedDate
              For Each accountID As Integer In frmBank.listReconAccounts
                Dim reconReport = New Reports.BankReconciliationsReport(cp, bankClientID, accountID, startDate, endDate, False)
                mListThreadedReports.Add(reconReport)
              Next

            Case Enums.ReportTypes.BudgetComparisonAltSort
              Dim frmBC As New Common_Objects.frmBCReportOptions(False, 0, False, False)
              If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim MyBudgetComparison As New Reports.BudgetComparisonReportAltSort(cp, mClientID, LocalClientName, "Budget Comparison Report", frmBC.FromDate, frmBC.ToDate, "Net Income", True, frmBC.VarianceType)
              mListThreadedReports.Add(MyBudgetComparison)

            Case Enums.ReportTypes.IncomeStatementYearlyComparison
              ' The fourth flag is set in both yearly comparison dialogs, and PriorStartingYear is
              ' read from each.
              Dim frmIS = New Common_Objects.frmReportOptions(False, False, False, True, False, False, False)
              If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

              If frmIS.ToDate < frmIS.FromDate Then
                MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              ' PriorStartingYear follows the fixed caption and the True flag.
              Dim yearlyComparison = New Reports.IncomeStatementYearlyComparison(cp, mClientID, LocalClientName, "Income Statement - Yearly Comparison", frmIS.FromDate, frmIS.ToDate, "Net Income", True, frmIS.PriorStartingYear)
              mListThreadedReports.Add(yearlyComparison)

            Case Enums.ReportTypes.IncomeStatementTrendByPeriod
              ' Same dialog flags and range check as the income statement trend case;
              ' ShowCostCenters picks the class.
              Dim frmIS = New Common_Objects.frmReportOptions(True, True, False, False, False, False, False)
              If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

              If frmIS.ToDate < frmIS.FromDate Then
                MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim trendReport As ReportBase
              If frmIS.ShowCostCenters Then
                trendReport = New Reports.IncomeStatementTrendByPeriodCC(cp, mClientID, LocalClientName, "Income Statement", frmIS.FromDate, frmIS.ToDate, "Net Income", True)
              Else
                trendReport = New Reports.IncomeStatementTrendByPeriod(cp, mClientID, LocalClientName, "Income Statement", frmIS.FromDate, frmIS.ToDate, "Net Income", True)
              End If
              mListThreadedReports.Add(trendReport)

            Case Enums.ReportTypes.HomeApprovedBudgets
              Dim frmYear As New frmYearSelector
              If frmYear.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Only a year from frmYearSelector is passed; no client is involved.
              Dim approvedBudgets = New Reports.HomeApprovedBudgetsReport(cp, frmYear.SelectedYear)
              mListThreadedReports.Add(approvedBudgets)

            Case Enums.ReportTypes.CashFlowStatementByMonth
              Dim frmOptions As New Common_Objects.frmGLReportOptions(mClientID, False, False, Nothing, False, Nothing, False, False, False, True, Nothing, False, False, False, False, False, False, False)
              If frmOptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              ' Standard cash flow by month: the 18-argument dialog and a fixed title, with no
              ' rdef.
              Dim MyCashFlow = New Reports.CashFlowReportByMonth(cp, mClientID, frmOptions.ARAccounts, frmOptions.StartDate, frmOptions.EndDate, "Cash Flow Statement", LocalClientName)
              mListThreadedReports.Add(MyCashFlow)

            Case Enums.ReportTypes.ARAgingReportByPCS
              Dim frmPC = New Common_Objects.frmAgingbyPCOptions(mClientID, False, New ArrayList, True)
              If frmPC.ShowDialog = DialogResult.Cancel Then Exit Sub

              Dim AL As New ArrayList
              For Each c As ComboObj In frmPC.SelectedPostingCodes
                AL.Add(c.ID)
              Next

              Dim isPELRAVEL As Boolean = False

              If mClientMM = Enums.CaliberMainModules.ARModule Then
                isPELRAVEL = True
              End If

              ' Standard posting code selection: fixed title, and the flags follow the date
              ' without rdef.
              Dim MyARCurrentReport = New Reports.ARAgingReportByPostingCodeSelection(cp, mClientID, "Accounts Receivable Aging Report", LocalClientName, frmPC.ToDate, frmPC.ByCostCenter, frmPC.ShowCounts, AL, isPELRAVEL)
              mListThreadedReports.Add(MyARCurrentReport)

            Case Enums.ReportTypes.HomeBankInfo
              Dim frmBankDate As New Common_Objects.frmReportsBankDateSelector
              If frmBankDate.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' A report date plus one bank, as an ID and a name, come from
              ' frmReportsBankDateSelector.
              Dim bankInfo = New Reports.HomeBankInfoReport(cp, frmBankDate.ReportDate, frmBankDate.SelectedBankID, frmBankDate.SelectedBankName)
              mListThreadedReports.Add(bankInfo)

            Case Enums.ReportTypes.BankReconciliationsAllPages
              Dim bankClientID As Integer = 0
              If Globals.gCore.CurrentClient IsNot Nothing Then
                bankClientID = Globals.gCore.CurrentClient.ClientID
              End If
              Dim frmBank As New Reports.frmBankAccountOptions(bankClientID, False, True, "", "", False, False)
              If frmBank.ShowDialog <> DialogResult.OK Then Exit Sub
              ' The same as bank reconciliations except that the final argument is True.
              Dim startDate As Date = #1/1/2010#
              Dim endDate As Date = Now
              Dim frmDate As New frmSelectDate("Please select a 'latest reconciliation report' date:")
              If frmDate.ShowDialog <> DialogResult.OK Then Exit Sub
              endDate = frmDate.SelectedDate
              For Each accountID As Integer In frmBank.listReconAccounts
                Dim reconReport = New Reports.BankReconciliationsReport(cp, bankClientID, accountID, startDate, endDate, True)
                mListThreadedReports.Add(reconReport)
              Next

            Case Enums.ReportTypes.ACHBatchRun
              Dim frmBatch = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              If frmBatch.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim batchReportName As String = "ACH Batch Run Report"
              ' No client ID is passed; the range and title define the batch report.
              Dim batchRun = New Reports.ACHBatchRun(cp, frmBatch.FromDate, frmBatch.ToDate, batchReportName)
              mListThreadedReports.Add(batchRun)

            Case Enums.ReportTypes.HomeownerActivityTAcctDetail
              Dim frmOpt As New Common_Objects.frmHomeownerActivityReportOpts(mClientID, Nothing, False, False)
              If frmOpt.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim al As ArrayList = frmOpt.SelectedTAccts
              ' Standard detail activity: range and T accounts, with no title or definition.
              Dim R As New Reports.HomeownerActivityReportDetail(cp, mClientID, LocalClientName, frmOpt.StartDate, frmOpt.EndDate, al)
              mListThreadedReports.Add(R)

            Case Enums.ReportTypes.CalPayReport
              Dim frmCPR As New Common_Objects.frmCalPayReportOptions()
              If frmCPR.ShowDialog <> DialogResult.OK Then Exit Sub
              ' Any non-OK result ends the run. ExceptionsOnly and the range go to the report.
              Dim calPayReport = New Reports.CalPayReport(cp, "CalPay Report", mClientID, frmCPR.ExceptionsOnly, frmCPR.StartDate, frmCPR.EndDate)
              mListThreadedReports.Add(calPayReport)

            Case Enums.ReportTypes.KnowledgeBase
              Dim bAllTime As Boolean
              Dim frmKB As New Common_Objects.frmKBDetailedOptions(False)
              If frmKB.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
              ' bAllTime is copied from AllTime and passed beside the dates, which are read
              ' whether or not AllTime is set.
              bAllTime = frmKB.AllTime
              Dim clientName As String = "" : Dim fromDate As Date : Dim toDate As Date

              fromDate = frmKB.StartDate
              toDate = frmKB.EndDate
              ' A failure reading LocalClientName is swallowed, and the report gets an empty
              ' client name.
              Try
                clientName = LocalClientName
              Catch ex As Exception

              End Try

              Dim myKBReport = New KnowledgeBaseDetailedReport(cp, mClientID, clientName, frmKB.IncludeViolations, frmKB.IncludeProblems, frmKB.IncludeInactive, bAllTime, fromDate, toDate)
              mListThreadedReports.Add(myKBReport)

            Case Enums.ReportTypes.ACHDataReport

              Dim dt As New DataTable
              ' The data is loaded synchronously on the UI thread. Only the display is left to the
              ' worker.
              If Not Globals.DT.SelectFillTable("EXEC [GetAllACHDataWithDetail]", dt, strError, "") Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If

              ' DataTableReport wraps the table already loaded with a title and an empty final
              ' string.
              Dim achReport As New DataTableReport(cp, dt, "ACH Report", "")
              mListThreadedReports.Add(achReport)

            Case Enums.ReportTypes.PritevoCustomMonthlyRentRoll
              Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The same generator class serves both monthly rent roll cases, told apart by the
              ' report type argument.
              Dim rentRollReport = New Reports.PyramidCustomReportDataGenerator(cp, mClientID, "Rent Roll", LocalClientName, frmBS.ToDate, Enums.ReportTypes.PritevoCustomMonthlyRentRoll)
              Dim bSuccess As Boolean = rentRollReport.GenerateDataset(strError)
              If Not bSuccess Then
                System.Windows.Forms.Application.DoEvents()
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              ' This case uses Caliber.CustomReports.CustomReport directly rather than a class
              ' from a sub-namespace.
              Dim kcr = New Caliber.CustomReports.CustomReport(cp, mClientID, LocalClientName, "Rent Roll", frmBS.FromDate, frmBS.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, rentRollReport.Dataset, Enums.ReportTypes.PritevoCustomMonthlyRentRoll)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.GallavikPritevoCustomMonthlyRentRoll
              Dim frmBS = New Common_Objects.frmReportOptions(False, False, False, False, False, False, False)
              If frmBS.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Identical to the case above except for the report type passed to the generator and
              ' to the custom report.
              Dim rentRollReport = New Reports.PyramidCustomReportDataGenerator(cp, mClientID, "Rent Roll", LocalClientName, frmBS.ToDate, Enums.ReportTypes.GallavikPritevoCustomMonthlyRentRoll)
              Dim bSuccess As Boolean = rentRollReport.GenerateDataset(strError)
              If Not bSuccess Then
                System.Windows.Forms.Application.DoEvents()
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim kcr = New Caliber.CustomReports.CustomReport(cp, mClientID, LocalClientName, "Rent Roll", frmBS.FromDate, frmBS.ToDate, True, False, "Net Income", LocalOperatingREGLID, LocalFYStartMonth, rentRollReport.Dataset, Enums.ReportTypes.GallavikPritevoCustomMonthlyRentRoll)
              mListThreadedReports.Add(kcr)

            Case Enums.ReportTypes.HomeLevelAccountActivity
              Dim frm As New frmAccountNumberSelector(True)
              If frm.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim myName As String = "Client Account Activity Report: " & frm.SelectedAccountNumber
              ' The activity selector also returns StartDate, so this report covers a range rather
              ' than a single end date.
              Dim R As New Reports.HomeLevelClientActivityReport(cp, frm.SelectedAccountNumber, frm.StartDate, frm.EndDate, myName)
              mListThreadedReports.Add(R)

            Case Enums.ReportTypes.BudgetEvaluation
              Dim frmBudgets As New Common_Objects.frmSelectBudgets(mClientID)
              If frmBudgets.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim missingBudget As Boolean = False
              ' Both budgets are required. Either one missing stops the run before anything is
              ' queued.
              If frmBudgets.CurrentBudget Is Nothing Then
                missingBudget = True
              End If
              If frmBudgets.ProjectionBudget Is Nothing Then
                missingBudget = True
              End If
              If missingBudget Then
                MsgBox("This report is unable to be run without selecting two budgets.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              ' The four Include flags follow the two budgets in this order: money, percent,
              ' monthly, YTD actual.
              Dim evaluation = New Reports.BudgetActualComparison(cp, mClientID, LocalClientName, "Budget Evaluation Report", frmBudgets.CurrentBudget, frmBudgets.ProjectionBudget, frmBudgets.IncludeMoney, frmBudgets.IncludePercent, frmBudgets.IncludeMonthly, frmBudgets.IncludeYTDActual)
              mListThreadedReports.Add(evaluation)

            Case Enums.ReportTypes.BudgetComparisonSummary
              Dim frmBC As New Common_Objects.frmBCReportOptions(False, 0, True, False)
              If frmBC.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Standard budget summary: VarianceType and the condensed choice both come from
              ' frmBCReportOptions.
              Dim MyBudgetComparison As New Reports.BudgetComparisonSummary(cp, mClientID, LocalClientName, "Budget Comparison Summary Report", frmBC.FromDate, frmBC.ToDate, "Net Income", True, frmBC.VarianceType, frmBC.UseCondensedCurrencyFormatting)
              mListThreadedReports.Add(MyBudgetComparison)

            Case Enums.ReportTypes.IncomeStatementYearlyComparisonSummary
              Dim frmIS = New Common_Objects.frmReportOptions(False, False, False, True, False, False, False)
              If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

              If frmIS.ToDate < frmIS.FromDate Then
                MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              Dim yearlySummary = New Reports.IncomeStatementYearlyComparisonSummary(cp, mClientID, LocalClientName, "Income Statement - Yearly Comparison", frmIS.FromDate, frmIS.ToDate, "Net Income", True, frmIS.PriorStartingYear)
              mListThreadedReports.Add(yearlySummary)

            Case Enums.ReportTypes.HomeownerActivityTAcctBasicCC
              Dim frmOpt As New Common_Objects.frmHomeownerActivityReportOpts(mClientID, Nothing, False, True)
              If frmOpt.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim al As ArrayList = frmOpt.SelectedTAccts
              ' Standard basic cost center activity: range, T accounts, and the cost center ID and
              ' name.
              Dim R As New Reports.HomeownerActivityReportBasicCC(cp, mClientID, LocalClientName, frmOpt.StartDate, frmOpt.EndDate, al, frmOpt.SelectedCostCenter, frmOpt.SelectedCostCenterName)
              mListThreadedReports.Add(R)

            Case Enums.ReportTypes.HomeownerActivityTAcctDetailCC
              Dim frmOpt As New Common_Objects.frmHomeownerActivityReportOpts(mClientID, Nothing, False, True)
              If frmOpt.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim al As ArrayList = frmOpt.SelectedTAccts
              Dim R As New Reports.HomeownerActivityReportDetailCC(cp, mClientID, LocalClientName, frmOpt.StartDate, frmOpt.EndDate, al, frmOpt.SelectedCostCenter, frmOpt.SelectedCostCenterName)
              mListThreadedReports.Add(R)

            Case Enums.ReportTypes.ARAgingReportSingleCC
              ' Here the fourth flag is False, and the cost center ID and name come before
              ' ShowCounts. The detail variant below passes True and adds the posting code
              ' summary.
              Dim frmOptCC = New Common_Objects.frmReportOptionsCCSingle(mClientID, True, True, False)
              If frmOptCC.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              Dim MyARCurrentReport = New Reports.ARAgingReportByCCSingle(cp, mClientID, "Accounts Receivable Aging Report", LocalClientName, frmOptCC.ToDate, frmOptCC.SelectedCostCenterID, frmOptCC.SelectedCostCenterName, frmOptCC.ShowCounts)
              mListThreadedReports.Add(MyARCurrentReport)

            Case Enums.ReportTypes.ArAgingReportDetailReportSingleCC
              Dim frmOptCC = New Common_Objects.frmReportOptionsCCSingle(mClientID, True, True, True)
              If frmOptCC.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              Dim MyARCurrentReport = New Reports.ArAgingReportDetailBySingleCC(cp, mClientID, "Accounts Receivable Aging Report", LocalClientName, frmOptCC.ToDate, frmOptCC.ShowCounts, frmOptCC.ShowPostingCodeSummary, frmOptCC.SelectedCostCenterID, frmOptCC.SelectedCostCenterName)
              mListThreadedReports.Add(MyARCurrentReport)

            Case Enums.ReportTypes.ARAgingReportDetailTAcctSingleCC
              Dim frmOpt = New Common_Objects.frmArAgingTAcctOptions(mClientID, True, True)
              If frmOpt.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              ' The standard single cost center T account report passes ShowPostingCodeSummary
              ' before the cost center ID and name.
              Dim MyARCurrentReport = New Reports.ArAgingReportDetailbyTAcctAndSingleCC(cp, mClientID, "Accounts Receivable Aging Report by TAcct", LocalClientName, frmOpt.EndDate, frmOpt.ShowCount, frmOpt.TAcctIDs, frmOpt.ShowPostingCodeSummary, frmOpt.SelectedCostCenterID, frmOpt.SelectedCostCenterName)
              mListThreadedReports.Add(MyARCurrentReport)

            Case Enums.ReportTypes.ARAgingReportByPCSSingleCC
              Dim frmPC = New Common_Objects.frmAgingbyPCOptionsSingleCC(mClientID, False, New ArrayList)
              If frmPC.ShowDialog = DialogResult.Cancel Then Exit Sub

              Dim AL As New ArrayList
              For Each c As ComboObj In frmPC.SelectedPostingCodes
                AL.Add(c.ID)
              Next

              ' Standard posting code selection for one cost center. The IDs are passed before the
              ' cost center ID and name.
              Dim MyARCurrentReport = New Reports.ARAgingReportByPostingCodeSelectionAndSingleCC(cp, mClientID, "Accounts Receivable Aging Report", LocalClientName, frmPC.ToDate, frmPC.ShowCounts, AL, frmPC.SelectedCostCenterID, frmPC.SelectedCostCenterName)
              mListThreadedReports.Add(MyARCurrentReport)

            Case Enums.ReportTypes.CashStatement
              Dim frmOptions As New Common_Objects.frmGLReportOptions(mClientID, False, False, Nothing, False, Nothing, False, False, False, True, Nothing, False, False, False, False, False, False, False)
              If frmOptions.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              ' Standard cash statement: account IDs and names, range and a fixed title.
              Dim MyCash = New Reports.CashStatement(cp, mClientID, frmOptions.ARAccounts, frmOptions.ARAccountNames, frmOptions.StartDate, frmOptions.EndDate, "Cash Statement", LocalClientName)
              mListThreadedReports.Add(MyCash)

            Case Enums.ReportTypes.MutualPayBankAccounts
              Dim bankIDs As New List(Of Integer)
              Dim clientIDs As New List(Of Integer)
              Dim frmSelect As New Common_Objects.frmSelectClientsAndBanks(True)
              If frmSelect.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' "All" is sent as a single 0 in both the bank list and the client list rather than
              ' as the full ID lists.
              If frmSelect.AllSelected Then
                bankIDs.Add(0)
                clientIDs.Add(0)
              Else
                ' Otherwise the dialog's own lists replace the empty ones created above.
                bankIDs = frmSelect.SelectedBanksIDs
                clientIDs = frmSelect.SelectedClientIDs
              End If
              Dim bankAccountsReport = New Reports.MutualPayBankAccountsReport(cp, "Mutual Pay Bank Accounts Report", clientIDs, bankIDs, frmSelect.ShowInactiveClients, frmSelect.ShowTrainingClients)
              mListThreadedReports.Add(bankAccountsReport)

            Case Enums.ReportTypes.MutualPayVendors
              ' Queued at once with only cp and a title.
              Dim vendorsReport = New Reports.MutualPayVendorsReport(cp, "Mutual Pay Vendors Report")
              mListThreadedReports.Add(vendorsReport)

            Case Enums.ReportTypes.RentRollCC
              Dim frmRR = New Common_Objects.frmReportOptionsCCAndDate(mClientID, True, True)
              If frmRR.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Standard cost center rent roll: as-of date, cost centers and page break choice,
              ' with no rdef.
              Dim rentRollReport = New Reports.RentRollReportCC(cp, mClientID, mClientMM, "Rent Roll", LocalClientName, frmRR.AsOfDate, frmRR.CostCenters, frmRR.PageBreakByCostCenter)
              mListThreadedReports.Add(rentRollReport)

            Case Enums.ReportTypes.RentRollDetailedCC
              Dim frmRR = New Common_Objects.frmReportOptionsCCAndDate(mClientID, True, True)
              If frmRR.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim rentRollReport = New Reports.RentRollDetailedCC(cp, mClientID, mClientMM, "Rent Roll Detailed", LocalClientName, frmRR.AsOfDate, frmRR.CostCenters, frmRR.PageBreakByCostCenter)
              mListThreadedReports.Add(rentRollReport)

            Case Enums.ReportTypes.CheckRegisterSingleAccount
              ' Builds the account choices as "number - name" from the client's bank accounts. A
              ' failed load stops the run. An empty list still shows the dialog, and the account
              ' check below then stops it.
              Dim accounts As New List(Of ComboObj)
              Dim accountsData As New DataSet
              Dim accountsQuery = "EXEC [LoadBankAccountsForClientID] " & xNullFunctions.iNull(mClientID, 1, True)
              If Not Globals.DT.SelectFill(CStr(accountsQuery), "GL", accountsData, strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              If accountsData.Tables("GL") IsNot Nothing AndAlso accountsData.Tables("GL").Rows.Count > 0 Then
                For Each accountRow As DataRow In accountsData.Tables("GL").Rows
                  ' Each row becomes a ComboObj whose text is "number - name". Example:
                  ' AccountNumber 1001 and AccountName Operating give "1001 - Operating".
                  Dim account As New ComboObj(CInt(xNullFunctions.iNull(accountRow("AccountID"), 0, True)), xNullFunctions.sNull(accountRow("AccountNumber"), 0, True) & " - " & xNullFunctions.sNull(accountRow("AccountName"), 0, True))
                  accounts.Add(account)
                Next
              End If
              ' The account list is handed to frmCRReportOptions along with 0 and three flags, and
              ' SelectedAccountID is read afterwards.
              Dim frmCR As New frmCRReportOptions(False, True, accounts, 0, False, False, True)
              If frmCR.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' An ID of 0 or less means no account was chosen.
              If frmCR.SelectedAccountID <= 0 Then
                MsgBox("This report cannot be run without selecting an account.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              ' Same layout as the full check register, with the chosen account ID appended.
              Dim checkRegister = New Reports.FullCheckRegisterReportSingleAccount(cp, mClientID, frmCR.FromDate, frmCR.ToDate, "Check Register", LocalClientName, frmCR.ShowVoids, False, False, frmCR.SelectedAccountID)
              mListThreadedReports.Add(checkRegister)

            Case Enums.ReportTypes.ClientClosing
              Dim closingTable As New DataTable
              ' No dialog: the closing report is built from cp and a title.
              Dim closingReport = New Reports.ClientClosingReport(cp, "Client Closing Report")
              mListThreadedReports.Add(closingReport)

            Case Enums.ReportTypes.Vendor1099AllDetailsHome
              Dim clientsData As New DataSet
              Dim clients As New List(Of ComboObj)
              Dim clientsQuery As String = "EXEC [LoadAssignedClientsShort] " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True)
              ' The client list is limited to clients assigned to the current user. A failed load
              ' stops the run before the dialog.
              If Not Globals.DT.SelectFill(clientsQuery, "Clients", clientsData, strError) Then
                MsgBox(strError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              ' Each row becomes a ComboObj of ClientID and ClientName for the dialog's client
              ' list.
              For Each clientRow As DataRow In clientsData.Tables("Clients").Rows
                Dim client As New ComboObj(CInt(xNullFunctions.iNull(clientRow("ClientID"), 0, True)), xNullFunctions.sNull(clientRow("ClientName"), 0, True))
                clients.Add(client)
              Next
              Dim frm1099 As New frm1099HomeReportOptions(clients)
              If frm1099.ShowDialog <> DialogResult.OK Then Exit Sub
              ' This constructor takes EndDate before StartDate, then the title and the two option
              ' flags.
              Dim vendorActivity = New Reports.Vendor1099AllDetailsHomeReport(cp, frm1099.ClientIDs, frm1099.EndDate, frm1099.StartDate, "Complete Vendor Activity Report", frm1099.TreatCDInvoicesAsStandard, frm1099.GroupByVendor)
              mListThreadedReports.Add(vendorActivity)

            Case Enums.ReportTypes.IncomeStatementSingleCC
              Dim frmIS = New Common_Objects.frmReportOptionsTwoDatesAndSingleCC(mClientID)
              If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The standard single cost center income statement reuses the saved variant's
              ' dialog. The cost center ID and name are the last two arguments.
              Dim MyIncomeStatement = New Reports.IncomeStatementComparisonReportByCC(cp, mClientID, LocalClientName, "Income Statement - Prior Year Comparison", frmIS.FromDate, frmIS.ToDate, "Net Income", True, frmIS.SelectedCostCenterID, frmIS.SelectedCostCenterName)
              mListThreadedReports.Add(MyIncomeStatement)

            Case Enums.ReportTypes.MaintenanceReport
              Dim ownerType As Integer = 0
              Dim userID As Integer
              Dim ownerID As Integer
              Dim groupID As Integer
              Dim divisionID As Integer
              Dim maintClientID As Integer
              If userID = 0 Then
                userID = SharedObjects.Globals.gUsr.RefID
              End If
              ' A current common area takes precedence over a current unit when choosing the
              ' owner. A group dashboard then forces ownerID to 0 while ownerType keeps its value.
              If Globals.gCore.CurrentCommonArea IsNot Nothing Then
                ownerType = 4
                ownerID = Globals.gCore.CurrentCommonArea.CommonAreaID
              ElseIf Globals.gCore.CurrentUnit IsNot Nothing Then
                ownerType = 3
                ownerID = Globals.gCore.CurrentUnit.UnitID
              End If
              If TypeOf Globals.gCore.CurrentDashboard Is ucGroup Then
                ownerID = 0
              End If
              If Globals.gCore.CurrentUnit IsNot Nothing Then
                Dim unitID As Integer = Globals.gCore.CurrentUnit.UnitID
              End If
              If Globals.gCore.CurrentGroup IsNot Nothing Then
                ' Group, client and division each fall back to 0 when nothing of that kind is
                ' current.
                groupID = Globals.gCore.CurrentGroup.ID
              Else
                groupID = 0
              End If
              If Globals.gCore.CurrentClient IsNot Nothing Then
                maintClientID = Globals.gCore.CurrentClient.ClientID
              Else
                maintClientID = 0
              End If
              If Globals.gCore.CurrentDivision IsNot Nothing Then
                divisionID = Globals.gCore.CurrentDivision.DivisionID
              Else
                divisionID = 0
              End If
              ' The dialog is scoped by the client and division found above, while the report
              ' still receives mClientID.
              Dim frmMaint As New Common_Objects.frmMaintenanceReportOptions(maintClientID, divisionID)
              If frmMaint.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The status flags, filters and sort option are passed positionally.
              ' Globals.gShowInactiveClients is the only global value among them, and SortOrder is
              ' converted with CType to DateSortOption.
              Dim maintReport = New Reports.MaintenanceReport(cp, mClientID, ownerType, ownerID, groupID, divisionID, frmMaint.StatusAll, frmMaint.StatusAwaitingPrinting, frmMaint.StatusOpen, frmMaint.StatusPastDue, frmMaint.StatusMonitored, frmMaint.StatusServiceRequests, frmMaint.StatusClosed, frmMaint.DateOption, frmMaint.StartDate, frmMaint.EndDate, frmMaint.InspectorID, frmMaint.CategoryID, frmMaint.ItemID, frmMaint.VendorID, frmMaint.InvoicedValue, frmMaint.AssignedToValue, frmMaint.DateFromOption, Globals.gShowInactiveClients, frmMaint.ShowNonBoardOK, frmMaint.ShowOnlyLatestAction, frmMaint.IncludePictures, CType(frmMaint.SortOrder, Common_Objects.ViewerSettings.DateSortOption))
              mListThreadedReports.Add(maintReport)

            Case Enums.ReportTypes.IncomeStatementComparisonCombined
              Dim frmIS = New Common_Objects.frmReportOptions(True, False, False, False, False, False, False)
              If frmIS.ShowDialog = DialogResult.Cancel Then Exit Sub

              If frmIS.ToDate < frmIS.FromDate Then
                MsgBox("The end date selected is prior to the begin date selected, this report cannot be run.  Please try again.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
              End If
              ' Standard combined comparison: same range check as the other comparisons, fixed
              ' title, no rdef.
              Dim combinedReport = New Reports.IncomeStatementComparisonCombinedReport(cp, mClientID, LocalClientName, "Income Statement - Prior Year Comparison - Combined", frmIS.FromDate, frmIS.ToDate, "Net Income", True)
              mListThreadedReports.Add(combinedReport)

            Case Enums.ReportTypes.ViolationReport
              Dim unitID As Integer
              Dim groupID As Integer
              Dim violationClientID As Integer
              Dim divisionID As Integer
              ' Each context ID falls back to 0 when nothing of that kind is current.
              If Globals.gCore.CurrentUnit IsNot Nothing Then
                unitID = Globals.gCore.CurrentUnit.UnitID
              Else
                unitID = 0
              End If
              If Globals.gCore.CurrentGroup IsNot Nothing Then
                groupID = Globals.gCore.CurrentGroup.ID
              Else
                groupID = 0
              End If
              If Globals.gCore.CurrentClient IsNot Nothing Then
                violationClientID = Globals.gCore.CurrentClient.ClientID
              Else
                violationClientID = 0
              End If
              If Globals.gCore.CurrentDivision IsNot Nothing Then
                divisionID = Globals.gCore.CurrentDivision.DivisionID
              Else
                divisionID = 0
              End If
              ' As in the maintenance case, the dialog gets the context client and division, and
              ' the report gets mClientID.
              Dim frmViol As New Common_Objects.frmViolationReportOptions(violationClientID, divisionID)
              If frmViol.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The user's RefID is passed directly, and a fixed False sits just before the sort
              ' order.
              Dim violationReport = New Reports.ViolationReport(cp, mClientID, unitID, SharedObjects.Globals.gUsr.RefID, groupID, divisionID, frmViol.StatusAll, frmViol.StatusAwaitingPrinting, frmViol.StatusOpen, frmViol.StatusPastDue, frmViol.StatusMonitored, frmViol.StatusBypassed, frmViol.StatusClosed, frmViol.DateOption, frmViol.StartDate, frmViol.EndDate, frmViol.InspectorID, frmViol.CategoryID, frmViol.ItemID, frmViol.DateFromOption, Globals.gShowInactiveClients, frmViol.ShowNonBoardOK, frmViol.ShowOnlyLatestAction, frmViol.IncludePictures, frmViol.ShowRequiredAction, frmViol.ShowLastStatusChangeOrLetter, frmViol.ShowLastActionPerson, False, CType(frmViol.SortOrder, Common_Objects.ViewerSettings.DateSortOption))
              mListThreadedReports.Add(violationReport)

            Case Enums.ReportTypes.BudgetPlanning
              Dim frmBP As New Common_Objects.frmBudgetPlanningReportOptions(mClientID)
              If frmBP.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The dialog supplies the fiscal year bounds, a top date, cost centers, two proposed
              ' budget IDs, the notes flag and a start year, passed in that order.
              Dim planningReport = New Reports.BudgetLPlanningReportCC(cp, mClientID, LocalClientName, "Budget Planning Report", frmBP.CurrentFiscalYearStartDate, frmBP.CurrentFiscalYearEndDate, frmBP.TopDate, frmBP.SelectedCostCenterCBOs, frmBP.BudgetIDProposedA, frmBP.BudgetIDProposedB, frmBP.IncludeNotes, frmBP.StartYear)
              mListThreadedReports.Add(planningReport)

            Case Enums.ReportTypes.ArchitecturalReport
              Dim frmArc As New Common_Objects.frmArchitecturalReportOptions
              If frmArc.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The client name is read from CurrentClient.Name, not LocalClientName.
              Dim arcReport = New Reports.ArchitecturalReport(cp, mClientID, SharedObjects.Globals.gUsr.RefID, frmArc.PrimarySatuses, frmArc.RequestTypes, frmArc.ShowCalUserEntries, frmArc.ShowHomeOwnerEntries, frmArc.ShowNonBoardMemberOkNotes, Globals.gCore.CurrentClient.Name, frmArc.DateOption, frmArc.StartDate, frmArc.EndDate, frmArc.DateFromOption, CType(frmArc.SortOrder, Common_Objects.ViewerSettings.DateSortOption))
              mListThreadedReports.Add(arcReport)

            Case Enums.ReportTypes.AchAndCynoViaScheduledPayment
              Dim frmOwners As New Common_Objects.frmReportOptionsInactiveOwners
              If frmOwners.ShowDialog <> DialogResult.OK Then Exit Sub
              ' The management company's CustomerID is passed along with mClientID and the
              ' inactive owner choice.
              Dim scheduledReport = New Reports.AchAndCynoViaScheduledPaymentReport(cp, Globals.gMgmtCO.CustomerID, mClientID, frmOwners.IncludeInactiveOwners)
              mListThreadedReports.Add(scheduledReport)

            Case Enums.ReportTypes.APDistributionReclass
              Dim frmAPD = New Common_Objects.frmAPDistReportOptions(mClientID, False, Nothing, False)
              If frmAPD.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim MyAPReclass = New Reports.APDistributionReclassReport(cp, mClientID, frmAPD.FromDate, frmAPD.ToDate, "AP Distribution Reclass Report", LocalClientName, frmAPD.AccountIDS, frmAPD.AccountNames, False, False, False)
              mListThreadedReports.Add(MyAPReclass)

            Case Enums.ReportTypes.ApBankAccounts
              Dim bankIDs As New List(Of Integer)
              Dim clientIDs As New List(Of Integer)
              Dim frmSelect As New Common_Objects.frmSelectClientsAndBanks(True)
              If frmSelect.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The dialog's lists are used as returned here; an all selection is not turned into
              ' 0.
              bankIDs = frmSelect.SelectedBanksIDs
              clientIDs = frmSelect.SelectedClientIDs
              ' A second dialog chooses the client ID format. Cancelling either dialog ends the
              ' run.
              Dim frmFormat As New Common_Objects.frmVeltalixOptions(False)
              If frmFormat.ShowDialog = DialogResult.Cancel Then Exit Sub
              Dim apBankReport = New Reports.ApBankAccountReport(cp, "AP Bank Accounts Report", clientIDs, bankIDs, frmSelect.ShowInactiveClients, frmSelect.ShowTrainingClients, frmFormat.UseUniqueClientIdFormat)
              mListThreadedReports.Add(apBankReport)

            Case Enums.ReportTypes.ApVendors
              Dim frmFormat As New Common_Objects.frmVeltalixOptions(False)
              If frmFormat.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' Only the format dialog is shown before the vendor report is queued.
              Dim apVendorReport = New Reports.ApVendorReport(cp, "AP Vendors Report", frmFormat.UseUniqueClientIdFormat)
              mListThreadedReports.Add(apVendorReport)

            Case Enums.ReportTypes.CorporateAccountARAging
              ' Only the second flag is True, yet BYCostCenter and ShowCounts are still read back.
              Dim frmOptCC = New Common_Objects.frmReportOptionsCC(False, True, False)
              If frmOptCC.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
              Dim isPELRAVEL As Boolean = False

              If mClientMM = Enums.CaliberMainModules.ARModule Then
                isPELRAVEL = True
              End If

              Dim corporateAging = New Reports.CorporateAccountARAgingReport(cp, mClientID, "Corporate Accounts Receivable Aging Report", LocalClientName, frmOptCC.ToDate, frmOptCC.BYCostCenter, frmOptCC.ShowCounts, isPELRAVEL)
              mListThreadedReports.Add(corporateAging)

            Case Enums.ReportTypes.CTAClientContact
              Dim frmCTA As New Common_Objects.frmCTAClientContactReportOptions
              If frmCTA.ShowDialog = DialogResult.Cancel Then Exit Sub
              ' The selected clients and the all-clients flag go to the report together.
              Dim contactReport = New Reports.CTAClientContactReport(cp, frmCTA.Clients, frmCTA.AllClients)
              mListThreadedReports.Add(contactReport)

            Case Enums.ReportTypes.CTAClientInformation
              ' Queued immediately from cp alone.
              Dim informationReport = New Reports.CTAClientInformationReport(cp)
              mListThreadedReports.Add(informationReport)

            Case Enums.ReportTypes.BoardPacket
              Dim frmPacket As New Common_Objects.frmBoardPacketReportOptions(True)
              ' Shown with this form as owner, so the dialog stays in front of the panel.
              If frmPacket.ShowDialog(Me) = DialogResult.Cancel Then Exit Sub
              ' RefID and two fixed True flags come before the three date-from options.
              Dim packetReport = New Reports.BoardPacketReport(cp, mClientID, LocalClientName, frmPacket.StartDate, frmPacket.EndDate, SharedObjects.Globals.gUsr.RefID, True, True, frmPacket.MaintenanceDateFromOption, frmPacket.ViolationsDateFromOption, frmPacket.ArchitecturalDateFromOption)
              mListThreadedReports.Add(packetReport)
          End Select

          ' The worker starts only when at least one report was queued. Cancelled dialogs and
          ' directly shown reports skip it.
          If mListThreadedReports.Count > 0 Then
            ' bHandlerAdded is reset to False in the same step that detaches Link_Clicked, so the
            ' flag and the handler state agree before the new run.
            bHandlerAdded = False
            ' RemoveHandler does nothing when the handler isn't attached, so this can run on every
            ' call.
            RemoveHandler ReportGenUtility.Functions.Link_Clicked, AddressOf Link_Clicked
            ' A new worker is created per run. All handlers are attached before RunWorkerAsync so
            ' no event is missed. Because it starts on the UI thread, ProgressChanged and
            ' RunWorkerCompleted are raised back on that thread.
            Dim worker As BackgroundWorker = New BackgroundWorker()
            AddHandler worker.DoWork, AddressOf bwReports_DoWork
            AddHandler worker.ProgressChanged, AddressOf bwReports_ProgressChanged
            AddHandler worker.RunWorkerCompleted, AddressOf bwReports_RunWorkerCompleted
            ' Created once and kept across runs.
            If mARCurrentReports Is Nothing Then
              mARCurrentReports = New ArrayList
            End If
            ' RunWorkerAsync returns at once and DoWork runs on a thread-pool thread, so the code
            ' below runs while the reports are generated.
            worker.RunWorkerAsync()
            ' The notice is shown after the worker has started, so generation continues while it
            ' is open. Abort turns the notice off and saves that setting.
            If mFormSettings.ShowThreadingMessageBox Then
              Dim result As DialogResult = New FrmThreadedReportsMessage().ShowDialog()
              If result = DialogResult.Abort Then
                ' Only Abort changes the setting. Any other result leaves the notice on for the
                ' next run.
                mFormSettings.ShowThreadingMessageBox = False
                mFormSettings.SaveFormSettings(mFormSettings)
              End If
            End If

          End If

        End If

      Catch ex As Exception
        MethodTimeLogger.Fault(GetType(frmReports).GetMethod("RunReportNow", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {}, Nothing), ex)
        ' A bare Throw keeps the original stack trace after the fault has been logged.
        Throw
      End Try

    Finally
      ' Every Exit Sub above passes through this Finally, so a cancelled dialog is timed and
      ' logged the same way as a completed run.
      sw.Stop()
      MethodTimeLogger.Log(GetType(frmReports).GetMethod("RunReportNow", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {}, Nothing), sw.ElapsedMilliseconds, "Dashboard Toolboxes.Reporting")
    End Try

  End Sub
#End Region

#End Region

End Class
