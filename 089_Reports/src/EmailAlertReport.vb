' Builds an HTML report of email alert delivery results, split into a Successful section and a
' Failures section, and saves it together with JSON copies of both row lists. The constructor
' accepts either an EmailAlertReportData wrapper, which also supplies the alert ID, subject and
' campaign fields, or a bare list of EmailAlertHelper rows. RunReport calls RunHTMLReport.
' RunHTMLReport first asks RequiresClientName whether to add a Client column, then writes the HTML
' into mHTML, setting mHasSuccess and mHasFailures as it writes rows. It then calls
' SaveReportToDB, which reads those flags, so the rows must be written before saving.
Imports CommonClasses
Imports CaliberData
Imports System.Text
Imports Newtonsoft.Json

Public Class EmailAlertReport
    Inherits ReportBase
#Region "Constructors"

    ''' <summary>
    ''' If lHelpers is neither recognised type, mList keeps its empty initial list and the alert
    ''' fields keep their defaults. If the wrapper's ResultData is Nothing, mList becomes Nothing,
    ''' and RunHTMLReport then fails at its sorting step and returns False with the exception text.
    ''' </summary>
    Public Sub New(ByVal _cp As ConnectionParameters, ByVal lHelpers As Object, ByVal iClientID As Integer, ByVal sReportTitle As String, ByVal eReportType As AlmeVo.Enums.EmailReportTypes)

        ' The base class always receives the fixed type EMAIL_ALERT, while the email-specific type
        ' is kept in mReportType and passed on to the saved record.
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.EMAIL_ALERT)
        If TypeOf lHelpers Is CommonClasses.EmailAlertReportData Then
            With CType(lHelpers, CommonClasses.EmailAlertReportData)
                mList = CType(.ResultData, List(Of EmailLibrary.Classes.EmailAlertHelper))
                mAlertID = .AlertID
                mSubject = .Subject
                mCampaignID = .CampaignID
                mCampaignIdInHeader = .CampaignIdInHeader
            End With
        ElseIf TypeOf lHelpers Is List(Of EmailLibrary.Classes.EmailAlertHelper) Then
            mList = CType(lHelpers, List(Of EmailLibrary.Classes.EmailAlertHelper))
        End If
        Me.ClientID = iClientID
        ReportTitle = sReportTitle
        mReportType = eReportType
    End Sub

#End Region
#Region "Member Variables"
    ''' <summary>
    ''' Starts as an empty list so that an unrecognised lHelpers argument still produces a report
    ''' with no rows rather than a null list.
    ''' </summary>
    Private mList As New List(Of EmailLibrary.Classes.EmailAlertHelper)
    Private mAlertID As Integer
    Private mSubject As String = ""
    Private mCampaignID As String = ""
    Private mCampaignIdInHeader As Boolean
    Private mReportType As AlmeVo.Enums.EmailReportTypes = AlmeVo.Enums.EmailReportTypes.NA
    ''' <summary>
    ''' These flags start False and become True only while RunHTMLReport writes a row of the
    ''' matching kind; SaveReportToDB then hands them to the save helper.
    ''' </summary>
    Private mHasSuccess As Boolean = False
    Private mHasFailures As Boolean = False
    Private rd As CommonClasses.EmailAlertReportData
#End Region
#Region "Private Functions"

    ''' <summary>
    ''' Packs the report type, both flags, both JSON lists, the alert metadata, the full HTML text
    ''' and the global user's display name into an EmailAlertReportHelper. It saves through
    ''' connection parameters built from the Globals.DT settings and the global user. It returns
    ''' False when Save returns False, passing erMsg through to Save. On any exception it returns
    ''' False with ex.ToString(), which includes the stack trace.
    ''' </summary>
    Private Function SaveReportToDB(sHTML As StringBuilder, jSuccess As String, jFail As String, alertId As Integer, subject As String, campaignId As String, campaignIdInHeader As Boolean, ByRef erMsg As String) As Boolean

        Try
            Dim rHelper As New EmailAlertReportHelper(mReportType, mHasSuccess, mHasFailures, jSuccess, jFail, alertId, subject, campaignId, campaignIdInHeader, sHTML.ToString, CStr(SharedObjects.Globals.gUsr.DisplayFL))
            If Not rHelper.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), erMsg) Then
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.ToString()
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Returns True only when at least one row has a non-empty ClientName. For example, rows with
    ''' "" and "Acme" give True, and all-empty rows give False. In VB, a Nothing ClientName compares
    ''' equal to "", so it counts as empty.
    ''' </summary>
    Private Function RequiresClientName() As Boolean
        Dim hasClientName As Boolean
        Try
            If mList IsNot Nothing Then
                If mList.Count > 0 Then
                    'make sure we have something here
                    hasClientName = mList.Exists(Function(c) c.ClientName <> "")
                End If
            End If
        Catch ex As Exception
            hasClientName = False
        End Try
        Return hasClientName
    End Function

#End Region
#Region "Public functions"

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        Try
            ' Three columns are Name, Email and a last column (blank for successes, the error for
            ' failures); a Client column in front makes four.
            Dim iColspan As Integer = 3
            Dim showClientName = RequiresClientName()
            If (showClientName) Then
                iColspan = 4
            End If
            ' Every full-width row below uses iColspan so it spans exactly as many cells as the
            ' column header rows.
            Dim sb As StringBuilder = New StringBuilder

            sb.Append("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
            sb.Append(vbCrLf)
            sb.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
            sb.Append(vbCrLf)
            sb.Append("<head>")
            sb.Append(vbCrLf)
            sb.Append("<title>")
            sb.Append(ReportTitle)
            sb.Append("</title>")
            sb.Append(vbCrLf)
            sb.Append("<style type=""text/css"">")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle {")
            sb.Append(vbCrLf)
            sb.Append(" page-break-after:auto; ")
            sb.Append(vbCrLf)
            sb.Append(" background-color:white; ")
            sb.Append(vbCrLf)
            sb.Append(" cellpadding:0;")
            sb.Append(vbCrLf)
            sb.Append(" cellspacing:0;")
            sb.Append(vbCrLf)
            sb.Append(" border-collapse:collapse;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td {")
            sb.Append(vbCrLf)
            sb.Append(" font-family:Arial;")
            sb.Append(vbCrLf)
            sb.Append(" font-size:8pt;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td.reportHead {")
            sb.Append(vbCrLf)
            sb.Append(" font-family:Arial;")
            sb.Append(vbCrLf)
            sb.Append(" font-size:12pt;")
            sb.Append(vbCrLf)
            sb.Append(" font-weight:bold;")
            sb.Append(vbCrLf)
            sb.Append(" cellpadding:0;")
            sb.Append(vbCrLf)
            sb.Append(" cellspacing:0;")
            sb.Append(vbCrLf)
            sb.Append(" border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append(" border-bottom-width:0px;")
            sb.Append(vbCrLf)
            sb.Append(" border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append(" border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append(" border-left-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td.header {")
            sb.Append(vbCrLf)
            sb.Append(" font-family:Arial;")
            sb.Append(vbCrLf)
            sb.Append(" font-size:8pt;")
            sb.Append(vbCrLf)
            sb.Append(" font-weight:bold;")
            sb.Append(vbCrLf)
            sb.Append(" cellpadding:0;")
            sb.Append(vbCrLf)
            sb.Append(" cellspacing:0;")
            sb.Append(vbCrLf)
            sb.Append(" border-style:groove;")
            sb.Append(vbCrLf)
            sb.Append(" border-bottom-width:2px;")
            sb.Append(vbCrLf)
            sb.Append(" border-top-width:0px;")
            sb.Append(vbCrLf)
            sb.Append(" border-right-width:0px;")
            sb.Append(vbCrLf)
            sb.Append(" border-left-width:0px;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("table.bodyStyle td.subtitle {")
            sb.Append(vbCrLf)
            sb.Append(" font-family:Arial;")
            sb.Append(vbCrLf)
            sb.Append(" font-size:9pt;")
            sb.Append(vbCrLf)
            sb.Append(" cellpadding:0;")
            sb.Append(vbCrLf)
            sb.Append(" cellspacing:0;")
            sb.Append(vbCrLf)
            sb.Append("}")
            sb.Append(vbCrLf)
            sb.Append("@media print {")
            sb.Append("thead {display: table-header-group;}")
            sb.Append("}")
            sb.Append("</style>")
            sb.Append(vbCrLf)
            sb.Append("</head>")
            sb.Append(vbCrLf)
            sb.Append("<body>")
            sb.Append(vbCrLf)
            sb.Append("<table width=""100%"" class=""bodyStyle"" border=""0"">")
            sb.Append(vbCrLf)

            sb.Append("<tr><td colspan=""")
            sb.Append(iColspan.ToString)
            sb.Append(""">&nbsp;</td></tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr><td class=""reportHead"" align=""center"" colspan=""")
            sb.Append(iColspan.ToString)
            sb.Append(""">")
            sb.Append(ReportTitle)
            sb.Append("</td></tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr><td class=""reportHead"" align=""center"" colspan=""")
            sb.Append(iColspan.ToString)
            sb.Append(""">")
            ' Shows the generation date, not the alert's date; the "/" in the format string is
            ' replaced by the current culture's date separator.
            sb.Append(Date.Today.ToString("MM/dd/yyyy"))
            sb.Append("</td></tr>")
            sb.Append(vbCrLf)
            sb.Append("<tr><td colspan=""")
            sb.Append(iColspan.ToString)
            sb.Append(""">&nbsp;</td></tr>")
            sb.Append(vbCrLf)

            ' This row is written only when a campaign ID is set. With "ABC" and the header flag
            ' on, it reads "Campaign ID: ABC (in headers)", with the ID HTML-encoded.
            If (mCampaignID <> "") Then
                sb.Append("<tr><td class=""subtitle"" align=""center"" colspan=""")
                sb.Append(iColspan.ToString)
                sb.Append(""">")
                sb.Append("Campaign ID: <b>")
                sb.Append(System.Net.WebUtility.HtmlEncode(mCampaignID))
                sb.Append(IIf(mCampaignIdInHeader, " (in headers)", ""))
                sb.Append("</b></td></tr>")
                sb.Append(vbCrLf)
            End If

            ' The subject line is written only when a subject was supplied through the wrapper; a
            ' bare list leaves it empty.
            If mSubject <> "" Then
                sb.Append("<tr><td class=""subtitle"" align=""center"" colspan=""")
                sb.Append(iColspan.ToString)
                sb.Append(""">")
                sb.Append("Subject: <i><b>")
                sb.Append(System.Net.WebUtility.HtmlEncode(mSubject))
                sb.Append("</b></i></td></tr>")
                sb.Append(vbCrLf)
            End If

            sb.Append("<tr><td colspan=""")
            sb.Append(iColspan.ToString)
            sb.Append(""">&nbsp;</td></tr>")
            sb.Append(vbCrLf)

            ' Rows are sorted by ClientName and then filtered on Successful, so both sections list
            ' clients alphabetically. The JSON is serialized before the count check, so an empty
            ' section still yields a JSON empty array for saving.
            Dim successfulList = mList.OrderBy(Function(c) c.ClientName).ToList().FindAll(Function(c) c.Successful)
            Dim jSuccessList = JsonConvert.SerializeObject(successfulList)
            If (successfulList IsNot Nothing AndAlso successfulList.Count > 0) Then

                sb.Append("<tr><td colspan=""")
                sb.Append(iColspan.ToString)
                sb.Append(""">&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td class=""header"" align=""left"" colspan=""")
                sb.Append(iColspan.ToString)
                sb.Append(""">Successful</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td colspan=""")
                sb.Append(iColspan.ToString)
                sb.Append(""">&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr>")
                sb.Append(vbCrLf)

                ' The colon-separated statements on a single-line If are all conditional, so the
                ' line break is written only together with the Client header cell.
                If (showClientName) Then _
                    sb.Append("<td class=""header"" align=""left"">Client</td>") : sb.Append(vbCrLf)

                sb.Append("<td class=""header""align=""left"">Name</td>")
                sb.Append(vbCrLf)
                sb.Append("<td class=""header"" align=""left"">Email</td>")
                sb.Append(vbCrLf)
                sb.Append("<td class=""header"">&nbsp;</td>")
                sb.Append(vbCrLf)

                sb.Append("</tr>")
                sb.Append(vbCrLf)

                If Not (mList Is Nothing) Then
                    For Each row As EmailLibrary.Classes.EmailAlertHelper In successfulList
                        ' The flag is set inside the loop, so it ends True only when at least one
                        ' successful row was written.
                        mHasSuccess = True
                        sb.Append("<tr>")
                        sb.Append(vbCrLf)
                        ' The client cell uses ClientNameHTMLSafe as it stands, while Name and
                        ' Email are HTML-encoded here.
                        If (showClientName) Then _
                            sb.Append("<td>") : sb.Append(row.ClientNameHTMLSafe) : sb.Append("</td>") : sb.Append(vbCrLf)

                        sb.Append("<td>")
                        sb.Append(System.Net.WebUtility.HtmlEncode(row.Name))
                        sb.Append("</td>")
                        sb.Append(vbCrLf)
                        sb.Append("<td>")
                        sb.Append(System.Net.WebUtility.HtmlEncode(row.Email))
                        sb.Append("</td>")
                        sb.Append(vbCrLf)
                        sb.Append("<td>&nbsp;</td>")
                        sb.Append(vbCrLf)
                        sb.Append("</tr>")
                        sb.Append(vbCrLf)
                    Next
                End If
            End If

            ' The list is re-sorted from mList rather than reusing the earlier sort. A row counts
            ' as a failure only when it was attempted and did not succeed. Rows that were never
            ' attempted appear in neither section nor either JSON list.
            Dim sortedList = mList.OrderBy(Function(c) c.ClientName).ToList()
            Dim failuresList = sortedList.FindAll(Function(c) Not c.Successful And c.Attempted)
            Dim jFailuresList = JsonConvert.SerializeObject(failuresList)
            'FAILED
            If failuresList IsNot Nothing AndAlso failuresList.Count > 0 Then

                sb.Append("<tr><td colspan=""")
                sb.Append(iColspan.ToString)
                sb.Append(""">&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td class=""header"" align=""left"" colspan=""")
                sb.Append(iColspan.ToString)
                sb.Append(""">Failures</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr><td colspan=""")
                sb.Append(iColspan.ToString)
                sb.Append(""">&nbsp;</td></tr>")
                sb.Append(vbCrLf)
                sb.Append("<tr>")
                sb.Append(vbCrLf)

                If (showClientName) Then _
                    sb.Append("<td class=""header"" align=""left"">Client</td>") : sb.Append(vbCrLf)

                sb.Append("<td class=""header"" align=""left"">Name</td>")
                sb.Append(vbCrLf)
                sb.Append("<td class=""header"" align=""left"">Email</td>")
                sb.Append(vbCrLf)
                sb.Append("<td class=""header"">Error Message</td>")
                sb.Append(vbCrLf)
                sb.Append("</tr>")
                sb.Append(vbCrLf)

                If Not (mList Is Nothing) Then
                    For Each row As EmailLibrary.Classes.EmailAlertHelper In failuresList
                        ' Mirrors mHasSuccess: True once any failure row is written, otherwise it
                        ' stays False.
                        mHasFailures = True
                        sb.Append("<tr>")
                        sb.Append(vbCrLf)

                        If (showClientName) Then _
                            sb.Append("<td>") : sb.Append(row.ClientNameHTMLSafe) : sb.Append("</td>") : sb.Append(vbCrLf)

                        sb.Append("<td>")
                        sb.Append(System.Net.WebUtility.HtmlEncode(row.Name))
                        sb.Append("</td>")
                        sb.Append(vbCrLf)
                        sb.Append("<td>")
                        sb.Append(System.Net.WebUtility.HtmlEncode(row.Email))
                        sb.Append("</td>")
                        sb.Append(vbCrLf)
                        sb.Append("<td>")
                        ' The error text is encoded like the other cells, so markup in an
                        ' exception message is shown as text.
                        sb.Append(System.Net.WebUtility.HtmlEncode(row.ErrorMessage))
                        sb.Append("</td>")
                        sb.Append(vbCrLf)
                        sb.Append("</tr>")
                        sb.Append(vbCrLf)
                    Next
                End If
            End If

            sb.Append("</table>")
            sb.Append(vbCrLf)
            sb.Append("</body>")
            sb.Append(vbCrLf)
            sb.Append("</html>")
            sb.Append(vbCrLf)

            ' The HTML is stored in the base field before saving, so it is available even when the
            ' save step then fails.
            mHTML = sb.ToString

            ' The save must follow the row loops, because the success and failure flags it passes
            ' are only set there.
            If Not SaveReportToDB(sb, jSuccessList, jFailuresList, mAlertID, mSubject, mCampaignID, mCampaignIdInHeader, erMsg) Then
                Return False
            End If
        Catch ex As Exception
            ' Any exception while building or saving ends the run with False and the full
            ' exception text in erMsg.
            erMsg = ex.ToString()
            Return False
        End Try

        Return True
    End Function


    ''' <summary>
    ''' Generating the HTML report is the whole run; its result and error message are passed
    ''' straight back.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        If Not RunHTMLReport(erMsg) Then
            Return False
        End If

        Return True
    End Function

#End Region


    ''' <summary>
    ''' A fixed identifier for this report class, independent of the title passed to the
    ''' constructor.
    ''' </summary>
    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "EmailAlertReport"
        End Get
    End Property
End Class
