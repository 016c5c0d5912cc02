' Builds a client's accounts-receivable aging detail broken out by posting code, then renders it
' as HTML. RunReport runs a series of stored procedures and copies each result into the shared
' DataSet mDS under a fixed table name: totals, then four contiguous aging buckets (90 and older,
' 60–89, 30–59, current). When mBShowPostingCodeSummary is set, a matching posting-code summary
' table is loaded for each step, and those rows are tallied into PostingCodeTotals objects in
' mPostingCodeObjects. mDS is then handed to the rental or non-rental HTML renderer. GetAddress
' joins a row's two address lines.
Imports CommonClasses
Imports Integrations.Newline
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports DevExpress.XtraGrid
Imports DevExpress.XtraReports
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports DevExpress.Export
Imports DevExpress.XtraPrinting.Export
Imports System.Web.UI.WebControls
Imports System.Web.UI
Imports Integrations
Imports SharedObjects
Imports DevExpress.XtraReports.UserDesigner
Imports System.Web
Imports Newtonsoft.Json
Imports Integrations.FNMA
Imports Integrations.Stewart
Imports DevExpress.Pdf
Imports DevExpress.XtraRichEdit.Export.Rtf
Imports System.Xml.Serialization
Imports Integrations.MFA
Imports ZalnoTia
Imports EmailLibrary
Imports Integrations.LAS
Imports Integrations.SSRS.ReportServices
Imports Integrations.AffinityReportService
Imports System.Web.Services.Protocols
Imports System.Web.Services
Imports System.Web.UI.HtmlTextWriterTag
Imports System.Reflection


Partial Public Class ARAgingDetailByPC
	Inherits CommonClasses.ReportBase

	Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
		' Resolves the ByRef-string overload of RunReport as a MethodBase so the timing logger can
		' tag its enter, fault and duration entries.
		Dim runReportMethod As MethodBase = GetType(ARAgingDetailByPC).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()})
		LoggingService.MethodTimeLogger.Enter(runReportMethod, "Shared.Report Execution", True)
		Dim timer As Stopwatch = Stopwatch.StartNew()
		Try
			' The inner Try turns any exception during loading or rendering into a False result
			' with the message in erMsg. The outer Finally logs the elapsed time on every exit,
			' including early Return False paths.
			Try
				Dim ConmStr As String = ""

				' Moves the as-of date to the last second of its day, so transactions dated that
				' day fall inside every range that ends at mAsOfDate.
				mAsOfDate = New Date(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 23, 59, 59)
				' Starts a fresh DataSet on each run. Tables are added by name, so reusing the old
				' one would raise duplicate-name errors for tables from the earlier run.
				mDS = New DataSet

				Dim tmpDS As New DataSet

				'get account totals
				Dim tDate As Date
				ConmStr = "EXEC  [GetLateClientOpenBalancesByTACCT] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," &
				AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(True, 1) & "," & AlmeVo.xNullFunctions.dNull(New Date(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 23, 59, 59), 1) & ", 0"
				' Any SelectFill that returns False ends the run at once with False, and erMsg
				' carries whatever SelectFill set.
				If Not DT.SelectFill(ConmStr, "total", tmpDS, erMsg) Then Return False
				' Copy is needed because an ADO.NET DataTable can belong to only one DataSet.
				' tmpDS is then replaced, so the next SelectFill's Tables(0) is its own result.
				mDS.Tables.Add(tmpDS.Tables(0).Copy)

				tmpDS = New DataSet
				ConmStr = "EXEC  [GetLateClientOpenBalancesByTAcctPC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," &
					   AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.dNull(New Date(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 23, 59, 59), 1)
				If Not DT.SelectFill(ConmStr, "totalByPC", tmpDS, erMsg) Then Return False
				mDS.Tables.Add(tmpDS.Tables(0).Copy)

				tmpDS = New DataSet
				If mBShowPostingCodeSummary Then
					ConmStr = "EXEC [GetLateClientOpenBalancesPCSummary] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," &
						AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(True, 1) & "," &
					AlmeVo.xNullFunctions.dNull(New Date(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 23, 59, 59), 1)
					If Not DT.SelectFill(ConmStr, "PCtotal", tmpDS, erMsg) Then Return False
					mDS.Tables.Add(tmpDS.Tables(0).Copy)
					tmpDS = New DataSet
				End If

				'get balances by date range

				'get 90's or higher
				tDate = New Date(1800, 1, 1)
				' The 90 bucket runs from a fixed early start date to the end of the day 90 days
				' before the as-of date. If the as-of date is day D, it covers everything through
				' D-90 at 23:59:59.
				Dim l90 As Date = mAsOfDate.AddDays(-90)
				l90 = New Date(l90.Year, l90.Month, l90.Day, 23, 59, 59)
				'so when user selects 90 days what it really means they want the 90's

				ConmStr = "EXEC  [GetLateClientAccountBalancesByRangeDetailBYPC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," & AlmeVo.xNullFunctions.dNull(tDate, 1) & "," & AlmeVo.xNullFunctions.dNull(l90, 1) & ", " & AlmeVo.xNullFunctions.dNull(mAsOfDate, 1)
				If Not DT.SelectFill(ConmStr, "late90", tmpDS, erMsg) Then Return False
				mDS.Tables.Add(tmpDS.Tables(0).Copy)
				tmpDS = New DataSet

				If mBShowPostingCodeSummary Then
					ConmStr = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," &
						AlmeVo.xNullFunctions.dNull(tDate, 1) & "," & AlmeVo.xNullFunctions.dNull(l90, 1) & "," &
						AlmeVo.xNullFunctions.dNull(mAsOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(True, 1)
					If Not DT.SelectFill(ConmStr, "PClate90", tmpDS, erMsg) Then Return False
					mDS.Tables.Add(tmpDS.Tables(0).Copy)
					tmpDS = New DataSet
				End If


				'get 60's or higher
				tDate = mAsOfDate.AddDays(-89)
				' Each later bucket starts at midnight on the day after the previous bucket ends,
				' so the buckets neither overlap nor leave gaps. With as-of day D, the 60 bucket
				' is D-89 00:00 through D-60 23:59:59.
				tDate = New Date(tDate.Year, tDate.Month, tDate.Day, 0, 0, 0)
				Dim l60 As Date = mAsOfDate.AddDays(-60)
				l60 = New Date(l60.Year, l60.Month, l60.Day, 23, 59, 59)

				ConmStr = "EXEC  [GetLateClientAccountBalancesByRangeDetailBYPC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," & AlmeVo.xNullFunctions.dNull(tDate, 1) & "," & AlmeVo.xNullFunctions.dNull(l60, 1) & ", " & AlmeVo.xNullFunctions.dNull(mAsOfDate, 1)
				If Not DT.SelectFill(ConmStr, "late60", tmpDS, erMsg) Then Return False
				mDS.Tables.Add(tmpDS.Tables(0).Copy)
				tmpDS = New DataSet

				If mBShowPostingCodeSummary Then
					ConmStr = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," &
						AlmeVo.xNullFunctions.dNull(tDate, 1) & "," & AlmeVo.xNullFunctions.dNull(l60, 1) & "," &
						AlmeVo.xNullFunctions.dNull(mAsOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(True, 1)
					If Not DT.SelectFill(ConmStr, "PClate60", tmpDS, erMsg) Then Return False
					mDS.Tables.Add(tmpDS.Tables(0).Copy)
					tmpDS = New DataSet
				End If

				'get 30's or higher
				tDate = mAsOfDate.AddDays(-59)
				' The 30 bucket runs from D-59 00:00 through D-30 23:59:59.
				tDate = New Date(tDate.Year, tDate.Month, tDate.Day, 0, 0, 0)
				Dim l30 As Date = mAsOfDate.AddDays(-30)
				l30 = New Date(l30.Year, l30.Month, l30.Day, 23, 59, 59)

				ConmStr = "EXEC  [GetLateClientAccountBalancesByRangeDetailBYPC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," & AlmeVo.xNullFunctions.dNull(tDate, 1) & "," & AlmeVo.xNullFunctions.dNull(l30, 1) & ", " & AlmeVo.xNullFunctions.dNull(mAsOfDate, 1)
				If Not DT.SelectFill(ConmStr, "late30", tmpDS, erMsg) Then Return False
				mDS.Tables.Add(tmpDS.Tables(0).Copy)
				tmpDS = New DataSet

				If mBShowPostingCodeSummary Then
					ConmStr = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," &
						AlmeVo.xNullFunctions.dNull(tDate, 1) & "," & AlmeVo.xNullFunctions.dNull(l30, 1) & "," &
						AlmeVo.xNullFunctions.dNull(mAsOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(True, 1)
					If Not DT.SelectFill(ConmStr, "PClate30", tmpDS, erMsg) Then Return False
					mDS.Tables.Add(tmpDS.Tables(0).Copy)
					tmpDS = New DataSet
				End If


				'get current
				tDate = mAsOfDate.AddDays(-29)
				' The current bucket runs from D-29 00:00 through the end of the as-of day itself.
				tDate = New Date(tDate.Year, tDate.Month, tDate.Day, 0, 0, 0)
				Dim toDateCurrent As Date = mAsOfDate
				toDateCurrent = New Date(toDateCurrent.Year, toDateCurrent.Month, toDateCurrent.Day, 23, 59, 59)
				tmpDS = New DataSet
				ConmStr = "EXEC  [GetLateClientAccountBalancesByRangeDetailBYPC] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," & AlmeVo.xNullFunctions.dNull(tDate, 1) & "," & AlmeVo.xNullFunctions.dNull(toDateCurrent, 1) & ", " & AlmeVo.xNullFunctions.dNull(mAsOfDate, 1)
				If Not DT.SelectFill(ConmStr, "current", tmpDS, erMsg) Then Return False
				mDS.Tables.Add(tmpDS.Tables(0).Copy)
				tmpDS = New DataSet

				If mBShowPostingCodeSummary Then
					ConmStr = "EXEC [GetLateClientOpenBalancesByRangePCSummary] " & AlmeVo.xNullFunctions.iNull(ClientID, 1) & "," &
						AlmeVo.xNullFunctions.dNull(tDate, 1) & "," & AlmeVo.xNullFunctions.dNull(toDateCurrent, 1) & "," &
						AlmeVo.xNullFunctions.dNull(mAsOfDate, 1) & "," & AlmeVo.xNullFunctions.bNull(mIncludePrior, 1) & "," & AlmeVo.xNullFunctions.bNull(True, 1)
					If Not DT.SelectFill(ConmStr, "PCcurrent", tmpDS, erMsg) Then Return False
					mDS.Tables.Add(tmpDS.Tables(0).Copy)
					tmpDS = New DataSet
				End If

				If mBShowPostingCodeSummary Then
					mPostingCodeObjects = New ArrayList
					' Adds a Used flag to every posting-code summary table. Rows whose
					' PostingCodeID matches an entry in mARPostingCodes get "X". Rows left blank
					' have codes outside that list and are not counted in any PostingCodeTotals.
					mDS.Tables("PCtotal").Columns.Add("Used", GetType(String))
					mDS.Tables("PCLate90").Columns.Add("Used", GetType(String))
					mDS.Tables("PCLate60").Columns.Add("Used", GetType(String))
					mDS.Tables("PCLate30").Columns.Add("Used", GetType(String))
					mDS.Tables("PCcurrent").Columns.Add("Used", GetType(String))
					' Creates one PostingCodeTotals per posting code, in mARPostingCodes order. It
					' sums that code's Balance values from the total table and each aging summary
					' table into the matching field.
					For Each [cobj] As ComboObj In mARPostingCodes
						Dim postingCodeTotal As New PostingCodeTotals
						postingCodeTotal.PostingCode = [cobj].Text
						postingCodeTotal.PostingCodeID = [cobj].ID
						mPostingCodeObjects.Add(postingCodeTotal)

						' Example: if PCtotal holds two rows for PostingCodeID 7 with Balance 100
						' and 50, TotalSum for code 7 becomes 150 and both rows are marked "X". A
						' code with no rows keeps its starting value.
						For Each row As DataRow In mDS.Tables("PCtotal").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(postingCodeTotal.PostingCodeID, 1))
							postingCodeTotal.TotalSum += AlmeVo.xNullFunctions.decNull(row("Balance"))
							row("Used") = "X"
						Next

						For Each row As DataRow In mDS.Tables("PCLate90").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(postingCodeTotal.PostingCodeID, 1))
							postingCodeTotal.Total90 += AlmeVo.xNullFunctions.decNull(row("Balance"))
							row("Used") = "X"
						Next

						For Each row As DataRow In mDS.Tables("PCLate60").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(postingCodeTotal.PostingCodeID, 1))
							postingCodeTotal.Total60 += AlmeVo.xNullFunctions.decNull(row("Balance"))
							row("Used") = "X"
						Next

						For Each row As DataRow In mDS.Tables("PCLate30").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(postingCodeTotal.PostingCodeID, 1))
							postingCodeTotal.Total30 += AlmeVo.xNullFunctions.decNull(row("Balance"))
							row("Used") = "X"
						Next

						For Each row As DataRow In mDS.Tables("PCcurrent").Select("PostingCodeID = " & AlmeVo.xNullFunctions.iNull(postingCodeTotal.PostingCodeID, 1))
							postingCodeTotal.TotalCurrent += AlmeVo.xNullFunctions.decNull(row("Balance"))
							row("Used") = "X"
						Next
					Next
				End If

				' Rental clients also need the "groups" table loaded into mDS before
				' RunHTMLReportRental runs. Other clients go straight to RunHTMLReport.
				If mbRentalClient Then
					tmpDS = New DataSet
					ConmStr = "EXEC  [LoadAllRentalGroupsFromClientIDForReports] " & AlmeVo.xNullFunctions.iNull(ClientID, 1)
					If Not DT.SelectFill(ConmStr, "groups", tmpDS, erMsg) Then Return False
					mDS.Tables.Add(tmpDS.Tables(0).Copy)
					tmpDS = New DataSet

					If Not RunHTMLReportRental(erMsg) Then Return False
				Else
					If Not RunHTMLReport(erMsg) Then Return False
				End If

			Catch ex As Exception
				erMsg = ex.Message
				Return False
			End Try
			' Reached only when every query and the chosen renderer succeeded.
			Return True
		Catch faultEx As Exception
			LoggingService.MethodTimeLogger.Fault(runReportMethod, faultEx)
			Throw
		Finally
			timer.Stop()
			LoggingService.MethodTimeLogger.Log(runReportMethod, timer.ElapsedMilliseconds, "Shared.Report Execution")
		End Try
	End Function

	''' <summary>
	''' Joins Address1 and Address2 with a single space and skips blank values. Address2 is also
	''' dropped when it equals Address1. Example: "A" and "B" give "A B", "A" and "A" give "A", and
	''' blank and "B" give "B". Both blank give an empty string.
	''' </summary>
	Private Function GetAddress(ByVal dr As DataRow) As String
		Dim str As String = ""

		If AlmeVo.xNullFunctions.sNull(dr("Address1")) <> "" Then
			str &= AlmeVo.xNullFunctions.sNull(dr("Address1"))
		End If

		If AlmeVo.xNullFunctions.sNull(dr("Address2")) <> "" _
		  And AlmeVo.xNullFunctions.sNull(dr("Address1")) <> AlmeVo.xNullFunctions.sNull(dr("Address2")) Then
			' The separator is added only when Address1 already contributed text, so an
			' Address2-only result has no leading space.
			str &= IIf(str = "", "", " ") & AlmeVo.xNullFunctions.sNull(dr("Address2"))
		End If


		Return str
	End Function


End Class
