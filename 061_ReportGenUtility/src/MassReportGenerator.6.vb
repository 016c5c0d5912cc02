' Runs a single report for one client within a mass report group. It loads every client's report
' parameters into the shared dataset mDS once, picks the rows that apply to this report entry, and
' passes them to GenerateReportBody. Failures come back as False with the message in erMsg.
Imports DevExpress.Data
Imports System.Reflection

Partial Public Class MassReportGenerator
    Implements IDisposable

#Region "Generate Report"
    Private Function NewGenerateIndividualReport(ByRef cmro As ClientMassReportObject, _
                                              ByVal rpt As ReportListObject, _
                                              ByVal URDID As Integer, _
                                              ByVal ReportGroupID As Integer, _
                                              ByRef erMsg As String) As Boolean

        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "Reports.Run Report Group", False)

        ' Elapsed time is logged in the Finally block, so it is recorded on every exit, including
        ' early Return False paths.
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                ' A non-positive ReportID holds the report type as its negation, so -7 gives type
                ' 7; every positive ID, such as 12, maps to
                ' AccountsChargesDue_WithSpecificNoteSequence.
                Dim rptType As AlmeVo.Enums.ReportTypes = rpt.ReportID
                If rpt.ReportID <= 0 Then
                    rptType = rpt.ReportID * -1
                Else
                    rptType = AlmeVo.Enums.ReportTypes.AccountsChargesDue_WithSpecificNoteSequence
                End If
                Dim sSql As String = ""
                ' The parameter table is loaded only when mDS lacks it, so later reports on the
                ' same generator reuse the cached rows.
                If Not mDS.Tables.Contains("ReportParams") Then
                    sSql = "EXEC [LoadAllClientReportParams]"
                    If Not Globals.DT.SelectFill(sSql, "ReportParams", mDS, erMsg) Then
                        Return False
                    End If
                End If

                Dim GroupHasParams As Boolean = False
                Dim ReportRunParams As New ArrayList
                Dim totparam As Boolean = False

                ' This first pass only decides whether any row is bound to this specific group
                ' report entry, which decides below whether unbound rows apply.
                Dim drs As DataRow() = mDS.Tables("ReportParams").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(cmro.ClientID, 1, True) & " AND ReportID = " & AlmeVo.xNullFunctions.iNull(rpt.ReportID, 1, True) & " AND ReportGroupID = " & AlmeVo.xNullFunctions.iNull(ReportGroupID, 1, True))
                For Each row As DataRow In drs
                    Dim rpa As New Reports.ReportParam(row)
                    If rpa.ReportGroupReportsID = rpt.ReportGroupReportID Then
                        GroupHasParams = True
                        Exit For
                    End If
                Next


                Dim ds As DataRow() = mDS.Tables("ReportParams").Select("ClientID = " & AlmeVo.xNullFunctions.iNull(cmro.ClientID, 1, True) & " AND ReportID = " & AlmeVo.xNullFunctions.iNull(rpt.ReportID, 1, True) & " AND ReportGroupID = " & AlmeVo.xNullFunctions.iNull(ReportGroupID, 1, True))
                For Each row As DataRow In ds
                    Dim rp As New Reports.ReportParam(row)

                    ' Rows bound to this entry always apply, while rows with ReportGroupReportsID
                    ' 0 act as defaults only when no bound rows exist. A TotParam row just sets
                    ' totparam instead of joining the list.
                    If rp.ReportGroupReportsID = rpt.ReportGroupReportID Or (Not GroupHasParams And rp.ReportGroupReportsID = 0) Then
                        If rp.ParamType = Reports.ReportParam.ParamTypes.TotParam Then
                            totparam = True
                        Else
                            ReportRunParams.Add(rp)
                        End If
                    End If
                Next

                If Not GenerateReportBody(cmro, ReportRunParams, rptType, rpt.ReportID, totparam, erMsg) Then
                    Return False
                End If

            Catch ex As Exception
                ' Errors during generation become a False result with the message in erMsg instead
                ' of propagating.
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch faultEx As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), faultEx)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Reports.Run Report Group")
        End Try
    End Function
#End Region

End Class
