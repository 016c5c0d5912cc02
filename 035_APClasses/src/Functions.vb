' Shared helpers for invoice workflow auditing and client lookups. GetTextForWorkFlowAction turns
' a workflow action type into a fixed "Auto:" message. WriteLog sends a log entry to the WriteLog
' stored procedure through the caller's data object. GetClientARBasis reads a client's accounting
' basis through another stored procedure. The data helpers take the CaliberData.Data instance as a
' parameter and keep no state of their own, so they can be called in any order.
Imports CaliberData
Imports AlmeVo
Imports CommonObjects
Imports System.Windows.Forms
Imports System.Data.OleDb

Module Functions
    ''' <summary>
    ''' Every text returned begins with the prefix "Auto:". The optional pt argument is read only by
    ''' the InvoiceSaved case; all other cases ignore it.
    ''' </summary>
    Public Function GetTextForWorkFlowAction(ByVal wfat As Enums.WorkFlowActionTypes, Optional ByVal pt As String = "") As String
        Select Case wfat

            Case Enums.WorkFlowActionTypes.InvoiceCreated
                Return "Auto:Invoice record created."

            Case Enums.WorkFlowActionTypes.ReceivedFlagWasSet
                Return "Auto:Invoice was received."

            Case Enums.WorkFlowActionTypes.ValidatedFlagWasSet
                Return "Auto:Invoice was validated."

            Case Enums.WorkFlowActionTypes.OnHoldFlagWasSet
                Return "Auto:Invoice placed on hold."

            Case Enums.WorkFlowActionTypes.PostedToGLFlagWasSet
                Return "Auto:Invoice was posted to the general ledger."

            Case Enums.WorkFlowActionTypes.APApprovedFlagWasSet
                Return "Auto:Invoice was approved by AP."

            Case Enums.WorkFlowActionTypes.ManagerApprovedFlagWasSet
                Return "Auto:Invoice was approved by the manager."

            Case Enums.WorkFlowActionTypes.BoardApprovedFlagWasSet
                Return "Auto:Invoice was approved by a board member."

            Case Enums.WorkFlowActionTypes.ReadyToPayFlagWasSet
                Return "Auto:Invoice was set as 'ready to pay'."

            Case Enums.WorkFlowActionTypes.RejectedFlagWasSet
                Return "Auto:Invoice was rejected."

            Case Enums.WorkFlowActionTypes.ReceivedFlagWasCleared
                Return "Auto:The 'Received' flag for this invoice was cleared."

            Case Enums.WorkFlowActionTypes.ValidatedFlagWasCleared
                Return "Auto:The 'Validated' flag for this invoice was cleared."

            Case Enums.WorkFlowActionTypes.OnHoldFlagWasCleared
                Return "Auto:The 'On Hold' flag for this invoice was cleared."

            Case Enums.WorkFlowActionTypes.PostedToGLFlagWasCleared
                Return "Auto:The 'Posted to GL' flag for this invoice was cleared."

            Case Enums.WorkFlowActionTypes.APApprovedFlagWasCleared
                Return "Auto:The 'AP Approved' flag for this invoice was cleared."

            Case Enums.WorkFlowActionTypes.ManagerApprovedFlagWasCleared
                Return "Auto:The 'Mgr Approved' flag for this invoice was cleared."

            Case Enums.WorkFlowActionTypes.BoardApprovedFlagWasCleared
                Return "Auto:The 'BoardApproved' flag for this invoice was cleared."

            Case Enums.WorkFlowActionTypes.ReadyToPayFlagWasCleared
                Return "Auto:The 'Ready to Pay' flag for this invoice was cleared."

            Case Enums.WorkFlowActionTypes.RejectedFlagWasCleared
                Return "Auto:The 'Rejected' flag for this invoice was cleared."

            Case Enums.WorkFlowActionTypes.InvoiceSaved
                ' pt is appended as given, so InvoiceSaved with pt "Check" yields "Auto:Invoice
                ' saved. PaymentType was: Check". With the default pt, the text ends right after
                ' "was: ".
                Return "Auto:Invoice saved. PaymentType was: " & pt

            Case Else
                ' Any enum value not listed above gets an empty string rather than an error.
                Return ""

        End Select
    End Function

    ''' <summary>
    ''' Writes one audit entry. The user reference comes from dt.GetUsrRefID, not from the caller,
    ''' so the entry carries whatever user reference dt holds.
    ''' </summary>
    Public Sub WriteLog(ByVal RefType As Enums.LogRefTypes, ByVal RefID As Integer, ByVal action As String, _
    ByVal description As String, ByVal dt As CaliberData.Data)
        Dim sQuery As String
        Dim eMsg As String

        sQuery = ""
        eMsg = ""

        ' The argument order must match the procedure's parameter order: reference type, reference
        ' ID, action, user reference, description. Each value goes through iNull or sNull before
        ' it is concatenated into the EXEC text.
        sQuery = "EXEC WriteLog " & iNull(RefType, 1, True) & ", " & iNull(RefID, 1, True) & ", " & sNull(action, 1, True) & ", " & _
                 iNull(dt.GetUsrRefID, 1, True) & ", " & sNull(description, 1, True)
        ' WriteLog returns nothing and keeps eMsg local, so the caller cannot tell whether the
        ' entry was written.
        dt.ExecuteSQL(sQuery, eMsg, Nothing)
    End Sub

    ''' <summary>
    ''' Returns the client's AR accounting basis, read as a single integer from the GetClientARBasis
    ''' procedure.
    ''' </summary>
    Public Function GetClientARBasis(ByVal ClientID As Integer, ByVal dt As CaliberData.Data) As Enums.AccountingBasis
        Dim sQuery As String
        Dim eMsg As String
        Dim ab As Enums.AccountingBasis

        sQuery = ""
        eMsg = ""
        ' -1 is the fallback: if SelectScalarInteger does not write a value into ab, the function
        ' returns -1. Any error text in eMsg is not passed back.
        ab = -1

        sQuery = "EXEC GetClientARBasis " & iNull(ClientID, 1, True)
        dt.SelectScalarInteger(sQuery, ab, eMsg)
        Return ab
    End Function

End Module
