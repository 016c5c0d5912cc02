' Runs the later stages of a print run over the shared mDocuments list. The stages offer to view
' or edit each generated RTF letter, convert it to PDF and archive it, record results, attach
' finished PDFs to recipient records, and print address labels. The stages pass outcomes to each
' other through per-document state, chiefly IsGood and the Results list, when called in this
' order. EditAndSaveDocuments marks cancelled or failed documents not good. MarkAllSuccessful
' gives each good document a single success result, AttachDocumentsToRecipientRecords skips
' documents holding any failed result, and GenerateAddressLabels uses only good, non-email
' documents. Progress goes out through status events, and errors are logged through
' ErrorReporting.PrintErrors with a numeric code instead of being thrown.
Imports CaliberData
Imports CommonClasses
Imports Common_Objects
Imports CommonClasses.Classes
Imports SharedObjects
Imports StaticObjects.Classes

Imports System.IO
Imports System.Math
Imports DevExpress.XtraEditors
Imports EO.Pdf
Partial Public Class PrintEngine

#Region " Class Variables"

#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles
#End Region
#Region " Class Events "
#End Region

#Region " Functions for Printing "

    ''' <summary>
    ''' Asks the user whether to view or edit the letters, then converts each RTF to PDF and
    ''' archives it, recording failures on the document itself. Returns True once the loop finishes
    ''' even if some documents failed; callers must read IsGood, Results and cancelledCount for the
    ''' outcome.
    ''' </summary>
    Public Function EditAndSaveDocuments(Optional ByVal bSpecialPrompt As Boolean = False, Optional ByVal bDisableEditing As Boolean = False, Optional ByVal bIsBulkPrint As Boolean = False) As Boolean

        Dim result As MsgBoxResult

        Dim sSpecialMessage As String = ""
        ' With bDisableEditing set, the whole prompt block is skipped and result keeps its default
        ' value, which is neither Yes nor Cancel. That sends every document straight to
        ' conversion.
        If Not bDisableEditing Then

            If bSpecialPrompt Then
                sSpecialMessage = vbCrLf & vbCrLf & "Please keep in mind that any edits you make to this document will not be reflected back into Caliber."
            End If


            'Does the job have a maintenance problem or a violation?

            Dim JobHasMaintenanceProblem As Boolean = False
            Dim JobHasViolation As Boolean = False

            Try
                ' A maintenance problem takes precedence over a violation: the scan exits on the
                ' first one, while a violation only sets a flag. For jobs [Violation,
                ' Maintenance_Problem] the wording becomes "maintenance problem".
                For Each doc As PrintDocument In mDocuments

                    If doc.Job IsNot Nothing Then
                        If doc.Job.JobItemType = AlmeVo.Enums.ObjectTypes.Maintenance_Problem Then
                            JobHasMaintenanceProblem = True
                            Exit For
                        ElseIf doc.Job.JobItemType = AlmeVo.Enums.ObjectTypes.Violation Then
                            JobHasViolation = True
                        End If
                    End If

                Next

            Catch ex As Exception
                ' A failure while scanning is logged with code -100 and does not stop saving; the
                ' prompt wording then falls back to whatever flags were already set.
                Dim prntErr As New ErrorReporting.PrintErrors
                prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -100, ErrorReporting.Enums.PrintingErrors.Other_Error, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
            End Try


            Dim bgjiSingular As String = "item"
            If JobHasMaintenanceProblem Then
                bgjiSingular = "maintenance problem"
            ElseIf JobHasViolation Then
                bgjiSingular = "violation"
            End If

            ' Bulk printing asks no question and is treated as Yes, so every document is opened
            ' for editing. The special reminder is shown once as information instead.
            If bIsBulkPrint Then

                If bSpecialPrompt Then
                    MsgBox(
                        "Please keep in mind that any edits you make to this document will not be reflected back into Caliber.",
                        MsgBoxStyle.Information,
                        "View/Edit Letter" & IIf(mDocuments.Count = 1, "", "s"))
                End If

                result = MsgBoxResult.Yes

            Else

                ' Yes opens each document for editing, No converts without editing, and Cancel
                ' gives every document a cancelled result. Example: three documents for a
                ' violation read "There were 3 letters generated for this violation."
                result = MsgBox(
               "There " & IIf(mDocuments.Count = 1, "was ", "were ") & mDocuments.Count & " letter" &
               IIf(mDocuments.Count = 1, "", "s") & " generated for this " & bgjiSingular & ". " &
               "Would you like to View/Edit " & IIf(mDocuments.Count = 1, "this", "these") & " letter" &
               IIf(mDocuments.Count = 1, "", "s") & " now?" &
               sSpecialMessage, MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, "View/Edit Letter" &
               IIf(mDocuments.Count = 1, "", "s"))
            End If

        End If

        ' Editing happens only on an explicit Yes and never when editing is disabled.
        Dim bEditing As Boolean = (result = MsgBoxResult.Yes) And Not bDisableEditing

        ' Reset on each call. It counts documents whose edit failed or was cancelled and documents
        ' whose archive save failed.
        cancelledCount = 0

        Try
            Dim idx As Integer = 0

            For Each doc As PrintDocument In mDocuments

                idx = idx + 1

                ' Uses floating division, so document 1 of 3 reports 33.33 and document 3 of 3
                ' reports 100.
                RaiseEvent SaveDocuments_StatusChanged((idx * 100) / mDocuments.Count,
                    "Saving documents (" & idx & " of " & mDocuments.Count & ")")

                Dim edited As Boolean = False

                Dim errStr As String = ""
                Dim bNeedsResult As Boolean = False

                If bEditing Then
                    ' A False return from the editor fails only this document as EditCancelled;
                    ' the remaining documents are still processed.
                    If Not WordFunctions.ViewEditDocument(doc.FilePathRTF, errStr) Then
                        bNeedsResult = True
                    End If
                ElseIf result = MsgBoxResult.Cancel Then
                    errStr = "Document cancelled by user."
                    bNeedsResult = True
                End If

                If bNeedsResult Then

                    Dim pResult As New PrintResult
                    pResult.Success = False
                    pResult.FailureReason = errStr
                    pResult.FailureType = PrintResult.FailureTypes.EditCancelled
                    pResult.Address = doc.Address
                    pResult.Recipient = doc.Recipient
                    pResult.TemplateName = doc.Job.TemplateName

                    cancelledCount += 1

                    doc.Results.Add(pResult)
                    doc.IsGood = False

                    ' Here edited means the document already holds a failed result, so conversion
                    ' below is skipped. A successfully edited document leaves it False and is
                    ' converted.
                    edited = True

                End If

                If Not edited Then

                    ' The archive call gets the temp folder and only the PDF file name after the
                    ' last backslash, e.g. "C:\out\letter.pdf" gives "letter.pdf".
                    If WordFunctions.ConvertRTFToPDF(doc, errStr) Then

                        'Added 2009-01-28
                        'Attach the document to the recipient if possible
                        'This makes sure we have the document on file even if the job gets removed from the posse
                        If Not Functions.SaveDocToArchive(UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "temp\",
                                                          doc.FilePathPDF.Substring(doc.FilePathPDF.LastIndexOf("\") + 1),
                                                          doc.RefID, doc.RefType,
                                                          doc.Job.ID, doc.Job.JobItemType,
                                                          doc.Job.TemplateID,
                                                          doc.DocumentID, errStr) Then
                            ' The PDF exists but could not be archived, so the document is logged
                            ' with code -200, marked not good and counted as cancelled.
                            Dim prntErr As New ErrorReporting.PrintErrors
                            prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -200, ErrorReporting.Enums.PrintingErrors.Other_Error, errStr, "", gUsr.RefID, DT)

                            Dim pResult As New PrintResult
                            pResult.Success = False
                            pResult.FailureReason = errStr
                            pResult.FailureType = PrintResult.FailureTypes.Other
                            pResult.Address = doc.Address
                            pResult.Recipient = doc.Recipient
                            pResult.TemplateName = doc.Job.TemplateName

                            cancelledCount += 1

                            doc.Results.Add(pResult)
                            doc.IsGood = False

                        End If
                        'End Added
                    Else
                        ' A failed conversion is logged and shown to the user. The document gets
                        ' a failed result and is marked not good, but is not counted in
                        ' cancelledCount.
                        Dim prntErr As New ErrorReporting.PrintErrors
                        prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -300, ErrorReporting.Enums.PrintingErrors.Other_Error, errStr, "", gUsr.RefID, DT)
                        MsgBox(errStr, MsgBoxStyle.Exclamation, "Informational Message")

                        Dim pResult As New PrintResult
                        pResult.Success = False
                        pResult.FailureReason = errStr
                        pResult.FailureType = PrintResult.FailureTypes.Other
                        pResult.Address = doc.Address
                        pResult.Recipient = doc.Recipient
                        pResult.TemplateName = doc.Job.TemplateName

                        doc.Results.Add(pResult)
                        doc.IsGood = False
                    End If
                End If
            Next

            ' An exception anywhere in the loop is logged with code -400 and returns False,
            ' leaving later documents unprocessed.
            Return True
        Catch ex As Exception
            Dim prntErr As New ErrorReporting.PrintErrors
            prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -400, ErrorReporting.Enums.PrintingErrors.Other_Error, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Relays progress from tpj under PrintAndTransmitDocuments_StatusChanged, so listeners follow
    ''' a single event for the print and transmit stage.
    ''' </summary>
    Private Sub PrintDocuments_StatusChanged(ByVal percent As Decimal, ByVal status As String) Handles tpj.PrintDocuments_StatusChanged
        RaiseEvent PrintAndTransmitDocuments_StatusChanged(percent, status)
    End Sub

    ''' <summary>
    ''' Lets outside code post progress on the same event as the relayed tpj updates.
    ''' </summary>
    Public Sub UpdatePrintStatus(ByVal percent As Integer, ByVal status As String)
        RaiseEvent PrintAndTransmitDocuments_StatusChanged(percent, status)
    End Sub

    ''' <summary>
    ''' Replaces the results of each good document with one success entry describing a save with no
    ''' delivery. Documents not good keep their failed results.
    ''' </summary>
    Public Function MarkAllSuccessful() As Boolean
        Try
            Dim idx As Integer = 0
            For Each doc As PrintDocument In mDocuments
                If doc.IsGood Then
                    Dim result As New PrintResult
                    ' Earlier results for a good document are discarded, not appended to.
                    doc.Results = New List(Of PrintResult)
                    result.Success = True
                    result.DeliveryMethod = AlmeVo.Enums.DeliveryMethods.none
                    result.Recipient = doc.Recipient
                    result.Address = "Saved only (Not printed Or emailed)"
                    result.TemplateName = doc.Job.TemplateName
                    result.Used3rdPartyPrinter = False
                    doc.Results.Add(result)
                End If
                idx += 1
                ' Raised for every document, good or not, so progress reaches 100 at the last one.
                RaiseEvent MarkSuccessfulDocuments_StatusChanged((idx * 100) / mDocuments.Count, "Mark successful document " & idx & " Of " & mDocuments.Count)

            Next
        Catch ex As Exception
            Dim prntErr As New ErrorReporting.PrintErrors
            prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -1, ErrorReporting.Enums.PrintingErrors.Mark_Successful, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
        End Try
        ' Always returns True; an exception is only logged and stops marking the remaining
        ' documents.
        Return True
    End Function

    ''' <summary>
    ''' Creates a stored Document record pointing at each PDF whose results contain no failure,
    ''' linked to the item found from the recipient. Returns False only when an exception ends the
    ''' loop.
    ''' </summary>
    Public Function AttachDocumentsToRecipientRecords() As Boolean

        Try
            For Each doc As PrintDocument In mDocuments

                Dim Success As Boolean = False

                Dim ErrorString As String = ""

                ' Success is set by the first failed result, so it really records that a failure
                ' exists.
                For Each result As PrintResult In doc.Results

                    If Not result.Success Then
                        Success = True
                        Exit For
                    End If

                Next

                ' A document with an empty Results list also passes this check and is attached.
                If Not Success Then
                    Dim newDoc As New Document()
                    newDoc.AddedBy = CStr(gUsr.DisplayFL)
                    newDoc.CreatedBy = gUsr.RefID

                    newDoc.DocPath = doc.FilePathPDF

                    ' Titles read as today's short date, a dash, then the template name.
                    newDoc.DocTitle = Today.ToShortDateString & " - " & doc.Job.TemplateName
                    newDoc.TemplateID = doc.Job.TemplateID

                    newDoc.Extension = "pdf"

                    ' The item is looked up from the recipient's RefID and RefType.
                    newDoc.ItemID = Functions.GetItemIDFromRecipientID(doc.RefID, doc.RefType, newDoc.ItemType)

                    newDoc.UniqueName = doc.FilePathPDF

                    newDoc.GetDocType()

                    newDoc.Save(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), ErrorString)

                    newDoc = Nothing
                End If

                ' Save problems come back through ErrorString and are logged per document without
                ' stopping the loop.
                If ErrorString <> "" Then
                    Dim prntErr As New ErrorReporting.PrintErrors
                    prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -1, ErrorReporting.Enums.PrintingErrors.Attach_Document, ErrorString, "", gUsr.RefID, DT)
                End If

            Next

            Return True
        Catch ex As Exception
            Dim prntErr As New ErrorReporting.PrintErrors
            prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -1, ErrorReporting.Enums.PrintingErrors.Attach_Document, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
            Return False
        End Try

    End Function

#End Region

#Region " Functions for generating address labels "

    ''' <summary>
    ''' Collects address-label rows for good, non-email documents, writes them to a temp text file
    ''' in the label format, and hands the file to WordFunctions.PrintLabels. Returns False, after
    ''' telling the user, when no labels result or writing or printing fails.
    ''' </summary>
    Public Function GenerateAddressLabels(labelSet As LabelSetting) As Boolean

        Try



            ' Set Default ErrorString
            Dim ErrorStr As String = ""

            ' Label to print

            Dim addressLabelsToPrint As New List(Of AddLabelInfo)

            ' Do For Each Primary Doc for print
            Dim sSQL As String = ""

            For Each doc As PrintDocument In mDocuments

                ' Documents sent by email need no label, and documents marked not good are left
                ' out.
                If doc.DeliveryMethod <> AlmeVo.Enums.DeliveryMethods.email AndAlso doc.IsGood Then


                    ' Set Label Dataset

                    Dim labelDS As New DataSet

                    ' Set select Type based on Ref Type

                    Select Case doc.RefType

                        Case AlmeVo.Enums.ObjectTypes.UnitContactJunction

                            Dim unitID As Integer = 0


                            ' unitID stays 0 for other job types and for maintenance problems not
                            ' attached to a unit.
                            Select Case doc.Job.JobItemType

                                Case AlmeVo.Enums.ObjectTypes.Violation

                                    unitID = CType(doc.Job.Tag, Common_Objects.Violation).UnitID

                                Case AlmeVo.Enums.ObjectTypes.Maintenance_Problem

                                    If CType(doc.Job.Tag, Common_Objects.MaintenanceProblem).RefType = AlmeVo.Enums.ObjectTypes.Unit Then
                                        unitID = CType(doc.Job.Tag, Common_Objects.MaintenanceProblem).RefID
                                    End If

                            End Select

                            ' The third procedure argument is always 0.
                            sSQL = "EXEC GetAddressLabelInfoForContactID2 " & AlmeVo.xNullFunctions.iNull(doc.RefID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(unitID, 1, True) & ", 0"

                            ' A failed query is logged, and this document contributes no labels;
                            ' the loop goes on.
                            If DT.SelectFill(sSQL, "ALI", labelDS, ErrorStr) Then
                                For Each jRow As DataRow In labelDS.Tables("ALI").Rows
                                    addressLabelsToPrint.Add(New AddLabelInfo(jRow, False))
                                Next
                            Else
                                Dim prntErr As New ErrorReporting.PrintErrors
                                prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -1, ErrorReporting.Enums.PrintingErrors.Print_Labels_Failure, ErrorStr, "", gUsr.RefID, DT)
                            End If

                        ' Every returned row becomes a label.
                        Case AlmeVo.Enums.ObjectTypes.ClientContact

                            sSQL = "EXEC [GetAddressLabelInfoForClientContactID] " &
                                AlmeVo.xNullFunctions.iNull(doc.RefID, 1, True)

                            If DT.SelectFill(sSQL, "ClientContacts", labelDS, ErrorStr) Then
                                For Each jRow As DataRow In labelDS.Tables("ClientContacts").Rows
                                    addressLabelsToPrint.Add(New AddLabelInfo(jRow, False))
                                Next
                            Else
                                Dim prntErr As New ErrorReporting.PrintErrors
                                prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -1, ErrorReporting.Enums.PrintingErrors.Print_Labels_Failure, ErrorStr, "", gUsr.RefID, DT)
                            End If

                        Case AlmeVo.Enums.ObjectTypes.Vendor

                            sSQL = "EXEC [GetAddressLabelInfoForVendorID] " &
                                AlmeVo.xNullFunctions.iNull(doc.RefID, 1, True)

                            If DT.SelectFill(sSQL, "Vendors", labelDS, ErrorStr) Then
                                For Each jRow As DataRow In labelDS.Tables("Vendors").Rows
                                    addressLabelsToPrint.Add(New AddLabelInfo(jRow, False))
                                    ' Only the first vendor row becomes a label.
                                    Exit For
                                Next
                            Else
                                Dim prntErr As New ErrorReporting.PrintErrors
                                prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -1, ErrorReporting.Enums.PrintingErrors.Print_Labels_Failure, ErrorStr, "", gUsr.RefID, DT)
                            End If

                    End Select

                End If

            Next

            If addressLabelsToPrint.Count > 0 Then

                'Need to have a special "temp" file for labels

                Dim FilePath As String = ""
                Dim fs As FileStream = Nothing
                Dim sw As StreamWriter = Nothing
                Dim bLooking As Boolean = True
                Dim counter As Integer = 0

                ' Tries tempLabels.txt, then tempLabels1.txt, tempLabels2.txt and so on, deleting
                ' any existing file first. If the attempt at counter 21 also fails, the method
                ' gives up, so at most 22 names are tried.
                While bLooking
                    Try
                        FilePath = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "tempLabels" & IIf(counter = 0, "", counter.ToString) & ".txt"
                        If System.IO.File.Exists(FilePath) Then
                            File.Delete(FilePath)
                        End If

                        fs = New FileStream(FilePath, FileMode.Create, FileAccess.ReadWrite)
                        sw = New StreamWriter(fs)
                        bLooking = False

                    Catch ex As Exception
                        If counter > 20 Then

                            Dim prntErr As New ErrorReporting.PrintErrors
                            prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -1, ErrorReporting.Enums.PrintingErrors.Print_Labels_Failure, ex.ToString, ex.StackTrace, gUsr.RefID, DT)
                            ErrorStr = ex.Message
                            MsgBox("Labels failed To print For the following reason:  " & ErrorStr, MsgBoxStyle.Exclamation, "Address Label Failure")

                            Return False

                        End If

                    End Try
                    ' Also runs after a successful open, which is harmless because the loop ends
                    ' there.
                    counter += 1
                End While

                If sw Is Nothing Then
                Else
                    'write the header
                    sw.WriteLine(labelSet.GetFormatHeader())

                    'write rows
                    Dim line As String
                    For Each jRow As AddLabelInfo In addressLabelsToPrint
                        line = jRow.GetTextLine(labelSet)
                        ' Skips empty lines and lines made only of separators, e.g. "| |" becomes
                        ' blank after removing pipes and trimming.
                        If line IsNot Nothing AndAlso line.Replace("|", "").Trim.Length > 0 Then
                            sw.WriteLine(line)
                        End If
                    Next

                    ' The writer is closed before printing so the file is complete on disk.
                    sw.Flush()
                    sw.Close()
                    sw = Nothing
                    fs = Nothing

                    ' Forces a collection, waits for finalizers and pumps pending UI messages
                    ' before the label file is handed to WordFunctions.PrintLabels.
                    GCwrap.Collect()
                    GCwrap.WaitForPendingFinalizers()
                    Application.DoEvents()

                    If WordFunctions.PrintLabels(FilePath, labelSet, ErrorStr) Then
                    Else

                        Dim prntErr As New ErrorReporting.PrintErrors
                        prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -1, ErrorReporting.Enums.PrintingErrors.Print_Labels_Failure, ErrorStr, "", gUsr.RefID, DT)

                        'Error. We need to report it.
                        MsgBox("Labels failed to print for the following reason:  " & ErrorStr, MsgBoxStyle.Exclamation, "Address Label Failure")

                        Return False

                    End If
                End If
            Else
                ' Reached when no document produced a label row, e.g. all were emailed or not
                ' good.
                MsgBox("No labels were generated using the selected options.", MsgBoxStyle.Exclamation, "Address Label Failure")
                Return False
            End If
            Return True
        Catch ex As Exception

            Dim prntErr As New ErrorReporting.PrintErrors
            prntErr.LogPrintError(AlmeVo.Enums.ObjectTypes.Unknown, -1, ErrorReporting.Enums.PrintingErrors.Print_Labels_Failure, ex.ToString, ex.StackTrace, gUsr.RefID, DT)

            Return False
        End Try

    End Function

#End Region

End Class
