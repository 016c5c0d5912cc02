' Prints the delinquency letter jobs held in mPJArray and reports one SendLetterResult per
' delivered document. Without a third-party provider, it asks for an output folder, format and
' sort order, may regroup the jobs by template across batches, and saves merged master documents.
' Each non-empty batch is set as mCurrentPJItems, prepared by a background worker behind a modal
' status form, and then handled document by document: the RTF is converted to PDF, archived, and
' then emailed, queued for the provider, or counted as printed or saved. GetJobItemFromID resolves
' a document's job item, but only within the current batch. After all batches, queued files and
' unused statements go to the provider in one job, with an offer to save them locally if it fails.
Imports CaliberPrinting
Imports Common_Objects
Imports CommonClasses
Imports AlmeVo.Enums
Imports SharedObjects
Imports System.ComponentModel
Imports System.IO
Imports ThirdPartyPrinting

Partial Public Class DelinquencyProcessing

#Region "Class Variables"
    '****For Printing: Master Letters****
    '****
#End Region

#Region "Printing Methods"

    ''' <summary>
    ''' Called by RunResultsTab.
    ''' </summary>
    ''' <param name="lLetterResults"></param>
    ''' <param name="erMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function PrintDelinquencyPrintJobs(ByRef lLetterResults As List(Of SendLetterResult), ByRef erMsg As String, Optional allowThirdParty As Boolean = True) As Boolean
        ' Entry, fault and elapsed-time logging all resolve the MethodInfo by this exact ByRef
        ' signature, so the three lookups must change together if the parameters change.
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("PrintDelinquencyPrintJobs", {GetType(List(Of SendLetterResult)).MakeByRefType(), GetType(String).MakeByRefType(), GetType(Boolean)}), "Delinquency.Run Delinquency Process.Post", New Object() {lLetterResults, erMsg, allowThirdParty}, True)
        Dim Start As Stopwatch = Stopwatch.StartNew
        ' The inner Try turns any failure during printing into a False return with erMsg set. The
        ' outer block's main work is the timing log in Finally.
        Try
            Try
                ' Collects every file path saved to disk, whether a master document or a local
                ' fallback folder for provider files, so the user can be offered to open them at
                ' the end.
                Dim alDocPaths As New ArrayList
                Dim savePath As String = ""
                Dim saveAsPDFs As Boolean

                ' Stays False unless the options dialog returns OK with sorting chosen, so with a
                ' provider set, or on cancel, the batches keep their original order.
                Dim sort As Boolean = False

                'For DELINQUENCY 3rd-party printing:
                Dim isDelinquencyProviderSet As Boolean = allowThirdParty AndAlso mDelinquencyTPAssignment IsNot Nothing AndAlso mDelinquencyTPAssignment.Provider IsNot Nothing
                ' These two lists grow together, one result for each client file queued. Each
                ' result stays unsuccessful until the submission outcome is known.
                Dim tpCollectedClientFiles As New List(Of ThirdPartyPrinting.ClientFile)
                Dim tpCollectedResults As New List(Of SendLetterResult)

                ' Only the first batch's count decides whether the options dialog is shown.
                If mPJArray.Count > 0 AndAlso (Not isDelinquencyProviderSet) Then
                    If CType(mPJArray.Item(0), List(Of PrintLetterJobItem)).Count > 0 Then
                        Dim theoption As New frmDelPrintOptions
                        theoption.ShowInTaskbar = True
                        Dim result As DialogResult = theoption.ShowDialog
                        If result = Windows.Forms.DialogResult.OK Then
                            savePath = theoption.FolderPath
                            saveAsPDFs = theoption.SaveAsPDF
                            sort = theoption.SortDocumentsByType
                        End If
                    End If
                End If

                ' Regroups every job by TemplateID in first-seen order, then refills the existing
                ' batch lists in that order, each up to the first batch's original size. Example:
                ' batches [A1,B1,A2] and [B2,A3] with a size of 3 become [A1,A2,A3] and [B1,B2].
                If sort Then
                    'need to sort the jobs by template id in to arraylists
                    Dim tjid As New ArrayList
                    ' prdIds and jarray are index-aligned: prdIds(i) is the template id of the job
                    ' list jarray(i).
                    Dim prdIds As New List(Of Integer)
                    Dim jarray As New ArrayList
                    Dim jsum As New List(Of PrintLetterJobItem)
                    For Each array As Object In mPJArray
                        If array.Count > 0 Then
                            For Each job As PrintLetterJobItem In array
                                If prdIds.Contains(job.TemplateID) Then
                                    Dim xname As List(Of PrintLetterJobItem) = jarray.Item(prdIds.IndexOf(job.TemplateID))
                                    xname.Add(job)
                                Else
                                    Dim newname As New List(Of PrintLetterJobItem)
                                    prdIds.Add(job.TemplateID)
                                    newname.Add(job)
                                    jarray.Add(newname)
                                End If
                            Next
                        End If
                    Next

                    Dim counter As Integer
                    Dim firstArray As List(Of PrintLetterJobItem) = mPJArray(0)

                    ' Captured before clearing. This is the capacity used for every refilled
                    ' batch.
                    Dim numb As Integer = firstArray.Count 'maximum number of records on the first sheet.

                    ' Safe to clear because the grouped lists already hold references to every
                    ' job.
                    firstArray.Clear() 'remove all items.

                    counter = 0

                    For Each subarray As List(Of PrintLetterJobItem) In jarray
                        For Each job As PrintLetterJobItem In subarray
                            ' When the current batch is full, move to the next list in mPJArray by
                            ' position and clear it before adding to it.
                            If counter >= numb Then
                                firstArray = mPJArray(mPJArray.IndexOf(firstArray) + 1) 'Count up
                                firstArray.Clear()
                                counter = 0
                            End If
                            firstArray.Add(job)
                            counter += 1
                        Next
                    Next
                End If

                ' Each batch gets a fresh PrintEngine. mCurrentPJItems is set before the worker
                ' starts so that preparation and GetJobItemFromID both see only this batch.
                For Each item As Object In mPJArray
                    If item.Count > 0 Then
                        pe = New PrintEngine
                        Me.mCurrentPJItems = item
                        bwPrepPrinting = New BackgroundWorker
                        bwPrepPrinting.WorkerReportsProgress = True
                        bwPrepPrinting.WorkerSupportsCancellation = True
                        ' The worker starts before the modal status form opens. ShowDialog blocks
                        ' here, so bPrintPrepSuccess and pe.Documents are read only after the form
                        ' closes.
                        bwPrepPrinting.RunWorkerAsync()
                        fStatus = New frmStatus("Preparing to merge delinquency letters.", True, False, False)
                        fStatus.ShowDialog()

                        If bPrintPrepSuccess AndAlso pe.Documents.Count > 0 Then
                            '****Master Letters****
                            masterDocumentPath1 = ""
                            masterCertifiedDocumentPath = ""
                            If Not isDelinquencyProviderSet Then
                                bwMerge = New BackgroundWorker
                                bwMerge.WorkerReportsProgress = True
                                bwMerge.WorkerSupportsCancellation = True
                                bwMerge.RunWorkerAsync()
                                fStatus = New frmStatus("Merging letters into one document.", True, True, False)
                                fStatus.ShowDialog()
                            End If

                            ' The file name is savePath plus a prefix and day, month, hour,
                            ' minute, second and millisecond, joined without padding. Example: 5
                            ' March 14:07:09.042 gives "Delinquency_53147942.pdf".
                            If masterDocumentPath1 <> "" Then
                                Dim savedDocumentLocation As String = ""
                                savedDocumentLocation = savePath & "\Delinquency_" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Now.Hour & System.DateTime.Now.Minute & System.DateTime.Now.Second & System.DateTime.Now.Millisecond
                                Dim fullFilePath As String = savedDocumentLocation
                                If saveasPDFS Then
                                    fullFilePath += ".pdf"
                                Else
                                    fullFilePath += ".doc"
                                End If

                                Dim ctr As Integer = 1
                                ' If the name is taken, a counter goes before the extension,
                                ' giving "…1.pdf", then "…2.pdf", until the name is free.
                                While File.Exists(fullFilePath)
                                    fullFilePath = savedDocumentLocation & ctr.ToString
                                    If saveasPDFS Then
                                        fullFilePath += ".pdf"
                                    Else
                                        fullFilePath += ".doc"
                                    End If
                                    ctr += 1
                                End While
                                savedDocumentLocation = fullFilePath
                                ' Format 2 is passed for PDF and 1 for Word. The path is listed
                                ' only when the save returns True. erMsg is passed ByRef for the
                                ' failure text.
                                If Functions.SaveRTFDocumentAs(masterDocumentPath1, savedDocumentLocation, IIf(saveasPDFS, 2, 1), erMsg) Then
                                    alDocPaths.Add(savedDocumentLocation)
                                End If    'Else - we have an error that couldn't save the doc. Handle that below.
                            End If

                            ' Same naming and collision handling as above, with a "CERTIFIED_"
                            ' prefix, for the certified master document.
                            If masterCertifiedDocumentPath <> "" Then
                                Dim savedDocumentLocation As String = ""
                                savedDocumentLocation = savePath & "\CERTIFIED_Delinquency_" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Now.Hour & System.DateTime.Now.Minute & System.DateTime.Now.Second & System.DateTime.Now.Millisecond
                                Dim fullFilePath As String = savedDocumentLocation
                                If saveasPDFS Then
                                    fullFilePath += ".pdf"
                                Else
                                    fullFilePath += ".doc"
                                End If

                                Dim ctr As Integer = 1
                                While File.Exists(fullFilePath)
                                    fullFilePath = savedDocumentLocation & ctr.ToString
                                    If saveasPDFS Then
                                        fullFilePath += ".pdf"
                                    Else
                                        fullFilePath += ".doc"
                                    End If
                                    ctr += 1
                                End While
                                savedDocumentLocation = fullFilePath
                                If Functions.SaveRTFDocumentAs(masterCertifiedDocumentPath, savedDocumentLocation, IIf(saveasPDFS, 2, 1), erMsg) Then
                                    alDocPaths.Add(savedDocumentLocation)
                                End If  'Else will handle the error below
                            End If

                            ' Each prepared document's RTF starts with a hidden group of five
                            ' pipe-separated fields that identify its recipient, delivery method
                            ' and job item.
                            For Each doc As PrintDocument In pe.Documents

                                Dim rtf As String = File.ReadAllText(doc.FilePathRTF)
                                Dim stId As Integer
                                Dim SavedToRCMSuccess As Integer = 0

                                Dim filepathClient As String = doc.FilePathRTF
                                Dim filepathCustomer As String = doc.FilePathPDF

                                Dim pjj As New PrintLetterJobItem
                                Dim oType As ObjectTypes = ObjectTypes.Contact    'To handle error resulting in Nothing for CType, below (4/24/12).
                                ' Takes the text before the first "}", strips "{\rtf1\v{" and
                                ' braces, and splits on "|". Example: "{\rtf1\v{12|3|1|0|77}…"
                                ' gives stId 12 and iLi 77.
                                Dim elements() As String = rtf.Substring(0, rtf.IndexOf("}")).Replace("{\rtf1\v{", "").Replace("}", "").Split("|")
                                Dim deliveryType As DeliveryMethods
                                Dim iLi As Integer
                                ' With any other field count, stId and iLi stay 0, oType stays
                                ' Contact and deliveryType stays 0, so no result is recorded for
                                ' the document below.
                                If elements.Length = 5 Then
                                    stId = CInt(elements(0))
                                    oType = CInt(elements(1))  '<-- This line is where a nonsensical value resulting in a "nothing" reversal to ObjectTypes could have occurred.
                                    deliveryType = CInt(elements(2))
                                    iLi = CInt(elements(3))
                                    ' iLi ends up holding the fifth field, which is the job item
                                    ' id looked up next.
                                    iLi = CInt(elements(4))
                                End If

                                File.WriteAllText(doc.FilePathRTF, rtf)
                                ' Nothing when no job in the current batch has this JobID.
                                ' Conversion still runs below, but archiving, collation and email
                                ' are skipped.
                                pjj = GetJobItemFromID(iLi)

                                'The PDF doesn't exist yet and the RTF does.
                                If Functions.SaveRTFDocumentAs(doc.FilePathRTF, doc.FilePathPDF, 2, erMsg) AndAlso pjj IsNot Nothing Then
                                    Dim fiPDF As New FileInfo(doc.FilePathPDF)
                                    Functions.SaveDocToArchive1(fiPDF.DirectoryName & "\", fiPDF.Name, stId, ObjectTypes.Contact, pjj.ID, ObjectTypes.PrintLetterJobItem, pjj.TemplateID, SavedToRCMSuccess, erMsg)
                                End If

                                ' Starts as the letter PDF. It is replaced by the combined
                                ' letter-and-statement PDF when collation succeeds, and is used
                                ' only for the provider's client file.
                                Dim pathForTpOrLocal As String = doc.FilePathPDF

                                ' Collates only with a provider set, when the job asks for it and
                                ' a statement PDF exists for this contact. On success the
                                ' statement is marked consumed so the later statement loop does
                                ' not send it again. On failure the letter goes alone and the
                                ' statement remains for standalone submission.
                                If isDelinquencyProviderSet AndAlso pjj IsNot Nothing AndAlso pjj.CollateStatementsAndLetters _
                                AndAlso pjj.StatementPDFsByContactID IsNot Nothing AndAlso pjj.StatementPDFsByContactID.ContainsKey(stId) Then
                                    Dim combineErrorMessage As String = ""
                                    Dim statementPdfPath As String = pjj.StatementPDFsByContactID.Item(stId)
                                    Dim combineResult As String = Functions.MergeLetterAndStatementPDF(doc.FilePathPDF, statementPdfPath, combineErrorMessage)
                                    If combineResult <> "" Then
                                        pathForTpOrLocal = combineResult
                                        MarkStatementConsumed(statementPdfPath)
                                    Else
                                        If combineErrorMessage <> "" Then
                                            Dim pe As New ErrorReporting.PrintErrors
                                            pe.LogPrintError(ObjectTypes.PrintLetterJobItem, pjj.TemplateID, ErrorReporting.Enums.PrintingErrors.CouldNotCombineAccountStatement,
                                                             combineErrorMessage, "", gUsr.RefID, DT)
                                        End If
                                    End If
                                End If

                                ' A deliveryType of 0, as left by an unparsed header, records no
                                ' result for this document.
                                If deliveryType <> 0 Then
                                    Dim slr As New SendLetterResult(ObjectTypes.Contact, stId)
                                    ' Both email variants are recorded as Email. The attachment is
                                    ' always the letter PDF, never the combined one.
                                    If pjj IsNot Nothing AndAlso (deliveryType = DeliveryMethods.Email Or deliveryType = DeliveryMethods.EmailNotificationOnly) Then
                                        Dim emPDFPath As New List(Of String)
                                        Dim emAddr As String = "", emFName As String = ""
                                        Dim emMngr As String = "", emMngrEmail As String = "", emClntName As String = ""
                                        emPDFPath.Add(doc.FilePathPDF)
                                        slr.DeliveryMethod = DeliveryMethods.Email
                                        ' Fills the address, first name, manager, manager email
                                        ' and client name ByRef for the message and field codes.
                                        Functions.GetDelinquencyEmailParameters(oType, stId, pjj.ClientID, pjj.GroupID, emAddr, emFName, emMngr, emMngrEmail, emClntName)
                                        slr.Address = emAddr


                                        Dim emailCl As New EmailLibrary.Email(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), EmailLibrary.Email.EmailProviders.Default)

                                        ' Chooses between two send paths. The newer library parses
                                        ' the joined address string into recipients and
                                        ' substitutes the listed field codes, with the work order
                                        ' and violation codes left blank. Otherwise the older
                                        ' Functions.SendEmail is used. Both put failure text in
                                        ' erMsg.
                                        If EmailLibrary.Email.IsEmailBeta(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr)) Then
                                            Dim recipientIdentifiers = EmailRecipientList.FromJoined(emAddr)

                                            Dim attachmentPaths = New List(Of AttachmentHelper)()
                                            For Each path In emPDFPath
                                                attachmentPaths.Add(New AttachmentHelper(path))
                                            Next

                                            Dim fieldCodeHelpers As New List(Of EmailLibrary.Classes.FieldCodeHelper)
                                            fieldCodeHelpers.AddRange(New EmailLibrary.Classes.FieldCodeHelper() {
                                                New EmailLibrary.Classes.FieldCodeHelper("[Name]", emFName),
                                                New EmailLibrary.Classes.FieldCodeHelper("[Manager]", emMngr),
                                                New EmailLibrary.Classes.FieldCodeHelper("[ManagerEmail]", emMngrEmail),
                                                New EmailLibrary.Classes.FieldCodeHelper("[ClientName]", emClntName),
                                                New EmailLibrary.Classes.FieldCodeHelper("[WONum]", ""),
                                                New EmailLibrary.Classes.FieldCodeHelper("[WorkOrderNumber]", ""),
                                                New EmailLibrary.Classes.FieldCodeHelper("[ViolationNumber]", "")
                                            })

                                            slr.Success = emailCl.SendEmail(EmailLibrary.Email.EmailSettingTypes.DelinquencyNotice, False, recipientIdentifiers, Nothing,
                                                                        attachmentPaths, "", "", erMsg, fieldCodeHelpers, Nothing, False, -1, 0, Nothing)
                                        Else
                                            slr.Success = Functions.SendEmail(emAddr, "", "", New ArrayList, emPDFPath, EmailFactory.Email.Setting.EmailSettingTypes.DelinquencyNotice, erMsg)
                                        End If

                                        If slr.Success = False Then
                                            slr.FailReason = erMsg
                                            If deliveryType = DeliveryMethods.Email Then  'It's not "EmailNotificationOnly", so there was physical mail printed, too, that failed for unknown reason.
                                                ' Trims one trailing period before appending.
                                                ' Example: "Mailbox unavailable." becomes "Mailbox
                                                ' unavailable (printed instead).".
                                                slr.FailReason = IIf(slr.FailReason.EndsWith("."), slr.FailReason.Substring(0, slr.FailReason.Length - 1), slr.FailReason) & " (printed instead)."
                                            End If
                                        End If
                                    Else  'Physical print. If TP is set, then collect recipient information for later 3rd-party submission.
                                        slr.DeliveryMethod = 1
                                        ' Queuing for the provider needs the job item, contact and
                                        ' mailing address. The result is kept in
                                        ' tpCollectedResults so the submission outcome can update
                                        ' it.
                                        If isDelinquencyProviderSet AndAlso pjj IsNot Nothing _
                                        AndAlso doc.Contact IsNot Nothing AndAlso doc.MailingAddress IsNot Nothing Then
                                            tpCollectedClientFiles.Add(New ClientFile(pjj.ClientID, pathForTpOrLocal, doc.MailingAddress,
                                                                                      pjj.AccountNumber, doc.Contact))
                                            slr.Address = doc.MailingAddress.GetOneLineLong
                                            slr.Used3rdPartyPrinter = True
                                            slr.PrinterName = mDelinquencyTPPrinterName
                                            slr.Success = False 'Later, we will trigger the print job submission to set documents as successful.
                                            slr.SavedAsFile = False
                                            tpCollectedResults.Add(slr)
                                        ElseIf isDelinquencyProviderSet Then 'Missing 3rd-party TP information, so throw an error message on that line.
                                            slr.Success = False
                                            slr.FailReason = "Recipient information is missing; the document could not be queued for " & mDelinquencyTPPrinterName & "."
                                        Else 'Goes to the printer or file directory.
                                            ' Without a provider, the letter went out through the
                                            ' master document saved earlier, so it counts as
                                            ' successful here.
                                            slr.Success = True 'Either printed directly to the printer.
                                            slr.Address = ""
                                            slr.SavedAsFile = True 'Or file was saved to path as indicated.
                                        End If
                                    End If
                                    ' Created lazily because the caller may pass Nothing.
                                    If lLetterResults Is Nothing Then lLetterResults = New List(Of SendLetterResult)
                                    lLetterResults.Add(slr)
                                End If
                            Next  'For Each doc As PrintDocument In pe.Documents
                        End If
                    End If
                Next

                ' Runs once after all batches. Statements not consumed by collation are sent as
                ' standalone documents, but only those with a contact, an address and an existing
                ' PDF file.
                If isDelinquencyProviderSet Then
                    'Add statement PDFs as documents, since the statements were not combined with letters PDF (because letters were for one thing, while the 
                    'statement was for another and could be attached to any number of letters [all using different templates]).
                    For Each stmtSub As DelinquencyStatementSubmission In mHoaStatementSubmissions
                        If Not stmtSub.Consumed AndAlso stmtSub.Contact IsNot Nothing AndAlso stmtSub.Address IsNot Nothing _
                        AndAlso File.Exists(stmtSub.PdfPath) Then

                            'Add this file to the collection to be sent to printer.
                            tpCollectedClientFiles.Add(New ClientFile(stmtSub.ClientID, stmtSub.PDFPath, stmtSub.Address, stmtSub.UnitAccountNumber, stmtSub.Contact))

                            'Collect basic information in case we need to print locally, but assume all were sent to printer unless we learn otherwise.
                            'Create a result for this pdf.
                            Dim slr As New SendLetterResult(ObjectTypes.Contact, stmtSub.ContactID)
                            slr.DeliveryMethod = DeliveryMethods.Print
                            slr.TemplateName = "Account Statement"
                            slr.Address = stmtSub.Address.GetOneLineLong
                            slr.Used3rdPartyPrinter = True
                            slr.PrinterName = mDelinquencyTPPrinterName
                            slr.Success = False
                            tpCollectedResults.Add(slr)
                        End If
                    Next

                    ' All files collected across every batch go out in one submission. Exceptions
                    ' from PrintThis are caught so they become a failed result, not an aborted
                    ' run.
                    If tpCollectedClientFiles.Count > 0 Then  'We have physically mailed letters, so we need to send a printing job.
                        Dim pj As New PrintJob
                        Dim errorReport As String = ""
                        Dim errorResponse As String = ""

                        EventFactory.Factory.RaiseSetMainStatusText("Submitting " & tpCollectedClientFiles.Count & " document(s) to " & mDelinquencyTPPrinterName & "...")
                        Dim printThisResult As Boolean = False
                        Try  'Finally, with everything in their place, we can send the job to the printer.
                            printThisResult = pj.PrintThis(Global.ThirdPartyPrinting.Assignment.PrintJobTypes.CollectionLetter, tpCollectedClientFiles, False, mDelinquencyTPAssignment.ProviderOptions, gUsr, errorReport, errorResponse)
                        Catch printException As Exception
                            printThisResult = False
                            errorResponse = printException.GetBaseException().Message
                        End Try

                        ' The single outcome is applied to every collected result alike, since
                        ' there is no per-file status.
                        If printThisResult Then  'Job was successfully printed to the 3rd-party printer
                            For Each printSucccessResult As SendLetterResult In tpCollectedResults
                                printSucccessResult.Success = True
                            Next
                        Else  'Job failed. Notify user.
                            For Each printFailedResult As SendLetterResult In tpCollectedResults
                                printFailedResult.Success = False
                                printFailedResult.FailReason = errorResponse
                            Next
                            Dim pe As New ErrorReporting.PrintErrors
                            ' The template id is -1 because the submission spans many templates.
                            pe.LogPrintError(ObjectTypes.PrintLetterJobItem, -1, ErrorReporting.Enums.PrintingErrors.ThirdPartyFailedOnPrintJobSubmission, errorResponse, "", gUsr.RefID, DT)

                            Dim msgResponse As MsgBoxResult = MsgBox("The " & mDelinquencyTPPrinterName & " print job failed:" & vbNewLine & errorResponse & vbNewLine & vbNewLine & "Would you like to save the documents locally instead?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "3rd-Party Print Job Failed")
                            If msgResponse = MsgBoxResult.Yes Then
                                Dim saveLocalMsg As String = ""
                                ' Returns the saved location, which is offered for viewing later,
                                ' or "" with a message for the user.
                                Dim saveLocalPath As String = SaveThirdPartyDocumentsLocally(tpCollectedClientFiles, saveLocalMsg)
                                If saveLocalPath <> "" Then
                                    alDocPaths.Add(saveLocalPath)
                                    'since the documents were now saved locally, update the relevant output to reflect this change.
                                    For Each localSuccessResult As SendLetterResult In tpCollectedResults
                                        localSuccessResult.Success = True 'for local printing, this is the success variable
                                        localSuccessResult.Used3rdPartyPrinter = False  'prevents it from using the TP printer name
                                        localSuccessResult.PrinterName = ""
                                        localSuccessResult.SavedAsFile = True  'this removes the need for displaying the printer name
                                        localSuccessResult.FailReason = "" 'this removes the error response
                                    Next
                                Else
                                    If saveLocalMsg <> "" Then
                                        MsgBox(saveLocalMsg,
                                               MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    End If
                                End If
                            End If
                        End If

                        ' Provider results are appended after the per-document results, whether
                        ' they succeeded or failed.
                        If lLetterResults Is Nothing Then lLetterResults = New List(Of SendLetterResult)
                        lLetterResults.AddRange(tpCollectedResults)
                    End If
                End If

                ' Each saved path is opened in Explorer, quoted so that paths with spaces still
                ' work.
                If alDocPaths.Count > 0 Then
                    If MsgBox("Would you like to view letters now?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "View") = MsgBoxResult.Yes Then
                        For Each path As String In alDocPaths
                            Process.Start("explorer.exe", """" & path & """")
                        Next
                    End If
                End If
            Catch ex As Exception
                ' Results already added to lLetterResults stay there; only erMsg is replaced.
                erMsg = ex.Message
                Return False
            End Try
            ' True means the run finished. Individual save, email or submission failures are
            ' reported through the results and erMsg.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("PrintDelinquencyPrintJobs", {GetType(List(Of SendLetterResult)).MakeByRefType(), GetType(String).MakeByRefType(), GetType(Boolean)}), ex)
            Throw
        Finally
            Start.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("PrintDelinquencyPrintJobs", {GetType(List(Of SendLetterResult)).MakeByRefType(), GetType(String).MakeByRefType(), GetType(Boolean)}), Start.ElapsedMilliseconds, "Delinquency.Run Delinquency Process.Post")
        End Try
    End Function

    ''' <summary>
    ''' Gets the PrintLetterJobItem from the mCurrentPJItems collection with the ID of JobID.
    ''' </summary>
    ''' <param name="JobID">Integer containing the ID value of the PrintLetterJobItem instance to find.</param>
    ''' <returns>The matching PrintLetterJobItem, or Nothing if none matches.</returns>
    ''' <remarks></remarks>
    Private Function GetJobItemFromID(JobID As Integer) As PrintLetterJobItem
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("GetJobItemFromID", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Integer)}, Nothing), "Delinquency.Run Delinquency Process", New Object() {JobID}, False)
        Dim Start As Stopwatch = Stopwatch.StartNew
        Try
            ' A linear scan over the current batch only; the first matching JobID wins, and
            ' Nothing is returned when none matches.
            For Each printLetterJob In Me.mCurrentPJItems
                If printLetterJob.JobID = JobID Then
                    Return printLetterJob
                End If
            Next

            GetJobItemFromID = Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("GetJobItemFromID", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Integer)}, Nothing), ex)
            Throw
        Finally
            Start.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("GetJobItemFromID", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {GetType(Integer)}, Nothing), Start.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function

#End Region
End Class
