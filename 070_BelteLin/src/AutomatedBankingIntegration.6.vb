' Records lockbox checks, builds and stores a PDF lockbox report, checks whether lockbox items
' were already posted, matches items to accounts, and looks up bank data for ELMENIA lockbox
' codes. SaveLockboxReport opens its own data connection and calls SaveReport, which renders the
' report through ConvertReportToPDF, inserts a report row with a stored procedure and then uploads
' the PDF bytes under the returned ID. The posted checks and account matching run stored
' procedures through a CaliberData.Data passed in by the caller. The ELMENIA helpers share the
' mDSBankIDS dataset: they load it when it is empty, reload it when a lockbox code is missing, and
' KillELMENIADatasets clears it along with the other cached datasets.
Imports Microsoft.VisualBasic
Imports System.IO
Imports System.Net.Mail
Imports System.Collections.Generic
Imports System.Drawing
Imports ZalnoTia
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports TALBERO.DataVault.Sdk
Imports SharedObjects
Imports System.Data.OleDb
Imports System.Data

Partial Public Class AutomatedBankingIntegration
	Implements IDisposable


    ''' <summary>
    ''' Writes one row per check through the WriteToLockboxDocumentsTable stored procedure. For
    ''' credjoy and MiscEDI it reads LockboxCheckID from each row of dt and passes TicketCheckID 0
    ''' and an empty BatchID. For CaliberServiceAPI it walks lockboxRecords instead. A check ID of 0
    ''' or less, including null (which iNull maps to 0), is skipped. A failed call throws with the
    ''' data layer's message and stops the loop.
    ''' </summary>
    Private Sub WriteToLockboxDocumentsTable(ByVal lockboxSource As LockboxSources, ByVal dt As DataTable, ByVal lockboxRecords As List(Of LockboxDocumentTransaction), ByVal ldt As CaliberData.Data)
		Dim CheckID As Integer = 0
		Dim TicketCheckID As Integer = 0
		Dim BatchID As String = ""
		Dim erMsg As String = ""
		Dim cmdText As String = ""
		Select Case lockboxSource
			Case LockboxSources.credjoy

				For Each row As DataRow In dt.Rows
                    CheckID = iNull(row("LockboxCheckID"), 0)
					If CheckID > 0 Then
                        cmdText = "EXEC WriteToLockboxDocumentsTable " & iNull(CheckID) & ", " & iNull(TicketCheckID) & ", " & sNull(BatchID)
                        If Not ldt.ExecuteSQL(cmdText, erMsg) Then Throw New Exception(erMsg)
                    End If
                Next
            Case LockboxSources.CaliberServiceAPI
                For Each LboxTrans As LockboxDocumentTransaction In lockboxRecords
                    ' ToLower makes the document type match case-insensitive, so "Check" and
                    ' "CHECK" both qualify.
                    If LboxTrans.DocumentType.ToLower = "check" Then

                        ' CType throws if DocumentID can't convert to Integer, which ends the
                        ' whole method.
                        CheckID = CType(LboxTrans.DocumentID, Integer)
                        ' TicketCheckID is reset for each check so that a link found for an
                        ' earlier check does not carry over.
                        TicketCheckID = 0
                        BatchID = LboxTrans.TransactionBatch
                        ' Looks for another record whose link points at this check. For example, a
                        ' record with LinkDocumentID 42 and LinkDocumentType "CHECK" supplies its
                        ' own DocumentID as the ticket check ID for check 42. If several records
                        ' match, Find returns the first.
                        Dim linkedTransaction As LockboxDocumentTransaction = lockboxRecords.Find(Function(t) t.LinkDocumentID = LboxTrans.DocumentID AndAlso t.LinkDocumentType.ToLower = "check")
                        If linkedTransaction IsNot Nothing Then TicketCheckID = CType(linkedTransaction.DocumentID, Integer)
                        If CheckID > 0 Then
                            cmdText = "EXEC WriteToLockboxDocumentsTable " & iNull(CheckID) & ", " & iNull(TicketCheckID) & ", " & sNull(BatchID)
                            If Not ldt.ExecuteSQL(cmdText, erMsg) Then Throw New Exception(erMsg)
                        End If
                    End If
                Next
            Case LockboxSources.MiscEDI
                For Each row As DataRow In dt.Rows
                    CheckID = iNull(row("LockboxCheckID"), 0)
                    If CheckID > 0 Then
                        cmdText = "EXEC WriteToLockboxDocumentsTable " & iNull(CheckID) & ", " & iNull(TicketCheckID) & ", " & sNull(BatchID)
                        If Not ldt.ExecuteSQL(cmdText, erMsg) Then Throw New Exception(erMsg)
                    End If
                Next
        End Select
    End Sub


	''' <summary>
	''' Raises a task-not-processed alert from the automation service. Any exception from SendAlert
	''' is swallowed, so a failed alert never stops the caller.
	''' </summary>
	Public Sub SendNoFileProcessedAlert(ByVal alertMessage As String, ByVal cnstring As String, ByVal wsurl As String, ByVal cntype As AlmeVo.Enums.ConnectionTypes)
		Try
			SendAlert(AlertEventTypes.TaskNotProcessed, alertMessage, -1, 0, AlertSourceTypes.AutomationService, cnstring, wsurl, cntype, "", mlogPath, False)
		Catch ex As Exception

		End Try
	End Sub

    ''' <summary>
    ''' Opens a connection from the class's stored connection settings, saves the report through it
    ''' and disposes it when done. A False result from SaveReport becomes an exception carrying its
    ''' message, so the completion log line is written only on success.
    ''' </summary>
    Private Sub SaveLockboxReport(ByVal ara As ARAutomation, ByVal bankID As Integer, ByVal itemCount As Integer, ByVal LockboxFileID As Integer, ByVal InputFolderPath As String)
        Dim erMsg As String = ""
        Using ldt As New CaliberData.Data(mCNString, mWSURL, mCNType)
            AddLog(String.Format("Saving lockbox report for LockboxFileID {0}.", LockboxFileID))
            If SaveReport(ara, bankID, itemCount, LockboxFileID, InputFolderPath, ldt, erMsg) = False Then
                Throw New Exception(erMsg)
            End If
        End Using
        AddLog(String.Format("Lockbox report saved to '{0}'.", InputFolderPath))
    End Sub

    Private Sub SaveReportAsPDF(ByVal folderPath As String, ByVal ldt As CaliberData.Data)

    End Sub

    ''' <summary>
    ''' Returns True without saving anything when ara.Report is Nothing. Otherwise it writes the
    ''' report to a PDF in InputFolderPath and inserts a LockboxReports record, whose new ID comes
    ''' back in the last parameter. It then uploads the file bytes into that record's DocBLOB
    ''' column. A failure, whether thrown or returned, ends as False with erMsg set.
    ''' </summary>
    Private Function SaveReport(ByVal ara As ARAutomation, ByVal bankID As Integer, ByVal itemCount As Integer, ByVal LockboxFileID As Integer, ByVal InputFolderPath As String, ByRef ldt As CaliberData.Data, ByRef erMsg As String) As Boolean
		Try

			If ara.Report IsNot Nothing Then
				'create report pdf 
				Dim sFilePath As String = ""
                ' The PDF file name is appended directly to the folder path, so the path needs a
                ' trailing backslash.
                If (Not InputFolderPath.EndsWith("\")) Then
                    InputFolderPath &= "\"
                End If
                If ConvertReportToPDF(sFilePath, CType(ara.Report, ReportBase), InputFolderPath, erMsg) = False Then
                    Return False
                End If
				Dim reportID As Integer = 0

				Dim iParams As New ArrayList
				iParams.Add(BuildParam(OleDbType.Date, Date.Today, "@PostingDate"))
				iParams.Add(BuildParam(OleDbType.Integer, bankID, "@BankID"))
				iParams.Add(BuildParam(OleDbType.Integer, itemCount, "@TransCount"))
				iParams.Add(BuildParam(OleDbType.Integer, LockboxFileID, "@LockboxFileID"))
				' Because ConvertReportToPDF has already run and sets gUsr when it is Nothing, a
				' report saved without a user reaches this point with gUsr.RefID 999.
				If gUsr Is Nothing Then
					iParams.Add(BuildParam(OleDbType.Integer, -1, "@UserID"))
				Else
					iParams.Add(BuildParam(OleDbType.Integer, gUsr.RefID, "@UserID"))
				End If
				' @NewID must stay the last parameter, because the new ID is read back by position
				' after the call.
				iParams.Add(BuildParam(OleDbType.Integer, 0, "@NewID", ParameterDirection.Output))
				Dim params() As OleDbParameter = iParams.ToArray(GetType(OleDbParameter))
                If Not ldt.ExecuteSP("[SaveLockboxReport]", params, erMsg) Then
                    erMsg = "Unable to upload lockbox report:  " & erMsg
                    Return False
                End If
                reportID = CType(params(params.Length - 1).Value, Integer)

                'upload file
                Dim objData() As Byte
                Dim oStream As New FileStream(sFilePath, FileMode.Open, FileAccess.Read)
                ' ReDim takes an upper bound, so Length minus one gives exactly Length bytes. The
                ' CType to Integer limits this to files that fit an Integer length.
                ReDim objData(CType(oStream.Length - 1, Integer))
                oStream.Read(objData, 0, CType(oStream.Length, Integer))
                oStream.Flush()
                oStream.Close()
                oStream = Nothing
                ' The upload keys the LockboxReports row by its ReportID column and uses the ID
                ' returned by the stored procedure.
                If ldt.UploadObject(objData, "LockboxReports", "ReportID", "DocBLOB", reportID, erMsg) Then
                Else
                    erMsg = "Unable to upload lockbox report " & erMsg
                    Return False
                End If
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Renders rb to a PDF file in inputFolderPath and returns the path through sFilePath. The file
    ''' name is built from the current date, time, tick count and user RefID. HTML in rb.ReportHTML
    ''' is converted when present; otherwise rb.URL is fetched and converted. Before each stage a
    ''' step number starting at 951 is appended to erMsg, so a caught exception's message and stack
    ''' trace follow the last step reached. erMsg is appended to rather than reset, so it also holds
    ''' those numbers on success.
    ''' </summary>
    Public Function ConvertReportToPDF(ByRef sFilePath As String, ByVal rb As ReportBase, ByVal inputFolderPath As String, ByRef erMsg As String, Optional ByVal bUserFriendly As Boolean = False) As Boolean
        Try
            Dim iStep As Integer = 950
            iStep += 1
            erMsg &= iStep.ToString & vbCrLf
            EO.Pdf.Runtime.AddLicense("YOUR_EO_PDF_LICENSE_KEY")
            iStep += 1
            erMsg &= iStep.ToString & vbCrLf
            ' Sets gUsr to a new user with RefID 999 when none exists. This changes gUsr for all
            ' later code, not just for this call.
            If gUsr Is Nothing Then
                gUsr = New SharedObjects.Usr
                gUsr.RefID = 999
            End If

            ' The parts are joined without separators or padding, so different times can give the
            ' same digits. The Ticks value keeps names distinct between calls.
            sFilePath = inputFolderPath & "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & Date.Now.Millisecond & Date.Now.Ticks & gUsr.RefID & ".pdf"
            iStep += 1
            erMsg &= iStep.ToString & vbCrLf
            If System.IO.File.Exists(sFilePath) Then
                System.IO.File.Delete(sFilePath)
            End If
            iStep += 1
            erMsg &= iStep.ToString & vbCrLf

            Dim doc As New EO.Pdf.PdfDocument
            With doc
                ' Landscape swaps Letter width and height and uses a 10 by 8 output area; portrait
                ' uses 8 by 10. Both use the same 0.25 and 0.5 offsets. These HtmlToPdf options
                ' are static, so they are shared by every conversion in the process.
                If rb.Landscape Then
                    EO.Pdf.HtmlToPdf.Options.PageSize = New SizeF(EO.Pdf.PdfPageSizes.Letter.Height, EO.Pdf.PdfPageSizes.Letter.Width)
                    EO.Pdf.HtmlToPdf.Options.OutputArea = New RectangleF(0.25, 0.5, 10.0, 8.0)
                Else
                    EO.Pdf.HtmlToPdf.Options.PageSize = New SizeF(EO.Pdf.PdfPageSizes.Letter.Width, EO.Pdf.PdfPageSizes.Letter.Height)
                    EO.Pdf.HtmlToPdf.Options.OutputArea = New RectangleF(0.25, 0.5, 8.0, 10.0)
                End If
                iStep += 1
                erMsg &= iStep.ToString & vbCrLf
                If rb.ReportHTML = "" Then
                    EO.Pdf.HtmlToPdf.ConvertUrl(rb.URL.ToString, doc)
                Else
                    EO.Pdf.HtmlToPdf.ConvertHtml(rb.ReportHTML, doc)
                End If
                iStep += 1
                erMsg &= iStep.ToString & vbCrLf
                ' Puts the shared output area back to the portrait value after conversion; the
                ' page size is left as set.
                EO.Pdf.HtmlToPdf.Options.OutputArea = New RectangleF(0.25, 0.5, 8.0, 10.0)
                iStep += 1
                erMsg &= iStep.ToString & vbCrLf
                Try
                    iStep += 1
                    erMsg &= iStep.ToString & vbCrLf
                    .Save(sFilePath)
                Catch exs As Exception
                    iStep += 1
                    erMsg &= iStep.ToString & vbCrLf
                    ' When Save fails with a "format is not supported" message, a fresh file name
                    ' is built and the save is tried once more. Any other error is rethrown to the
                    ' outer handler.
                    If exs.Message.Trim.ToLower.Contains("format is not supported") Then
                        sFilePath = inputFolderPath & "report" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & Date.Now.Millisecond & Date.Now.Ticks & gUsr.RefID & ".pdf"
                        .Save(sFilePath)
                    Else
                        Throw exs
                    End If
                End Try
                iStep += 1
                erMsg &= iStep.ToString & vbCrLf
            End With
            doc = Nothing
            iStep += 1
            erMsg &= iStep.ToString & vbCrLf
        Catch ex As Exception
            erMsg &= ex.Message & vbCrLf & ex.StackTrace
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Asks AUTO_LockboxAlreadyPosted whether the attribute data's record is posted, passing its
    ''' type, parent ID and account number. bIsAlreadyPosted starts True, so if the scalar read does
    ''' not assign it, the record counts as already posted.
    ''' </summary>
    Private Function RecordAlreadyPostedTALBEROIx(ByRef lr As LockboxRecord, ByVal ad As TALBERO.DataVault.Sdk.AttributeData, ByVal bUsePriorAccountNumbers As Boolean, ByRef ldt As CaliberData.Data) As Boolean
        Dim bIsAlreadyPosted As Boolean = True
        Dim erMsg As String = ""
        Dim cmdText As String = ""
        cmdText = "EXEC AUTO_LockboxAlreadyPosted " & iNull(ad.AttributeDataType) & ", " & iNull(ad.ParentID) & ", " & decNull(ad.AccountNumber)
        ldt.SelectScalarObject(cmdText, bIsAlreadyPosted, "b", erMsg)
        Return bIsAlreadyPosted
    End Function

    ''' <summary>
    ''' Uses the same posted check, keyed by document type, document ID and bank account number,
    ''' with the same True default.
    ''' </summary>
    Private Function RecordAlreadyPostedDOC(ByVal lboxDocType As LockboxDocumentTypes, ByVal DocumentID As Long, ByVal BankAccountNumber As String, ByRef ldt As CaliberData.Data) As Boolean
        Dim bIsAlreadyPosted As Boolean = True
        Dim erMsg As String = ""
        Dim cmdText As String = ""
        cmdText = "EXEC [AUTO_LockboxAlreadyPosted] " & iNull(lboxDocType) & ", " & lNull(DocumentID) & ", " & sNull(BankAccountNumber)
        ldt.SelectScalarObject(cmdText, bIsAlreadyPosted, "b", erMsg)
        Return bIsAlreadyPosted
    End Function

    ''' <summary>
    ''' The return value reports whether the lookup ran, not whether the record was posted. The
    ''' posted record's ID comes back through artID.
    ''' </summary>
    Private Function IsRecordAlreadyPosted(ByVal externalID As Integer, ByRef artID As Integer, ByVal ldt As CaliberData.Data, ByRef erMsg As String) As Boolean
        Try
            Dim cmdText As String = ""
            cmdText = "EXEC [AUTO_ISLockboxRecordPosted] " & iNull(externalID)

            If ldt.SelectScalarObject(cmdText, artID, "i", erMsg) = False Then
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Looks up account data for a QUAVENO item by account number and association ID. The first
    ''' returned row is copied into lr and marked matched; no rows marks it unmatched. It returns
    ''' False only when the query fails or throws, so callers must check lr.Matched separately.
    ''' </summary>
    Private Function FindMatchingAccountQUAVENO(ByRef lr As LockboxRecord, ByVal ad As TALBERO.DataVault.Sdk.AttributeData, ByVal talberoAllowPriorAccountNumbers As Boolean, ByVal talberoUseSpecifiedPostingDate As Boolean, ByVal talberoSpecifiedPostingDate As Date, ByVal talberoDescription As String, ByRef ldt As CaliberData.Data, ByRef eMsg As String) As Boolean
        'A QUAVENO posts in some ways to specific account
        'assocID may be a valid client IDX or a association ID in AO
        'assocID (association id) is a valid assocID in AO 
        Dim attrData As New QUAVENOAttributeData(ad.Data)
        Dim ds As New DataSet
        Dim cmdText As String = ""
        eMsg = ""
        cmdText = "EXEC GetLockboxExtraData " & sNull(attrData.AccountNumber) & ", " & bNull(talberoAllowPriorAccountNumbers) & ", " & sNull(attrData.AssociationID)
        'gets unit id and client id
        Try
            If ldt.SelectFill(cmdText, "LB", ds, eMsg) = True Then
                If ds.Tables("LB").Rows.Count > 0 Then
                    For Each r As DataRow In ds.Tables("LB").Rows
                        lr.UnitAccountID = iNull(r("UnitAccountID"), 0)
                        If talberoUseSpecifiedPostingDate Then lr.PostingDate = talberoSpecifiedPostingDate
                        ' A blank talberoDescription falls back to the row's own Description; any
                        ' other value overrides it.
                        lr.Description = IIf(talberoDescription = "", sNull(r("Description"), 0), talberoDescription)
                        lr.PostingCodeID = iNull(r("PostingCodeID"), 0)
                        lr.GroupID = iNull(r("GroupID"), 0)
                        lr.ClientID = iNull(r("ClientID"), 0)
                        lr.ClientName = sNull(r("ClientName"), 0)
                        lr.TAcctID = iNull(r("TAcctID"), 0)
                        lr.DisplayName = sNull(r("DisplayName"), 0)
                        lr.Matched = True
                        ' Only the first row is used, even if several come back.
                        Exit For
                    Next
                Else
                    lr.Matched = False
                End If
            Else
                Return False
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
#Region "ELMENIA Integration"
    ''' <summary>
    ''' Drops the references to all cached ELMENIA datasets and then calls GCwrap.Collect. The next
    ''' bank lookup reloads mDSBankIDS.
    ''' </summary>
    Private Sub KillELMENIADatasets()
        mDSBankIDS = Nothing
        mDSLBExtraData = Nothing
        mDSLockboxRecords = Nothing
        mDSTAccts = Nothing
        mLockboxRecords = Nothing
        GCwrap.Collect()
    End Sub

    ''' <summary>
    ''' Returns the BankID for the transaction's AssociationID, using mDSBankIDS as a cache. It
    ''' loads the cache when it is empty, and when the code is not found it reloads and searches
    ''' once more. It returns 0 when loading fails or the code is still not found; in that case eMsg
    ''' is set by the loader.
    ''' </summary>
    Private Function GetBankIDFromELMENIALockboxTransaction(ByVal lboxTrans As LockboxDocumentTransaction, ByVal ldt As CaliberData.Data, ByRef eMsg As String) As Integer
        If mDSBankIDS Is Nothing Then
            If ELMENIALoadBankIDs(lboxTrans.AssociationID, ldt, eMsg) = False Then Return 0
        End If
        Dim bankID As Integer = 0
        Dim r1 As DataRow = Nothing
        ' The For Each with Exit For takes the first matching row. r1 stays Nothing when Select
        ' returns no rows.
        For Each r1 In mDSBankIDS.Tables("IDS").Select("LockboxCode = " & sNull(lboxTrans.AssociationID))
            Exit For
        Next
        If r1 Is Nothing Then
            If Not Me.ELMENIALoadBankIDs(lboxTrans.AssociationID, ldt, eMsg) Then
                Return 0
            Else
                For Each r1 In mDSBankIDS.Tables("IDS").Select("LockboxCode = " & sNull(lboxTrans.AssociationID))
                    Exit For
                Next
                If r1 IsNot Nothing Then bankID = iNull(r1("BankID"), 0)
            End If
        Else
            If r1 IsNot Nothing Then bankID = iNull(r1("BankID"), 0)
        End If
        Return bankID
    End Function
   
    ''' <summary>
    ''' Follows the same cache rule as GetBankIDFromELMENIALockboxTransaction but throws when
    ''' loading fails. BankAccountNumber is parsed to a Long, which is returned as an Object. The
    ''' result is 0 when the row is missing, null or not numeric.
    ''' </summary>
    Private Function GetBankAccountNumber(ByVal lockboxCode As String, ByVal ldt As CaliberData.Data) As Object
        Dim eMsg As String = ""
        If mDSBankIDS Is Nothing Then
            If ELMENIALoadBankIDs(lockboxCode, ldt, eMsg) = False Then Throw New Exception(eMsg)
        End If
        ' Reloads the cache when it has no row for this lockbox code.
        If mDSBankIDS.Tables("IDS").Select(String.Format("LockboxCode = '{0}'", lockboxCode)).Any = False Then
            If ELMENIALoadBankIDs(lockboxCode, ldt, eMsg) = False Then Throw New Exception(eMsg)
        End If

        Dim r As DataRow = Nothing
        Dim retVal As Long = 0
        r = mDSBankIDS.Tables("IDS").Select(String.Format("LockboxCode = '{0}'", lockboxCode)).FirstOrDefault
        If r IsNot Nothing Then
            If r("BankAccountNumber") IsNot Nothing And (Not IsDBNull(r("BankAccountNumber"))) Then Long.TryParse(CType(r("BankAccountNumber"), String), retVal)
        End If
        Return retVal
    End Function

#End Region


End Class
