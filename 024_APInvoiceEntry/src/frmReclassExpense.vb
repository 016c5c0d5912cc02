' Runs a dialog that moves one expense line's posted amount from its original general-ledger
' account to another account, and can also change its cost center. The constructor stores the
' line's client, amount, posting date, accounts, invoice and cost center in fields, then fills the
' account and cost-center lookups from stored procedures that read those fields. Save validates
' the choices, takes one transaction token and posts two ledger entries that share it: one on the
' original account and one on the chosen account. It then records a workflow action and a row
' linking the token to the invoice. Choosing an account rewrites the description from the caller's
' original text, and the checkbox reloads the account list from a wider procedure.
Imports CaliberData
Imports AlmeVo

Public Class frmReclassExpense
    ''' <summary>
    ''' The amount used for both entries. The amount box only displays it formatted and is never
    ''' read back, so the posted amount can't be changed in this dialog.
    ''' </summary>
    Private mAmount As Decimal = 0
    Private mGLAccountObjects As List(Of GLAccountObj)
    Private mClientID As Integer = 0
    ''' <summary>
    ''' The account the expense currently sits on. It receives the first of the two entries and is
    ''' the "from" account in the description and the workflow note.
    ''' </summary>
    Private mOrigGLAccountID As Integer = 0
    ''' <summary>
    ''' Passed as the third constructor argument of the original entry and inverted for the new one,
    ''' so the two entries always carry opposite values of that flag.
    ''' </summary>
    Private mVendorCredit As Boolean = False
    Private mLineItemID As Integer = 0
    ''' <summary>
    ''' Lower bound for the chosen posting date, checked in ValidateEntry.
    ''' </summary>
    Private mOrigPostDate As Date
    Private mINvoiceID As Integer = 0
    ''' <summary>
    ''' Used to preselect the cost center and stays on the original entry; the new entry takes
    ''' whatever is selected when saving.
    ''' </summary>
    Private mCostCenterID As Integer = 0
    ''' <summary>
    ''' Kept so that each account change rebuilds the description from the caller's text instead of
    ''' appending to the previous rewrite.
    ''' </summary>
    Private mOriginalDescription As String

    Sub New(ByVal iclientid As Integer, ByVal amt As Decimal, ByVal postingdate As Date, ByVal desc As String, ByVal origGLAccountid As Integer, lineItemId As Integer, vendorcredit As Boolean, iinvoiceid As Integer, ccid As Integer)


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mAmount = amt
        Me.txtAmount.Text = FormatCurrency(amt)
        Me.txtDescription.Text = desc
        mOriginalDescription = desc
        Me.dtpPostingDate.Value = postingdate
        mClientID = iclientid
        mOrigGLAccountID = origGLAccountid
        mVendorCredit = vendorcredit
        mOrigPostDate = postingdate
        mINvoiceID = iinvoiceid
        mCostCenterID = ccid
        mLineItemID = lineItemId

        ' Both loads must come after the field assignments above: each passes mClientID to its
        ' procedure, and LoadCostCenters uses mCostCenterID to choose the preselected item. No
        ' account is preselected, so the description stays as passed until the user picks one.
        LoadExpenseGLAccounts()
        LoadCostCenters()

    End Sub

    Private Sub LoadExpenseGLAccounts()
        ' Every method of this form wraps its work the same way: entry logging when
        ' CreateIDBasedMethodLoggingCode is set, and an elapsed-time log in Finally. The stopwatch
        ' runs either way.
        If LoggingService.CreateIDBasedMethodLoggingCode Then
            Dim mtl As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramList As New List(Of Object)
            LoggingService.MethodTimeLogger.Enter(mtl, "AP.New Invoice Entry", StaticObjects.ParamLogVerbosity.None, paramList)
        End If
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim sSQL As String = ""

            ' The checkbox picks the procedure. Its CheckedChanged handler calls this method
            ' again, so the list is rebuilt and mGLAccountObjects replaced each time it toggles.
            If chkAllAccountTypes.Checked Then
                sSQL = "EXEC LoadAllGLAccounts " & xNullFunctions.iNull(mClientID, 1, True)
            Else
                sSQL = "EXEC LoadExpenseGLAccounts " & xNullFunctions.iNull(mClientID, 1, True)
            End If

            Dim ds As New DataSet

            Dim sMsg As String = ""
            ' On a failed fill the message is shown and Exit Try skips the rest, leaving whatever
            ' data source the combo already had.
            If Not Globals.DT.SelectFill(sSQL, "GL", ds, sMsg) Then
                MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Try
            End If

            mGLAccountObjects = New List(Of GLAccountObj)


            For Each drRow As DataRow In ds.Tables("GL").Rows
                ' Builds the display text from number and name, with " - " only when both are
                ' non-empty: "6100" and "Rent" give "6100 - Rent", while an empty number gives
                ' just "Rent".
                Dim globj As New GLAccountObj(xNullFunctions.iNull(drRow("AccountID"), 0, True), xNullFunctions.sNull(drRow("AccountNumber"), 0, True) & IIf(xNullFunctions.sNull(drRow("AccountNumber"), 0, True) = "" Or xNullFunctions.sNull(drRow("AccountName"), 0, True) = "", "", " - ") & xNullFunctions.sNull(drRow("AccountName"), 0, True))
                mGLAccountObjects.Add(globj)

            Next

            ' Columns are cleared before the new data source is set, so PopulateViewColumns below
            ' rebuilds them from the properties of GLAccountObj.
            cmbGLAccounts.Properties.View.Columns.Clear()
            cmbGLAccounts.Properties.DataSource = mGLAccountObjects
            cmbGLAccounts.Properties.AutoComplete = True
            cmbGLAccounts.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
            cmbGLAccounts.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
            ' DisplayMember and ValueMember must match GLAccountObj property names. Because
            ' ValueMember is ID, EditValue holds the account ID that btnSave posts to.
            cmbGLAccounts.Properties.DisplayMember = "Account"
            cmbGLAccounts.Properties.ValueMember = "ID"
            cmbGLAccounts.Properties.ImmediatePopup = True

            Try
                ' A failure here is ignored; the hiding loop below then works on whatever columns
                ' exist.
                cmbGLAccounts.Properties.PopulateViewColumns()
            Catch ex As Exception

            End Try

            Me.cmbGLAccounts.Properties.NullText = ""

            Try
                Me.cmbGLAccounts.Properties.View.OptionsCustomization.AllowColumnMoving = False
                Me.cmbGLAccounts.Properties.View.OptionsCustomization.AllowQuickHideColumns = False
                Me.cmbGLAccounts.Properties.View.OptionsMenu.EnableColumnMenu = False
                Me.cmbGLAccounts.Properties.View.OptionsMenu.EnableFooterMenu = False
                Me.cmbGLAccounts.Properties.View.OptionsMenu.EnableGroupPanelMenu = False
            Catch ex As Exception
            End Try

            ' Every column except Account is hidden and locked, so the popup shows one column of
            ' display text while the ID stays bound.
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In Me.cmbGLAccounts.Properties.View.Columns
                If col.FieldName <> "Account" Then
                    col.Visible = False
                    col.OptionsColumn.AllowShowHide = False
                End If
            Next

        Catch ex As Exception
            ' Errors are shown rather than thrown, so the constructor carries on and the form
            ' opens with whatever list was loaded.
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Finally
            sw.Stop()
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _
                                                                    sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End If
        End Try
    End Sub

    Private Sub LoadCostCenters()
        If LoggingService.CreateIDBasedMethodLoggingCode Then
            Dim mtl As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramList As New List(Of Object)
            LoggingService.MethodTimeLogger.Enter(mtl, "AP.New Invoice Entry", StaticObjects.ParamLogVerbosity.None, paramList)
        End If
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim sSQL As String = ""

            ' Cost centers come from one procedure, regardless of the checkbox.
            sSQL = "EXEC LoadCostCenters " & xNullFunctions.iNull(mClientID, 1, True)


            Dim ds As New DataSet

            Dim sMsg As String = ""
            If Not Globals.DT.SelectFill(sSQL, "CC", ds, sMsg) Then
                MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Try
            End If

            ' cmbO holds the item to select once the list is bound. It stays Nothing when
            ' mCostCenterID matches neither NONE nor any row, which leaves the combo empty so
            ' ValidateEntry will demand a choice.
            Dim cmbO As SharedObjects.ComboObj = Nothing
            Dim items As List(Of SharedObjects.ComboObj) = New List(Of SharedObjects.ComboObj)
            ' The NONE item with ID 0 always comes first, so a line without a cost center can be
            ' kept that way; it posts 0 as the new entry's cost center.
            Dim co As SharedObjects.ComboObj = New SharedObjects.ComboObj(0, "NONE")
            items.Add(co)
            If mCostCenterID = 0 Then
                cmbO = co
            End If
            For Each drRow As DataRow In ds.Tables("CC").Rows
                ' Display text always joins number and name with a hyphen, even when one part is
                ' empty: "100" and "Admin" give "100-Admin", and an empty name gives "100-".
                co = New SharedObjects.ComboObj(xNullFunctions.iNull(drRow("CostCenterID"), 0, True), xNullFunctions.sNull(drRow("CostCenterNumber"), 0, True) & "-" & xNullFunctions.sNull(drRow("CostCenterName"), 0, True))
                ' If two rows share the ID, the later one becomes the selection, since cmbO is
                ' overwritten on each match.
                If mCostCenterID = co.ID Then
                    cmbO = co
                End If
                items.Add(co)
            Next


            cmbCostCenter.Properties.View.Columns.Clear()
            cmbCostCenter.Properties.DataSource = items
            cmbCostCenter.Properties.AutoComplete = True
            cmbCostCenter.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.Standard
            cmbCostCenter.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
            cmbCostCenter.Properties.DisplayMember = "Text"
            cmbCostCenter.Properties.ValueMember = "ID"
            cmbCostCenter.Properties.ImmediatePopup = True

            Try
                cmbCostCenter.Properties.PopulateViewColumns()
            Catch ex As Exception

            End Try

            Me.cmbCostCenter.Properties.NullText = ""

            Try
                Me.cmbCostCenter.Properties.View.OptionsCustomization.AllowColumnMoving = False
                Me.cmbCostCenter.Properties.View.OptionsCustomization.AllowQuickHideColumns = False
                Me.cmbCostCenter.Properties.View.OptionsMenu.EnableColumnMenu = False
                Me.cmbCostCenter.Properties.View.OptionsMenu.EnableFooterMenu = False
                Me.cmbCostCenter.Properties.View.OptionsMenu.EnableGroupPanelMenu = False
            Catch ex As Exception
            End Try

            ' Only the Text column shows, and without a header caption.
            For Each col As DevExpress.XtraGrid.Columns.GridColumn In Me.cmbCostCenter.Properties.View.Columns
                If col.FieldName <> "Text" Then
                    col.Visible = False
                    col.OptionsColumn.AllowShowHide = False
                Else
                    col.OptionsColumn.ShowCaption = False
                End If
            Next

            ' The selection is set after the data source is bound, so the object is one of the
            ' list's own items.
            If cmbO IsNot Nothing Then
                cmbCostCenter.SelectedItem = cmbO
            End If


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Finally
            sw.Stop()
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _
                                                                    sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End If
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If LoggingService.CreateIDBasedMethodLoggingCode Then
            Dim mtl As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramList As New List(Of Object)
            paramList.Add(sender)
            paramList.Add(e)

            LoggingService.MethodTimeLogger.Enter(mtl, "AP.New Invoice Entry", StaticObjects.ParamLogVerbosity.None, paramList)
        End If
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            ' ValidateEntry shows its own message on failure, so nothing more is shown here and
            ' the dialog stays open.
            If Not ValidateEntry() Then Exit Try


            Dim sMsg As String

            Dim pd As Date = xNullFunctions.dNull(dtpPostingDate.Value, 0, True)

            ' Drops the time of day so both entries post at midnight of the chosen date, which is
            ' the same date ValidateEntry checked.
            pd = New Date(pd.Year, pd.Month, pd.Day, 0, 0, 0)


            sMsg = ""

            Dim oActionID As Integer = 0
            Dim PayText As String = ""

            ' The token from GetTransactionConfirmationToken becomes the TransactionID of both
            ' entries, and later the GLTransactionID of the workflow action and the link row,
            ' tying all of them together. If it can't be obtained, nothing is posted.
            PayText = "EXEC GetTransactionConfirmationToken"

            If Not Globals.DT.SelectScalarInteger(PayText, oActionID, sMsg) Then
                MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Try
            End If

            Dim accountid As Integer = cmbGLAccounts.EditValue
            ' The original entry uses the stored account, amount and cost center. The new entry
            ' below repeats everything except the account, the cost center and the third argument,
            ' which is inverted: with mVendorCredit False, the original gets False and the new
            ' entry gets True.
            Dim glOrig As CaliberData.GeneralLedgerEntry = New CaliberData.GeneralLedgerEntry(mOrigGLAccountID, mAmount, IIf(mVendorCredit, True, False))
            glOrig.SourceID = mLineItemID
            glOrig.Source = CaliberData.GeneralLedgerEntry.GLSources.ACPayments
            glOrig.PostingDate = pd
            glOrig.Amount = mAmount
            glOrig.Description = txtDescription.Text
            glOrig.ClientID = mClientID
            glOrig.TransactionID = oActionID
            ' The original entry keeps the line's own cost center while the new one takes the
            ' selected one, so a reclass can also move the cost center.
            glOrig.CostCenterID = mCostCenterID


            Dim glNew As CaliberData.GeneralLedgerEntry = New CaliberData.GeneralLedgerEntry(accountid, mAmount, IIf(mVendorCredit, False, True))
            glNew.SourceID = mLineItemID
            glNew.Source = CaliberData.GeneralLedgerEntry.GLSources.ACPayments
            glNew.PostingDate = pd
            glNew.Amount = mAmount
            glNew.Description = txtDescription.Text
            glNew.ClientID = mClientID
            glNew.TransactionID = oActionID
            ' SelectedItem is not Nothing here because ValidateEntry checked it; choosing NONE
            ' yields 0.
            glNew.CostCenterID = CType(cmbCostCenter.SelectedItem, SharedObjects.ComboObj).ID
            Dim arGLs As ArrayList = New ArrayList
            ' Both entries go to PostGLEntries in one list, original first. If posting fails, the
            ' message is shown and no workflow action or link row is written.
            arGLs.Add(glOrig)
            arGLs.Add(glNew)


            If Not Globals.DT.PostGLEntries(arGLs, sMsg) Then
                MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Try
            End If

            Dim action As Common_Objects.WorkFlowAction = New Common_Objects.WorkFlowAction
            action.ActionDate = Now()
            action.ActionID = 0
            action.ActionType = AlmeVo.Enums.WorkFlowActionTypes.ExpenseReclassed
            action.GLTransactionID = glOrig.TransactionID
            action.ItemID = mINvoiceID
            action.ItemType = AlmeVo.Enums.WorkFlowItemTypes.Invoice
            action.PersonID = SharedObjects.Globals.gUsr.RefID
            action.PersonType = Common_Objects.WorkFlowAction.PersonTypes.Employee
            action.LineItemID = mLineItemID
            ' GetAccountDisplayNumber returns an empty string when its procedure fails, so the
            ' note may contain blank account texts but is still saved.
            action.Notes = "Expense Line Item Reclassed from " & GetAccountDisplayNumber(mOrigGLAccountID) & " to " & GetAccountDisplayNumber(cmbGLAccounts.SelectedItem.ID)

            ' By this point the ledger entries are already posted. A failure here closes the dialog without
            ' the workflow note and without the invoice link row, and the posted entries stay.
            If Not action.Save(Globals.DT, sMsg) Then
                MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Exit Try
            End If


            ' The link row holds the invoice, the shared token, ActionType 0, today at midnight as
            ' ActionDate and the current user; GETDATE() supplies DateCreated on the server.
            Dim sSQL As String = "INSERT INTO LinkGLTransactionToInvoice (InvoiceID, GLTransactionID, ActionType, ActionDate, CreatedBy, DateCreated) VALUES (" & xNullFunctions.iNull(mINvoiceID, 1, True) & "," & xNullFunctions.iNull(action.GLTransactionID, 1, True) & "," & xNullFunctions.iNull(0, 1, True) & "," & xNullFunctions.dNull(New Date(Date.Today.Year, Date.Today.Month, Date.Today.Day), 1, True) & "," & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & ", GETDATE())"
            ' A failed insert is only reported. The success message and the OK result still
            ' follow, because the ledger entries are already posted.
            If Not Globals.DT.ExecuteSQL(sSQL, sMsg, Nothing) Then MsgBox(sMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)


            MsgBox("General Ledger Transaction has been posted.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)


            ' This is reached only after the ledger entries and the workflow action were saved. Setting DialogResult closes
            ' a dialog opened with ShowDialog and reports OK to the caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK


        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        Finally
            sw.Stop()
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _
                                                                    sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows a message and returns False at the first rule that fails, checked in the order below.
    ''' Exceptions are logged as faults and rethrown, so they reach btnSave's handler, which shows
    ''' them.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        If LoggingService.CreateIDBasedMethodLoggingCode Then
            Dim mtl As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramList As New List(Of Object)
            LoggingService.MethodTimeLogger.Enter(mtl, "AP.New Invoice Entry", StaticObjects.ParamLogVerbosity.None, paramList)
        End If
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' The account and the cost center are required. The cost center list offers a NONE entry.
            If cmbGLAccounts.SelectedItem Is Nothing Then
                MsgBox("A GL Account must be specified.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            ElseIf cmbCostCenter.SelectedItem Is Nothing Then
                MsgBox("A Cost Center must be specified.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return False
            Else


                Dim pd As Date = xNullFunctions.dNull(dtpPostingDate.Value, 0, True)

                ' The time is removed as in btnSave, so the checks apply to the same date that
                ' will be posted.
                pd = New Date(pd.Year, pd.Month, pd.Day, 0, 0, 0)

                Dim sMsg As String = ""

                Dim bIsOverride As Boolean = False
                ' CheckVoidPostingDate is given today and the chosen date, and fills sMsg when it
                ' refuses.
                If Not (New APClasses.MgmtCoFunctions).CheckVoidPostingDate(Date.Today, pd, sMsg, bIsOverride, SharedObjects.Globals.gUsr) Then
                    MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                ElseIf pd < mOrigPostDate Then
                    MsgBox("Selected Posting Date must be equal to or later than the original Posting Date.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Return False
                ElseIf Not SharedObjects.Globals.CCSettings.AllowPostingToThisPeriod(mClientID, AlmeVo.Enums.ClosingTypes.APClosing, pd) Then
                    If Not SharedObjects.Globals.ClosedPeriodMsgBox(Me, SharedObjects.Globals.gUsr, False, "") Then
                        dtpPostingDate.Focus()
                        Return False
                    End If
                End If

            End If

            Return True
        Catch ex As Exception
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            End If
            Throw
        Finally
            sw.Stop()
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _
                                                                    sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End If
        End Try
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If LoggingService.CreateIDBasedMethodLoggingCode Then
            Dim mtl As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramList As New List(Of Object)
            paramList.Add(sender)
            paramList.Add(e)

            LoggingService.MethodTimeLogger.Enter(mtl, "AP.New Invoice Entry", StaticObjects.ParamLogVerbosity.None, paramList)
        End If
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try


            ' Closes with Cancel without posting anything.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Catch ex As Exception
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            End If
            Throw
        Finally
            sw.Stop()
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _
                                                                    sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End If
        End Try
    End Sub

    Private Sub dtpPostingDate_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpPostingDate.EditValueChanged
        If LoggingService.CreateIDBasedMethodLoggingCode Then
            Dim mtl As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramList As New List(Of Object)
            paramList.Add(sender)
            paramList.Add(e)

            LoggingService.MethodTimeLogger.Enter(mtl, "AP.New Invoice Entry", StaticObjects.ParamLogVerbosity.None, paramList)
        End If
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Each change of the posting date runs UpdateLabel.
            UpdateLabel()
        Catch ex As Exception
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            End If
            Throw
        Finally
            sw.Stop()
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _
                                                                    sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End If
        End Try
    End Sub

    Private Sub UpdateLabel()
        If LoggingService.CreateIDBasedMethodLoggingCode Then
            Dim mtl As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramList As New List(Of Object)
            LoggingService.MethodTimeLogger.Enter(mtl, "AP.New Invoice Entry", StaticObjects.ParamLogVerbosity.None, paramList)
        End If
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            End If
            Throw
        Finally
            sw.Stop()
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _
                                                                    sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End If
        End Try
    End Sub

    Private Sub chkAllAccountTypes_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllAccountTypes.CheckedChanged
        If LoggingService.CreateIDBasedMethodLoggingCode Then
            Dim mtl As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramList As New List(Of Object)
            paramList.Add(sender)
            paramList.Add(e)

            LoggingService.MethodTimeLogger.Enter(mtl, "AP.New Invoice Entry", StaticObjects.ParamLogVerbosity.None, paramList)
        End If
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Reloads the account list from whichever procedure the new checkbox state selects.
            LoadExpenseGLAccounts()
        Catch ex As Exception
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            End If
            Throw
        Finally
            sw.Stop()
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _
                                                                    sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End If
        End Try
    End Sub

    Private Sub cmbGLAccounts_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGLAccounts.SelectedIndexChanged
        If LoggingService.CreateIDBasedMethodLoggingCode Then
            Dim mtl As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramList As New List(Of Object)
            paramList.Add(sender)
            paramList.Add(e)

            LoggingService.MethodTimeLogger.Enter(mtl, "AP.New Invoice Entry", StaticObjects.ParamLogVerbosity.None, paramList)
        End If
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Rebuilt from mOriginalDescription, so repeated picks don't stack prefixes and manual
            ' edits are replaced. Moving from "6100" to "6200" with original text "Office
            ' supplies" gives "Reclass 6100 to 6200 Office supplies". Each pick makes two calls to
            ' GetAccountDisplayNumber.
            If cmbGLAccounts.SelectedItem IsNot Nothing Then txtDescription.Text = "Reclass " & GetAccountDisplayNumber(mOrigGLAccountID) & " to " & GetAccountDisplayNumber(cmbGLAccounts.SelectedItem.ID) & " " & mOriginalDescription
        Catch ex As Exception
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            End If
            Throw
        Finally
            sw.Stop()
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _
                                                                    sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End If
        End Try
    End Sub


    Private Function GetAccountDisplayNumber(ByVal accountId As Integer) As String
        If LoggingService.CreateIDBasedMethodLoggingCode Then
            Dim mtl As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
            Dim paramList As New List(Of Object)
            paramList.Add(accountId)
            LoggingService.MethodTimeLogger.Enter(mtl, "AP.New Invoice Entry", StaticObjects.ParamLogVerbosity.None, paramList)
        End If
        Dim sw As Stopwatch = Stopwatch.StartNew

        Try
            Dim sMsg As String
            Dim params As New ArrayList
            Dim acctName As String
            params.Add(
                AlmeVo.BuildParam.BuildParam(
                    OleDb.OleDbType.Integer,
                    accountId,
                    "@AccountID",
                    ParameterDirection.Input,
                    0))
            params.Add(
                AlmeVo.BuildParam.BuildParam(
                    OleDb.OleDbType.Integer,
                    0,
                    "@InfoType",
                    ParameterDirection.Input,
                    0))
            If Not Globals.DT.ExecuteSPScalarObject("[GetAccountInfo]", params.ToArray(GetType(OleDb.OleDbParameter)), acctName, sMsg) Then
                Return String.Empty
            Else
                Return acctName
            End If
        Catch ex As Exception
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            End If
            Throw

        Finally
            sw.Stop()
            If LoggingService.CreateIDBasedMethodLoggingCode Then
                LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), _
                                                    sw.ElapsedMilliseconds, "AP.New Invoice Entry")
            End If
        End Try

    End Function

End Class
