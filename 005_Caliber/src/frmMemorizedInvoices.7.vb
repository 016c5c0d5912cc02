' Turns a memorized invoice into a new saved invoice. It reads the client's payment workflow
' definition and marks the new invoice with every workflow step up to the requested level that the
' definition enables. It then copies the header and line items from the source invoice and saves
' the result. For manual and online checks it may then print the payment without showing a form.
' Afterwards it clears the recurring flags on the source invoice and copies that invoice's
' recurring notes onto the new one. Each later step runs only if the save, and any printing,
' succeeded, and failures come back as False with erMsg set.
Imports ArcClasses
Imports APClasses
Imports SharedObjects

Imports AlmeVo
Imports AlmeVo.xNullFunctions
Imports CommonClasses

Partial Public Class frmMemorizedInvoices
        Inherits DevExpress.XtraEditors.XtraForm

#Region "Old Generate --> GenerateThisInvoiceOLD"
        ''' <summary>
        ''' Returns True when the new invoice is built and saved, or when inv is Nothing and nothing
        ''' is done. Returns False with erMsg set when a load, save, print or update step fails or
        ''' an exception is caught. PostingDate drives nearly every date on the new invoice.
        ''' WorkFlowLevel is matched by exact text in the Select below, so an unmatched string sets
        ''' no workflow steps at all.
        ''' </summary>
        Private Function GenerateThisInvoiceOLD(ByVal inv As APClasses.Invoice, ByVal WorkFlowLevel As String, ByVal PostingDate As Date, ByRef erMsg As String) As Boolean
            Try
                ' Create the invoice object
                Dim i As New APClasses.Invoice(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)

                Dim bPostedGL As Boolean = False

                ' bPostedGL gates the Posted to GL step later: it is True only for the levels from
                ' Post to GL upward, on accrual basis, with UsePrevAmounts set. For example an
                ' accrual invoice at AP Approved with UsePrevAmounts True gets True; the same
                ' invoice on another basis gets False and is never marked posted here.
                If (WorkFlowLevel = "Post to GL" Or WorkFlowLevel = "AP Approved" Or WorkFlowLevel = "Manager Approved" Or WorkFlowLevel = "Board Approved" Or WorkFlowLevel = "Ready to Pay") And inv.APBasis = Enums.AccountingBasis.Accrual And inv.UsePrevAmounts = True Then bPostedGL = True

                ' The dataset is reused for the workflow, line item and notes queries; it is reset
                ' only before the line item load.
                Dim ds As New DataSet
                ' These flags mirror the client's workflow definition. They stay False when no
                ' definition row is found or the select fails, so then only the Created action and
                ' the later forced Received state are applied.
                Dim bReceived As Boolean = False
                Dim bValidated As Boolean = False
                Dim bOnHold As Boolean = False
                Dim bPostedToGL As Boolean = False
                Dim bAPApproved As Boolean = False
                Dim bMgrApproved As Boolean = False
                Dim bBoardApproved As Boolean = False
                Dim bReadyToPay As Boolean = False
                Dim bAutoCheck As Boolean = False

                ' The approval counts travel with the approval flags and are handed to
                ' ApprovalsAndActions for the matching approver type; they stay 0 without a
                ' definition row.
                Dim APApprovedNum As Integer = 0
                Dim MgrApprovedNum As Integer = 0
                Dim BoardApprovedNum As Integer = 0
                Dim dtToday As Date = Date.Today

                Dim query As String = ""
                If Not inv Is Nothing Then
                    ' From here on dtToday holds the posting date, so the invoice date and the
                    ' received, validated and on-hold dates all take PostingDate rather than the
                    ' clock.
                    dtToday = PostingDate
                    ' Manual and online checks that reuse previous amounts jump straight to the
                    ' Ready to Pay level, whatever level was requested.
                    If (inv.PaymentTypeID = Enums.PaymentTypes.ManualCheck Or inv.PaymentTypeID = Enums.PaymentTypes.OnlineCheck) And inv.UsePrevAmounts = True Then WorkFlowLevel = "Ready to Pay"
                    ' Without previous amounts, any level from Post to GL upward is lowered to
                    ' Validated, so no posting, approval or payment step is set; Received and On
                    ' Hold pass through unchanged. The rule above applies only when UsePrevAmounts
                    ' is True, so the two rules never both fire.
                    If inv.UsePrevAmounts = False AndAlso (WorkFlowLevel = "Post to GL" Or WorkFlowLevel = "AP Approved" Or WorkFlowLevel = "Manager Approved" Or WorkFlowLevel = "Board Approved" Or WorkFlowLevel = "Ready to Pay") Then WorkFlowLevel = "Validated"

                    ' Created is always the first action recorded, ahead of any step added by the
                    ' Select.
                    i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Created)

                    ' Get all of the workflows for this client
                    query = "SELECT Received, Validated, OnHold, PostedToGL, APApproved, MgrApproved, BoardApproved, ReadyToPay, AutoCheck, APApprovedNum, MgrApprovedNum, BoardApprovedNum " & _
                            "FROM PaymentWorkflowDefinitions WHERE IsDeleted = 0 AND ClientID = " & iNull(inv.ClientID, 1, True)
                    If DT.SelectFill(query, "WF", ds, erMsg) Then
                        For Each drW As DataRow In ds.Tables("WF").Rows
                            bReceived = bNull(drW.Item("Received"))
                            bValidated = bNull(drW.Item("Validated"))
                            bOnHold = bNull(drW.Item("OnHold"))
                            bPostedToGL = bNull(drW.Item("PostedToGL"))
                            bAPApproved = bNull(drW.Item("APApproved"))
                            bMgrApproved = bNull(drW.Item("MgrApproved"))
                            bBoardApproved = bNull(drW.Item("BoardApproved"))
                            bReadyToPay = bNull(drW.Item("ReadyToPay"))
                            bAutoCheck = bNull(drW.Item("AutoCheck"))
                            APApprovedNum = iNull(drW.Item("APApprovedNum"))
                            MgrApprovedNum = iNull(drW.Item("MgrApprovedNum"))
                            BoardApprovedNum = iNull(drW.Item("BoardApprovedNum"))
                            ' Only the first definition row is used; any further rows for the
                            ' client are ignored.
                            Exit For
                        Next
                    End If

                    i.InvoiceDate = dtToday
                    ' Each level includes the steps of the levels below it, and each step is
                    ' applied only if the client's definition enables it. For each applied step
                    ' the action is recorded, the flag set and its date stamped.
                    Select Case WorkFlowLevel

                        Case "Received"
                            If bReceived = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Received)
                                i.Received = True
                                i.ReceivedDate = dtToday
                            End If

                        Case "Validated"
                            If bReceived = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Received)
                                i.Received = True
                                i.ReceivedDate = dtToday
                            End If
                            If bValidated = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Validated)
                                i.Validated = True
                                i.ValidatedDate = dtToday
                            End If

                        ' On Hold adds the hold step on top of Received and Validated but is not
                        ' part of any higher level, so an approved invoice is never put on hold
                        ' here.
                        Case "On Hold"
                            If bReceived = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Received)
                                i.Received = True
                                i.ReceivedDate = dtToday
                            End If
                            If bValidated = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Validated)
                                i.Validated = True
                                i.ValidatedDate = dtToday
                            End If
                            If bOnHold = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.OnHold)
                                i.OnHold = True
                                i.OnHoldDate = dtToday
                            End If

                        Case "Post to GL"
                            If bReceived = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Received)
                                i.Received = True
                                i.ReceivedDate = dtToday
                            End If
                            If bValidated = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Validated)
                                i.Validated = True
                                i.ValidatedDate = dtToday
                            End If
                            ' Posting needs both the workflow flag and bPostedGL. An invoice on a
                            ' basis other than accrual, or without previous amounts, is therefore
                            ' never marked posted here, even when the workflow enables posting.
                            If bPostedToGL = True And bPostedGL = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.PostedToGL)
                                i.APPosted = True
                                i.PostingDate = PostingDate
                            End If

                        Case "AP Approved"
                            If bReceived = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Received)
                                i.Received = True
                                i.ReceivedDate = dtToday
                            End If
                            If bValidated = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Validated)
                                i.Validated = True
                                i.ValidatedDate = dtToday
                            End If
                            If bPostedToGL = True And bPostedGL = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.PostedToGL)
                                i.APPosted = True
                                i.PostingDate = PostingDate
                            End If
                            If bAPApproved = True Then
                                ' ApprovalsAndActions receives the approver type, the approval
                                ' count from the definition and the new invoice before the
                                ' approval action itself is recorded. The manager and board steps
                                ' below follow the same pattern.
                                ApprovalsAndActions(APClasses.Approval.ApproverTypes.APDept, APApprovedNum, i)
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.APApproved)
                                i.APApproved = True
                                i.APApprovedDate = PostingDate
                            End If

                            ' With AutoCheck, AP approval alone makes the invoice ready to pay
                            ' only when no manager or board step is defined; otherwise readiness
                            ' waits for those approvals.
                            If bAutoCheck = True And bMgrApproved = False And bBoardApproved = False Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.ReadyToPay)
                                i.ReadyToPay = True
                                i.ReadyToPayDate = PostingDate
                            End If

                        ' Manager Approved adds the manager step after the AP step, each with its
                        ' own approval count from the definition.
                        Case "Manager Approved"
                            If bReceived = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Received)
                                i.Received = True
                                i.ReceivedDate = dtToday
                            End If
                            If bValidated = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Validated)
                                i.Validated = True
                                i.ValidatedDate = dtToday
                            End If
                            If bPostedToGL = True And bPostedGL = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.PostedToGL)
                                i.APPosted = True
                                i.PostingDate = PostingDate
                            End If
                            If bAPApproved = True Then
                                ApprovalsAndActions(APClasses.Approval.ApproverTypes.APDept, APApprovedNum, i)
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.APApproved)
                                i.APApproved = True
                                i.APApprovedDate = PostingDate
                            End If
                            If bMgrApproved = True Then
                                ApprovalsAndActions(APClasses.Approval.ApproverTypes.Manager, MgrApprovedNum, i)
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.MgrApproved)
                                i.MgrApproved = True
                                i.MgrApprovedDate = PostingDate
                            End If

                            ' At this level readiness still waits for a board step if the
                            ' definition has one.
                            If bAutoCheck = True And bBoardApproved = False Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.ReadyToPay)
                                i.ReadyToPay = True
                                i.ReadyToPayDate = PostingDate
                            End If

                        Case "Board Approved"
                            If bReceived = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Received)
                                i.Received = True
                                i.ReceivedDate = dtToday
                            End If
                            If bValidated = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Validated)
                                i.Validated = True
                                i.ValidatedDate = dtToday
                            End If
                            If bPostedToGL = True And bPostedGL = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.PostedToGL)
                                i.APPosted = True
                                i.PostingDate = PostingDate
                            End If
                            If bAPApproved = True Then
                                ApprovalsAndActions(APClasses.Approval.ApproverTypes.APDept, APApprovedNum, i)
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.APApproved)
                                i.APApproved = True
                                i.APApprovedDate = PostingDate
                            End If
                            If bMgrApproved = True Then
                                ApprovalsAndActions(APClasses.Approval.ApproverTypes.Manager, MgrApprovedNum, i)
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.MgrApproved)
                                i.MgrApproved = True
                                i.MgrApprovedDate = PostingDate
                            End If
                            If bBoardApproved = True Then
                                ApprovalsAndActions(APClasses.Approval.ApproverTypes.Board, BoardApprovedNum, i)
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.BoardApproved)
                                i.BoardApproved = True
                                i.BoardApprovedDate = PostingDate
                            End If

                            ' Board approval is the last approval step, so AutoCheck alone decides
                            ' readiness here.
                            If bAutoCheck = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.ReadyToPay)
                                i.ReadyToPay = True
                                i.ReadyToPayDate = PostingDate
                            End If

                        Case "Ready to Pay"
                            If bReceived = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Received)
                                i.Received = True
                                i.ReceivedDate = dtToday
                            End If
                            If bValidated = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.Validated)
                                i.Validated = True
                                i.ValidatedDate = dtToday
                            End If
                            If bPostedToGL = True And bPostedGL = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.PostedToGL)
                                i.APPosted = True
                                i.PostingDate = PostingDate
                            End If
                            If bAPApproved = True Then
                                ApprovalsAndActions(APClasses.Approval.ApproverTypes.APDept, APApprovedNum, i)
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.APApproved)
                                i.APApproved = True
                                i.APApprovedDate = PostingDate
                            End If
                            If bMgrApproved = True Then
                                ApprovalsAndActions(APClasses.Approval.ApproverTypes.Manager, MgrApprovedNum, i)
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.MgrApproved)
                                i.MgrApproved = True
                                i.MgrApprovedDate = PostingDate
                            End If
                            If bBoardApproved = True Then
                                ApprovalsAndActions(APClasses.Approval.ApproverTypes.Board, BoardApprovedNum, i)
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.BoardApproved)
                                i.BoardApproved = True
                                i.BoardApprovedDate = PostingDate
                            End If
                            ' The Ready to Pay level uses the definition's ReadyToPay flag instead
                            ' of AutoCheck.
                            If bReadyToPay = True Then
                                i.NewWorkFlowActions.Add(Enums.WorkFlowActionTypes.ReadyToPay)
                                i.ReadyToPay = True
                                i.ReadyToPayDate = PostingDate
                            End If

                    End Select

                    ' The header fields are copied from the memorized invoice. The AP account,
                    ' invoice number and payee name are worked out through helper methods rather
                    ' than copied.
                    Dim invCopy = inv
                    i.AcctTermID = invCopy.AcctTermID
                    i.APAccountID = GetCurrentAPAccountID(invCopy.ClientID, invCopy.APAccountID)
                    i.APBasis = invCopy.APBasis
                    i.ClientID = invCopy.ClientID
                    i.ClientName = invCopy.ClientName
                    i.CombinePayments = invCopy.CombinePayments
                    ' The due date and the generated invoice number both come from PostingDate.
                    i.DueDate = PostingDate
                    ' InvoiceID starts at 0. The notes at the end read i.InvoiceID after Save to
                    ' link to the new invoice.
                    i.InvoiceID = 0
                    i.InvoiceNumber = AutoGenerateInvoiceNumber(invCopy.ClientID, PostingDate)
                    i.PayeeID = invCopy.PayeeID
                    i.PayeeName = GetPayeeName(invCopy.PayeeType, invCopy.PayeeID, invCopy.PayeeName)
                    i.PayeeType = invCopy.PayeeType
                    i.PaymentGLAccountID1 = invCopy.PaymentGLAccountID1
                    i.PaymentCCID = invCopy.PaymentCCID
                    i.PaymentTypeID = invCopy.PaymentTypeID
                    ' Received is set True and ReceivedDate is set to the actual current date
                    ' regardless of the workflow, overriding any value the Select stamped. With a
                    ' PostingDate in the past, ReceivedDate therefore ends up later than the
                    ' invoice date.
                    i.Received = True
                    i.ReceivedDate = Date.Today
                    i.RecInvCategoryID = invCopy.RecInvCategoryID
                    i.Recurring = True
                    i.RecurringDescription = invCopy.RecurringDescription
                    i.UsePrevAmounts = invCopy.UsePrevAmounts
                    i.SchFrequency = invCopy.SchFrequency
                    i.SchStartDate = invCopy.SchStartDate
                    i.SchEndType = invCopy.SchEndType
                    i.SchEndDate = invCopy.SchEndDate

                    ' For manual and online checks the payment, posting and ready-to-pay dates all
                    ' follow the invoice date, which equals PostingDate. This sets PostingDate
                    ' even when the posting step was skipped.
                    If i.PaymentTypeID = Enums.PaymentTypes.ManualCheck Or i.PaymentTypeID = Enums.PaymentTypes.OnlineCheck Then
                        i.ManualPaymentDate = i.InvoiceDate
                        i.PostingDate = i.ManualPaymentDate
                        i.ReadyToPayDate = i.ManualPaymentDate
                    End If

                    ' Clearing invCopy drops only this local variable; inv is still used below.
                    invCopy = Nothing

                    ' add line items if there aren't any
                    If inv.LineItems.Count = 0 Then
                        ' reset the dataset
                        ds = New DataSet
                        ' erMsg is cleared so that text left by the workflow query is not reported
                        ' as the line item error.
                        erMsg = ""

                        ' Build the query to retrieve line items
                        query = "EXEC LoadInvoiceLineItems " & iNull(inv.InvoiceID, 1, True)

                        ' Fill the dataset and get the table
                        If DT.SelectFill(query, "ILI", ds, erMsg) = False Then Return False

                        ' A failed load has already returned False before anything is saved.
                        For Each dr As DataRow In ds.Tables("ILI").Rows
                            Dim li As New APClasses.InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID, dr)

                            ' I added an if statement here because of situation where Vendor Credit is checked but Manual Vendor Credit is not.  
                            'This would not know it is a vendor credit when re-opened in the Memorized Invoice screen... so this tweak fixes that.
                            If li.VendorCredit And li.ManualVendorCredit = False Then li.ManualVendorCredit = True
                            ' Together the two checks make VendorCredit and ManualVendorCredit
                            ' agree: whichever is True sets the other, so both end up True or both
                            ' False.
                            If li.ManualVendorCredit And li.VendorCredit = False Then li.VendorCredit = True

                            ' Loaded items go into the source invoice's own list, so the caller's
                            ' inv gains them and the copy loop below reads them.
                            inv.LineItems.Add(li)
                        Next
                    End If

                    Dim invTotalAmount As Decimal = 0
                    For Each li As APClasses.InvoiceLineItem In inv.LineItems
                        Dim j As New APClasses.InvoiceLineItem(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr.RefID)
                        Dim lii = li
                        j.Adjustment = lii.Adjustment
                        ' The next recurring amount wins when it is nonzero. RecNextAmount 0 with
                        ' Amount 150 gives 150, while RecNextAmount 200 gives 200 regardless of
                        ' Amount.
                        j.Amount = IIf(lii.RecNextAmount = 0, lii.Amount, lii.RecNextAmount)
                        j.AmountApplied = lii.AmountApplied
                        j.CostCenterID = lii.CostCenterID
                        j.Description = lii.Description
                        j.LongDescription = lii.LongDescription
                        j.ExpenseGLAccountID = lii.ExpenseGLAccountID
                        j.InvoiceID = 0
                        j.Is1099Item = lii.Is1099Item
                        j.IsBudgetedItem = lii.IsBudgetedItem
                        ' The line item gets zero IDs and, below, the Created state, matching the
                        ' new invoice's own zero ID.
                        j.LineItemID = 0
                        j.PaymentAmount = lii.PaymentAmount

                        ' there is no reason for the line item to have the invoice's posting date if the invoice at this point is not posted
                        If bPostedGL Then
                            j.PostingDate = PostingDate
                        Else
                            j.PostingDate = xNullFunctions.dNull()
                        End If

                        ' Quantity carries over only when previous amounts are reused; otherwise
                        ' it is left as the new line item starts it.
                        If inv.UsePrevAmounts Then
                            j.Quantity = lii.Quantity
                        End If
                        j.RemainingBalance = lii.RemainingBalance
                        j.State = Enums.ObjectStates.Created
                        j.UnitOfMeasure = lii.UnitOfMeasure
                        j.UnitPrice = lii.UnitPrice
                        j.VendorCode = lii.VendorCode
                        j.VendorCodeID = lii.VendorCodeID
                        j.VendorCredit = lii.VendorCredit

                        ' The total is built from the chosen amounts, so lines of 150 and 200
                        ' leave the invoice Amount at 350.
                        invTotalAmount += j.Amount

                        lii = Nothing
                        ' i.Amount is rewritten on every pass and holds the full sum after the
                        ' last line; with no line items it is not assigned here.
                        i.Amount = invTotalAmount
                        i.LineItems.Add(j)
                    Next

                    ' bPayOnly is decided before saving from the recorded actions: a manual or
                    ' online check that reached Ready to Pay is marked for printing. After the
                    ' save, an accrual invoice that was not posted loses the flag, so printing
                    ' happens for posted accrual invoices and for invoices on other bases.
                    Dim bPayOnly As Boolean = False

                    ' if the invoice is being generated for printing, set a flag to print it, and 
                    'if we pass "Ready to Pay", set that flag here before we worry about toggling bPostedGL
                    If (inv.PaymentTypeID = Enums.PaymentTypes.ManualCheck Or inv.PaymentTypeID = Enums.PaymentTypes.OnlineCheck) And i.NewWorkFlowActions.Contains(Enums.WorkFlowActionTypes.ReadyToPay) Then bPayOnly = True

                    ' A failed save returns before printing, before the source invoice is changed
                    ' and before any note is copied.
                    If i.Save(erMsg) = False Then Return False

                    ' only flag bPayOnly False if AccrualBasis
                    If i.APPosted = False And i.APBasis = Enums.AccountingBasis.Accrual Then bPayOnly = False

                    ' Print the payment for manual and online checks
                    If bPayOnly = True AndAlso (inv.PaymentTypeID = Enums.PaymentTypes.ManualCheck Or inv.PaymentTypeID = Enums.PaymentTypes.OnlineCheck) Then

                        ' The print type text chosen here is passed to both payment form calls.
                        Dim PrntType As String = ""
                        If i.PaymentTypeID = Enums.PaymentTypes.ManualCheck Then
                            PrntType = "MANUAL"
                        ElseIf i.PaymentTypeID = Enums.PaymentTypes.OnlineCheck Then
                            PrntType = "On-Line"
                        End If

                        ' The payment form is driven without being shown: it is loaded for the new
                        ' invoice and its invoice date, and then the payment is printed.
                        Dim pmtFrm As New Global.AP.frmPayment(gUsr, i.PaymentTypeID)
                        pmtFrm.Invoice = i
                        Try
                            If pmtFrm.LoadSilent(PrntType, i.InvoiceDate, erMsg) = False Then Return False
                            If pmtFrm.PrintPaymentSilent(PrntType, i.PaymentTypeID, erMsg) = False Then Return False
                        Finally
                            ' Dispose runs on success and on either early return.
                            pmtFrm.Dispose()
                        End Try

                    End If

                    ' Update the OLD invoice to not be recurring
                    query = "UPDATE Invoices SET Recurring = 0, UsePrevAmounts = 0, RecInvCategoryID = 0 WHERE InvoiceID = " & iNull(inv.InvoiceID, 1, True)
                    ' This runs only after the new invoice is saved, and printed where required.
                    ' A failed update returns False before the notes are copied.
                    If DT.Update(query, erMsg) = False Then Return False

                    ' Get the memorized notes
                    query = "SELECT * FROM Notes WHERE RefID = " & iNull(inv.InvoiceID, 1, True) & " AND RefType = " & iNull(Enums.ObjectTypes.Invoice, 1, True) & " AND Recurring = 1 AND IsDeleted = 0"

                    ' Fill the dataset and get the table
                    If DT.SelectFill(query, "Notes", ds, erMsg) AndAlso ds.Tables("Notes") IsNot Nothing Then
                        ' Each recurring, undeleted note on the source invoice is copied as a new
                        ' note on the new invoice.
                        For Each drn As DataRow In ds.Tables("Notes").Rows

                            ' create the note object
                            Dim n As New CommonClasses.Note(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
                            n.AlertID = iNull(drn.Item("AlertID"))
                            n.AuthorID = iNull(drn.Item("AuthorID"))
                            n.BoardMembersOK = bNull(drn.Item("BoardMembersOK"))
                            n.CategoryID = iNull(drn.Item("CategoryID"))
                            n.InternalViewOnly = bNull(drn.Item("InternalViewOnly"))
                            n.ModifiedByName = sNull(drn.Item("ModifiedByName"))
                            n.NoteText = sNull(drn.Item("Note"))
                            ' The copy is dated with the posting date and stays flagged recurring,
                            ' matching the filter this query uses.
                            n.NoteDate = dtToday

                            n.Recurring = True
                            ' RefID points at the new invoice's ID as it stands after the earlier
                            ' save, while RefType is copied from the source row.
                            n.RefID = i.InvoiceID
                            n.RefType = iNull(drn.Item("RefType"))
                            n.State = Enums.ObjectStates.Created
                            n.TaskID = iNull(drn.Item("TaskID"))
                            n.Type = Enums.NoteTypes.txtNote

                            ' The note is saved under the source invoice's client ID.
                            n.Save(erMsg, iNull(inv.ClientID))
                        Next
                    End If
                End If

                ' Reaching here means the invoice was saved and the source invoice updated; a
                ' failed notes select only skips the note copy.
                Return True
            Catch ex As Exception
                ' Any exception ends the run with its message in erMsg. Steps already completed,
                ' such as the save, the printing or the update of the source invoice, are not
                ' undone here.
                erMsg = ex.Message
                Return False
            End Try
        End Function

#End Region

End Class
