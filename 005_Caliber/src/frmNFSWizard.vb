' Handles a returned receivable payment in three stages: it reverses the original AR transaction,
' optionally posts a fee transaction, and optionally produces and delivers a letter that can carry
' an account statement. On Load the form fills its lookup lists and then restores the choices
' saved for this client from a serialized per-user settings file. btnProcess_Click validates the
' form, saves those choices and calls ProcessReturnedItem, which posts the fee and builds the
' letter only after the reversal succeeds. Letter documents are prepared on a background worker
' while a modal status form blocks; the two share the recipients list, the print engine and a
' cancellation flag. Check images and return notices are fetched through bank integrations and
' document downloads.
Imports AlmeVo
Imports CaliberData
Imports EmailFormsLibrary
Imports EmailLibrary
Imports EmailLibrary.Email
Imports EmailLibrary.Classes
Imports Common_Objects
Imports StaticObjects.Classes
Imports Enums = AlmeVo.Enums
Imports EmailAlertHelper = EmailLibrary.Classes.EmailAlertHelper

''' <summary>
''' Holds the state for one returned transaction and the unit account it belongs to; both are fixed
''' by the constructor and read by every later step.
''' </summary>
Public Class frmNFSWizard
    ''' <summary>
    ''' Created in LoadSettings and used again in btnProcess_Click, so Load must run before Process;
    ''' the ClientSetting objects it returns are the ones it later writes to disk.
    ''' </summary>
    Private curSettings As Settings
    ''' <summary>
    ''' The transaction being reversed. Its amount, dates, reference number, cost center and
    ''' T-account feed the reversal, the fee description, the letter field codes, the statement row
    ''' filter and the check-image lookups.
    ''' </summary>
    Private art As ARTransaction
    Private mCurUnitAccount As UnitAccount
    ''' <summary>
    ''' Copied from the unit account when the form is built; it selects posting codes, cost centers,
    ''' templates' owner manager and the saved settings entry. GetNSFFee reads gCore.CurrentClient
    ''' instead of this field.
    ''' </summary>
    Private mClientID As Integer

    ''' <summary>
    ''' curUA is read immediately for its ClientID, so the constructor fails if it is Nothing;
    ''' arTrans is not touched until Load.
    ''' </summary>
    Public Sub New(ByVal arTrans As ARTransaction, ByVal curUA As UnitAccount)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        art = arTrans
        mCurUnitAccount = curUA
        mClientID = mCurUnitAccount.ClientID
    End Sub

    ''' <summary>
    ''' A new engine is created for each letter run; WithEvents lets its document-generation status
    ''' event be forwarded to the prep worker's progress.
    ''' </summary>
    Private WithEvents cppe As CaliberPrinting.PrintEngine
    ''' <summary>
    ''' Shared by the print job and the check-image viewer; the completion handlers close whichever
    ''' instance was created last.
    ''' </summary>
    Public WithEvents fStatus As frmStatus
    Private WithEvents bwPrep, bwViewCheck As System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Set by the status form's cancel event or by a failed job preparation, and read after the
    ''' modal status form closes to skip the rest of the letter run.
    ''' </summary>
    Private bPrintJobCancelled As Boolean = False
    ''' <summary>
    ''' Cleared and refilled with a single recipient on each letter run, then passed to the print
    ''' engine from the worker thread.
    ''' </summary>
    Private recipients As New List(Of PrintRecipient)

#Region " Control Subs "
    ''' <summary>
    ''' The lookup loads must finish before LoadSettings, because LoadSettings selects the saved
    ''' template, posting code and cost center out of the lists those loads fill. The mail matrix
    ''' sets the delivery checkboxes, which LoadSettings leaves alone.
    ''' </summary>
    Private Sub frmNFSWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Setup display info
        lblOrigPostingDate.Text = art.PostingDate.ToString("MM/dd/yy")
        ' Math.Abs shows a payment stored as a negative amount as a positive one, so -150 is
        ' displayed as $150.00.
        lblOrigAmount.Text = FormatCurrency(Math.Abs(art.Amount), -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

        'Set the default reversal date
        dpPostingDateReversal.DateTime = Today
        ' Both dates default to today; ReverseEntry later rejects a reversal date earlier than the
        ' original posting date.
        dpPostingDateFee.DateTime = Today

        GetNSFFee()
        LoadPostingCodes()
        LoadCostCenters()
        LoadTemplates()
        GetDelinquencyMailMatrixSettings()
        LoadSettings()
        ' The button shows only when RefNumber parses as an integer and the document lookup
        ' returns a list; an empty list is still not Nothing, so it shows the button too.
        btnViewReturnDocs.Visible = GetReturnDocs() IsNot Nothing
        ' Looking up the bank and calling GetCheckImages contacts the bank during Load only to
        ' decide visibility; any exception, such as an unsupported bank or missing credentials,
        ' just hides the button.
        Try
            Dim bankID As Enums.AdvancedIntegrationBanks = CommonFunctions.GetAdvancedIntegratedBankID(art.ID, DT)
            ' GetCheckImages returns a list instance whenever it finishes without throwing, even
            ' an empty one, so visibility effectively means the lookup did not throw.
            btnViewCheck.Visible = GetCheckImages(bankID) IsNot Nothing
        Catch ex As Exception
            btnViewCheck.Visible = False
        End Try

    End Sub

    ''' <summary>
    ''' Reads one decimal from the stored procedure into the fee box. A negative result blanks the
    ''' box (-1 gives ""), a value of 25 shows "$25.00", and a failed query leaves the box as it
    ''' was.
    ''' </summary>
    Private Sub GetNSFFee()
        Dim eMsg As String = ""
        Dim nsfFee As Decimal = 0
        Dim sSQL As String = ""

        sSQL = "EXEC GetNSFFeeForClient " & iNull(gCore.CurrentClient.ClientID, 1, True)
        If DT.SelectScalarObject(sSQL, nsfFee, "dec", eMsg) Then
            If nsfFee < 0 Then
                txtNSFFee.Text = ""
            Else
                txtNSFFee.Text = FormatCurrency(nsfFee, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Lists only templates of the post-deposit letter usage type; each item keeps the template
    ''' name as text and TemplateID as its Value, which LoadSettings and GenerateLetter read.
    ''' </summary>
    Private Sub LoadTemplates()
        Dim eMsg As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        cboTemplates.Properties.Items.Clear()
        sSQL = "EXEC LoadTemplates " & iNull(Enums.TemplateUsageTypes.Letter_PostDeposit, 1, True)

        If DT.SelectFill(sSQL, "Templates", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("Templates").Rows
                cboTemplates.Properties.Items.Add(New ListItem(sNull(dr("Name"), 0, True), iNull(dr("TemplateID"), 0, True)))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets the mail and email checkboxes from the primary contact's delivery preference for
    ''' delinquency letters. Re-enabling chkEmail first undoes a disable from an earlier call. If
    ''' the query fails or returns no rows, the checkboxes keep their designer state; with several
    ''' rows the last one wins.
    ''' </summary>
    Private Sub GetDelinquencyMailMatrixSettings()
        Dim eMsg As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        chkEmail.Enabled = True

        ' Uses gCore.CurrentUnitAccount for the contact, not the mCurUnitAccount passed to the
        ' constructor.
        sSQL = "EXEC GetMailingMatrixItemForUser 'Delinquency Letters', 0, " & iNull(gCore.CurrentUnitAccount.PrimaryContact.ContactID, 1, True)

        If DT.SelectFill(sSQL, "MM", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("MM").Rows
                ' A stored preference is used as is, except that email is forced off and disabled
                ' when the contact has no email address. Without a stored preference, the letter
                ' goes by mail only.
                If bNull(dr.Item("IsSet"), 0, True) Then
                    chkMail.Checked = bNull(dr.Item("Mail"), 0, True)

                    If gCore.CurrentUnitAccount.PrimaryContact.EmailAddresses.Count > 0 Then
                        chkEmail.Checked = bNull(dr.Item("Email"), 0, True)
                    Else
                        chkEmail.Checked = False
                        chkEmail.Enabled = False
                    End If
                Else
                    chkMail.Checked = True
                    chkEmail.Checked = False
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only rows with Type = 0 are offered, sorted by the PostingCode column. Whole PostingCode
    ''' objects are added so that LoadSettings, btnProcess_Click and PostFee can cast SelectedItem
    ''' back to PostingCode.
    ''' </summary>
    Private Sub LoadPostingCodes()
        Dim eMsg As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        cboPostingCodes.Properties.Items.Clear()
        sSQL = "EXEC LoadPostingCodes " & iNull(mClientID, 1, True)

        If DT.SelectFill(sSQL, "PC", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("PC").Select("Type = 0", "PostingCode")

                Dim pc As New PostingCode(dr)
                cboPostingCodes.Properties.Items.Add(pc)
            Next
        End If
    End Sub


    ''' <summary>
    ''' Builds "number - name" text, or only the name when the number is empty; for example, "101"
    ''' and "Pool" give "101 - Pool", while "" and "Pool" give "Pool". Value holds CostCenterID.
    ''' </summary>
    Private Sub LoadCostCenters()
        Dim eMsg As String = ""
        Dim ds As New DataSet
        Dim sSQL As String = ""

        cboCostCenters.Properties.Items.Clear()
        sSQL = "EXEC LoadCostCenters " & iNull(mClientID, 1, True)

        If DT.SelectFill(sSQL, "CC", ds, eMsg) Then
            For Each dr As DataRow In ds.Tables("CC").Rows
                Dim li As New ListItem(IIf(sNull(dr.Item("CostCenterNumber"), 0, True) <> "", sNull(dr.Item("CostCenterNumber"), 0, True) + " - ", "") & sNull(dr.Item("CostCenterName"), 0, True), iNull(dr.Item("CostCenterID"), 0, True))
                cboCostCenters.Properties.Items.Add(li)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Loads the saved file. For a client with no saved entry, GetClientSetting adds one with the
    ''' ClientSetting defaults: fee on, letter and statement off, reason "Returned Item", and IDs of
    ''' 0, which select nothing unless a list item has that value.
    ''' </summary>
    Private Sub LoadSettings()
        curSettings = New Settings(True)

        Dim cs As ClientSetting = curSettings.GetClientSetting(mClientID)
        chkFee.Checked = cs.ChargeFee
        chkLetter.Checked = cs.SendLetter
        chkIncludeStatement.Checked = cs.SendStatement

        ' Each match loop stops at the first item whose ID or Value equals the saved one; if none
        ' matches, the combo keeps no selection.
        For Each l As ListItem In cboTemplates.Properties.Items
            If l.Value = cs.TemplateID Then
                cboTemplates.SelectedItem = l
                Exit For
            End If
        Next

        txtReason.Text = cs.Reason

        For Each pc As PostingCode In cboPostingCodes.Properties.Items
            If pc.ID = cs.PostingCodeID Then
                cboPostingCodes.SelectedItem = pc
                Exit For
            End If
        Next

        For Each li As ListItem In cboCostCenters.Properties.Items
            If li.Value = cs.CostCenterID Then
                cboCostCenters.SelectedItem = li
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the current choices back into this client's saved entry and writes the file before
    ''' processing, so the choices persist even if the reversal then fails. DialogResult is set to
    ''' OK whether or not processing succeeded.
    ''' </summary>
    Private Sub btnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProcess.Click


        If IsValidated() Then

            ' Returns the same object held in curSettings' list, so the assignments below change
            ' what Save writes; setting cs to Nothing only drops this local reference.
            Dim cs As ClientSetting = curSettings.GetClientSetting(mClientID)
            cs.ChargeFee = chkFee.Checked
            cs.SendLetter = chkLetter.Checked
            cs.SendStatement = chkIncludeStatement.Checked
            If cboTemplates.SelectedItem IsNot Nothing Then
                cs.TemplateID = DirectCast(cboTemplates.SelectedItem, ListItem).Value
            Else
                cs.TemplateID = 0
            End If

            cs.Reason = txtReason.Text

            If cboPostingCodes.SelectedItem IsNot Nothing Then
                cs.PostingCodeID = DirectCast(cboPostingCodes.SelectedItem, PostingCode).ID
            Else
                cs.PostingCodeID = 0
            End If

            If cboCostCenters.SelectedItem IsNot Nothing Then
                cs.CostCenterID = DirectCast(cboCostCenters.SelectedItem, ListItem).Value
            Else
                cs.CostCenterID = 0
            End If

            cs = Nothing

            ' Save rewrites the whole file with the entries of every client, not just this one.
            curSettings.Save()
            ProcessReturnedItem()
            Me.DialogResult = DialogResult.OK

        End If

    End Sub
#End Region


#Region " Functions "

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a message, moves
    ''' focus to the offending control and returns False. Fee checks apply only when chkFee is on,
    ''' and letter checks only when chkLetter is on.
    ''' </summary>
    Private Function IsValidated() As Boolean
        If chkFee.Checked Then
            ' A blank or unparsable fee reads as 0 here and is rejected as missing; the negative
            ' check below is reached only for non-zero values.
            If decNull(txtNSFFee.Text, 0, True, Nothing) = 0 Then
                MsgBox("If you want to charge a fee, you must enter a fee amount. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtNSFFee.Focus()
                Return False
            End If

            If decNull(txtNSFFee.Text, 0, True, Nothing) < 0 Then

                MsgBox("You cannot enter a negative fee amount. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                txtNSFFee.Focus()
                Return False
            End If

            If cboPostingCodes.SelectedItem Is Nothing Then
                MsgBox("If you want to charge a fee, you must select a posting code for that fee. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                cboPostingCodes.Focus()
                Return False
            End If
        End If

        If chkLetter.Checked Then
            If cboTemplates.SelectedItem Is Nothing Then
                MsgBox("If you want to send a letter, you must select a letter template. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                cboTemplates.Focus()
                Return False
            End If

            ' At least one delivery channel is needed, which is why GenerateLetter's NotSet branch
            ' is not reached from ProcessReturnedItem.
            If Not chkMail.Checked And Not chkEmail.Checked Then
                MsgBox("If you want to send a letter, there must be a least one delivery method. Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                chkMail.Focus()
                Return False
            End If
        End If


        Return True

    End Function

    ''' <summary>
    ''' The reversal gates everything else. PostFee's result is not checked, so a failed fee still
    ''' lets the letter run, and the completion message appears whenever the reversal succeeded.
    ''' </summary>
    Private Sub ProcessReturnedItem()
        Dim eMsg As String = ""

        If ReverseEntry() Then
            If chkFee.Checked Then
                PostFee(eMsg)
            End If

            If chkLetter.Checked Then
                GenerateLetter()
            End If

            MsgBox("Returned item process is complete.", MsgBoxStyle.Information, "Process Complete")

        End If
    End Sub

    ''' <summary>
    ''' Runs a series of guards before calling art.ReverseEntry: align the AR basis, refuse refunds
    ''' and partially reversed items, refuse payments tied to a refund, refuse a date before the
    ''' original, ask for a closed-period override, and ask whether to credit interest. Each refusal
    ''' shows a message and returns False.
    ''' </summary>
    Private Function ReverseEntry() As Boolean

        Dim eMsg As String = ""

        ' Makes the transaction use the client's current AR basis before the reversal posts.
        If art.ARBasis <> SharedObjects.Globals.GetClientARBasis(art.ClientID) Then
            art.ARBasis = SharedObjects.Globals.GetClientARBasis(art.ClientID)
        End If

        'If this is a refund, you can't reverse this entry from this area, you must void the invoice from AP
        If art.Refund Then
            MsgBox("You cannot reverse a refund from this area, you must void the invoice from AP and it will reverse this entry.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            Return False
        End If

        'If this transaction has been partially reversed, you cannot reverse it from this screen
        If art.PartiallyReversed Then
            MsgBox("You cannot reverse an item that has been partially reversed, please clear the partial reversal/reversals first.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            Return False
        End If

        ' A negative amount is treated as a payment, and only payments are checked against
        ' refunds.
        If art.Amount < 0 Then
            'If this is a payment, first see if this payment is applied to a refund already...
            Dim ArPayments As New ArrayList
            ArPayments.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, mCurUnitAccount.ID, "@UnitAccountID", ParameterDirection.Input, 0))

            Dim ds As New DataSet
            Dim ArPymtSP As OleDb.OleDbParameter() = ArPayments.ToArray(GetType(OleDb.OleDbParameter))
            ' Returns the payment transaction IDs that are applied to refunds for the whole unit
            ' account; the Select below narrows them to this transaction.
            If Not DT.ExecuteSPFill("[GetARTransactionPaymentIDSOnRefund]", ArPymtSP, "AppPayments", ds, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Return False
            End If


            If ds.Tables("AppPayments").Select("ARTransactionID = " & iNull(art.ID, 1, True)).Length > 0 Then

                'This payment is applied to a invoice on ap that cleared the ar, so we cannot clear this AR item until the AP refund has been voided

                MsgBox("You cannot reverse this payment, it is applied to a refund.  In order to reverse this entry you must first void the refund invoice from AP and it will reverse the refund entry.  You can then reverse this payment.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Return False
            End If

        End If

        Dim sReason As String = txtReason.Text

        ' Compares against midnight of the original posting day, so a same-day reversal passes
        ' even when the original carries a time; for example, an original at 14:30 and a reversal
        ' dated that day at 00:00 is allowed.
        If dpPostingDateReversal.DateTime < New Date(art.PostingDate.Year, art.PostingDate.Month, art.PostingDate.Day, 0, 0, 0) Then
            MsgBox("You cannot select a reversal date prior to the original posting date.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            Return False

        ElseIf Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(art.ClientID, Enums.ClosingTypes.ARClosing, dpPostingDateReversal.DateTime) Then
            ' A closed AR period blocks posting unless ClosedPeriodMsgBox returns True for the
            ' current user.
            If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then

                MsgBox("Transaction was canceled.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
                Return False

            End If
        End If

        'If interest has been applied, does the user want to reverse that too?
        Dim bReverseInterest As Boolean = False

        If art.InterestHasBeenApplied Then
            If MsgBox("Interest fees have been charged to this Transaction, do you wish to credit those fees?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, AlmeVo.Globals.gBrandName) = vbYes Then
                bReverseInterest = True
            End If
        End If

        ' Set just before the reversal so that art.ReverseEntry receives it with the date,
        ' interest choice and reason.
        art.ShowReversal = (True)

        ' On failure, eMsg carries the text that ReverseEntry produced, and it is shown as is.
        If art.ReverseEntry(DT, dpPostingDateReversal.DateTime, bReverseInterest, sReason, eMsg, False, True) Then
            Return True
        Else
            MsgBox(eMsg)
            Return False
        End If

    End Function

    ''' <summary>
    ''' Builds a new AR transaction for the fee on the same unit account and T-account as the
    ''' original, wraps it in a TransactionProcess, and posts it with PostAR. A closed-period
    ''' refusal, a posting failure or any exception returns False; the last two also show a message.
    ''' </summary>
    Private Function PostFee(ByVal eMsg As String) As Boolean
        Try
            Dim d As Date = dpPostingDateFee.DateTime
            If Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mCurUnitAccount.ClientID, Enums.ClosingTypes.ARClosing, d) Then

                If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then

                    eMsg = "Transaction Cancelled"
                    Return False

                End If

            End If
            Dim feeArt As New ARTransaction

            With feeArt
                .ARBasis = mCurUnitAccount.ARBasis
                ' A ValidCredit posting code posts the fee as a negative amount and any other type
                ' posts it as positive; for example, a fee of 25 becomes -25 or 25.
                .Amount = IIf(DirectCast(cboPostingCodes.SelectedItem, PostingCode).Type = Enums.PostingCodeTypes.ValidCredit, -decNull(txtNSFFee.Text, 0, True, Nothing), decNull(txtNSFFee.Text, 0, True, Nothing))
                .BatchID = 0
                .ClientID = mCurUnitAccount.ClientID
                .PostingCode = DirectCast(cboPostingCodes.SelectedItem, PostingCode)
                .PostingCodeID = DirectCast(cboPostingCodes.SelectedItem, PostingCode).ID
                .InDispute = False
                ' The cost center starts as the original transaction's and is replaced by the
                ' combo's choice when one is selected.
                .PostingCode.CostCenterID = art.PostingCode.CostCenterID
                .CostCenterID = art.CostCenterID
                If cboCostCenters.SelectedItem IsNot Nothing Then
                    .PostingCode.CostCenterID = DirectCast(cboCostCenters.SelectedItem, ListItem).Value
                    .CostCenterID = DirectCast(cboCostCenters.SelectedItem, ListItem).Value
                End If
                If txtReason.Text <> "" Then

                    ' Reason text followed by the original's reference, description and short date
                    ' in parentheses; for example, reason "Returned Item", ref "1234" and
                    ' description "Payment" give "Returned Item (ref #: 1234 ,desc: Payment, date:
                    ' ...)", with the ref part dropped when RefNumber is empty.
                    .Description = txtReason.Text & " (" & IIf(art.RefNumber <> "", "ref #: " & art.RefNumber & " ,", "") & "desc: " & art.Description & ", date: " & art.PostingDate.ToShortDateString & ")"
                Else
                    ' With no reason, the posting code's line-item description is used, or the
                    ' code's own text when that is empty.
                    .Description = IIf(DirectCast(cboPostingCodes.SelectedItem, PostingCode).LineItemDescription <> "", DirectCast(cboPostingCodes.SelectedItem, PostingCode).LineItemDescription, .PostingCode.ToString)
                End If

                ' The short date string is converted back to a Date on assignment, which drops any
                ' time of day from the picker.
                .PostingDate = dpPostingDateFee.DateTime.ToShortDateString

                .RefNumber = art.RefNumber
                .Source = Enums.TransactionSources.Manual
                .SplitLinkID = 0
                .TAcctID = art.TAcctID
                .UnitAccountID = mCurUnitAccount.ID
                ' The new transaction starts with no applied payments and is not flagged as ACH.
                .AppliedPayments.Clear()

                .ACH = False
            End With

            ' The process is given the fee's final cost center; its Amount below is the unsigned
            ' fee, whatever sign feeArt carries.
            Dim tp As New TransactionProcess(feeArt.CostCenterID)

            With tp
                .Amount = decNull(txtNSFFee.Text, 0, True, Nothing)
                .ARTransactions.Add(feeArt)
                .Description = feeArt.Description
                .PostingCode = DirectCast(cboPostingCodes.SelectedItem, PostingCode)
                .PostingDate = dpPostingDateFee.DateTime.ToShortDateString
                .Source = CaliberData.GeneralLedgerEntry.GLSources.AccountsReceivable

                If Not .PostAR(DT, 0, eMsg, False) Then
                    MsgBox("Posting of Fee Failed: " & eMsg)
                    Return False
                End If
            End With

        Catch ex As Exception
            eMsg = ex.Message
            MsgBox("Posting of Fee Failed: " & ex.Message, MsgBoxStyle.Exclamation, "Fee Posting Failed")
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Builds one recipient from the primary contact, runs document preparation on bwPrep behind a
    ''' modal status form, then saves the documents, can attach a statement, and delivers by print
    ''' or transmit or through the email form. It returns True only once documents were generated;
    ''' early exits and errors fall through to Nothing, which reads as False.
    ''' </summary>
    Private Function GenerateLetter() As Boolean
        Dim eMsg As String = ""
        Dim list As New List(Of String)
        Try
            ' The recipient list is emptied before this run builds its own single entry, and the
            ' temp folder is emptied before new files are made.
            recipients.Clear()
            EmptyTempFolder()

            ' The template's display text is passed to the email settings dialog below.
            Dim templateName As String = cboTemplates.SelectedItem.ToString

            Dim r As New PrintRecipient
            Dim uc As CommonClasses.Contact = gCore.CurrentUnitAccount.PrimaryContact
            With r
                .RecipientType = Enums.ObjectTypes.Contact
                .RecipientID = uc.ContactID
                .Recipient = uc.DisplayName
                .ClientID = mClientID
                .TemplateID = DirectCast(cboTemplates.SelectedItem, ListItem).Value
                .ContextType = Enums.PrintContextTypes.NotUnitAccount
                .ContextID = 0
                .Address = New CommonClasses.Address(uc.UnitNumber, uc.Address1, uc.Address2, uc.City, uc.State, uc.ZipCode, uc.Country)

                ' Maps the two checkboxes to a delivery method: both checked gives Both, and one
                ' checked gives Mail or Email.
                If chkMail.Checked And chkEmail.Checked Then
                    .DeliveryMethod = Enums.DeliveryMethods.Both

                ElseIf chkMail.Checked Then
                    .DeliveryMethod = Enums.DeliveryMethods.Mail

                ElseIf chkEmail.Checked Then
                    .DeliveryMethod = Enums.DeliveryMethods.Email

                Else
                    .DeliveryMethod = Enums.DeliveryMethods.NotSet

                    Return False

                End If

            End With

            recipients.Add(r)

            Dim ao As AlertEmailOverride = Nothing

            ' The SMTP check and the override dialog apply only when the email beta is off; when
            ' it is on, email goes through the email form further down.
            If Not Email.IsEmailBeta(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr)) Then

                If chkEmail.Checked Then

                    If GetLocalSMTPServer() = "" Then
                        ' Answering Yes switches Email and Both recipients to Mail, but chkEmail
                        ' stays checked, so the email settings dialog still follows.
                        If MsgBox("Emails will fail because you haven't configured your SMTP Server setting (and credentials) in your Local Email Settings (see 'Tools' menu).  Please select one of the following options:" & vbNewLine & vbNewLine & "    Click 'Yes' to continue, but have these email recipients receive this letter by mail instead, or" & vbNewLine & "    Click 'No' to cancel.", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Email Failure Alert") = MsgBoxResult.Yes Then
                            For Each pr As PrintRecipient In recipients
                                If pr.DeliveryMethod = Enums.DeliveryMethods.Email Or pr.DeliveryMethod = Enums.DeliveryMethods.Both Then
                                    pr.DeliveryMethod = Enums.DeliveryMethods.Mail
                                End If
                            Next
                        Else

                            'Cancel the process since the user chose not to continue
                            Return False

                        End If

                    End If

                    ' Cancelling this dialog aborts the whole letter; its fields become the
                    ' sender, CC, subject, body and attachment name that the print engine uses.
                    Dim emailSettings As New frmEmailSettingsForMiscLetters(Functions.GetManagerName(mClientID), templateName)

                    If emailSettings.ShowDialog() = DialogResult.Cancel Then

                        Return False

                    End If

                    ao = New AlertEmailOverride
                    ao.FromAddress = emailSettings.txtFrom.Text
                    ao.FromName = emailSettings.txtDisplay.Text
                    ao.CCAddress = emailSettings.txtCC.Text
                    ao.Subject = emailSettings.txtSubject.Text
                    ao.Body = emailSettings.txtBody.Text

                    ' Appends ".pdf" unless the name already ends with it, ignoring case; "Notice"
                    ' becomes "Notice.pdf", while "Notice.PDF" is unchanged.
                    ao.PrimaryAttachmentName = emailSettings.txtAttachmentName.Text & IIf(Not emailSettings.txtAttachmentName.Text.ToLower().EndsWith(".pdf"), ".pdf", "")
                    ao.CustomerID = gMgmtCO.CustomerID

                End If
            End If

            cppe = New CaliberPrinting.PrintEngine


            ' The worker starts first and ShowDialog then blocks this thread until
            ' bwPrep_RunWorkerCompleted closes the status form, so the lines below run only after
            ' preparation ends.
            bwPrep = New System.ComponentModel.BackgroundWorker
            bwPrep.WorkerReportsProgress = True
            bwPrep.WorkerSupportsCancellation = True
            bwPrep.RunWorkerAsync()

            fStatus = New frmStatus("Preparing the print job.", True, True, False)
            fStatus.ShowDialog()

            ' Set by a user cancel or a failed preparation; Exit Try skips to the final Return
            ' Nothing.
            If bPrintJobCancelled Then Exit Try

            If cppe.Documents.Count > 0 Then
                Dim success = True
                Dim outputFilename As String = ""

                If cppe.EditAndSaveDocuments(False, False, False) Then

                    If chkIncludeStatement.Checked Then
                        Dim statementPath As String = ""
                        ' In an email run the statement is added to the attachment list; otherwise
                        ' it is appended to the print job as an extra document. A False result or
                        ' a missing file leaves the letter without a statement.
                        If AttachStatement(statementPath) Then
                            If System.IO.File.Exists(statementPath) Then
                                If chkEmail.Checked Then
                                    list.Add(statementPath)
                                Else
                                    cppe.AddExtraDocument(statementPath, True)
                                End If
                            End If
                        End If
                    End If

                    ' In the beta path only the first document is considered; its PDF is placed at
                    ' index 0, ahead of any statement, so the letter comes first in the
                    ' attachments.
                    If Email.IsEmailBeta(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr)) And chkEmail.Checked And cppe.AnyDocumentsToEmail Then
                        list.Insert(0, cppe.Documents(0).FilePathPDF)
                        Dim helper As EmailAlertHelper
                        Dim helperList As New List(Of EmailAlertHelper)
                        Dim toEmail As String = "", manager As String = "", managerEmail As String = "", recipientName As String = "", client As String = ""
                        With cppe.Documents(0)
                            ' The recipient name, manager, manager email and client strings passed
                            ' here are then used as field code values and the email address.
                            GetEmailParameters(.RefType, .RefID, .Job.ClientID, .Job.GroupID, toEmail, recipientName, manager, managerEmail, client)

                        End With

                        helper = New EmailAlertHelper(cppe.Documents(0).Recipient, toEmail, Nothing, "", "")
                        helperList.Add(helper)

                        Dim fieldCodes As New List(Of FieldCodeHelper)
                        ' Work order and violation codes are filled with empty text because this
                        ' letter has no such context.
                        fieldCodes.AddRange({New FieldCodeHelper("[Name]", recipientName),
                                             New FieldCodeHelper("[Manager]", manager),
                                             New FieldCodeHelper("[ManagerEmail]", managerEmail),
                                             New FieldCodeHelper("[ClientName]", client),
                                             New FieldCodeHelper("[WONum]", ""),
                                             New FieldCodeHelper("[WorkOrderNumber]", ""),
                                             New FieldCodeHelper("[ViolationNumber]", "")
                            })

                        Dim emailForm As New EmailFormsLibrary.Forms.frmMain(helperList, Email.EmailProviders.NotSet, New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, SharedObjects.Globals.gUsr), Email.EmailSettingTypes.Delinquency, False, list, "", "", False, 2, gCore.CurrentGroup.ID, fieldCodes)
                        If emailForm.ShowDialog() = DialogResult.OK Then
                            ' After the email form returns OK, a Both document or a checked mail
                            ' box switches the document to Mail so the print step only mails; a
                            ' cancelled email form also falls back to Mail.
                            If cppe.Documents(0).DeliveryMethod = Enums.DeliveryMethods.Both Or chkMail.Checked Then
                                cppe.Documents(0).DeliveryMethod = Enums.DeliveryMethods.Mail
                            End If

                        Else

                            cppe.Documents(0).DeliveryMethod = Enums.DeliveryMethods.Mail
                        End If


                        ' A document still marked Email-only was already handled by the email form
                        ' and is not printed; any other method goes through
                        ' PrintAndTransmitDocuments with the overrides and attachment list.
                        If cppe.Documents(0).DeliveryMethod = (Enums.DeliveryMethods.Email) Then
                            success = True
                        Else

                            success = cppe.PrintAndTransmitDocuments(gMgmtCO.UseWordPrintDialog, ao, list, True, Nothing)
                        End If
                    Else

                        success = cppe.PrintAndTransmitDocuments(gMgmtCO.UseWordPrintDialog, ao, list, True, Nothing)

                    End If

                    ' Documents are linked to recipient records only after delivery reports
                    ' success.
                    If success Then

                        cppe.AttachDocumentsToRecipientRecords()

                    End If

                End If

                ' Results are shown even when EditAndSaveDocuments returned False.
                cppe.ShowResults("Returned Item Send Letter", outputFilename, False, True)

                Return True
            Else

                MsgBox("A letter was not generated.", MsgBoxStyle.Exclamation, "No Letters Generated")

            End If

        Catch ex As Exception
            eMsg = ex.Message
            ' Logs the full exception as a returned-item letter printing error with a reference ID
            ' of -1 before telling the user.
            Call New ErrorReporting.PrintErrors().LogPrintError(Enums.ObjectTypes.MiscLetter, -1, ErrorReporting.Enums.PrintingErrors.ReturnedItemLetter, ex.ToString, ex.StackTrace, SharedObjects.Globals.gUsr.RefID, DT)
            MsgBox("An error occurred while generating or sending the letter.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Send Letter Failed")
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Asks for a statement date range, builds a statement PDF for the unit account's primary
    ''' contact, uploads it and saves a statement record; nFilename receives the PDF path. It
    ''' returns False on any refusal or failure, and True when no row matched the primary contact,
    ''' in which case no file may exist, which is why the caller checks File.Exists.
    ''' </summary>
    Public Function AttachStatement(ByRef nFilename As String) As Boolean
        Try
            Dim stsApp As New Statements
            Dim dsBank As New DataSet
            Dim clientID As Integer = mCurUnitAccount.ClientID
            Dim eMsg As String = ""
            Dim bank As Bank = Nothing
            Dim sSQL As String = ""

            If Not DT.SelectFill("EXEC [LoadBankForClientStatement] " & iNull(clientID, 1, True), "Bank", dsBank, eMsg) Then
                MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False

            Else

                ' With several bank rows, the last one is used.
                For Each dr As DataRow In dsBank.Tables("Bank").Rows
                    bank = New Bank(dr)
                Next dr

                If bank Is Nothing Then
                    MsgBox("There is no properly configured bank account for use for statements for this client.  Process cannot continue.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Return False

                Else
                    'Get the date range
                    Dim fSelDates As New SharedObjects.frmSelStatementDates(Date.Today, True, False)
                    ' Cancelling the date dialog returns False, and the letter then goes without a
                    ' statement.
                    If fSelDates.ShowDialog() = DialogResult.Cancel Then
                        Return False

                    End If

                    Dim ds As New DataSet
                    If Not DT.SelectFill("EXEC [LoadClientCouponSettings] " & iNull(clientID, 1, True), "CCS", ds, eMsg) Then
                        MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Return False

                    End If

                    'System Delinquency Settings
                    Dim decDefaultLateFee As Decimal = 0
                    Dim decPercentageLateFee As Decimal = 0
                    Dim intDefaultNumDaysLate As Integer = 0
                    'Does this print as invoice?
                    'Fees are no longer supported when printing statements as invoices.
                    Dim bPrintAsInvoice As Boolean = False

                    Dim bIncludeCoupon As Boolean = fSelDates.IncludeCoupon
                    ' The client's late fee, percentage and late days come from the last row
                    ' returned.
                    For Each dr As DataRow In ds.Tables("CCS").Rows
                        decDefaultLateFee = decNull(dr.Item("StatementLateFee"), 0, True, Nothing)
                        decPercentageLateFee = decNull(dr.Item("StatementLateFeePercentage"), 0, True, Nothing)
                        intDefaultNumDaysLate = iNull(dr.Item("StatementLateDays"), 0, True)
                    Next

                    ' Zero late days replace all three values with the management defaults, even
                    ' when the client row had a fee; for example, 0 days with a fee of 10 uses the
                    ' default fee as well.
                    If intDefaultNumDaysLate = 0 Then

                        decDefaultLateFee = gMgmtCO.DefaultStatementFixedLateFee
                        intDefaultNumDaysLate = gMgmtCO.DefaultStatementLateDay
                        decPercentageLateFee = gMgmtCO.DefaultStatementPercentageLateFee

                    End If

                    bPrintAsInvoice = fSelDates.PrintAsInvoices

                    ' The target file name is chosen before generation and is both passed to the
                    ' generator and read back for upload.
                    nFilename = stsApp.GetNextFileName(bPrintAsInvoice)
                    Dim alFilenames As New ArrayList
                    Dim alTAcctIDs As New ArrayList

                    alTAcctIDs.Add(art.TAcctID)
                    Dim ds2 As System.Data.DataSet = Nothing

                    'Generate the statement
                    Dim ds3 As New DataSet
                    sSQL = "EXEC GetStatementDetails " & iNull(mCurUnitAccount.ID, 1, True)
                    If Not DT.SelectFill(sSQL, "Data", ds3, eMsg) Then
                        Return False

                    Else
                        Dim sAddressMailing As String = ""
                        Dim sAddressLocation As String = ""
                        Dim uaMailing As CommonClasses.Contact = DirectCast(mCurUnitAccount.PrimaryContact, CommonClasses.Contact)

                        ' Optional parts (in-care-of line, unit number, second address line, comma
                        ' after the city) are left out when empty, so the lines have no blank
                        ' separators.
                        sAddressMailing = IIf(uaMailing.InCareOf = "", "", uaMailing.InCareOf & vbNewLine) & _
                                          uaMailing.Address1 & IIf(uaMailing.UnitNumber = "", "", " # " & uaMailing.UnitNumber) & _
                                          vbNewLine & IIf(uaMailing.Address2 = "", "", uaMailing.Address2 & vbNewLine) & _
                                          uaMailing.City & IIf(uaMailing.City = "", "", ", ") & uaMailing.State & " " & uaMailing.ZipCode

                        sAddressLocation = mCurUnitAccount.Unit.Address1 & IIf(mCurUnitAccount.Unit.UnitNumber = "", "", " # " & mCurUnitAccount.Unit.UnitNumber) & _
                                           vbNewLine & IIf(mCurUnitAccount.Unit.Address2 = "", "", mCurUnitAccount.Unit.Address2 & vbNewLine) & _
                                           mCurUnitAccount.Unit.City & IIf(mCurUnitAccount.Unit.City = "", "", ", ") & mCurUnitAccount.Unit.State & " " & mCurUnitAccount.Unit.Zip

                        ' Only statement rows for the original transaction's T-account are
                        ' considered, and a statement is produced only for the row whose contact
                        ' is the primary contact; with no primary contact, nothing is produced.
                        For Each dr As DataRow In ds3.Tables("Data").Select("TAcctID = " & iNull(art.TAcctID, 1, True))

                            'Determine if the Primary ContactID for UnitAccount with be sent the statement.
                            'Therefore, This UnitAccount only has one statement being sent.
                            Dim sendStatement As Boolean = False
                            If mCurUnitAccount.PrimaryContact IsNot Nothing Then
                                If iNull(dr.Item("ContactID"), 0, True) = mCurUnitAccount.PrimaryContact.ContactID Then
                                    sendStatement = True
                                End If
                            End If

                            'Print individual statement if anyone in the account has asked for an
                            If sendStatement Then

                                If Not stsApp.PrintIndividualStatement(SharedObjects.Globals.GetClientCodeFromID(clientID),
                                                           fSelDates.StatementBeginDate,
                                                           fSelDates.StatementEndDate,
                                                           fSelDates.StatementDueDate,
                                                           intDefaultNumDaysLate,
                                                           clientID,
                                                           mCurUnitAccount.ID,
                                                           1,
                                                           bIncludeCoupon,
                                                           0,
                                                           decDefaultLateFee,
                                                           decPercentageLateFee,
                                                           New ArrayList,
                                                           Enums.ObjectTypes.UnitAccount,
                                                           nFilename,
                                                           alFilenames,
                                                           False,
                                                           True,
                                                           alTAcctIDs,
                                                           False,
                                                           False,
                                                           True,
                                                           iNull(dr.Item("ContactID"), 0, True),
                                                           "",
                                                           False,
                                                           eMsg,
                                                           False,
                                                           bPrintAsInvoice,
                                                           0,
                                                           0,
                                                           False,
                                                           False,
                                                           False,
                                                           fSelDates.CouponNote,
                                                           sAddressMailing,
                                                           sAddressLocation,
                                                           False,
                                                           False,
                                                           ds2,
                                                           False,
                                                           False,
                                                           "") Then

                                    MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                    Return False

                                Else

                                    ' Any file names the generator reports are appended to eMsg,
                                    ' one per line, and shown in a message box; the method still
                                    ' continues.
                                    If alFilenames.Count > 0 Then

                                        For Each filename As String In alFilenames
                                            eMsg = eMsg & filename & vbNewLine

                                        Next

                                        eMsg = eMsg.TrimEnd(vbNewLine.ToCharArray())
                                        MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

                                    End If


                                    ' After finalizing, the PDF bytes are uploaded to create a
                                    ' statement ID, and SaveStatement records it with the date
                                    ' range and user. If the upload returns False, no record is
                                    ' saved and the method still returns True.
                                    If stsApp.FinalizePDFDocPdfCopy() Then
                                        Dim intStatementId As Integer = 0
                                        'Save blob and statement record
                                        Dim ba() As Byte = System.IO.File.ReadAllBytes(nFilename)
                                        If DT.UploadObject(ba, "Statements", "StatementID", "StatementBLOB", intStatementId, eMsg) Then

                                            Dim oParam As OleDb.OleDbParameter()
                                            Dim arParams As New ArrayList
                                            arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, intStatementId, "@StatementID", ParameterDirection.Input, 0))
                                            arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iNull(clientID, 0, True), "@ClientID", ParameterDirection.Input, 0))
                                            arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iNull(mCurUnitAccount.ID, 0, True), "@UnitAccountID", ParameterDirection.Input, 0))
                                            arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, iNull(mCurUnitAccount.ID, 0, True), "@RefID", ParameterDirection.Input, 0))
                                            arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Enums.ObjectTypes.UnitAccount, "@RefType", ParameterDirection.Input, 0))
                                            arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, fSelDates.StatementBeginDate, "@PreviousDate", ParameterDirection.Input, 0))
                                            arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, fSelDates.StatementEndDate, "@StatementDate", ParameterDirection.Input, 0))
                                            arParams.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, SharedObjects.Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0))
                                            oParam = arParams.ToArray(GetType(OleDb.OleDbParameter))

                                            If Not DT.ExecuteSP("SaveStatement", oParam, eMsg) Then
                                                MsgBox(eMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                                Return False
                                            End If
                                        End If
                                    Else
                                        MsgBox("An error has occurred generating this statement.  Please contact Fabrikam Software if this problem persists.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                                        Return False
                                    End If
                                End If
                            End If
                        Next

                    End If

                    Return True

                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Runs on the worker thread. It builds the five custom field codes the letter template can
    ''' use, then prepares the job and generates the documents. For example, a fee of 25 becomes
    ''' "25.00", and an original amount of -150 becomes "150.00".
    ''' </summary>
    Private Sub bwPrep_DoWork(ByVal sender As Object, ByVal e As ComponentModel.DoWorkEventArgs) Handles bwPrep.DoWork
        Dim list As New List(Of CustomFieldCode)

        Dim cfc As New CustomFieldCode
        cfc.Code = "[NSFReason]"
        cfc.CurrentValue = txtReason.Text
        list.Add(cfc)

        cfc = New CustomFieldCode
        cfc.Code = "[NSFFee]"
        cfc.CurrentValue = Format(decNull(txtNSFFee.Text, 0, True, Nothing), "0.00")
        list.Add(cfc)

        cfc = New CustomFieldCode
        cfc.Code = "[NSFOrigDate]"
        cfc.CurrentValue = art.PostingDate.ToShortDateString
        list.Add(cfc)

        cfc = New CustomFieldCode
        cfc.Code = "[NSFOrigAmount]"
        cfc.CurrentValue = Format(decNull(Math.Abs(art.Amount), 0, True, Nothing), "0.00")
        list.Add(cfc)

        cfc = New CustomFieldCode
        cfc.Code = "[NSFOrigRefNum]"
        cfc.CurrentValue = art.RefNumber
        list.Add(cfc)

        ' The flag is reset at the start of preparation and checked only between the two engine
        ' calls, so a cancel does not stop a call that is already running.
        bPrintJobCancelled = False

        If cppe.PreparePrintJob_Miscellaneous(recipients, True, False, False) Then

            If bPrintJobCancelled Then Exit Sub

            bwPrep.ReportProgress(0, "Generating documents." & vbNewLine & vbNewLine & "Please wait...")

            If cppe.GenerateMiscellaneousDocuments(list) Then

                If bPrintJobCancelled Then Exit Sub

                bwPrep.ReportProgress(0, "Document generation completed." & vbNewLine & vbNewLine & "Please wait...")

            End If
        Else
            ' A failed preparation marks the job as cancelled so GenerateLetter stops once the
            ' status form closes.
            MsgBox("The preparation of this print job failed.", MsgBoxStyle.Exclamation, "Print Job Failed")
            bPrintJobCancelled = True
        End If
    End Sub

    ''' <summary>
    ''' ProgressChanged runs on the UI thread, so the status label is updated safely from worker
    ''' progress.
    ''' </summary>
    Private Sub bwPrep_ProgressChanged(ByVal sender As Object, ByVal e As ComponentModel.ProgressChangedEventArgs) Handles bwPrep.ProgressChanged
        fStatus.lblMessage.Text = e.UserState.ToString

    End Sub

    ''' <summary>
    ''' Closing the status form ends its ShowDialog in GenerateLetter, which then continues with the
    ''' generated documents.
    ''' </summary>
    Private Sub bwPrep_RunWorkerCompleted(ByVal sender As Object, ByVal e As ComponentModel.RunWorkerCompletedEventArgs) Handles bwPrep.RunWorkerCompleted
        fStatus.Close()

    End Sub

    ''' <summary>
    ''' Engine status is routed through ReportProgress so it reaches the status label on the UI
    ''' thread; the decimal percent is converted to the integer that ReportProgress takes.
    ''' </summary>
    Private Sub cppe_GenerateDocuments_StatusChanged(ByVal percent As Decimal, ByVal status As String) Handles cppe.GenerateDocuments_StatusChanged
        bwPrep.ReportProgress(percent, status)

    End Sub

    ''' <summary>
    ''' The flag is what stops the job, since DoWork never reads CancellationPending; CancelAsync
    ''' only sets that property.
    ''' </summary>
    Private Sub fStatus_UserCancelled() Handles fStatus.UserCancelled
        bPrintJobCancelled = True
        If bwPrep IsNot Nothing Then
            If bwPrep.IsBusy And bwPrep.WorkerSupportsCancellation Then

                bwPrep.ReportProgress(0, "Send letter process cancelled by user." & vbNewLine & vbNewLine & "Please wait... ")

                bwPrep.CancelAsync()

            End If
        End If
    End Sub

#End Region

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub chkFee_CheckedChanged(sender As Object, e As EventArgs) Handles chkFee.CheckedChanged
        pnlFee.Enabled = chkFee.Checked
    End Sub

    Private Sub chkLetter_CheckedChanged(sender As Object, e As EventArgs) Handles chkLetter.CheckedChanged
        pnlLetter.Enabled = chkLetter.Checked
    End Sub

    ''' <summary>
    ''' Loads images on a worker while a modal status form blocks; the completion handler closes it
    ''' and shows the result. DoWork reads the art field rather than the argument passed here.
    ''' </summary>
    Private Sub btnViewCheck_Click(sender As Object, e As EventArgs) Handles btnViewCheck.Click
        bwViewCheck = New System.ComponentModel.BackgroundWorker
        bwViewCheck.WorkerSupportsCancellation = True
        bwViewCheck.RunWorkerAsync(art)
        fStatus = New frmStatus("Loading check images from bank.", True, False, False)
        fStatus.ShowDialog()
    End Sub

    ''' <summary>
    ''' An exception thrown here is not lost: the worker hands it to RunWorkerCompleted as e.Error,
    ''' wrapped with a general message.
    ''' </summary>
    Private Sub bwViewCheck_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwViewCheck.DoWork
        If art IsNot Nothing AndAlso art.ID > 0 Then
            Dim bankId As Enums.AdvancedIntegrationBanks = CommonFunctions.GetAdvancedIntegratedBankID(art.ID, DT)
            Try
                e.Result = GetCheckImages(bankId)
            Catch ex As Exception
                Throw New Exception("Error loading check image.", ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' The status form is closed and disposed first, then the error message or the image viewer is
    ''' shown; the viewer opens even for an empty list.
    ''' </summary>
    Private Sub bxViewCheck_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwViewCheck.RunWorkerCompleted
        If fStatus IsNot Nothing Then
            fStatus.Close()
            fStatus.Dispose()
        End If
        If e.Error IsNot Nothing Then
            DevExpress.XtraEditors.XtraMessageBox.Show(e.Error.Message, "Check Image Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If e.Result IsNot Nothing Then
                Dim images As List(Of Integrations.Banking.CheckImage) = e.Result
                Dim f As New frmCheck(images.ToArray)
                f.ShowDialog()
            End If
        End If
    End Sub

    ''' <summary>
    ''' GetReturnDocs runs twice per click, once here as a check and again inside
    ''' DownloadReturnNotices.
    ''' </summary>
    Private Sub btnViewReturnDocs_Click(sender As Object, e As EventArgs) Handles btnViewReturnDocs.Click
        'get return date documents
        If GetReturnDocs() IsNot Nothing Then
            DownloadReturnNotices()
        End If
    End Sub


    ''' <summary>
    ''' Gets the front and back images of the original check from the bank via bank integration API
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetCheckImages(advancedBankIntegrationBank As Enums.AdvancedIntegrationBanks) As List(Of Integrations.Banking.CheckImage)
        'get the front and back image of the ORIGINAL check through the API
        Dim images As New List(Of Integrations.Banking.CheckImage)
        ' Dispatches on the integration type. The first case fetches credentials and calls
        ' ViewCheck for each check-front document but adds nothing to images. The second case
        ' fetches one image per document and throws on the first failure. Any other bank needs a
        ' lockbox record and a V1 integration; otherwise it throws.
        Select Case advancedBankIntegrationBank
            Case Enums.AdvancedIntegrationBanks.QUAVENO_Wheelhouse
                Dim documentIds As List(Of Integer) = CommonFunctions.GetDocumentIdsForArTransaction(art.ID, Enums.LockboxDocumentTypes.CheckFrontLockboxProcessDocument, DT)
                Dim apiKey As String = ""
                Dim apiUser As String = ""
                Dim password As String = ""
                CommonFunctions.GetPPBIAPIInfo(0, art.ID, apiKey, apiUser, password)
                ' An empty user or password throws an AuthenticationException before any request
                ' is made.
                If String.IsNullOrEmpty(apiUser) Or String.IsNullOrEmpty(password) Then Throw New Security.Authentication.AuthenticationException("The API code or password are invalid.")
                Dim int As New QUAVENO.Integration(apiKey, apiUser, password)

                For Each documentId As Long In documentIds
                    int.ViewCheck(QUAVENO.Integration.QUAVENOCheckTypes.OriginalCheckFront, documentId, False, Nothing) 'this should get both sides.
                Next
            Case Enums.AdvancedIntegrationBanks.AllianceOne
                Dim homeownerIdentifiers As List(Of ValueTuple(Of String, String, String)) = CommonFunctions.GetHomeownerIdentifiers(art.ID, DT)
                Dim documentIds As List(Of Integer) = CommonFunctions.GetDocumentIdsForArTransaction(art.ID, Enums.LockboxDocumentTypes.CheckFrontLockboxProcessDocument, DT)
                Dim apiKey As String = ""
                Dim apiUser As String = ""
                CommonFunctions.GetAABAPIInfo(0, art.ID, apiKey, apiUser)
                Dim homeownerELMENIACodeCount As Integer = homeownerIdentifiers.Count
                ' Only the first homeowner identifier is used; with none, FirstOrDefault yields a
                ' tuple whose three strings are Nothing.
                Dim homeownerInfo As ValueTuple(Of String, String, String) = homeownerIdentifiers.FirstOrDefault
                Dim client As New ZalnoTia.AllianceAPI(homeownerInfo.Item1, apiUser, SharedObjects.Globals.gUsr.RefID)

                For Each documentId As Long In documentIds
                    Dim bpNumber As String = ""

                    Dim checkImage As New Integrations.Banking.CheckImage
                    ' On failure the text placed in bpNumber becomes the exception message.
                    If Not client.GetLockboxDocument(documentId, homeownerInfo.Item1, homeownerInfo.Item2, homeownerInfo.Item3, checkImage.FrontOfCheck, checkImage.BackOfCheck, bpNumber, False, "Check") Then
                        Throw New Exception(bpNumber)
                    Else
                        images.Add(checkImage)
                    End If
                Next
            Case Else
                ' Without a lockbox record there is nothing to identify the deposit at the bank,
                ' so the lookup throws.
                If art.LockboxRecordID > 0 Then
                    Dim lbr As Common_Objects.LockboxRecord = CommonFunctions.GetLockboxRecord(art.LockboxRecordID)
                    Dim bank As Integer = CommonFunctions.GetBankIdForDebitArAccount(art.ID)
                    Dim b As Bank = CommonFunctions.GetBank(bank, DT)
                    If b.IsBankIntegrationV1 Then
                        Dim bankPartner As Integrations.Banking.BankIntegrationPartner = CommonFunctions.GetBankIntegrationPartner(bank)
                        Dim i As Integrations.Banking.CheckImage = BankIntegration.BankIntegrationFactory.GetIntegratedBank(bankPartner).GetArCheckImage(bankPartner.CustomerId, lbr.LockboxCode, lbr.BankAccountNumber.ToString, art.PostingDate, lbr.GetExternalId)
                        images.Add(i)
                    Else
                        Throw New Exception("Check images are not supported for this bank.")
                    End If
                Else
                    Throw New Exception("Check images are not supported by this bank.")
                End If
        End Select

        Return images
    End Function

    ''' <summary>
    ''' The reference number doubles as the returned-item record ID: "5821" loads documents for
    ''' record 5821, while an empty or non-numeric value returns Nothing. Lookup errors are rethrown
    ''' with a general message.
    ''' </summary>
    Private Function GetReturnDocs() As List(Of CommonClasses.Document)
        Dim nfsReturnId As Integer
        If Not String.IsNullOrEmpty(art.RefNumber) AndAlso Integer.TryParse(art.RefNumber, nfsReturnId) Then
            Try
                Dim docs As New List(Of CommonClasses.Document)
                docs = CommonFunctions.GetDocuments(nfsReturnId, Enums.ObjectTypes.ARReturns, Globals.DT)
                Return docs
            Catch ex As Exception
                Throw New Exception("Error downloading return notice(s).", ex)
            End Try
        End If

        Return Nothing
    End Function
    ''' <summary>
    ''' For each return document, downloads its data into d.Bin, throws if the download fails,
    ''' writes the bytes to a new GUID-named temp file, and opens that file with the shell.
    ''' </summary>
    Private Sub DownloadReturnNotices()
        For Each d As CommonClasses.Document In Me.GetReturnDocs()
            Dim eMsg As String = ""
            If Not Globals.DT.DownloadObject(d.Bin, "Documents", "DocumentID", "DocBLOB", d.ID, eMsg) Then
                Throw New System.Exception(eMsg)
            End If

            If d.Bin IsNot Nothing Then
                Dim file As String = UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Temp\" & Guid.NewGuid.ToString & "."
                ' The extension is lower-cased and stripped of dots, so ".PDF" gives a file ending
                ' in ".pdf".
                file = file & d.Extension.ToLower.Replace(".", "")

                Using writer As System.IO.FileStream = System.IO.File.Create(file)
                    writer.Write(d.Bin, 0, d.Bin.Length)
                End Using

                System.Diagnostics.Process.Start(file)
            End If
        Next
    End Sub

#Region "Nested Classes"

    ''' <summary>
    ''' Serializes the whole object, including its client list, with BinaryFormatter to a per-user
    ''' file; Load restores only the client list from the stored copy.
    ''' </summary>
    <Serializable()>
    Private Class Settings
        Private file As String = gUserSettingsPath & "frmnsfwizard_settings.bin"
        Private mClientSettings As New List(Of ClientSetting)

        Public Property ClientSettings As List(Of ClientSetting)
            Get
                Return mClientSettings
            End Get
            Set(ByVal value As List(Of ClientSetting))
                mClientSettings = value
            End Set
        End Property

        ''' <summary>
        ''' Passing False skips loading, which Load itself relies on when it creates a temporary
        ''' instance; a loading constructor there would call Load again without end.
        ''' </summary>
        Public Sub New(ByVal bLoad As Boolean)
            If bLoad Then
                Load()
            End If
        End Sub

        ''' <summary>
        ''' With no file, the list stays empty and each client gets defaults through
        ''' GetClientSetting. Deserialization errors, including types refused by SettingsBinder,
        ''' propagate to LoadSettings and Form Load.
        ''' </summary>
        Private Sub Load()
            mClientSettings.Clear()

            If IO.File.Exists(file) Then
                Dim r As New IO.FileStream(file, IO.FileMode.Open)
                Dim sx As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                sx.Binder = New SettingsBinder
                ' The instance created here is replaced at once by the deserialized one.
                Dim sx1 As New Settings(False)

                sx1 = DirectCast(sx.Deserialize(r), Settings)
                r.Flush()
                r.Close()
                r.Dispose()
                r = Nothing

                mClientSettings = sx1.ClientSettings
            End If
        End Sub

        Public Sub Save()
            ' FileMode.Create replaces any existing file, so each save writes the full list from
            ' scratch.
            Dim w As New IO.FileStream(file, IO.FileMode.Create)
            Dim sx As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

            sx.Serialize(w, Me)
            w.Flush()
            w.Close()
            w.Dispose()
            w = Nothing
        End Sub

        ''' <summary>
        ''' Linear search by client ID. A missing client gets a default entry added to the list, so
        ''' the next Save stores it too.
        ''' </summary>
        Public Function GetClientSetting(ByVal ClientID As Integer) As ClientSetting
            For Each cs As ClientSetting In mClientSettings
                If cs.ClientID = ClientID Then
                    Return cs
                End If
            Next

            Dim csNew As New ClientSetting
            csNew.ClientID = ClientID
            mClientSettings.Add(csNew)

            Return csNew
        End Function
    End Class

    ''' <summary>
    ''' Resolves each type named in the settings file and accepts only Settings, ClientSetting, a
    ''' list of ClientSetting or a ClientSetting array. Any other name, or one that does not
    ''' resolve, throws a SerializationException.
    ''' </summary>
    Private Class SettingsBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim t As Type = Type.GetType(typeName & ", " & assemblyName, False)
            If t Is GetType(Settings) OrElse t Is GetType(ClientSetting) OrElse t Is GetType(List(Of ClientSetting)) OrElse t Is GetType(ClientSetting()) Then
                Return t
            End If
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type in settings file: " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' One client's saved wizard choices; ChargeFee and Reason have non-empty defaults, and the ID
    ''' fields start at 0, which selects nothing when restored.
    ''' </summary>
    <Serializable()>
    Private Class ClientSetting
        Private mClientID As Integer
        Private mChargeFee As Boolean = True
        Private mSendLetter As Boolean
        Private mSendStatement As Boolean
        Private mTemplateID As Integer
        Private mReason As String = "Returned Item"
        Private mPostingCodeID As Integer
        Private mCostCenterID As Integer

        Public Property ClientID As Integer
            Get
                Return mClientID
            End Get
            Set(ByVal value As Integer)
                mClientID = value
            End Set
        End Property

        Public Property ChargeFee As Boolean
            Get
                Return mChargeFee
            End Get
            Set(ByVal value As Boolean)
                mChargeFee = value
            End Set
        End Property

        Public Property SendLetter As Boolean
            Get
                Return mSendLetter
            End Get
            Set(ByVal value As Boolean)
                mSendLetter = value
            End Set
        End Property

        Public Property SendStatement As Boolean
            Get
                Return mSendStatement
            End Get
            Set(ByVal value As Boolean)
                mSendStatement = value
            End Set
        End Property

        Public Property TemplateID As Integer
            Get
                Return mTemplateID
            End Get
            Set(ByVal value As Integer)
                mTemplateID = value
            End Set
        End Property

        Public Property Reason As String
            Get
                Return mReason
            End Get
            Set(ByVal value As String)
                mReason = value
            End Set
        End Property

        Public Property PostingCodeID As Integer
            Get
                Return mPostingCodeID
            End Get
            Set(ByVal value As Integer)
                mPostingCodeID = value
            End Set
        End Property

        Public Property CostCenterID As Integer
            Get
                Return mCostCenterID
            End Get
            Set(ByVal value As Integer)
                mCostCenterID = value
            End Set
        End Property

    End Class


#End Region

End Class
