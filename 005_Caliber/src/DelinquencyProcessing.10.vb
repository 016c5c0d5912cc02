' Drives the printing, merging and third-party output steps of the delinquency run, and builds the
' action and statement-submission objects that feed them. Two background workers do the slow work:
' bwPrepPrinting generates documents from mCurrentPJItems through pe, and bwMerge combines
' pe.Documents into master files while relaying per-document progress to fStatus. Both workers
' finish in one shared completion handler that closes the status form. The helpers share
' form-level state: the third-party printer fields filled by ResolveDelinquencyThirdPartyPrinter,
' and mHoaStatementSubmissions, whose entries BuildStatementSubmission-style objects represent and
' MarkStatementConsumed flags by file path. Every method follows the same timing wrapper: log
' entry, time the body, log and rethrow any fault, and log elapsed milliseconds in Finally.
Imports System.Reflection
Imports Caliber.LoggingService.MethodTimeLogger
Imports Caliber.Common_Objects
Imports Caliber.Common_Objects.FormOperations
Imports Caliber.Common_Objects.ListOperations
Imports Caliber.CommonClasses.Enumerators
Imports Caliber.Delinquency.Constants
Imports Caliber.Delinquency.Constants.DaysOut
Imports Caliber.Delinquency.Functions
Imports Caliber.SharedObjects.Enumerators
Imports DevExpress.XtraEditors.DXErrorProvider
Imports AlmeVo.xDateFunctions
Imports AlmeVo.xMath
Imports AlmeVo.xNullFunctions
Imports AlmeVo.xStringFunctions
Imports AlmeVo.xTableFunctions

Partial Public Class DelinquencyProcessing

#Region " Print Processing "

    Private Sub bwPrepPrinting_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) _
        Handles bwPrepPrinting.DoWork
        ' Every method in this class uses this envelope: Enter records the arguments, the
        ' Stopwatch times the body, Fault logs an exception before rethrowing it unchanged, and
        ' Finally logs the elapsed time whether the body returned or threw.
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("bwPrepPrinting_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim sError As String
        Dim sStatus As String
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The two strings start empty so GenerateDocuments has defined values to fill; sError
            ' is what the user sees if generation reports failure.
            sError = ""
            sStatus = ""
            ' The result is kept in the form-level bPrintPrepSuccess so code running after the
            ' worker can decide whether to continue; the trailing False, 0D, 0D are passed as
            ' fixed values on every call.
            bPrintPrepSuccess = pe.GenerateDocuments(mCurrentPJItems, sError, sStatus, False, 0D, 0D)
            If Not bPrintPrepSuccess Then
                ' A False result is reported to the user here rather than thrown, so the worker
                ' completes normally and the completion handler still closes the status form.
                MsgBox(sError, vbExclamation, "Print Preparation Error")
            End If
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("bwPrepPrinting_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("bwPrepPrinting_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves both bwPrepPrinting and bwMerge, so whichever worker ends last in a run
    ''' closes fStatus; anything that must happen after only one of them needs its own handler.
    ''' </summary>
    Private Sub bwPrepPrinting_RunWorkerCompleted(sender As System.Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
        Handles bwPrepPrinting.RunWorkerCompleted, bwMerge.RunWorkerCompleted
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("bwPrepPrinting_RunWorkerCompleted", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Called for both normal and failed completion; e.Error is not inspected, so a worker
            ' exception is not surfaced here beyond what the worker itself logged.
            fStatus.Close()
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("bwPrepPrinting_RunWorkerCompleted", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("bwPrepPrinting_RunWorkerCompleted", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.RunWorkerCompletedEventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

#End Region

#Region " Delinquency Actions "

    ''' <summary>
    ''' Receives Functions.DocumentMerged callbacks during bwMerge_DoWork and turns them into a
    ''' percentage plus a status message for the worker's progress channel.
    ''' </summary>
    Private Sub DocumentMerged(index As Int32, total As Int32)
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("DocumentMerged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Int32), GetType(Int32)}, Nothing), "Delinquency.Run Delinquency Process", New Object() {index, total}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The percentage is floating division rounded by CInt with banker's rounding: index 3
            ' of total 8 gives 37.5, reported as 38; index 8 of 8 gives 100. A total of zero
            ' yields infinity or NaN, CInt throws OverflowException, and the catch logs and
            ' rethrows it. ReportProgress requires the worker to allow progress reporting.
            bwMerge.ReportProgress(CInt(index * 100 / total), "Merging Documents (" & index & " of " & total & ")" & vbCrLf & vbCrLf & "Please wait...")
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("DocumentMerged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Int32), GetType(Int32)}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("DocumentMerged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Int32), GetType(Int32)}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    Private Sub bwMerge_DoWork(sender As System.Object, e As System.ComponentModel.DoWorkEventArgs) _
        Handles bwMerge.DoWork
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("bwMerge_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Subscribing only for the duration of the merge keeps DocumentMerged callbacks tied
            ' to this worker's progress bar.
            AddHandler Functions.DocumentMerged, AddressOf DocumentMerged

            ' Merges every document in pe.Documents into the master document paths held by the
            ' form; the per-document callbacks above fire while this call runs.
            Functions.MergeDelinquencyRTFDocuments(pe.Documents, masterDocumentPath1, masterCertifiedDocumentPath, False)

            ' The handler is detached on success here and on failure in the catch below, so
            ' repeated runs never stack subscriptions and report each document more than once.
            RemoveHandler Functions.DocumentMerged, AddressOf DocumentMerged
        Catch exFault As Exception
            RemoveHandler Functions.DocumentMerged, AddressOf DocumentMerged
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("bwMerge_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("bwMerge_DoWork", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.DoWorkEventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the thread that owns the worker, which is why it can touch fStatus controls
    ''' directly; only UserState text is shown and e.ProgressPercentage is not used.
    ''' </summary>
    Private Sub bwMerge_ProgressChanged(sender As System.Object, e As System.ComponentModel.ProgressChangedEventArgs) _
        Handles bwMerge.ProgressChanged
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("bwMerge_ProgressChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.ProgressChangedEventArgs)}, Nothing), "Delinquency.Run Delinquency Process", New Object() {sender, e}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' UserState is always the message string built in DocumentMerged, for example "Merging
            ' Documents (3 of 8)" followed by two line breaks and "Please wait...".
            fStatus.lblMessage.Text = e.UserState.ToString()
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("bwMerge_ProgressChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.ProgressChangedEventArgs)}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("bwMerge_ProgressChanged", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(System.ComponentModel.ProgressChangedEventArgs)}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Packages one delinquency step into a DelinquencyAction without saving it; the delinquency
    ''' and batch IDs go through the constructor and every other argument maps one-to-one to a
    ''' property. Callers that omit the last argument get uncollated letters and statements.
    ''' </summary>
    Private Function CreateDelinquencyAction(iDelinquencyID As Int32, _
                                      sAction As String, _
                                      dActionDate As Date, _
                                      atActionType As AlmeVo.Enums.DelinquencyActions, _
                                      bSendLetter As Boolean, _
                                      bOverrideMailMatrix As Boolean, _
                                      bSendStatement As Boolean, _
                                      bSendToAllUnitAddressess As Boolean, _
                                      iStageID As Int32, _
                                      iTemplateID As Int32, _
                                      MailingType As AlmeVo.Enums.DelinquencyMailingTypes, _
                                      iBatchID As Int32, _
                                      Optional bCollateStatementsAndLetters As Boolean = False) As DelinquencyAction
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("CreateDelinquencyAction", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Int32), GetType(String), GetType(Date), GetType(AlmeVo.Enums.DelinquencyActions), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(Int32), GetType(Int32), GetType(AlmeVo.Enums.DelinquencyMailingTypes), GetType(Int32), GetType(Boolean)}, Nothing), "Delinquency.Run Delinquency Process", New Object() {iDelinquencyID, sAction, dActionDate, atActionType, bSendLetter, bOverrideMailMatrix, bSendStatement, bSendToAllUnitAddressess, iStageID, iTemplateID, MailingType, iBatchID, bCollateStatementsAndLetters}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The IDs are fixed at construction, so changing which delinquency or batch an action
            ' belongs to means creating a new object rather than setting a property.
            Dim DA As New DelinquencyAction(iDelinquencyID, iBatchID)
            DA.Action = sAction
            DA.ActionDate = dActionDate
            DA.ActionType = atActionType
            DA.SendLetter = bSendLetter
            DA.OverrideMailMatrix = bOverrideMailMatrix
            DA.SendStatement = bSendStatement
            DA.SendToAllUnitAddressess1 = bSendToAllUnitAddressess
            DA.CollateStatementsAndLetters1 = bCollateStatementsAndLetters
            DA.StageID = iStageID
            DA.TemplateID = iTemplateID
            DA.MailingType = MailingType
            Return DA
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("CreateDelinquencyAction", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Int32), GetType(String), GetType(Date), GetType(AlmeVo.Enums.DelinquencyActions), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(Int32), GetType(Int32), GetType(AlmeVo.Enums.DelinquencyMailingTypes), GetType(Int32), GetType(Boolean)}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("CreateDelinquencyAction", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Int32), GetType(String), GetType(Date), GetType(AlmeVo.Enums.DelinquencyActions), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(Boolean), GetType(Int32), GetType(Int32), GetType(AlmeVo.Enums.DelinquencyMailingTypes), GetType(Int32), GetType(Boolean)}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function


#End Region

#Region " Delinquency 3rd Party Printing "

    ''' <summary>
    ''' Decides whether delinquency letters go to a third-party print provider, leaving the chosen
    ''' printer name, edit permission and assignment in form fields for later steps, and returns
    ''' True only when a usable provider was found.
    ''' </summary>
    Private Function ResolveDelinquencyThirdPartyPrinter() As Boolean
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("ResolveDelinquencyThirdPartyPrinter", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), "Delinquency.Run Delinquency Process", False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' The three fields are reset first so a previous run's printer or assignment cannot
            ' leak into this one when the check below fails or returns False.
            mDelinquencyTPPrinterName = ""
            mDelinquencyTPAllowUserEdit = False
            mDelinquencyTPAssignment = Nothing

            Try
                ' The printer name and edit flag are passed in as arguments for the status call to
                ' fill; an assignment is looked up only when that call returns True.
                If ThirdPartyPrinting.Status.DelinquencyLetters(mDelinquencyTPPrinterName, mDelinquencyTPAllowUserEdit) Then
                    'use 3rd party printing
                    mDelinquencyTPAssignment = (New ThirdPartyPrinting.Functions).GetAssignmentFromJobType(ThirdPartyPrinting.Assignment.PrintJobTypes.Delinquency)
                End If
            Catch ex As Exception
                ' Any failure while checking or fetching the assignment is logged as a third-party
                ' printing issue against a delinquency object with ID -1, since no single record
                ' is involved, and then swallowed so the run falls back to normal printing.
                Call (New ErrorReporting.PrintErrors).LogPrintError(AlmeVo.Enums.ObjectTypes.Delinquency, -1, _
                                                               ErrorReporting.Enums.PrintingErrors.ThirdPartyPrintingIssue, _
                                                               ex.ToString, ex.StackTrace, SharedObjects.Globals.gUsr.RefID, Globals.DT)
                ' Clearing the assignment after an error guarantees the return below is False even
                ' if the lookup had partly succeeded.
                mDelinquencyTPAssignment = Nothing
            End Try

            ' Both the assignment and its Provider must exist; an assignment with no provider
            ' counts the same as none. AndAlso stops the Provider access when the assignment is
            ' Nothing.
            Return mDelinquencyTPAssignment IsNot Nothing AndAlso mDelinquencyTPAssignment.Provider IsNot Nothing
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("ResolveDelinquencyThirdPartyPrinter", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("ResolveDelinquencyThirdPartyPrinter", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function

#End Region

#Region " Collate Statements and Letters "

    'Returns True if any processed unit (new or existing) sends both a letter and a statement without collating them
    Private Function HasUncollatedLetterAndStatement(arDelinquencyUnits As ArrayList) As Boolean
        ' Scans new items first, then existing items, per unit group, and stops at the first
        ' match; an empty list, or one where no checked item sends both documents uncollated,
        ' returns False.
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("HasUncollatedLetterAndStatement", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(ArrayList)}, Nothing), "Delinquency.Run Delinquency Process", New Object() {arDelinquencyUnits}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            For Each odu As Delinquency.DelinquencyUnitItems In arDelinquencyUnits
                For Each du As Delinquency.DelinquencyUnit In odu.NewDelinquencyItems
                    ' All four conditions must hold: an item not checked for processing never
                    ' counts, nor does one sending only a letter or only a statement, nor one that
                    ' collates them. Example: checked, letter and statement on, collate off gives
                    ' True.
                    If du.ProcessCBValue AndAlso du.SendLetterProperty AndAlso du.SendStatement AndAlso Not du.CollateStatementsAndLetters1 Then
                        Return True
                    End If
                Next

                For Each eui As Delinquency.ExistingDelinquencyUnitItem In odu.ExistingDelinquencyItems
                    ' Same test applied to already-existing delinquency items, so a batch that
                    ' only continues existing cases can still trigger the result.
                    If eui.ProcessCBValue AndAlso eui.SendLetterProperty AndAlso eui.SendStatement AndAlso Not eui.CollateStatementsAndLetters1 Then
                        Return True
                    End If
                Next
            Next
            Return False
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("HasUncollatedLetterAndStatement", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(ArrayList)}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("HasUncollatedLetterAndStatement", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(ArrayList)}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Flags every queued statement submission whose PDF path matches, so a statement folded into
    ''' another document is not also submitted on its own.
    ''' </summary>
    Private Sub MarkStatementConsumed(pdfPath As String)
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("MarkStatementConsumed", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String)}, Nothing), "Delinquency.Run Delinquency Process", New Object() {pdfPath}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            For Each s As DelinquencyStatementSubmission In mHoaStatementSubmissions
                ' Matching is ordinal and ignores case, so paths differing only in letter case
                ' match; all duplicates are flagged rather than just the first, and an unknown
                ' path changes nothing.
                If String.Equals(s.PdfPath, pdfPath, StringComparison.OrdinalIgnoreCase) Then
                    s.Consumed = True
                End If
            Next
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("MarkStatementConsumed", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String)}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("MarkStatementConsumed", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(String)}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one statement submission for a unit: IDs and account number come from the arguments
    ''' and unit item, and the mailing name and address come from the owner columns of the supplied
    ''' row.
    ''' </summary>
    Private Function BuildStatementSubmission(rr As DataRow, clientID As Integer, dui As Delinquency.DelinquencyUnitItems, pdfPath As String) As DelinquencyStatementSubmission
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("BuildStatementSubmission", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(DataRow), GetType(Integer), GetType(Delinquency.DelinquencyUnitItems), GetType(String)}, Nothing), "Delinquency.Run Delinquency Process", New Object() {rr, clientID, dui, pdfPath}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            'Build the submission with the owner's address and contact taken from the row
            Dim nfs As New DelinquencyStatementSubmission
            nfs.ClientID = clientID
            ' A null or missing-value ContactID becomes 0, and that same value is copied to the
            ' Contact object below.
            nfs.ContactID = CInt(iNull(rr("ContactID"), 0, True))
            nfs.UnitAccountNumber = sNull(dui.UnitAccountNumber, 0, True)
            nfs.PdfPath = pdfPath

            ' The homeowner name on the unit is the fallback; a non-empty r_DisplayName in the row
            ' replaces it. The column check lets rows without that column still work.
            Dim sname As String = sNull(dui.HomeownerName, 0, True)
            If rr.Table.Columns.Contains("r_DisplayName") AndAlso sNull(rr("r_DisplayName"), 0, True) <> "" Then
                sname = sNull(rr("r_DisplayName"), 0, True)
            End If

            ' Country is the only address column treated as optional; when absent it stays an
            ' empty string.
            Dim sCountry As String = ""
            If rr.Table.Columns.Contains("r_Country") Then
                sCountry = sNull(rr("r_Country"), 0, True)
            End If

            Dim ons As New CommonClasses.Address
            ons.Name = sname
            ' These address columns are read without a Contains check, so the row must carry
            ' r_InCareOf, r_UnitNumber, r_Address1, r_Address2, r_City, r_State and r_ZipCode or
            ' the DataRow indexer throws and the fault is logged and rethrown.
            ons.InCareOf = sNull(rr("r_InCareOf"), 0, True)
            ons.UnitNumber = sNull(rr("r_UnitNumber"), 0, True)
            ons.Address1 = sNull(rr("r_Address1"), 0, True)
            ons.Address2 = sNull(rr("r_Address2"), 0, True)
            ons.City = sNull(rr("r_City"), 0, True)
            ons.State = sNull(rr("r_State"), 0, True)
            ons.Zip = sNull(rr("r_ZipCode"), 0, True)
            ons.Country = sCountry
            nfs.Address = ons

            ' The Contact is created with connection parameters from the global data settings and
            ' current user, then filled from the Address just built so both views of the recipient
            ' hold identical values.
            Dim cont As New CommonClasses.Contact(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
            cont.ContactID = nfs.ContactID
            cont.DisplayName = sname
            cont.InCareOf = ons.InCareOf
            cont.UnitNumber = ons.UnitNumber
            cont.Address1 = ons.Address1
            cont.Address2 = ons.Address2
            cont.City = ons.City
            cont.State = ons.State
            cont.ZipCode = ons.Zip
            cont.Country = ons.Country
            nfs.Contact = cont

            Return nfs
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("BuildStatementSubmission", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(DataRow), GetType(Integer), GetType(Delinquency.DelinquencyUnitItems), GetType(String)}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("BuildStatementSubmission", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(DataRow), GetType(Integer), GetType(Delinquency.DelinquencyUnitItems), GetType(String)}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function

    ''' <summary>
    ''' Lets the user save all third-party output files as one merged PDF in a chosen folder. It
    ''' returns the saved path on success and an empty string otherwise; erMsg is set only on the
    ''' no-documents and error paths, and cancelling leaves it as passed in.
    ''' </summary>
    Private Function SaveThirdPartyDocumentsLocally(files As List(Of ThirdPartyPrinting.ClientFile), ByRef erMsg As String) As String
        LoggingService.MethodTimeLogger.Enter(GetType(DelinquencyProcessing).GetMethod("SaveThirdPartyDocumentsLocally", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(List(Of ThirdPartyPrinting.ClientFile)), GetType(String).MakeByRefType()}, Nothing), "Delinquency.Run Delinquency Process", New Object() {files, erMsg}, False)
        Dim swTimer As Stopwatch = Stopwatch.StartNew()
        Try
            ' This inner Try turns every failure, including dialog, PDF and file errors, into an
            ' erMsg text and an empty return, so the outer fault logger only sees errors thrown
            ' outside it.
            Try
                ' Using disposes the options dialog on every exit, including the early returns
                ' below.
                Using fOptions As New frmDelPrintOptions()
                fOptions.ShowInTaskbar = True
                ' Any result other than OK, such as closing or cancelling the dialog, ends the
                ' method quietly with an empty path.
                If fOptions.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                    Return ""
                End If

                Dim mergedDoc As EO.Pdf.PdfDocument = Nothing
                ' Files that no longer exist on disk are skipped silently. The first existing file
                ' opens the document; each later one is merged with everything so far. For files A
                ' (missing), B and C the result is B, then B merged with C.
                For Each cf As ThirdPartyPrinting.ClientFile In files
                    If IO.File.Exists(cf.File) Then
                        If mergedDoc Is Nothing Then
                            mergedDoc = New EO.Pdf.PdfDocument(cf.File)
                        Else
                            mergedDoc = EO.Pdf.PdfDocument.Merge(New EO.Pdf.PdfDocument() {mergedDoc, New EO.Pdf.PdfDocument(cf.File)})
                        End If
                    End If
                Next

                ' Reaching here with no document means the list was empty or none of its files
                ' existed.
                If mergedDoc Is Nothing Then
                    erMsg = "There are no documents to save."
                    Return ""
                End If

                ' The name is Delinquency_ plus date and time down to milliseconds, so two saves
                ' into the same folder within one second still get different names; the folder
                ' path is used as given and joined with a backslash.
                Dim sFullPath As String = fOptions.FolderPath & "\Delinquency_" & DateTime.Now.ToString("yyyyMMdd_HHmmssfff") & ".pdf"
                mergedDoc.Save(sFullPath)
                Return sFullPath
                End Using
            Catch ex As Exception
                erMsg = "The documents could not be saved locally: " & ex.Message
                Return ""
            End Try
        Catch exFault As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(DelinquencyProcessing).GetMethod("SaveThirdPartyDocumentsLocally", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(List(Of ThirdPartyPrinting.ClientFile)), GetType(String).MakeByRefType()}, Nothing), exFault)
            Throw
        Finally
            swTimer.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(DelinquencyProcessing).GetMethod("SaveThirdPartyDocumentsLocally", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(List(Of ThirdPartyPrinting.ClientFile)), GetType(String).MakeByRefType()}, Nothing), swTimer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function


End Class
