''' <summary>
''' Acts as an application-wide message hub: each member is a Shared event paired with a public
''' Shared method whose only job is to raise it, so any code can signal or request something without
''' holding a reference to whoever answers. Subscribers attach with AddHandler to the class itself,
''' and each raise runs those handlers synchronously on the calling thread, in subscription order,
''' before returning. Events with ByRef parameters work as call-and-reply: a handler writes results
''' such as a dialog result or chosen items into them, and the raiser's caller reads them back after
''' the call. No state is kept beyond the handler lists, so nothing here checks call order or
''' whether anyone is listening.
''' </summary>
Public Class Factory
    ''' <summary>
    ''' A Shared event holds its handler list for as long as the class is loaded, so a subscriber
    ''' stays reachable until it calls RemoveHandler; this holds for every event below.
    ''' </summary>
    Public Shared Event GlobalEvent(ByVal msg As String)

    Public Shared Sub RaiseGlobalEvent(ByVal msg As String)
        ' RaiseEvent does nothing when no handler is attached, so a message raised before any
        ' subscriber registers is lost. If a handler throws, the exception comes back to this
        ' caller and later handlers are skipped.
        RaiseEvent GlobalEvent(msg)
    End Sub

    Public Shared Event InstallingUpdate()

    Public Shared Sub RaiseInstallingUpdate()
        RaiseEvent InstallingUpdate()
    End Sub

    Public Shared Event UpdateDownloadComplete()

    Public Shared Sub RaiseUpdateDownloadComplete()
        RaiseEvent UpdateDownloadComplete()
    End Sub

    Public Shared Event UpdateIsReadyToInstall(ByVal filename As String)

    Public Shared Sub RaiseUpdateIsReadyToInstall(ByVal filename As String)
        ' The filename is forwarded unchecked; Nothing or an empty string reaches handlers exactly
        ' as given.
        RaiseEvent UpdateIsReadyToInstall(filename)
    End Sub

    ''' <summary>
    ''' All three parameters are ByRef, so a handler may replace the ArrayList or DataSet object
    ''' itself, not just its contents, and the caller's variables then point at the replacement.
    ''' </summary>
    Public Shared Event OpenPostedTransfersForm(ByRef iDialogResult As Integer, ByRef arSelectedPayments As ArrayList, ByRef ds As DataSet)

    Public Shared Sub RaiseOpenPostedTransfersForm(ByRef iDialogResult As Integer, ByRef arSelectedPayments As ArrayList, ByRef ds As DataSet)
        ' With no handler, iDialogResult keeps the caller's value: pass 0, get 0 back. With two
        ' handlers that set 1 and then 2, the caller sees 2, because both write into the same
        ' variable.
        RaiseEvent OpenPostedTransfersForm(iDialogResult, arSelectedPayments, ds)
    End Sub

    Public Shared Event OpenGLViewer(ByVal oAccount As Object, ByRef iAccountID As Integer)

    ''' <summary>
    ''' oAccount goes out by value and only iAccountID can come back, so a handler reports its
    ''' answer through the integer, not through the account object.
    ''' </summary>
    Public Shared Sub RaiseOpenGLViewer(ByVal oAccount As Object, ByRef iAccountID As Integer)
        RaiseEvent OpenGLViewer(oAccount, iAccountID)
    End Sub

    Public Shared Event OpenCDPaymentViewer(ByRef bNeedReload As Object)

    ''' <summary>
    ''' bNeedReload is typed Object, so a handler may store any value and the caller must convert
    ''' it; with no handler it stays as passed in.
    ''' </summary>
    Public Shared Sub RaiseOpenCDPaymentViewer(ByRef bNeedReload As Object)
        RaiseEvent OpenCDPaymentViewer(bNeedReload)
    End Sub

    Public Shared Event OpenPriorReconReports(ByVal iAccountID As Integer)

    Public Shared Sub RaiseOpenPriorReconReports(ByVal iAccountID As Integer)
        RaiseEvent OpenPriorReconReports(iAccountID)
    End Sub

    Public Shared Event OpenReconcileTransactions(ByVal iAccountID As Integer, ByVal iBankID As Integer, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sAccountNumber As String, ByVal sBankName As String, ByRef iDialogResult As Integer)

    Public Shared Sub RaiseOpenReconcileTransactions(ByVal iAccountID As Integer, ByVal iBankID As Integer, ByVal iClientID As Integer, ByVal sClientName As String, ByVal sAccountNumber As String, ByVal sBankName As String, ByRef iDialogResult As Integer)
        ' Of the seven arguments only iDialogResult flows back; the account, bank, client and name
        ' values are one-way inputs to the handler.
        RaiseEvent OpenReconcileTransactions(iAccountID, iBankID, iClientID, sClientName, sAccountNumber, sBankName, iDialogResult)
    End Sub

    Public Shared Event OpenCDPayments(ByRef ds As DataSet, ByRef arSelectedPayments As ArrayList, ByRef dtPaymentDate As Date, ByRef iDialogResult As Integer)

    Public Shared Sub RaiseOpenCDPayment(ByRef ds As DataSet, ByRef arSelectedPayments As ArrayList, ByRef dtPaymentDate As Date, ByRef iDialogResult As Integer)
        ' dtPaymentDate is a ByRef Date, so a handler can hand back a chosen date; without a
        ' handler the caller's date is left unchanged.
        RaiseEvent OpenCDPayments(ds, arSelectedPayments, dtPaymentDate, iDialogResult)
    End Sub

    Public Shared Event OpenCheckReprintsForm(ByVal arPayments As ArrayList, ByVal arAppliedPayments As ArrayList, ByVal arAccounts As ArrayList, ByRef arSelected As ArrayList, ByRef iDialogResult As Integer)

    Public Shared Sub RaiseOpenCheckReprintsForm(ByVal arPayments As ArrayList, ByVal arAppliedPayments As ArrayList, ByVal arAccounts As ArrayList, ByRef arSelected As ArrayList, ByRef iDialogResult As Integer)
        ' The three ByVal lists still pass the caller's own list objects, so a handler that adds
        ' or removes items changes them; only arSelected and iDialogResult can be replaced
        ' outright.
        RaiseEvent OpenCheckReprintsForm(arPayments, arAppliedPayments, arAccounts, arSelected, iDialogResult)
    End Sub

    Public Shared Event OpenCDTransferPreviewForm(ByVal ds As DataSet, ByVal iGLExpenseAccountID As Integer, ByRef arTransferObjects As ArrayList, ByRef dtTransferDate As Date, ByRef iDialogResult As Integer, ByRef sReportHTML As String)

    Public Shared Sub RaiseOpenCDTransferPreviewForm(ByVal ds As DataSet, ByVal iGLExpenseAccountID As Integer, ByRef arTransferObjects As ArrayList, ByRef dtTransferDate As Date, ByRef iDialogResult As Integer, ByRef sReportHTML As String)
        ' sReportHTML lets a handler return generated text; if no handler runs, the caller
        ' receives whatever string it passed in, including Nothing.
        RaiseEvent OpenCDTransferPreviewForm(ds, iGLExpenseAccountID, arTransferObjects, dtTransferDate, iDialogResult, sReportHTML)
    End Sub

    Public Shared Event OpenCDReports()

    Public Shared Sub RaiseOpenCDReports()
        RaiseEvent OpenCDReports()
    End Sub

    Public Shared Event OpenCDVendorClientAccountNumbers()

    Public Shared Sub RaiseOpenCDVendorCleintAccountsNumbers()
        ' The raiser's name does not match the event's, so search by the event name
        ' OpenCDVendorClientAccountNumbers when locating subscribers.
        RaiseEvent OpenCDVendorClientAccountNumbers()
    End Sub

    Public Shared Event OpenCentralDisbursementSettings()

    Public Shared Sub RaiseOpenCentralDisbursementSettings()
        RaiseEvent OpenCentralDisbursementSettings()
    End Sub

    Public Shared Event OpenMultiJEForm()

    Public Shared Sub RaiseOpenMultiJEForm()
        RaiseEvent OpenMultiJEForm()
    End Sub

    Public Shared Event OpenRecurringInvoice(ByVal oInvoice As Object, ByVal gGuid As Guid)

    Public Shared Sub RaiseOpenRecurringInvoice(ByVal oInvoice As Object, ByVal gGuid As Guid)
        ' oInvoice is passed as Object, so handlers must cast it to the type they expect; a
        ' mismatched object surfaces as a cast error inside the handler, which then propagates
        ' back here.
        RaiseEvent OpenRecurringInvoice(oInvoice, gGuid)
    End Sub

    Public Shared Event NoteEditing(ByVal iNoteID As Integer, ByVal bIsEditable As Boolean, ByVal iNoteType As Integer, ByVal bIsRental As Boolean, ByVal iDocID As Integer)

    Public Shared Sub RaiseNoteEditing(ByVal iNoteID As Integer, ByVal bIsEditable As Boolean, ByVal iNoteType As Integer, ByVal bIsRental As Boolean, ByVal iDocID As Integer)
        ' All five values are one-way; no ByRef parameter exists, so the caller cannot learn
        ' whether a handler accepted the edit.
        RaiseEvent NoteEditing(iNoteID, bIsEditable, iNoteType, bIsRental, iDocID)
    End Sub

    Public Shared Event UpgradedToCaliberCloud()

    Public Shared Sub RaiseUpgradedToCaliberCloud()
        RaiseEvent UpgradedToCaliberCloud()
    End Sub

    Public Shared Event ViolationSaved(ByVal ar As ArrayList)

    Public Shared Sub RaiseViolationSavedEvent(ByVal ar As ArrayList)
        ' Every handler receives the same ArrayList object in turn, so an item one handler removes
        ' is already gone for the next handler and for the caller.
        RaiseEvent ViolationSaved(ar)
    End Sub

    Public Shared Event MaintenanceSaved(ByVal ar As ArrayList)

    Public Shared Sub RaiseMaintenanceSaved(ByVal ar As ArrayList)
        RaiseEvent MaintenanceSaved(ar)
    End Sub

    Public Shared Event VendorChangesSaved()

    Public Shared Sub RaiseVendorChangesSavedEvent()
        RaiseEvent VendorChangesSaved()
    End Sub

    Public Shared Event ViewVendorClicked(ByVal VendorID As Integer)

    Public Shared Sub RaiseViewVendorEvent(ByVal VendorID As Integer)
        ' The parameter is named VendorID while the event is ViewVendorClicked; callers use
        ' RaiseViewVendorEvent to reach it.
        RaiseEvent ViewVendorClicked(VendorID)
    End Sub

    Public Shared Event VendorAssignmentChanged()

    Public Shared Sub RaiseVendorAssignmentChangedEvent()
        RaiseEvent VendorAssignmentChanged()
    End Sub

    Public Shared Event InvoiceSaved()

    Public Shared Sub RaiseInvoiceSavedEvent()
        RaiseEvent InvoiceSaved()
    End Sub

    Public Shared Event CreateNewVendor(ByVal sVendorName As String, ByVal clntID As Integer)

    Public Shared Sub RaiseCreateNewVendorEvent(ByVal sVendorName As String, ByVal clntID As Integer)
        RaiseEvent CreateNewVendor(sVendorName, clntID)
    End Sub

    Public Shared Event AddedNewVendor()

    Public Shared Sub RaiseAddedNewVendorEvent()
        RaiseEvent AddedNewVendor()
    End Sub

    Public Shared Event FocusMe(ByVal frm As Object)

    Public Shared Sub RaiseFocusMe(ByVal frm As Object)
        ' frm is untyped; handlers decide what kind of object they can focus and must tolerate one
        ' they do not recognise.
        RaiseEvent FocusMe(frm)
    End Sub

    Public Shared Event UnitDetailChanged()

    Public Shared Sub RaiseUnitDetailChangedEvent()
        RaiseEvent UnitDetailChanged()
    End Sub

    Public Shared Event HideAdvancedSearchResults()

    Public Shared Sub RaiseHideAdvancedSearchResults()
        RaiseEvent HideAdvancedSearchResults()
    End Sub

    Public Shared Event CloseOpenAlerts()

    Public Shared Sub RaiseCloseOpenAlerts()
        RaiseEvent CloseOpenAlerts()
    End Sub

    Public Shared Event ReloadAlertSettings()

    Public Shared Sub RaiseReloadAlertSettings()
        RaiseEvent ReloadAlertSettings()
    End Sub

    Public Shared Event EnableAlertTimers()

    Public Shared Sub RaiseEnableAlertTimers()
        ' The enable and disable pairs here keep no counter, so two disables followed by one
        ' enable leave the timers in whatever state the handlers choose.
        RaiseEvent EnableAlertTimers()
    End Sub

    Public Shared Event DisableAlertTimers()

    Public Shared Sub RaiseDisableAlertTimers()
        RaiseEvent DisableAlertTimers()
    End Sub

    Public Shared Event EnableAlertForm()

    Public Shared Sub RaiseEnableAlertForm()
        RaiseEvent EnableAlertForm()
    End Sub

    Public Shared Event DisableAlertForm()

    Public Shared Sub RaiseDisableAlertForm()
        RaiseEvent DisableAlertForm()
    End Sub

    Public Shared Event NewNoteAlert(ByVal iRefType As Integer, ByVal iRefID As Integer, ByVal lUserIDs As List(Of Integer), ByVal lRoleIDs As List(Of Integer), ByVal iClientID As Integer, ByVal iNoteID As Integer, ByVal bUseAlertDate As Boolean, ByVal dAlertDate As Date)

    Public Shared Sub RaiseNewNoteAlert(ByVal iRefType As Integer, ByVal iRefID As Integer, ByVal lUserIDs As List(Of Integer), ByVal lRoleIDs As List(Of Integer), ByVal iClientID As Integer, ByVal iNoteID As Integer, ByVal bUseAlertDate As Boolean, ByVal dAlertDate As Date)
        ' Both lists are passed by reference, so handlers and caller share them. dAlertDate is
        ' always sent even when bUseAlertDate is False; handlers must read the flag first.
        RaiseEvent NewNoteAlert(iRefType, iRefID, lUserIDs, lRoleIDs, iClientID, iNoteID, bUseAlertDate, dAlertDate)
    End Sub

    Public Shared Event NewReminderAlert(ByVal iRefType As Integer, ByVal iRefID As Integer, ByVal sMessage As String, ByVal rDate As DateTime, ByVal iNoteID As Integer)

    Public Shared Sub RaiseNewReminderAlert(ByVal iRefType As Integer, ByVal iRefID As Integer, ByVal sMessage As String, ByVal rDate As DateTime, ByVal iNoteID As Integer)
        ' rDate is a DateTime forwarded as is; any time-zone or past-date handling belongs to the
        ' handlers.
        RaiseEvent NewReminderAlert(iRefType, iRefID, sMessage, rDate, iNoteID)
    End Sub

    Public Shared Event OpenNoteSource(ByVal refID As Integer, ByVal refType As Integer)

    Public Shared Sub RaiseOpenNoteSource(ByVal refID As Integer, ByVal refType As Integer)
        RaiseEvent OpenNoteSource(refID, refType)
    End Sub

    Public Shared Event OpenAccountFromUCAdmin(ByVal iAccountID As Integer)

    Public Shared Sub RaiseOpenAccountFromUCAdmin(ByVal iAccountID As Integer)
        RaiseEvent OpenAccountFromUCAdmin(iAccountID)
    End Sub

    Public Shared Event ReloadVendors()

    Public Shared Sub RaiseReloadVendors()
        RaiseEvent ReloadVendors()
    End Sub

    Public Shared Event ReplyToMessage(ByVal ar As ArrayList, ByVal sPrevious As String)

    Public Shared Sub RaiseReplyToMessage(ByVal ar As ArrayList, ByVal sPrevious As String)
        ' sPrevious travels alongside the list unchanged; nothing here joins or trims it.
        RaiseEvent ReplyToMessage(ar, sPrevious)
    End Sub

    Public Shared Event InsertPathErrorLog(ByVal errorText As String)

    Public Shared Sub RaiseInsertPathErrorLog(ByVal errorText As String)
        ' Error text is delivered only to subscribers; if none is attached the text is dropped
        ' with no fallback.
        RaiseEvent InsertPathErrorLog(errorText)
    End Sub

    Public Shared Event HideAutoHidePanels()

    Public Shared Sub RaiseHideAutoHidePanels()
        RaiseEvent HideAutoHidePanels()
    End Sub

    Public Shared Event DisplayDevExpressAlert(ByVal ar As ArrayList)

    Public Shared Sub RaiseDisplayDevExpressAlert(ByVal ar As ArrayList)
        RaiseEvent DisplayDevExpressAlert(ar)
    End Sub

    Public Shared Event UpdateAlertSettings(ByVal bAutoHide As Boolean, ByVal iDelay As Integer, ByVal iMaxCount As Integer)

    Public Shared Sub RaiseUpdateAlertSettings(ByVal bAutoHide As Boolean, ByVal iDelay As Integer, ByVal iMaxCount As Integer)
        ' The three values are not validated here, so a zero or negative delay or count reaches
        ' handlers unchanged.
        RaiseEvent UpdateAlertSettings(bAutoHide, iDelay, iMaxCount)
    End Sub

    Public Shared Event OpenAlert(ByVal ar As ArrayList)

    Public Shared Sub RaiseOpenAlert(ByVal ar As ArrayList)
        RaiseEvent OpenAlert(ar)
    End Sub

    Public Shared Event SetAlertSnooze(ByVal ar As ArrayList)

    Public Shared Sub RaiseSetAlertSnooze(ByVal ar As ArrayList)
        RaiseEvent SetAlertSnooze(ar)
    End Sub

    Public Shared Event SetPBMaximum(ByVal max As Integer)

    Public Shared Sub RaiseSetPBMaximum(ByVal max As Integer)
        ' The progress-bar events store nothing: after SetPBMaximum(10), SetPBValue(15) is still
        ' delivered as 15, and any clamping or step size is up to the handlers.
        RaiseEvent SetPBMaximum(max)
    End Sub

    Public Shared Event StepPBValue()

    Public Shared Sub RaiseStepPBValue()
        RaiseEvent StepPBValue()
    End Sub

    Public Shared Event SetPBValue(ByVal val As Integer)

    Public Shared Sub RaiseSetPBValue(ByVal val As Integer)
        RaiseEvent SetPBValue(val)
    End Sub

    Public Shared Event SetMainStatusText(ByVal text As String)

    Public Shared Sub RaiseSetMainStatusText(ByVal text As String)
        RaiseEvent SetMainStatusText(text)
    End Sub

    Public Shared Event PostingCodeImportHappened()

    Public Shared Sub RaisePostingCodeImportHappened()
        RaiseEvent PostingCodeImportHappened()
    End Sub

    Public Shared Event MasterKnowledgeBaseItemsChanged()

    Public Shared Sub RaiseMasterKnowledgeBaseItemsChanged()
        RaiseEvent MasterKnowledgeBaseItemsChanged()
    End Sub

    Public Shared Event DisplayAlertEmailErrorReport(ByVal arList As ArrayList)

    Public Shared Sub RaiseDisplayAlertEmailErrorReport(ByVal arList As ArrayList)
        RaiseEvent DisplayAlertEmailErrorReport(arList)
    End Sub

    Public Shared Event CreateNewAPAlerts(ByVal arList As ArrayList, ByVal sConnectionString As String, ByVal sWSURL As String, ByVal iConnType As Integer)

    Public Shared Sub RaiseCreateNewAPAlerts(ByVal arList As ArrayList, ByVal sConnectionString As String, ByVal sWSURL As String, ByVal iConnType As Integer)
        ' The connection string and service URL travel as plain strings to every attached handler;
        ' iConnType selects nothing here and is forwarded untouched.
        RaiseEvent CreateNewAPAlerts(arList, sConnectionString, sWSURL, iConnType)
    End Sub

    Public Shared Event OpenFrmReason(ByVal iAPBasis As Integer, ByRef dtVoidDate As Date, ByRef sReasonText As String, ByRef iDialogResult As Integer)

    Public Shared Sub RaiseOpenFrmReason(ByVal iAPBasis As Integer, ByRef dtVoidDate As Date, ByRef sReasonText As String, ByRef iDialogResult As Integer)
        ' dtVoidDate, sReasonText and iDialogResult all come back from the handler; iAPBasis is
        ' input only.
        RaiseEvent OpenFrmReason(iAPBasis, dtVoidDate, sReasonText, iDialogResult)
    End Sub

    Public Shared Event CreateCheckImage(ByVal oAppLayer As Object, ByVal oNewStyleInvoice As Object, ByVal iPaymentType As Integer, ByVal gFormGuid As Guid, ByVal bOverrideValidation As Boolean)

    Public Shared Sub RaiseCreateCheckImage(ByVal oAppLayer As Object, ByVal oNewStyleInvoice As Object, ByVal iPaymentType As Integer, ByVal gFormGuid As Guid, ByVal bOverrideValidation As Boolean)
        ' bOverrideValidation is forwarded as given; this method performs no validation of its own
        ' to override.
        RaiseEvent CreateCheckImage(oAppLayer, oNewStyleInvoice, iPaymentType, gFormGuid, bOverrideValidation)
    End Sub

    Public Shared Event OpenFrmPaymentHistory(ByVal oInvoice As Object, ByVal gFormGuid As Guid, ByRef bRequeryRequired As Boolean)

    Public Shared Sub RaiseOpenFrmPaymentHistory(ByVal oInvoice As Object, ByVal gFormGuid As Guid, ByRef bRequeryRequired As Boolean)
        ' bRequeryRequired returns the handler's verdict: a caller that passes False and has no
        ' subscriber gets False back and skips the requery.
        RaiseEvent OpenFrmPaymentHistory(oInvoice, gFormGuid, bRequeryRequired)
    End Sub

    Public Shared Event OpenFrmPayment(ByVal iPaymentType As Integer, ByVal oNewStyleInvoice As Object, ByVal gFormGuid As Guid)

    Public Shared Sub RaiseOpenFrmPayment(ByVal iPaymentType As Integer, ByVal oNewStyleInvoice As Object, ByVal gFormGuid As Guid)
        RaiseEvent OpenFrmPayment(iPaymentType, oNewStyleInvoice, gFormGuid)
    End Sub

    Public Shared Event APPaymentPosted(ByVal gFormGuid As Guid, ByVal iGLTransactionID As Integer)

    Public Shared Sub RaiseAPPaymentPosted(ByVal gFormGuid As Guid, ByVal iGLTransactionID As Integer)
        ' gFormGuid lets handlers tell which open form the posted payment belongs to; the
        ' transaction id is forwarded unchanged.
        RaiseEvent APPaymentPosted(gFormGuid, iGLTransactionID)
    End Sub

    Public Shared Event RunNewAPInvoiceLogReport(ByVal lActions As Object, ByVal lGLTransations As Object)

    Public Shared Sub RaiseRunNewAPInvoiceLogReport(ByVal lActions As Object, ByVal lGLTransations As Object)
        ' Both collections are typed Object, so handlers must know their real types to read them.
        RaiseEvent RunNewAPInvoiceLogReport(lActions, lGLTransations)
    End Sub

    Public Shared Event OpenFrmTiffViewer(ByVal gGuid As Guid)

    Public Shared Sub RaiseOpenFrmTiffViewer(ByVal gGuid As Guid)
        RaiseEvent OpenFrmTiffViewer(gGuid)
    End Sub

    Public Shared Event AttachToInvoice(ByVal gGuid As Guid, ByVal filename As String)

    Public Shared Sub RaiseAttachToInvoice(ByVal gGuid As Guid, ByVal filename As String)
        RaiseEvent AttachToInvoice(gGuid, filename)
    End Sub

    Public Shared Event CloseFrmTiffViewer(ByVal gGuid As Guid)

    Public Shared Sub RaiseCloseFrmTiffViewer(ByVal gGuid As Guid)
        ' CloseFrmTiffViewer and ClosingFrmTiffViewer below are separate events; a handler
        ' attached to one never receives the other.
        RaiseEvent CloseFrmTiffViewer(gGuid)
    End Sub

    Public Shared Event ClosingFrmTiffViewer(ByVal gGUid As Guid)

    Public Shared Sub RaiseClosingFrmTiffViewer(ByVal gGuid As Guid)
        RaiseEvent ClosingFrmTiffViewer(gGuid)
    End Sub

    Public Shared Event ReverseRefundARTransactionAndPaymentApplication(ByVal iInvoiceID As Integer, ByVal dtVoidDate As Date)

    Public Shared Sub RaiseReverseRefundARTransactionAndPaymentApplication(ByVal iInvoiceID As Integer, ByVal dtVoidDate As Date)
        ' Both values are inputs only; the caller gets no result back and learns of a failed
        ' reversal only through an exception thrown by a handler.
        RaiseEvent ReverseRefundARTransactionAndPaymentApplication(iInvoiceID, dtVoidDate)
    End Sub

    Public Shared Event OpenNewInvoiceForm(ByVal gGuid As Guid, ByVal iClientID As Integer)

    Public Shared Sub RaiseOpenNewInvoiceForm(ByVal gGuid As Guid, ByVal iClientID As Integer)
        RaiseEvent OpenNewInvoiceForm(gGuid, iClientID)
    End Sub

    Public Shared Event NewAPOpenNextInvoiceForm(ByVal gGuid As Guid)

    Public Shared Sub RaiseNewAPOpenNextInvoiceForm(ByVal gGuid As Guid)
        RaiseEvent NewAPOpenNextInvoiceForm(gGuid)
    End Sub

    Public Shared Event OpenNewAPInvoiceEntryForm(ByVal iInvoiceID As Integer, ByVal gGuid As System.Guid)

    ''' <summary>
    ''' Handlers of OpenNewAPInvoiceEntryForm receive both values; the overload below reuses this
    ''' event rather than a separate one.
    ''' </summary>
    Public Shared Sub RaiseOpenNewAPInvoiceEntryForm(ByVal iInvoiceID As Integer, ByVal gGuid As System.Guid)
        RaiseEvent OpenNewAPInvoiceEntryForm(iInvoiceID, gGuid)
    End Sub

    Public Shared Sub RaiseOpenNewAPInvoiceEntryForm(ByVal iInvoiceID As Integer)
        ' Passes Nothing for the Guid, which VB converts to the structure's default value, so
        ' handlers see the same Guid for every call made through this overload.
        RaiseEvent OpenNewAPInvoiceEntryForm(iInvoiceID, Nothing)
    End Sub

    Public Shared Event OpenNewAPInvoiceEntryFormAsDialog(ByVal iInvoiceID As Integer, ByVal gGuid As System.Guid, ByRef iDialogResult As Integer)

    Public Shared Sub RaiseOpenNewAPInvoiceEntryFormAsDialog(ByVal iInvoiceID As Integer, ByVal gGuid As System.Guid, ByRef iDialogResult As Integer)
        ' iDialogResult is ByRef so a handler that shows the form modally can report how it
        ' closed.
        RaiseEvent OpenNewAPInvoiceEntryFormAsDialog(iInvoiceID, gGuid, iDialogResult)
    End Sub

    Public Shared Sub RaiseOpenNewAPInvoiceEntryFormAsDialog(ByVal iInvoiceID As Integer, ByRef iDialogResult As Integer)
        ' Like the overload above it, this sends the default Guid while still returning
        ' iDialogResult to the caller.
        RaiseEvent OpenNewAPInvoiceEntryFormAsDialog(iInvoiceID, Nothing, iDialogResult)
    End Sub

    Public Shared Event OpenLoadingForm(ByVal text As String)
    Public Shared Event SetLoadingFormText(ByVal text As String)
    ''' <summary>
    ''' These three loading-form events form a sequence of open, update text, close, but nothing
    ''' here tracks it, so raising Set or Close before Open still reaches handlers.
    ''' </summary>
    Public Shared Event CloseLoadingForm()

    Public Shared Sub RaiseOpenLoadingForm(ByVal text As String)
        RaiseEvent OpenLoadingForm(text)
    End Sub

    Public Shared Sub RaiseSetLoadingFormText(ByVal text As String)
        ' Each call replaces text only as far as handlers do; no earlier text is kept here.
        RaiseEvent SetLoadingFormText(text)
    End Sub

    Public Shared Sub RaiseCloseLoadingForm()
        ' Closing is not counted against opens: two opens and one close each reach handlers
        ' independently.
        RaiseEvent CloseLoadingForm()
    End Sub

    Public Shared Event DisplayInterestErrorReport(ByVal result As Object)

    Public Shared Sub RaiseDisplayInterestErrorReport(ByVal result As Object)
        ' result is untyped, so handlers must know what shape of report object the caller sends.
        RaiseEvent DisplayInterestErrorReport(result)
    End Sub

End Class
