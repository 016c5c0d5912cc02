' Builds one PDF report package per client in mArCMROS and, where a report group override exists
' for that client, posts the package to the web and emails it. GenerateReports first loads the
' overrides and the user report definition tables into the shared DataSet mDS. For each client it
' then creates the month and client folder, adds an optional cover sheet, runs every report in the
' client's NewReportList and merges everything into one PDF through ToPDF. The posting and email
' steps read that merged file back from disk. Each email recipient's outcome is collected in
' mEmailResults, which EmailResults exposes after the run.
Imports CaliberData
Imports System.IO
Imports AlmeVo.Enums.ObjectTypes
Imports AlmeVo.Enums.ObjectStates
Imports SharedObjects
Imports ControlsLib
Imports Common_Objects
Imports CaliberPrinting
Imports Reports
Imports CommonClasses
Imports AlmeVo
Imports EmailLibrary
Imports EmailLibrary.Email
Imports EmailLibrary.Classes
Imports EmailFactory
Imports LoggingService
Imports System.Reflection

Partial Public Class MassReportGenerator
    Implements IDisposable

#Region "Events"

#End Region

#Region "Variables"

#End Region

#Region "Methods"


    ''' <summary>
    ''' Returns False with erMsg set on the first failed load, report or merge, so clients after the
    ''' failing one are skipped, while clients already processed keep their folders, files, web
    ''' posts and emails. InputDirectory is ByRef because on success it is changed to point at the
    ''' month folder.
    ''' </summary>
    Public Function GenerateReports(ByRef InputDirectory As String,
                                        ByVal ReportGroup As String,
                                        ByVal ReportGroupID As Integer,
                                        ByVal CoverSheetTemplateID As Integer,
                                        ByVal bShowTOC As Boolean,
                                        ByRef erMsg As String) As Boolean
        ' The Using block disposes the timer on every exit path, including the early Return False
        ' statements and the Catch.
        Using timed As New TimedLogger(MethodBase.GetCurrentMethod(), "Reports.Run Report Group")

            ''Get list of client objects
            ''Get list of reports to be created
            ''Loop Through Clients
            ''For Each Client Create Reports
            ''Create Coversheet
            ''Print Final Report
            ''Post to Web
            ''Send Emails based on user selection

            Try
                ' Reset on every run, so EmailResults only reports recipients from the latest
                ' call.
                mEmailResults = New List(Of RREmailResult)
                ' A fresh DataSet for each run, so tables from an earlier call are not filled
                ' again under the same names.
                mDS = New DataSet

                'load all report group overrides
                If Not Globals.DT.SelectFill("EXEC [LoadAllReportGroupOverrides]", "Overrides", mDS, erMsg) Then
                    Return False
                End If

                ' Each load follows the same rule: if it fails, the run stops and erMsg already
                ' holds the loader's message.
                If Not Globals.DT.SelectFill("EXEC [LoadUserReportDefinitions]", "UDR", mDS, erMsg) Then
                    Return False
                End If
                If Not Globals.DT.SelectFill("EXEC [LoadUserReportDefinitionColumns]", "CRDC", mDS, erMsg) Then
                    Return False
                End If
                If Not Globals.DT.SelectFill("EXEC [LoadUserReportDefinitionColumnSettings]", "CRCS", mDS, erMsg) Then
                    Return False
                End If

                ' Declared outside the loop, so after the loop it holds the last client's month
                ' text, which is then appended to InputDirectory. With no clients it stays empty
                ' and InputDirectory only gains a trailing backslash.
                Dim sMonthYear As String = ""
                For Each cmro As ClientMassReportObject In mArCMROS
                    'Variables
                    sMonthYear = GetMonth(cmro.EndDate.Month) & " - " & cmro.EndDate.Year
                    ' Stays Nothing when the client has no override row for this group. In that
                    ' case the cover sheet comes from CoverSheetTemplateID and the client gets no
                    ' web post and no email.
                    Dim rg As ReportGroup = Nothing
                    'Check Report Defaults

                    For Each dr As DataRow In mDS.Tables("Overrides").Select("ClientID = " & xNullFunctions.iNull(cmro.ClientID, 1) & " AND ReportGroupID = " & xNullFunctions.iNull(ReportGroupID, 1))
                        ' A new ReportGroup is built for every matching row, so if several rows
                        ' match, the last row selected wins.
                        rg = New ReportGroup(cmro.ClientID)
                        rg.ReportGroupID = xNullFunctions.iNull(dr("ReportGroupID"))
                        rg.ReportGroupName = xNullFunctions.sNull(dr("ReportGroupName"))
                        rg.CoverSheetID = xNullFunctions.iNull(dr("CoverSheetID"))
                        rg.SendEmail = xNullFunctions.bNull(dr("SendEmail"))
                        rg.EmailAddresses = xNullFunctions.sNull(dr("EmailAddresses"))
                        rg.PostToWeb = xNullFunctions.bNull(dr("PostToWeb"))
                        rg.WebCategoryID = xNullFunctions.iNull(dr("WebCategoryID"))
                        rg.UseDynamicFolder = xNullFunctions.bNull(dr("UseDynamicFolder"))
                        rg.DynamicFolderFormat = xNullFunctions.sNull(dr("DynamicFolderFormat"))
                        rg.Resale = xNullFunctions.bNull(dr("Resale"))
                        rg.OverwriteReport = xNullFunctions.bNull(dr("OverwriteReport"))
                    Next
                    'Make Client Folder - Client Folder Cleanup
                    Dim sClientName As String = MassReportGenerator.CleanupInvalidCharsFromName(cmro.ClientShortName.Trim)

                    ' Folders follow InputDirectory\<month text> - <year>\<cleaned short name>.
                    ' The package file inside is named <ClientID>_yyyyMMddHHmmss.pdf from the
                    ' current clock, so client 42 at 09:05:07 produces a name like
                    ' 42_<date>090507.pdf.
                    If Not Directory.Exists(InputDirectory & "\" & sMonthYear & "\" & sClientName) Then
                        Directory.CreateDirectory(InputDirectory & "\" & sMonthYear & "\" & sClientName)
                    End If

                    'Create Cover Sheet
                    'Set the File name
                    Dim sFileName As String = InputDirectory.Trim & "\" & sMonthYear & "\" & sClientName & "\" & cmro.ClientID & "_" & Date.Today.Year & xNullFunctions.Ensure2Digits(Date.Today.Month) & xNullFunctions.Ensure2Digits(Date.Today.Day) & xNullFunctions.Ensure2Digits(Date.Now.Hour) & xNullFunctions.Ensure2Digits(Date.Now.Minute) & xNullFunctions.Ensure2Digits(Date.Now.Second) & ".pdf"
                    ' An override replaces the parameter even when its CoverSheetID is 0, which
                    ' turns the cover sheet off for that client.
                    Dim configCoverSheetID As Integer = CoverSheetTemplateID
                    If rg IsNot Nothing Then
                        configCoverSheetID = rg.CoverSheetID
                    End If

                    ' Only a positive template ID produces a cover sheet.
                    If configCoverSheetID > 0 Then

                        Dim cs As New PrintLetterJobItem
                        cs.TemplateID = configCoverSheetID
                        cs.ClientID = cmro.ClientID
                        cs.JobItemType = OT_Report_Cover_Sheet
                        cs.StartDate = cmro.StartDate
                        cs.EndDate = cmro.EndDate

                        Dim csList As New List(Of PrintLetterJobItem)
                        csList.Add(cs)
                        Dim csGen As New PrintEngine

                        ' A cover sheet failure does not stop the run; erMsg may be overwritten,
                        ' but processing continues without the sheet.
                        If csGen.GenerateDocuments(csList, erMsg, Nothing) Then
                            csGen.EditAndSaveDocuments(False)

                            ' Only the first generated document's PDF path is recorded. As a
                            ' string, it is added to RanReports before any report for this client.
                            cmro.RanReports.Add(csGen.Documents(0).FilePathPDF)
                        End If

                    End If


                    'Generate Report
                    For Each rptObject In cmro.NewReportList
                        ' The 1 is passed as a fixed argument for every report. Any single report
                        ' failure aborts the whole run.
                        If Not NewGenerateIndividualReport(cmro, rptObject, 1, ReportGroupID, erMsg) Then
                            Return False
                        End If
                    Next

                    'Consolidate report to single PDF - Use PDF Library
                    Dim sqlStr As String = ""
                    ' The merged PDF must exist at sFileName when this returns True, because the
                    ' web post reads its bytes and the email attaches that path.
                    If Not ToPDF(sFileName, cmro, bShowTOC, erMsg) Then
                        Return False
                    End If

                    ' Web posting and email are both driven only by the override row.
                    If rg IsNot Nothing Then
                        If rg.PostToWeb Then

                            Dim iWebCategoryID As Integer = rg.WebCategoryID
                            Dim sReportName As String = rg.ReportGroupName
                            Dim newDoc As New CommonClasses.Document
                            Dim erMsgWeb As String = ""
                            Dim iWebSubFolderID As Integer = 0
                            ' A dynamic subfolder is requested only when the flag is set and a
                            ' folder format is present.
                            If rg.UseDynamicFolder And rg.DynamicFolderFormat <> "" Then
                                'create the new subfolder for the client.
                                sqlStr = "EXEC FindOrCreateWebDocumentSubFolder " & xNullFunctions.iNull(cmro.ClientID, 1) & ", " & xNullFunctions.iNull(iWebCategoryID, 1) & ", " & xNullFunctions.sNull(rg.DynamicFolderFormat, 1) & ", " & xNullFunctions.dNull(cmro.EndDate.ToShortDateString(), 1) & ", " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1)
                                ' The subfolder replaces the category only if the procedure
                                ' succeeds and returns a positive ID; otherwise the document goes
                                ' into the override's own WebCategoryID.
                                If Globals.DT.SelectScalarInteger(sqlStr, iWebSubFolderID, erMsgWeb) AndAlso iWebSubFolderID > 0 Then
                                    iWebCategoryID = iWebSubFolderID
                                End If
                            End If

                            newDoc.AddedBy = SharedObjects.Globals.gUsr.DisplayFL
                            ' The whole merged PDF is loaded into memory for the document record.
                            newDoc.Bin = System.IO.File.ReadAllBytes(sFileName)
                            newDoc.CreatedBy = SharedObjects.Globals.gUsr.RefID
                            newDoc.DisplayOnWeb = True
                            newDoc.DocPath = sFileName
                            newDoc.DocTitle = sReportName
                            newDoc.Extension = ".pdf"
                            newDoc.ItemType = OT_Client
                            newDoc.ItemID = cmro.ClientID
                            newDoc.State = OS_Current
                            ' The text after the last backslash, i.e. the timestamped file name.
                            newDoc.UniqueName = sFileName.Substring(sFileName.LastIndexOf("\") + 1)
                            newDoc.UploadDate = Now()
                            newDoc.WebCategoryID = iWebCategoryID

                            ' A failed save is not reported: its message goes only to erMsgWeb,
                            ' and the run still returns True. The web link record is written only
                            ' after a successful save, because it needs newDoc.ID.
                            If newDoc.Save(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), erMsgWeb) Then
                                ' The overwrite procedure also receives the report group name, so
                                ' it can find an earlier record by title. The plain procedure only
                                ' links the new document.
                                If rg.OverwriteReport Then
                                    'see if the client already has a non-system generated report that was posted for the current period on the Web.
                                    'Grab the the last record that was inserted for the DocTitle and WebCategoryID with the day Date of today.
                                    'if found, replace the document record ID with this newDoc record doc id.
                                    'if not found, insert the new record just like normal.
                                    sqlStr = "EXEC SaveWebDocRecordOverwrite " & xNullFunctions.iNull(newDoc.ID, 1) & ", " & xNullFunctions.iNull(cmro.ClientID, 1) & ", " & xNullFunctions.iNull(iWebCategoryID, 1) & ", " & xNullFunctions.bNull(rg.Resale, 1) & ", " & xNullFunctions.sNull(sReportName, 1)
                                Else
                                    sqlStr = "EXEC SaveWebDocRecord " & xNullFunctions.iNull(newDoc.ID, 1) & ", " & xNullFunctions.iNull(cmro.ClientID, 1) & ", " & xNullFunctions.iNull(iWebCategoryID, 1) & ", " & xNullFunctions.bNull(rg.Resale, 1)
                                End If
                                ' The result is not checked; erMsgWeb is not used after this
                                ' point.
                                Globals.DT.ExecuteSQL(sqlStr, erMsgWeb)

                            End If

                        End If

                        ' Runs independently of whether the web post succeeded.
                        If rg.SendEmail Then
                            'Send Email
                            Dim emailAddr As New List(Of String)
                            Dim ccAddr As New List(Of String)
                            Dim bccAddr As New List(Of String)
                            Dim fromAddr As String = ""
                            Dim sSubj As String = cmro.ClientShortName & " - " & rg.ReportGroupName
                            Dim sbod As String = "The report package '" & rg.ReportGroupName & "' for " & cmro.ClientShortName & " has been generated and is attached to this email for review."
                            Dim erMsgArr As String = ""

                            ' EmailAddresses is a semicolon-separated list mixing plain addresses
                            ' and bracketed contact group entries. Empty pieces are skipped below.
                            Dim arEmail As String() = rg.EmailAddresses.Split(";"c)
                            Dim ds As New DataSet
                            ' Contact groups are loaded only when a bracket appears anywhere in
                            ' the list. At least two tables are required because group members are
                            ' read from ds.Tables(1). Failing here aborts the whole run with erMsg
                            ' set.
                            If rg.EmailAddresses.Contains("[") Then
                                sqlStr = "EXEC GetClientContactGroupsAndEmailAddresses " & xNullFunctions.iNull(cmro.ClientID, 1)
                                If Not Globals.DT.SelectFill(sqlStr, "CGE", ds, erMsgArr) OrElse ds.Tables.Count < 2 Then
                                    erMsg = If(erMsgArr <> "", erMsgArr, "Contact group email addresses could not be loaded for " & cmro.ClientShortName & ".")
                                    Return False
                                End If
                            End If

                            For i As Integer = 0 To arEmail.Length - 1
                                If arEmail(i).Trim <> "" Then
                                    Dim sEmailOrGroup = arEmail(i).Trim
                                    ' A group entry must both start with "[" and end with "]". Its
                                    ' ID is the text from four characters after the last "(" up to
                                    ' the last ")": for "[Staff (ID:12)]" that is "12", converted
                                    ' implicitly to Integer. If the text is not numeric, the
                                    ' conversion throws and the Catch ends the run.
                                    If sEmailOrGroup.StartsWith("[") And sEmailOrGroup.EndsWith("]") Then
                                        'Group ID Email
                                        Dim grpID As Integer = sEmailOrGroup.Substring(sEmailOrGroup.LastIndexOf("(") + 4, sEmailOrGroup.LastIndexOf(")") - sEmailOrGroup.LastIndexOf("(") - 4)

                                        ' Every member email of the group is added once; addresses
                                        ' already in the list, from earlier groups or plain
                                        ' entries, are not repeated.
                                        For Each dr As DataRow In ds.Tables(1).Select("GroupID = " & xNullFunctions.iNull(grpID, 1))
                                            If Not emailAddr.Contains(xNullFunctions.sNull(dr("Email"), 0, True)) Then
                                                emailAddr.Add(xNullFunctions.sNull(dr("Email")))
                                            End If
                                        Next
                                    Else
                                        'Email
                                        If Not emailAddr.Contains(sEmailOrGroup) Then
                                            ' Plain addresses are de-duplicated by exact,
                                            ' case-sensitive string match.
                                            emailAddr.Add(sEmailOrGroup)
                                        End If
                                    End If
                                End If
                            Next

                            ' bccAddr holds the merged PDF path. The first branch turns each entry
                            ' into an attachment, and the second passes the list as
                            ' CommonFunctions.SendEmail's third argument.
                            bccAddr.Add(sFileName)
                            Dim sentStatus As Boolean = True

                            ' The library setting for this connection decides which of the two
                            ' sending routes is used.
                            If EmailLibrary.Email.IsEmailBeta(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)) Then

                                Dim e As New EmailLibrary.Email(New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))


                                Dim _listAttachments As New List(Of CommonClasses.AttachmentHelper)
                                For Each file As String In bccAddr
                                    _listAttachments.Add(New CommonClasses.AttachmentHelper(file))
                                Next

                                Dim oldValue As New Generic.List(Of FieldCodeHelper)
                                oldValue.AddRange({New FieldCodeHelper("[Name]"),
                                                   New FieldCodeHelper("[Manager]"),
                                                   New FieldCodeHelper("[ManagerEmail]"),
                                                   New FieldCodeHelper("[ClientName]"),
                                                   New FieldCodeHelper("[WONum]"),
                                                   New FieldCodeHelper("[WorkOrderNumber]"),
                                                   New FieldCodeHelper("[ViolationNumber]")})

                                ' A single True or False covers the whole message, not individual
                                ' recipients.
                                sentStatus = e.SendEmail(EmailLibrary.Email.EmailSettingTypes.Alert, False, emailAddr, ccAddr, _listAttachments,
                                                    sSubj, sbod, erMsgArr)


                            Else

                                ' The sender address comes from the current user's employee
                                ' record; a lookup failure is not checked.
                                Globals.DT.SelectScalarString("EXEC [GetEmployeeEmailAddress] " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1), fromAddr, "")

                                If Not CommonFunctions.SendEmail(emailAddr, ccAddr, bccAddr, fromAddr, sSubj, sbod, erMsgArr, "", "") Then
                                    sentStatus = False
                                End If
                            End If

                            ' One result per collected recipient, all sharing the single send
                            ' status. If no recipients were collected, nothing is recorded for
                            ' this client.
                            For Each rec As String In emailAddr
                                Dim result As New RREmailResult
                                result.recipient = rec
                                result.result = sentStatus
                                result.report = sSubj

                                mEmailResults.Add(result)
                            Next

                        End If


                    End If

                Next

                ' Runs once after all clients. OfType(Of ReportBase) keeps only report objects
                ' from RanReports, skipping the string paths added for cover sheets, and one
                ' message box covers every client missing an approved budget.
                If mArCMROS IsNot Nothing Then
                    Dim listOfReports As IEnumerable(Of ReportBase) =
                        DirectCast(mArCMROS, IEnumerable).OfType(Of ClientMassReportObject).ToList.
                        SelectMany(Function(cmro) DirectCast(cmro.RanReports, IEnumerable).OfType(Of ReportBase))
                    If listOfReports.Any(Function(r) r.ContainsNonApprovedBudget) Then
                        MsgBox("One or more clients do not have an approved budget. Reports requiring an approved budget will not run for those clients.",
                               MsgBoxStyle.Information, "Caliber")
                    End If
                End If
                ' Applied only on success, pointing the caller at the last client's month folder.
                InputDirectory &= "\" & sMonthYear

            Catch ex As Exception
                ' Any exception, including a Nothing mArCMROS hit by the loop, ends the run with
                ' only its message in erMsg.
                erMsg = ex.Message
                Return False
            End Try
            Return True

        End Using

    End Function


    ''' <summary>
    ''' The list built by the most recent GenerateReports call, including entries added before an
    ''' early failure.
    ''' </summary>
    Public ReadOnly Property EmailResults() As List(Of RREmailResult)
        Get
            Return mEmailResults
        End Get
    End Property
#End Region

End Class
