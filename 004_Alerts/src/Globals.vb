' Holds one data object and one alert engine for the whole process, plus a lookup that turns alert
' event types into display text. DT builds its data object lazily on first read. KillDT disposes
' and clears it, so the next read builds a new one. AlertEngine is built once, from whatever data
' object is passed on the first call. KillDT does not reset the engine, so it keeps its first
' connection settings for the life of the process. GetNameBasedOnType uses none of this shared
' state and only maps enum values to fixed strings.
Option Strict Off
Option Explicit On

Imports CaliberData
Imports CommonObjects
Imports AlmeVo.Enums
Imports SharedObjects.Globals

''' <summary>
''' Shared state for the alert classes. The data object and the engine are held here, so every
''' caller in the process uses the same instances.
''' </summary>
Module Globals

#Region "Properties"
    ''' <summary>
    ''' Reading creates a data object on demand. Writing stores the given instance as is, and the
    ''' object it replaces is not disposed here. Writing Nothing makes the next read build a fresh
    ''' default instance.
    ''' </summary>
    Public Property DT As CaliberData.Data
        Get
            ' Also true after KillDT, which is how a disposed object gets replaced instead of
            ' being handed back to a caller.
            If gDT Is Nothing Then
                gDT = New CaliberData.Data
            End If
            Return gDT
        End Get
        Set(ByVal value As CaliberData.Data)
            ' The setter accepts Nothing, which has the same effect on the next read as KillDT but
            ' without the Dispose call.
            gDT = value
        End Set
    End Property

    ''' <summary>
    ''' The engine is built only on the first call. After that the ldt argument is ignored, so a
    ''' later call with a different connection still gets the first engine.
    ''' </summary>
    Public ReadOnly Property AlertEngine(ByVal ldt As CaliberData.Data) As AlertEngine
        Get
            ' ldt is read only inside this branch. It must be non-null on the first call, because
            ' its members are read there. Later calls can pass anything, including Nothing, and
            ' still get the engine already built.
            If gAlertEngine Is Nothing Then
                ' The settings come from ldt, not from DT, so the engine and the shared data
                ' object can end up pointing at different connections.
                gAlertEngine = New AlertEngine(ldt.ConnectionString, ldt.URL, ldt.ConnectionType)
            End If
            Return gAlertEngine
        End Get
    End Property

#End Region

#Region "Locals"

    ''' <summary>
    ''' This field survives KillDT, and nothing in this module clears it, so once the engine is
    ''' built it stays for the process.
    ''' </summary>
    Dim gAlertEngine As AlertEngine
    ''' <summary>
    ''' Backing field for DT. It is Nothing both before the first read and after KillDT.
    ''' </summary>
    Dim gDT As CaliberData.Data
#End Region

    ''' <summary>
    ''' Disposes the data object currently held and clears it. A second call, or a call before any
    ''' data object exists, returns at the null check.
    ''' </summary>
    Public Sub KillDT()
        If gDT Is Nothing Then
            Exit Sub
        End If
        ' Dispose runs before the reference is cleared, because once it is cleared the object can
        ' no longer be reached from here to release it.
        gDT.Dispose()
        ' Clearing the field makes the next DT read create a new data object instead of returning
        ' the disposed one.
        gDT = Nothing
    End Sub

    ''' <summary>
    ''' Gives the display name for an alert type. Any value without a Case here returns "Unsupported
    ''' Alert Type". A new AlertEventTypes member needs its own Case, or screens and messages will
    ''' show that fallback text.
    ''' </summary>
    Public Function GetNameBasedOnType(ByVal at As AlertEventTypes) As String
        ' Every path assigns retval, so this empty start value is never returned.
        Dim retval As String = ""

        ' Each Case compares the enum value directly. For example, AchPosted matches its own Case
        ' and gives "ACH File Posted". If two members shared one underlying number, the first
        ' matching Case here would supply the text for both.
        Select Case at
            Case AlertEventTypes.AchCreated
                retval = "ACH File Generated"
            Case AlertEventTypes.AchPosted
                retval = "ACH File Posted"
            Case AlertEventTypes.AchRolledBack
                retval = "ACH File Rolled Back"
            Case AlertEventTypes.BankAccntReconciled
                retval = "Bank Account Reconciliation Completed"
            ' The member name is used exactly as the enum spells it, while the display text is
            ' spelled normally.
            Case AlertEventTypes.BankAccntReconicileReversed
                retval = "Bank Account Reconciliation Reversed"
            Case AlertEventTypes.BankAcntThreshold
                retval = "Balance Threshold"
            Case AlertEventTypes.GlobalMessage
                retval = "Global Message"
            Case AlertEventTypes.LockboxFileProcessed
                retval = "Lockbox File Processed"
            Case AlertEventTypes.NotePosted
                retval = "Note Posted"
            Case AlertEventTypes.InvoiceAPApproved
                retval = "Invoice AP Approved"
            Case AlertEventTypes.InvoicePostedToAP
                retval = "Invoice Posted to AP"
            Case AlertEventTypes.InvoiceBoardApproved
                retval = "Invoice Board Approved"
            Case AlertEventTypes.InvoiceCreated
                retval = "Invoice Created"
            Case AlertEventTypes.InvoiceManagerApproved
                retval = "Invoice Manager Approved"
            Case AlertEventTypes.InvoiceReadyForPayment
                retval = "Invoice Ready to Pay"
            Case AlertEventTypes.InvoiceRejected
                retval = "Invoice Rejected"
            Case AlertEventTypes.InvoiceVoided
                retval = "Invoice Voided"
            Case AlertEventTypes.InvoiceStatusChanged
                retval = "Invoice Status Changed"
            Case AlertEventTypes.NewEntryRequested
                retval = "New Entry Request"
            Case AlertEventTypes.CorrectionRequest
                retval = "Correction Request"
            Case AlertEventTypes.RefundRequested
                retval = "Refund Request"
            Case AlertEventTypes.ReversalRequest
                retval = "Reversal Request"
            Case AlertEventTypes.ReviewRequested
                retval = "Review Request"
            ' Here the label does not echo the member name: EscrowDocPending is shown as "Pending
            ' Change of Owner".
            Case AlertEventTypes.EscrowDocPending
                retval = "Pending Change of Owner"
            Case AlertEventTypes.Reminder
                retval = "Reminder"
            Case AlertEventTypes.ReturnedItemReport
                retval = "Returned Item Reported (AR)"
            Case AlertEventTypes.ContactTermExpired
                retval = "Notice of Client Contact Term Expiration"
            Case AlertEventTypes.GeneralMessage
                retval = "Message"
            ' The auto-lockbox cases are not all together. Success, mismatch, not found and
            ' failure come here, while the zero-amount and missing-code cases follow
            ' BankStatementsAvailable.
            Case AlertEventTypes.AutoLockboxSuccess
                retval = "Auto-Lockbox Success"
            Case AlertEventTypes.AutoLockboxRecordMismatch
                retval = "Auto-Lockbox Record Mismatch"
            Case AlertEventTypes.AutoLockboxNotFound
                retval = "Auto-Lockbox No Lockbox Records in Batch"
            Case AlertEventTypes.AutoLockboxFailure
                retval = "Auto-Lockbox Failure"
            Case AlertEventTypes.BankStatementsAvailable
                retval = "Bank Statements Available"
            Case AlertEventTypes.AutoLockboxRecordAmountZero
                retval = "Auto-Lockbox Record Zero Amount"
            Case AlertEventTypes.AutoLockboxRecordMissingLockboxCode
                retval = "Auto-Lockbox Record Missing Lockbox Code"
            Case AlertEventTypes.PaymentGatewayTransactionPosted
                retval = "Payment Gateway Transaction Posted"
            Case AlertEventTypes.PaymentGatewayTransactionSettled
                retval = "Payment Gateway Transaction Settled"
            Case AlertEventTypes.PaymentGatewayTransactionRejected
                retval = "Payment Gateway Transaction Rejected"
            Case AlertEventTypes.PaymentGatewayAddPropertySuccessful
                retval = "Payment Gateway Add Property Successful"
            Case AlertEventTypes.PaymentGatewayAddPropertyFailed
                retval = "Payment Gateway Add Property Failed"
            ' The member name says Removed, but the text reads "Remove Property". The two wordings
            ' differ, so matching by text and matching by enum are not interchangeable.
            Case AlertEventTypes.PaymentGatewayRemovedProperty
                retval = "Payment Gateway Remove Property"
            Case AlertEventTypes.EscrowDocumentsRequested
                retval = "Escrow Documents Requested"
            Case AlertEventTypes.ManagementCompArchitectural
                retval = "Management Company Architectural"
            Case AlertEventTypes.ChargebackPosted
                retval = "Chargeback Posted"
            Case AlertEventTypes.VeltalixBatchSubmissionSuccess
                retval = "Veltalix Batch Submission Success"
            Case AlertEventTypes.VeltalixBatchSubmissionFailure
                retval = "Veltalix Batch Submission Failure"
            Case AlertEventTypes.AvidBatchSubmissionSuccess
                retval = "AVID Batch Submission Success"
            Case AlertEventTypes.AvidBatchSubmissionFailure
                retval = "AVID Batch Submission Failure"
            Case AlertEventTypes.InvoicePostedToClosedPeriod
                retval = "Invoice Posted to Closed Period"
            Case AlertEventTypes.HydraInApp
                retval = "Hydra in-app"
            ' The violation, work order, architectural and delinquency cases follow a
            ' subject-then-event pattern. For example, ViolationNoteAdded gives "Violation Note
            ' Added" and WorkOrderClosed gives "Work Order Closed".
            Case AlertEventTypes.ViolationCreated
                retval = "Violation Created"
            Case AlertEventTypes.ViolationStatusChanged
                retval = "Violation Status Changed"
            Case AlertEventTypes.ViolationNoteAdded
                retval = "Violation Note Added"
            Case AlertEventTypes.ViolationDeadlineApproaching
                retval = "Violation Deadline Approaching"
            Case AlertEventTypes.ViolationDeadlineReached
                retval = "Violation Deadline Reached"
            Case AlertEventTypes.ViolationAttachmentAdded
                retval = "Violation Attachment Added"
            Case AlertEventTypes.WorkOrderCreated
                retval = "Work Order Created"
            Case AlertEventTypes.WorkOrderNoteAdded
                retval = "Work Order Note Added"
            Case AlertEventTypes.WorkOrderAttachmentAdded
                retval = "Work Order Attachment Added"
            Case AlertEventTypes.WorkOrderClosed
                retval = "Work Order Closed"
            Case AlertEventTypes.WorkOrderDeleted
                retval = "Work Order Deleted"
            Case AlertEventTypes.WorkOrderDeadlineApproaching
                retval = "Work Order Deadline Approaching"
            Case AlertEventTypes.WorkOrderDeadlineReached
                retval = "Work Order Deadline Reached"
            Case AlertEventTypes.WorkOrderVendorAssigned
                retval = "Work Order Vendor Assigned"
            Case AlertEventTypes.WorkOrderLetterSent
                retval = "Work Order Letter Sent"
            Case AlertEventTypes.WorkOrderLetterEmailFailed
                retval = "Work Order Letter Email Failed"
            Case AlertEventTypes.ArchitecturalCreated
                retval = "Architectural Created"
            Case AlertEventTypes.ArchitecturalStatusChanged
                retval = "Architectural Status Changed"
            Case AlertEventTypes.ArchitecturalNoteAdded
                retval = "Architectural Note Added"
            Case AlertEventTypes.ArchitecturalAttachmentAdded
                retval = "Architectural Attachment Added"
            Case AlertEventTypes.ArchitecturalDeadlineApproaching
                retval = "Architectural Deadline Approaching"
            Case AlertEventTypes.ArchitecturalDeadlineReached
                retval = "Architectural Deadline Reached"
            Case AlertEventTypes.ArchitecturalRevisionRequested
                retval = "Architectural Revision Requested"
            Case AlertEventTypes.DelinquencyCreated
                retval = "Delinquency Created"
            Case AlertEventTypes.DelinquencyStatusChanged
                retval = "Delinquency Status Changed"
            Case AlertEventTypes.DelinquencyNoteAdded
                retval = "Delinquency Note Added"
            Case AlertEventTypes.DelinquencyDeadlineApproaching
                retval = "Delinquency Deadline Approaching"
            Case AlertEventTypes.DelinquencyDeadlineReached
                retval = "Delinquency Deadline Reached"

            ' Catches enum values added later and integers read from the database that match no
            ' member.
            Case Else
                ' This is also reached for any enum member that has no Case above. The returned
                ' text alone therefore does not show which value came in.
                retval = "Unsupported Alert Type"

        End Select

        ' This is the only exit from the function, and the result is always one of the literals
        ' above.
        Return retval

    End Function

End Module
