' Lets a user create or edit one general-ledger account for a client. The constructors set
' read-only, master and bank-number modes and keep any account passed in. The Load handler then
' fills the account-type, parent-account and category lists, and only after that copies an
' existing account into the controls. The caller reads the entered values through the read-only
' properties once the dialog closes with OK, which happens only when IsValidated passes from
' either save button. The shared fields mCurAccount, mCurBank and mCurClientID drive the lookup
' queries, validation and check-number display, while bLoading holds back the next-check-number
' refresh. Category entries double as commands: ID 0 is the blank entry and ID -1 opens the
' category editor.
Imports AlmeVo.Globals
Imports AlmeVo.xNullFunctions
Imports AlmeVo.BuildParam
Imports Common_Objects.Globals
Imports SharedObjects.Globals
Imports ThemeTools.Functions
Imports ToolTips.ToolTipFunctions

Public Class frmAccount

    ''' <summary>
    ''' Account being edited; Nothing means a new account, and that test selects the new-account
    ''' paths in loading, validation, deleting categories and the check-number button.
    ''' </summary>
    Private mCurAccount As Common_Objects.Account = Nothing
    ''' <summary>
    ''' Client whose parent accounts, categories and settings are queried. Only the longer
    ''' constructors set it, so it stays 0 with the two-argument constructor, and the check-options
    ''' group is never shown by this code while it is 0.
    ''' </summary>
    Private mCurClientID As Integer
    ''' <summary>
    ''' Working bank for the dialog: copied from the account on load, replaced by the bank picker,
    ''' cleared by the clear button, and required by IsValidated when ACH payment is checked.
    ''' </summary>
    Private mCurBank As Common_Objects.Bank = Nothing
    ''' <summary>
    ''' Set once by the constructor; in read-only mode the controls are locked and the
    ''' change-starting-check-number button stays disabled after load.
    ''' </summary>
    Private bReadOnly As Boolean = False
    ''' <summary>
    ''' Starts True in every constructor and is cleared only at the end of LoadCurrentAccount, so it
    ''' stays True for a form opened without an account; txtStartingCheckNumber_TextChanged reads
    ''' it.
    ''' </summary>
    Private bLoading As Boolean = False
    ''' <summary>
    ''' Set only by the save-and-new button, so the caller can tell which of the two save buttons
    ''' closed the dialog with OK.
    ''' </summary>
    Private mbAddNew As Boolean = False

    ''' <summary>
    ''' These read-only properties report the controls' current values for the caller after the
    ''' dialog returns; text values are trimmed except OtherAccountName.
    ''' </summary>
    Public ReadOnly Property ACHAccount() As Boolean
        Get
            Return chkACHPaymentAccount.Checked
        End Get
    End Property

    Public ReadOnly Property ACHCompanyID() As String
        Get
            Return txtACHCompanyID.Text.Trim()
        End Get
    End Property

    Public ReadOnly Property AddNew As Boolean
        Get
            Return mbAddNew
        End Get
    End Property

    ''' <summary>
    ''' Returns the bank chosen in this dialog, which can differ from CurrentAccount's bank because
    ''' the picker and clear button change only mCurBank.
    ''' </summary>
    Public ReadOnly Property Bank() As Common_Objects.Bank
        Get
            Return mCurBank
        End Get
    End Property

    Public ReadOnly Property CurrentClient() As Integer
        Get
            Return mCurClientID
        End Get
    End Property


    ''' <summary>
    ''' The object passed to the full constructor; the form reads from it but never writes the
    ''' edited values back into it.
    ''' </summary>
    Public ReadOnly Property CurrentAccount() As Common_Objects.Account
        Get
            Return mCurAccount
        End Get
    End Property

    Public ReadOnly Property BankAccountNumber() As String
        Get
            Return txtBankAccountNumber.Text.Trim
        End Get
    End Property

    Public ReadOnly Property AccountNumber() As String
        Get
            Return txtAccountNumber.Text.Trim
        End Get
    End Property

    Public ReadOnly Property AccountName() As String
        Get
            Return txtAccountName.Text.Trim
        End Get
    End Property

    Public ReadOnly Property Active() As Boolean
        Get
            Return chkActive.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns an empty string both for the blank first row and when nothing is selected.
    ''' </summary>
    Public ReadOnly Property AccountTypeName() As String
        Get
            Dim sRetVal As String = ""
            If cboAccountTypes.SelectedItem IsNot Nothing Then
                sRetVal = CType(cboAccountTypes.SelectedItem, Common_Objects.ListItem).Text
            End If
            Return sRetVal
        End Get
    End Property

    ''' <summary>
    ''' The blank first row carries Value 0, so 0 means no type was chosen, whether the blank row is
    ''' selected or nothing is.
    ''' </summary>
    Public ReadOnly Property AccountTypeID() As Integer
        Get
            Dim iRetVal As Integer = 0
            If cboAccountTypes.SelectedItem IsNot Nothing Then
                iRetVal = CType(CType(cboAccountTypes.SelectedItem, Common_Objects.ListItem).Value, Integer)
            End If
            Return iRetVal
        End Get
    End Property

    ''' <summary>
    ''' Gives 0 for the blank first entry and when nothing is selected.
    ''' </summary>
    Public ReadOnly Property CategoryID() As Integer
        Get
            Dim iRetVal As Integer = 0
            If cboCategories.SelectedItem IsNot Nothing Then
                iRetVal = CType(cboCategories.SelectedItem, AccountCategory).AcctCategoryID
            End If
            Return iRetVal
        End Get
    End Property

    Public ReadOnly Property CategoryName() As String
        Get
            Dim sRetVal As String = ""
            If cboCategories.SelectedItem IsNot Nothing Then
                sRetVal = CType(cboCategories.SelectedItem, AccountCategory).CategoryName
            End If
            Return sRetVal
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return txtDescription.Text.Trim()
        End Get
    End Property

    ''' <summary>
    ''' Reads the parent only while the sub-account box is checked; otherwise 0 marks a top-level
    ''' account. IsValidated requires a parent selection in the checked case before OK can be
    ''' returned.
    ''' </summary>
    Public ReadOnly Property ParentID() As Integer
        Get
            If chkSubAccount.Checked Then
                Return CType(CType(cboSubAccounts.SelectedItem, Common_Objects.ListItem).Value, Integer)
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property StartingCheckNumber() As String
        Get
            Return txtStartingCheckNumber.Text.Trim
        End Get
    End Property

    Public ReadOnly Property CheckNumberSeries() As String
        Get
            Return txtCheckNumSeries.Text.Trim
        End Get
    End Property

    Public ReadOnly Property OverrideDigitalSignature() As Boolean
        Get
            Return chkOverrideDigitalSignature.Checked
        End Get
    End Property

    ''' <summary>
    ''' Reports 0 whenever the override box is unchecked, even if the text box still holds a figure;
    ''' otherwise the text is converted through decNull.
    ''' </summary>
    Public ReadOnly Property ThresholdAmount() As Decimal
        Get
            If chkOverrideDigitalSignature.Checked Then
                Return decNull(txtThresholdAmount.Text)
            Else
                Return 0.0D
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returned untrimmed and regardless of which radio button is chosen; LoadCurrentAccount blanks
    ''' it when the name option applies.
    ''' </summary>
    Public ReadOnly Property OtherAccountName() As String
        Get
            Return txtOtherAccountName.Text
        End Get
    End Property

    Public ReadOnly Property UseName() As Boolean
        Get
            Return rUseName.Checked
        End Get
    End Property

    Public ReadOnly Property TransferToReserves() As Boolean
        Get
            Return chkTransferToReserves.Checked
        End Get
    End Property

    Public ReadOnly Property SubAccount() As Boolean
        Get
            Return chkSubAccount.Checked
        End Get
    End Property

    Public ReadOnly Property ShowAccountName() As Boolean
        Get
            Return chkShowAccountName.Checked
        End Get
    End Property

    Public ReadOnly Property ReserveAccount() As Boolean
        Get
            Return chkReserveAccount.Checked
        End Get
    End Property


    Public ReadOnly Property Location() As Boolean
        Get
            Return chkLocation.Checked
        End Get
    End Property

    Public ReadOnly Property Fractional() As Boolean
        Get
            Return chkFractional.Checked
        End Get
    End Property

    Public ReadOnly Property BankAddress() As Boolean
        Get
            Return chkBankAddress.Checked
        End Get
    End Property

    ''' <summary>
    ''' Returns the raw ListItem, whose Tag is an Account with only CategoryID and AccountTypeID
    ''' filled from the parent-account query.
    ''' </summary>
    Public ReadOnly Property SelectedSubAccount() As Object
        Get
            Return cboSubAccounts.SelectedItem
        End Get
    End Property


    ''' <summary>
    ''' Two-argument form: the client ID stays 0, no account is kept, and the bank-number box keeps
    ''' its designer state. Read-only mode hides Save, turns Cancel into Close and locks the
    ''' controls. Master mode hides the Active box after forcing it checked, so a master account
    ''' always reports Active.
    ''' </summary>
    Public Sub New(ByVal boolReadOnly As Boolean, ByVal bIsMaster As Boolean)
        ' Set before InitializeComponent so the starting-check-number TextChanged handler returns
        ' early while the designer assigns initial values.
        bLoading = True
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        bReadOnly = boolReadOnly
        If bReadOnly Then
            btnSave.Visible = False
            btnCancel.Text = "Close"
            ' Runs after InitializeComponent because the control tree must exist before it can be
            ' walked.
            RecurseReadonlyControls(Me)
        End If
        ' New accounts default to active; LoadCurrentAccount later overwrites this for an existing
        ' account.
        chkActive.Checked = True
        If bIsMaster Then
            chkActive.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Adds the client ID and whether the bank account number may be edited; no account is kept, so
    ''' the form treats the record as new and the ACH company ID controls keep their designer
    ''' visibility.
    ''' </summary>
    Public Sub New(ByVal boolReadOnly As Boolean, ByVal bIsMaster As Boolean, ByVal iClientID As Integer, ByVal bBankAccountEnabled As Boolean)
        bLoading = True
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        bReadOnly = boolReadOnly
        mCurClientID = iClientID
        txtBankAccountNumber.Enabled = bBankAccountEnabled
        If bReadOnly Then
            btnSave.Visible = False
            btnCancel.Text = "Close"
            RecurseReadonlyControls(Me)
        End If
        chkActive.Checked = True
        If bIsMaster Then chkActive.Visible = False
    End Sub

    ''' <summary>
    ''' Full form used for editing. A non-Nothing account hides the save-and-new button, and only
    ''' this overload decides whether the ACH company ID controls are shown.
    ''' </summary>
    Public Sub New(ByVal boolReadOnly As Boolean, ByVal bIsMaster As Boolean, ByVal iClientID As Integer, ByVal bBankAccountEnabled As Boolean, ByVal oCurrentAccount As Common_Objects.Account)
        bLoading = True
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        bReadOnly = boolReadOnly
        mCurClientID = iClientID
        txtBankAccountNumber.Enabled = bBankAccountEnabled
        If oCurrentAccount IsNot Nothing Then
            btnSaveNew.Visible = False 'only available for new. Not existing.
        End If
        ' Only stored here; its fields are copied in the Load event after the lookup lists are
        ' filled, because LoadCurrentAccount selects entries by matching IDs in those lists.
        mCurAccount = oCurrentAccount
        If bReadOnly Then
            btnSave.Visible = False
            btnCancel.Text = "Close"
            RecurseReadonlyControls(Me)
        End If
        chkActive.Checked = True
        If bIsMaster Then chkActive.Visible = False

        ' The ACH company ID controls are shown when the lower-cased current user name from
        ' My.User matches an entry in authUsers exactly. Otherwise they are shown only when the
        ' AllowACHCompanyID setting returned by LoadSetting converts through iNull to a nonzero
        ' number.
        Dim bAllowACHCompanyID As Boolean = False
        If authUsers.Contains(My.User.Name.ToLower()) Then 'show it for authorized users
            bAllowACHCompanyID = True
        Else
            Dim oAllowACHCompanyID As Object = Nothing
            DT.SelectScalarObject("EXEC LoadSetting 'AllowACHCompanyID'", oAllowACHCompanyID)
            If iNull(oAllowACHCompanyID) <> 0 Then 'Is there a setting to show these fields? (1 = show)
                bAllowACHCompanyID = True
            End If
        End If


        ' Label12 and Label10 go with the ACH company ID box and its help picture, so all four
        ' share one visibility.
        Label12.Visible = bAllowACHCompanyID
        txtACHCompanyID.Visible = bAllowACHCompanyID
        pbACHCompanyID.Visible = bAllowACHCompanyID
        Label10.Visible = bAllowACHCompanyID
    End Sub

    ''' <summary>
    ''' Walks the control tree depth-first. It makes text boxes read-only and disables check boxes,
    ''' radio buttons, date pickers, list boxes, combos, link labels and buttons, leaving grids
    ''' unchanged. It descends only into controls that match none of those types, so group boxes and
    ''' panels are searched while the children of matched controls are not.
    ''' </summary>
    Private Sub RecurseReadonlyControls(ByVal topCTL As System.Windows.Forms.Control)
        For Each ctl As Control In topCTL.Controls
            If TypeOf ctl Is TextBox Then
                CType(ctl, TextBox).ReadOnly = True
            ElseIf TypeOf ctl Is CheckBox Then
                CType(ctl, CheckBox).Enabled = False
            ElseIf TypeOf ctl Is RadioButton Then
                CType(ctl, RadioButton).Enabled = False
            ElseIf TypeOf ctl Is DateTimePicker Then
                CType(ctl, DateTimePicker).Enabled = False
            ElseIf TypeOf ctl Is CheckedListBox Then
                CType(ctl, CheckedListBox).Enabled = False
            ElseIf TypeOf ctl Is ListBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is DataGridView Then
                'do nothing for now
            ElseIf TypeOf ctl Is ComboBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is LinkLabel Then
                CType(ctl, LinkLabel).Enabled = False
            ElseIf TypeOf ctl Is Button Then
                ' Cancel is excluded because in read-only mode it is the only way left to close
                ' the form.
                If ctl IsNot Me.btnCancel Then
                    ctl.Enabled = False
                End If
            ElseIf ctl.Controls.Count > 0 Then
                RecurseReadonlyControls(ctl)
            Else
                'do nothing
            End If
        Next
    End Sub


    ''' <summary>
    ''' Fills the type list with a blank row (Value 0), then one ListItem per row returned by
    ''' LoadAccountTypes. Each item is tagged with an AccountType built from its row so
    ''' cboAccountTypes_SelectedIndexChanged can read IsBankLink. Index 0 is always the blank row,
    ''' which IsValidated rejects as no type chosen.
    ''' </summary>
    Private Sub LoadAccountTypes()
        Dim dsAccountTypes As New DataSet, sError As String = "", sSQL As String = ""
        cboAccountTypes.Items.Clear()
        Dim oACTItem As New Common_Objects.ListItem
        oACTItem.Text = ""
        oACTItem.Value = 0
        cboAccountTypes.Items.Add(oACTItem)
        sSQL = "EXEC LoadAccountTypes"
        ' When the fill fails, only the blank row remains; it is selected and the error is shown.
        If DT.SelectFill(sSQL, "AT", dsAccountTypes, sError) = False Then
            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
            cboAccountTypes.SelectedIndex = 0
            Exit Sub
        End If
        For Each dRow As DataRow In dsAccountTypes.Tables("AT").Rows
            Dim oAT As New AccountType(dRow)
            oACTItem = New Common_Objects.ListItem
            oACTItem.Text = sNull(dRow("AccountType"))
            oACTItem.Value = iNull(dRow("AccountTypeID"))
            oACTItem.Tag = oAT
            cboAccountTypes.Items.Add(oACTItem)
        Next
        ' Selecting index 0 raises SelectedIndexChanged, which leaves GroupBox3 disabled because
        ' the blank row has no AccountType tag.
        cboAccountTypes.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Lists candidate parents from LoadParentAccounts, passing the client and the edited account's
    ''' ID, 0 for a new account. Each item's Tag is an Account carrying only the parent's category
    ''' and type, which IsValidated compares with the child's selections.
    ''' </summary>
    Private Sub LoadParentAccounts() 'Client needs to be selected before this form is opened.
        Dim dsParent As New DataSet, sError As String = "", sSQL As String = "", curRow As DataRow, iAccountID As Integer
        If mCurAccount Is Nothing Then
            iAccountID = 0
        Else
            iAccountID = mCurAccount.AccountID
        End If
        sSQL = "EXEC LoadParentAccounts " & iNull(mCurClientID) & ", " & iNull(iAccountID)
        DT.SelectFill(sSQL, "Accounts", dsParent, sError)
        cboSubAccounts.Items.Clear()
        For Each curRow In dsParent.Tables("Accounts").Rows
            Dim oAccount As New Common_Objects.Account(DT.ConnectionString, DT.URL, DT.ConnectionType)
            oAccount.CategoryID = iNull(curRow("AcctCategoryID"))
            oAccount.AccountTypeID = iNull(curRow("AccountTypeID"))

            Dim nuItem As New Common_Objects.ListItem
            ' Shows 'number - name', or the name alone when the number converts to 0; for example,
            ' AccountNumber 1000 and name Cash gives '1000 - Cash'.
            nuItem.Text = IIf(iNull(curRow("AccountNumber")) = 0, "", sNull(curRow("AccountNumber")) & " - ") & sNull(curRow("AccountName"))
            ' Value holds the AccountID that ParentID returns and that LoadCurrentAccount matches
            ' against the account's ParentID.
            nuItem.Value = iNull(curRow("AccountID"))
            nuItem.Tag = oAccount
            cboSubAccounts.Items.Add(nuItem)
        Next
    End Sub


    ''' <summary>
    ''' Builds the list as a blank entry (ID 0, DisplayOrder -1) followed by the client's categories
    ''' in query order. Users with the 'Manage Chart of Accounts Categories' role property also get
    ''' a trailing '[add new category]' entry with ID -1, which cboCategories_SelectedIndexChanged
    ''' treats as a command.
    ''' </summary>
    Private Sub LoadCategories() 'Client must first be selected before opening this form.
        Dim dsCategories As New DataSet, sError As String = "", sSQL As String = "", curRow As DataRow, AC As AccountCategory
        sSQL = "EXEC LoadAccountCategories " & iNull(mCurClientID)
        DT.SelectFill(sSQL, "AC", dsCategories, sError)
        cboCategories.Items.Clear()
        AC = New AccountCategory
        AC.AcctCategoryID = 0
        AC.CategoryName = ""
        AC.DisplayOrder = -1
        AC.ClientID = 0
        cboCategories.Items.Add(AC)

        For Each curRow In dsCategories.Tables("AC").Rows
            AC = New AccountCategory(curRow)
            cboCategories.Items.Add(AC)
        Next

        If gUsr.CheckRoleProperty("Manage Chart of Accounts Categories") Then
            AC = New AccountCategory
            AC.CategoryName = "[add new category]"
            AC.AcctCategoryID = -1
            AC.DisplayOrder = 999
            cboCategories.Items.Add(AC)
        End If
    End Sub


    ''' <summary>
    ''' Copies the existing account into the controls. Type, category and parent are selected by
    ''' scanning the already filled lists for matching IDs. An ID with no match keeps the earlier
    ''' selection: the blank row for type, or no category. bLoading stays True throughout, so
    ''' setting the starting number does not start its own query, and PopulateNextCheckNumber is
    ''' called once explicitly instead.
    ''' </summary>
    Private Sub LoadCurrentAccount()
        bLoading = True
        txtAccountNumber.Text = mCurAccount.AccountNumber
        txtAccountName.Text = mCurAccount.AccountName
        txtDescription.Text = mCurAccount.Description
        chkActive.Checked = mCurAccount.Active
        chkReserveAccount.Checked = mCurAccount.Reserve
        chkTransferToReserves.Checked = mCurAccount.TransferToReserve
        txtACHCompanyID.Text = mCurAccount.ACHCompanyIDString

        For i As Integer = 0 To cboAccountTypes.Items.Count - 1
            If CType(cboAccountTypes.Items(i), Common_Objects.ListItem).Value = mCurAccount.AccountTypeID Then
                cboAccountTypes.SelectedIndex = i
                Exit For
            End If
        Next

        For i As Integer = 0 To cboCategories.Items.Count - 1
            If CType(cboCategories.Items(i), AccountCategory).AcctCategoryID = mCurAccount.CategoryID Then
                cboCategories.SelectedIndex = i
                Exit For
            End If
        Next

        ' A positive ParentID ticks the sub-account box, whose handler enables the parent list;
        ' otherwise the box is cleared and the list deselected.
        If mCurAccount.ParentID > 0 Then 'Load Parent Account
            chkSubAccount.Checked = True
            For i As Integer = 0 To cboSubAccounts.Items.Count - 1
                If CType(cboSubAccounts.Items(i), Common_Objects.ListItem).Value = mCurAccount.ParentID Then
                    cboSubAccounts.SelectedIndex = i
                    Exit For
                End If
            Next
        Else
            chkSubAccount.Checked = False
            cboSubAccounts.SelectedIndex = -1
        End If

        ' From here on, the bank picker and clear button change only this field, never the
        ' account's own bank.
        mCurBank = mCurAccount.Bank

        txtBankAccountNumber.Text = mCurAccount.BankAccountNumber
        txtStartingCheckNumber.Text = mCurAccount.StartingCheckNumber
        txtCheckNumSeries.Text = mCurAccount.CheckNumberSeries
        chkACHPaymentAccount.Checked = mCurAccount.ACHAccount
        ' Check options appear only when a bank is linked and a client ID above 0 was given;
        ' btnSelectBank_Click repeats the same test.
        grpCheckOptions.Visible = (mCurBank IsNot Nothing) And (mCurClientID > 0)
        ' Runs after the series and starting number are filled, because both feed the next-number
        ' query.
        PopulateNextCheckNumber()
        chkBankAddress.Checked = mCurAccount.ShowBankAddress
        chkLocation.Checked = mCurAccount.ShowLocation
        chkFractional.Checked = mCurAccount.ShowFractional
        chkShowAccountName.Checked = mCurAccount.ShowAccountName
        ' The name option wins when UseName is set or UseOther is not, so the other-name text
        ' appears only for UseOther without UseName; for example, UseName False with UseOther
        ' False still selects the name option.
        If mCurAccount.UseName Or Not (mCurAccount.UseOther) Then
            rUseName.Checked = True
            txtOtherAccountName.Text = ""
        Else
            rUseOther.Checked = True
            txtOtherAccountName.Text = mCurAccount.OtherName
        End If

        chkOverrideDigitalSignature.Checked = mCurAccount.OverrideDigitalSignature
        ' The threshold is left blank when it is zero or when the override is off; for example, an
        ' override with threshold 500 shows '500'.
        If chkOverrideDigitalSignature.Checked And mCurAccount.ThresholdAmount <> 0D Then
            txtThresholdAmount.Text = CStr(mCurAccount.ThresholdAmount)
        Else
            txtThresholdAmount.Text = ""
        End If


        DisplayBankInfo()
        bLoading = False
    End Sub

    ''' <summary>
    ''' Shows the next check number for the account, client, series and starting number currently on
    ''' screen, or an empty string when the query fails. It reads mCurAccount.AccountID and is
    ''' reached only when an account exists: from LoadCurrentAccount, from the change button with an
    ''' account set, and from the text-changed handler after bLoading is cleared.
    ''' </summary>
    Private Sub PopulateNextCheckNumber()
        Dim sNextCheckNumber As String
        sNextCheckNumber = GetNextCheckNumber(mCurAccount.AccountID, mCurClientID, iNull(txtCheckNumSeries.Text, 0, True), iNull(txtStartingCheckNumber.Text, 0, True))
        txtNextCheckNumber.Text = sNextCheckNumber
    End Sub

    ''' <summary>
    ''' Passes client, account, series and starting number to GetNextCheckNumBySeries in that order.
    ''' On failure it shows the error as information and returns an empty string, which blanks the
    ''' next-number box.
    ''' </summary>
    Private Function GetNextCheckNumber(ByVal accountid As Integer, ByVal clientid As Integer, ByVal checkNumSeries As Integer, ByVal iStartingCheckNumber As Integer) As String
        Dim sSQL As String = "", sErr As String = ""

        sSQL = "EXEC [GetNextCheckNumBySeries] " & iNull(clientid) & ", " & iNull(accountid) & ", " & iNull(checkNumSeries) & ", " & iNull(iStartingCheckNumber)
        Dim sNextCheck As String = ""
        If DT.SelectScalarString(sSQL, sNextCheck, sErr) = False Then
            MsgBox(sErr, MsgBoxStyle.Information, gBrandName)
            Return ""
        End If
        Return sNextCheck
    End Function

    ''' <summary>
    ''' Runs the save checks in order and stops at the first failure, showing a message and usually
    ''' focusing the control concerned. The checks are: required name, number and type; a duplicate
    ''' number; matching category and type for a sub-account; a bank for an ACH account;
    ''' posting-code or default-AP-GL links when deactivating; and a type change on a client's
    ''' default AP GL account. True is returned only when every check passes.
    ''' </summary>
    Private Function IsValidated() As Boolean
        Dim iCift As Integer, iBift As Integer, sErr As String = "", i As Integer = 0
        ' The name is trimmed before the empty test; the number is compared as typed and trimmed
        ' only when passed to the duplicate check.
        If txtAccountName.Text.Trim() = "" Then
            MsgBox("You must first enter an Account Name.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtAccountName.Focus()
            Return False
        ElseIf txtAccountNumber.Text = "" Then
            MsgBox("You must first enter an Account Number.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtAccountNumber.Focus()
            Return False
        ElseIf cboAccountTypes.SelectedIndex <= 0 Then
            MsgBox("You must first select an Account Type.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            cboAccountTypes.Focus()
            Return False
        Else
            ' The duplicate check receives the trimmed number as a VarChar of up to 50, the
            ' client, and the account's ID, which is 0 for a new account.
            Dim iAccountID As Integer = 0
            If mCurAccount IsNot Nothing Then iAccountID = mCurAccount.AccountID
            Dim aps As OleDb.OleDbParameter() = {
                BuildParam(OleDb.OleDbType.VarChar, txtAccountNumber.Text.Trim(), "@AccountNumber", ParameterDirection.Input, 50),
                BuildParam(OleDb.OleDbType.Integer, mCurClientID, "@ClientID", ParameterDirection.Input, 0),
                BuildParam(OleDb.OleDbType.Integer, iAccountID, "@AccountID", ParameterDirection.Input, 0)
            }

            i = 0
            ' A failed call blocks the save; a returned count above 0 means the number is already
            ' taken.
            If DT.ExecuteSPScalarInteger("[CheckForGLDuplications]", aps, i) = False Then
                MsgBox("The Account Number could not be checked for duplicates.  Please try again.", MsgBoxStyle.Exclamation, gBrandName)
                Return False
            End If
            If i > 0 Then
                MsgBox("The specified Account Number already exists, duplicate account numbers are not acceptable.", MsgBoxStyle.Information, gBrandName)
                Return False
            Else
                If chkSubAccount.Checked = True Then
                    If cboSubAccounts.SelectedItem Is Nothing Then
                        MsgBox("You must first select a parent account.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                        cboSubAccounts.Focus()
                        Return False
                    End If
                    ' The Tag Account holds only the category and type read by LoadParentAccounts,
                    ' and those are all this check uses.
                    Dim sptActParent As Common_Objects.Account = CType(CType(cboSubAccounts.SelectedItem, Common_Objects.ListItem).Tag, Common_Objects.Account)
                    Dim iCategory As Integer = 0, iAcctType As Integer = CType(CType(cboAccountTypes.SelectedItem, Common_Objects.ListItem).Value, Integer)
                    If cboCategories.SelectedItem IsNot Nothing Then
                        iCategory = CType(cboCategories.SelectedItem, AccountCategory).AcctCategoryID
                    End If

                    ' On a mismatch the category combo is moved to the parent's category, so the
                    ' user only has to save again; the same is done for type below. With no
                    ' category selected iCategory is 0, which matches a parent whose category is
                    ' also 0.
                    If sptActParent.CategoryID <> iCategory Then
                        MsgBox("Child accounts must share the same Category as the parent account.", MsgBoxStyle.Information, gBrandName)
                        For Each oC As AccountCategory In cboCategories.Items
                            If oC.AcctCategoryID = sptActParent.CategoryID Then
                                cboCategories.SelectedItem = oC
                                cboCategories.Focus()
                                Exit For
                            End If
                        Next
                        Return False
                    End If


                    If sptActParent.AccountTypeID <> iAcctType Then
                        MsgBox("Child accounts must share the same Account Type as the parent account.", MsgBoxStyle.Information, gBrandName)
                        For Each oC As Common_Objects.ListItem In cboAccountTypes.Items
                            If oC.Value = sptActParent.AccountTypeID Then
                                cboAccountTypes.SelectedItem = oC
                                cboAccountTypes.Focus()
                                Exit For
                            End If
                        Next
                        Return False
                    End If
                End If

                ' ACH payment accounts need a linked bank; btnClearBank_Click unchecks ACH
                ' whenever it removes the bank, which keeps the two in step.
                If chkACHPaymentAccount.Checked = True And mCurBank Is Nothing Then
                    MsgBox("You must first specify a bank before designating this account as the Primary Bank Link.", MsgBoxStyle.Information, "Validation Error")
                    Return False

                End If

                ' These checks run only when an existing account is being set inactive.
                If chkActive.Checked = False AndAlso mCurAccount IsNot Nothing Then
                    Dim sSQL As String = ""
                    sSQL = "EXEC [GetUsedAccountValues] " & iNull(mCurClientID) & "," & iNull(mCurAccount.AccountID)
                    'Are there any posting codes still linked to this account?
                    Dim dtGLA As New DataSet

                    If DT.SelectFill(sSQL, "COAVals", dtGLA, sErr) = False Then
                        MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                        Return False
                    End If

                    ' iBift ends as the PCCount of the last row returned by GetUsedAccountValues,
                    ' or 0 when no rows come back.
                    iBift = 0
                    For Each dr As DataRow In dtGLA.Tables("COAVals").Rows
                        iBift = iNull(dr("PCCount"), 0)
                    Next
                    'Is this the clients default ap gl account?
                    sSQL = "SELECT COUNT(*) FROM " & _
                            "Clients WHERE IsDeleted = 0 AND " & _
                            "APGLAccountID = " & iNull(mCurAccount.AccountID) & ""

                    ' iCift counts non-deleted clients whose APGLAccountID is this account.
                    iCift = 0
                    If DT.SelectScalarInteger(sSQL, iCift, sErr) = False Then
                        MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                        Return False
                    End If

                    ' Posting-code use is reported before default-AP use when both apply; either
                    ' way the Active box is ticked again, so the form shows a state that can be
                    ' saved.
                    If iCift > 0 Or iBift > 0 Then
                        If iBift > 0 Then
                            MsgBox("This account is assigned to at least one posting code and therefore cannot be marked as inactive until removed from those posting codes.", MsgBoxStyle.Information, gBrandName)
                            chkActive.Checked = True
                            Return False
                        Else
                            If iCift > 0 Then
                                MsgBox("This account is configured as the Default AP GL Account and cannot be marked as inactive.", MsgBoxStyle.Information, gBrandName)
                                chkActive.Checked = True
                                Return False
                            End If
                        End If

                    End If
                End If


                'are you attempting to change ACCOUNT TYPE on an existing account?
                Try
                    ' The type-change guard applies only to an existing account (ID above 0) that
                    ' belongs to a client and whose newly selected type differs from its stored
                    ' AccountTypeID.
                    If mCurAccount IsNot Nothing Then 'this is not a new form, can't be a new account.
                        If mCurAccount.AccountID > 0 Then 'this is an existing account
                            If Me.cboAccountTypes.SelectedItem IsNot Nothing Then
                                If CType(Me.cboAccountTypes.SelectedItem, Common_Objects.ListItem).Tag IsNot Nothing Then 'should always be an account type (enforced above)
                                    If TypeOf CType(Me.cboAccountTypes.SelectedItem, Common_Objects.ListItem).Tag Is AccountType Then
                                        If CType(Me.cboAccountTypes.SelectedItem, Common_Objects.ListItem).Value <> mCurAccount.AccountTypeID Then 'Has changed.
                                            If mCurAccount.ClientID <> 0 Then ' Not a master.
                                                'is this account the default ap gl account for CIENT x.
                                                '  ##### Account Change Alert #####

                                                'Get AP Client Settings:
                                                'ClientID, 
                                                'APBasis (Line Item Detail=0, Single Invoice=1, Multiple Invoices=2), 
                                                'CheckBasis (UseBatchDesc=1 Or BatchDescID:0), 
                                                'APGLAccountID, 
                                                'Separate Payments By Department=ThrowErrorIfNotAligned,
                                                'CD Batches By Posting Profile=SeparateByPostingProfileDescription
                                                Dim sFetchErr As String = ""
                                                Dim dsClientSettings As New DataSet()
                                                Dim argParams As New ArrayList()

                                                argParams.Add(BuildParam(OleDb.OleDbType.Integer, mCurAccount.ClientID, "@ClientID", ParameterDirection.Input))

                                                ' Settings come from GetClientAccountingSettings;
                                                ' only the first row's APBasis and APGLAccountID are
                                                ' used.
                                                If DT.ExecuteSPFill("[GetClientAccountingSettings]", argParams.ToArray(GetType(OleDb.OleDbParameter)), "cs", dsClientSettings, sFetchErr) = False Then
                                                    MsgBox(sFetchErr, MsgBoxStyle.Exclamation, gBrandName)
                                                    Return False
                                                End If

                                                Dim iAPBasis As Integer = 0, iAPGLAccountID As Integer = 0

                                                For Each r As DataRow In dsClientSettings.Tables("cs").Rows
                                                    iAPBasis = iNull(r("APBasis"))
                                                    iAPGLAccountID = iNull(r("APGLAccountID"))
                                                    Exit For
                                                Next

                                                ' Blocks the change only when APBasis is 1, a
                                                ' default AP GL account is set, and that account is
                                                ' this one; for example, APBasis 1 with
                                                ' APGLAccountID 250 blocks a type change on account
                                                ' 250 but not on account 251.
                                                If iAPBasis = 1 Then 'CLient is set to Single Invoices
                                                    If iAPGLAccountID > 0 Then 'Account #1 set too, not just #2.
                                                        If mCurAccount.AccountID = iAPGLAccountID Then 'this is the Client's default APGLAccountID
                                                            MsgBox("The type cannot be changed because this account is configured as the Default AP GL Account for this Client.", MsgBoxStyle.Information, gBrandName)
                                                            Return False
                                                        End If
                                                    End If
                                                End If


                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception inside the type-change guard is shown in full and blocks the
                    ' save.
                    MsgBox(ex.ToString, MsgBoxStyle.Exclamation, gBrandName)
                    Return False
                End Try

                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Writes the bank name into lblBankInfo, then the branch and routing number on their own lines
    ''' when they are not empty. A branch whose text already contains 'branch', in any case, gets no
    ''' 'Branch:' prefix. For example, name First, branch Main and routing 123 show three lines,
    ''' with 'Branch:  Main' and 'Routing #:  123'.
    ''' </summary>
    Private Sub DisplayBankInfo()
        If mCurBank IsNot Nothing Then
            Dim cbBank As Common_Objects.Bank = mCurBank
            lblBankInfo.Text = cbBank.Name
            If cbBank.Branch <> "" Then lblBankInfo.Text &= vbCrLf & IIf(cbBank.Branch.ToLower.Contains("branch"), "", "Branch:  ") & cbBank.Branch
            If cbBank.CheckRoutingNumber <> "" Then lblBankInfo.Text &= vbCrLf & "Routing #:  " & cbBank.CheckRoutingNumber
            cbBank = Nothing
        Else
            ' Shown both before any bank is chosen and after btnClearBank_Click.
            lblBankInfo.Text = "<None Selected>"
        End If

    End Sub

    ''' <summary>
    ''' The three lists are filled before LoadCurrentAccount because it selects entries in them by
    ''' ID; the parent and category queries also depend on mCurClientID from the constructor.
    ''' </summary>
    Private Sub frmAccount_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadAccountTypes()
        LoadParentAccounts()
        LoadCategories()
        If mCurAccount IsNot Nothing Then
            LoadCurrentAccount()
            lblAccountID.Text = "AccountID:  " & mCurAccount.AccountID
        Else : lblAccountID.Text = ""
        End If

        ' Set after loading so the button reflects bReadOnly whatever the earlier steps did.
        Me.btnChangeStartingCheckNumber.Enabled = Not bReadOnly


        ' Users whose allowed role properties include 'Corporate Accounting Administrator' do not
        ' see the reserve options, although the loaded values still feed ReserveAccount and
        ' TransferToReserves.
        If gUsr.AllowedRoleProperties.Contains("Corporate Accounting Administrator") Then
            chkReserveAccount.Visible = False
            chkTransferToReserves.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' The dialog closes with OK only when validation passes; otherwise it stays open on the
    ''' failing field.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If IsValidated() Then Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' An existing account that already has sub-accounts cannot become a child, so checking the box
    ''' is undone. The reset raises this handler again, which then only disables the parent list.
    ''' The parent list is enabled only while the box is checked.
    ''' </summary>
    Private Sub chkSubAccount_CheckedChanged(sender As Object, e As EventArgs) Handles chkSubAccount.CheckedChanged
        If mCurAccount IsNot Nothing AndAlso mCurAccount.HasSubAccounts AndAlso chkSubAccount.Checked = True Then
            chkSubAccount.Checked = False
            MsgBox("Accounts with subaccounts can not be designated as a subaccount.", MsgBoxStyle.Information, gBrandName)
        End If
        cboSubAccounts.Enabled = chkSubAccount.Checked

    End Sub

    ''' <summary>
    ''' Shows frmBankManagement as a dialog. Only an OK result takes its Bank as mCurBank and
    ''' refreshes the check-options visibility and the bank label; the dialog is disposed in either
    ''' case.
    ''' </summary>
    Private Sub btnSelectBank_Click(sender As Object, e As EventArgs) Handles btnSelectBank.Click
        Dim bForm As New frmBankManagement(True)
        bForm.LoadForm(True)

        If bForm.ShowDialog() = DialogResult.OK Then
            mCurBank = bForm.Bank

            grpCheckOptions.Visible = (mCurBank IsNot Nothing) And (mCurClientID > 0)
            DisplayBankInfo()
        End If
        bForm.Dispose()

    End Sub

    ''' <summary>
    ''' After confirmation the bank link is dropped and ACH payment unchecked, since IsValidated
    ''' rejects ACH without a bank; the visibility of the check options is left as it was.
    ''' </summary>
    Private Sub btnClearBank_Click(sender As Object, e As EventArgs) Handles btnClearBank.Click
        If MsgBox("Are you sure you wish to remove the bank linking information from this account?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.Yes Then
            mCurBank = Nothing
            chkACHPaymentAccount.Checked = False
            DisplayBankInfo()
        End If
    End Sub

    ''' <summary>
    ''' GroupBox3 is enabled only for a selected type whose tagged AccountType has IsBankLink; the
    ''' blank row and no selection leave it disabled.
    ''' </summary>
    Private Sub cboAccountTypes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAccountTypes.SelectedIndexChanged
        GroupBox3.Enabled = False
        If Me.cboAccountTypes.SelectedItem IsNot Nothing Then
            If TypeOf CType(Me.cboAccountTypes.SelectedItem, Common_Objects.ListItem).Tag Is AccountType Then
                Dim oAccountType = DirectCast(CType(Me.cboAccountTypes.SelectedItem, Common_Objects.ListItem).Tag, AccountType)
                GroupBox3.Enabled = oAccountType.IsBankLink
            End If
        End If
    End Sub


    ''' <summary>
    ''' Selecting the ID -1 command entry opens frmAccountCategories for the client and rebuilds the
    ''' list from its ACList, then selects its AddedAC or, when there is none, the blank entry. The
    ''' rebuilt list ends with an entry named 'Other' that holds ID -1, so it still acts as the
    ''' command entry. Afterwards the edit and delete links appear when the user has the category
    ''' management role property.
    ''' </summary>
    Private Sub cboCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategories.SelectedIndexChanged
        Dim AC As AccountCategory
        If cboCategories.SelectedItem IsNot Nothing Then
            If CType(cboCategories.SelectedItem, AccountCategory).AcctCategoryID = -1 Then
                Dim bForm As New frmAccountCategories(mCurClientID)
                ' Closing the category dialog in any way, including Cancel, returns a result other
                ' than None, so the list is rebuilt whenever the dialog was shown.
                If bForm.ShowDialog <> Windows.Forms.DialogResult.None Then
                    Dim addedAC As AccountCategory = bForm.AddedAC
                    Dim ACList As ArrayList = bForm.ACList
                    cboCategories.Items.Clear()
                    AC = New AccountCategory
                    AC.AcctCategoryID = 0
                    AC.CategoryName = ""
                    AC.DisplayOrder = -1
                    cboCategories.Items.Add(AC)

                    For Each AC In ACList
                        cboCategories.Items.Add(AC)
                    Next

                    AC = New AccountCategory
                    AC.CategoryName = "Other"
                    AC.AcctCategoryID = -1
                    AC.DisplayOrder = 999
                    cboCategories.Items.Add(AC)

                    If addedAC IsNot Nothing Then
                        ' Setting the selection raises this handler again with the new entry,
                        ' which updates the edit and delete links.
                        cboCategories.SelectedItem = addedAC
                    Else : cboCategories.SelectedIndex = 0
                    End If
                End If
                bForm.Dispose()
            End If

            AC = Nothing
            If cboCategories.SelectedItem IsNot Nothing Then
                AC = CType(cboCategories.SelectedItem, AccountCategory)
            End If

            llDelType.Visible = False
            llEdit.Visible = False
            ' The links can appear on the blank or command entry too; their own handlers ignore
            ' the first and last entries, so nothing happens there.
            If AC IsNot Nothing AndAlso gUsr.CheckRoleProperty("Manage Chart of Accounts Categories") Then
                llDelType.Visible = True
                llEdit.Visible = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected category only when it lies strictly between the blank first entry and
    ''' the command entry at the end; with five entries, only indexes 1 to 3 qualify.
    ''' GetAccountCategoryUseCount receives the category and this account's ID (0 when new), and a
    ''' count above 0 asks a second confirmation. DeleteAccountCategory then runs with the user's
    ''' RefID, and the entry leaves the list only if that call succeeds.
    ''' </summary>
    Private Sub llDelType_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDelType.LinkClicked
        Dim sSQL As String = "", sErr As String = "" : Dim iCift As Integer
        If cboCategories.SelectedIndex > 0 And cboCategories.SelectedIndex < cboCategories.Items.Count - 1 Then
            If MsgBox("Are you sure you want to delete '" & CType(cboCategories.SelectedItem, AccountCategory).ToString() & "' from the list of categories?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                sErr = ""
                Dim iAccountID As Integer = 0
                If mCurAccount Is Nothing Then
                    iAccountID = 0
                Else
                    iAccountID = mCurAccount.AccountID
                End If

                sSQL = "EXEC GetAccountCategoryUseCount " & iNull(CType(cboCategories.SelectedItem, AccountCategory).AcctCategoryID) & ", " & iNull(iAccountID)
                DT.SelectScalarInteger(sSQL, iCift, sErr)
                If iCift > 0 Then
                    If MsgBox("There are other accounts that use this category.  If you continue, these other accounts will no longer have a category assigned to them." & vbCrLf & vbCrLf & "Do you want to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Category In Use") = MsgBoxResult.No Then Exit Sub
                End If
                sErr = ""

                sSQL = "EXEC DeleteAccountCategory " & iNull(CType(cboCategories.SelectedItem, AccountCategory).AcctCategoryID) & ", " & iNull(gUsr.RefID)
                If DT.ExecuteSQL(sSQL, sErr) = False Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
                cboCategories.Items.Remove(cboCategories.SelectedItem)
            End If
        End If
    End Sub

    ''' <summary>
    ''' For an existing account, starts a new series by adding 1 to the series number, so series 2
    ''' becomes 3. It unlocks the starting number, disables itself, shows the save reminder and
    ''' refreshes the next number. For a new account the series, starting and next numbers are all
    ''' set to 1 without a query; the TextChanged this raises returns early because bLoading is
    ''' still True.
    ''' </summary>
    Private Sub btnChangeStartingCheckNumber_Click(sender As Object, e As EventArgs) Handles btnChangeStartingCheckNumber.Click
        If mCurAccount IsNot Nothing Then
            txtCheckNumSeries.Text = iNull(txtCheckNumSeries.Text, 0, True) + 1
        End If
        txtStartingCheckNumber.Enabled = True
        txtStartingCheckNumber.Focus()
        txtStartingCheckNumber.SelectAll()
        btnChangeStartingCheckNumber.Enabled = False
        txtRequireSave.Visible = True
        If mCurAccount IsNot Nothing Then
            ' With an account, later edits to the starting number also refresh the next number
            ' through its TextChanged handler, since LoadCurrentAccount cleared bLoading.
            PopulateNextCheckNumber()
        Else
            txtStartingCheckNumber.Text = "1"
            txtCheckNumSeries.Text = "1"
            txtNextCheckNumber.Text = "1"
        End If

    End Sub

    ''' <summary>
    ''' Renames the selected category, using the same index range as delete. A category with
    ''' ClientID 0 is a master used across all clients, so an extra confirmation is asked first. An
    ''' empty InputBox result, which is also what Cancel gives, leaves the name unchanged.
    ''' </summary>
    Private Sub llEdit_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEdit.LinkClicked
        If cboCategories.SelectedIndex > 0 And cboCategories.SelectedIndex < cboCategories.Items.Count - 1 Then
            Dim AC As AccountCategory = CType(cboCategories.SelectedItem, AccountCategory)
            Dim sNewACName As String = AC.CategoryName
            If AC.ClientID = 0 Then
                If MsgBox("You are attempting to change a master Account Category name." & vbCrLf & _
                          "This change will affect all clients using this category throughout" & vbCrLf & _
                          "the system." & vbCrLf & _
                          "Do you wish to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then Exit Sub
            End If
            sNewACName = InputBox("Enter new category name.", "Edit Category", sNewACName)
            If sNewACName <> "" Then
                AC.CategoryName = sNewACName
                Dim sError As String = ""
                If AC.Save(sError) = False Then
                    MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                Else
                    ' The saved entry is removed and inserted again at the same index, then
                    ' reselected, so the combo refreshes the text it shows for that item.
                    Dim iIndex As Integer = cboCategories.SelectedIndex
                    cboCategories.Items.Remove(AC)
                    cboCategories.Items.Insert(iIndex, AC)
                    cboCategories.SelectedItem = AC
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The other-name box is editable only when the other option is both chosen and enabled;
    ''' chkShowAccountName_CheckedChanged applies the same rule when it toggles the radios.
    ''' </summary>
    Private Sub rUseOther_CheckedChanged(sender As Object, e As EventArgs) Handles rUseOther.CheckedChanged
        txtOtherAccountName.Enabled = rUseOther.Checked And rUseOther.Enabled
    End Sub

    ''' <summary>
    ''' Unchecking show-name disables both radios, and with them the other-name box, without
    ''' changing which radio is chosen.
    ''' </summary>
    Private Sub chkShowAccountName_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAccountName.CheckedChanged
        rUseName.Enabled = chkShowAccountName.Checked
        rUseOther.Enabled = chkShowAccountName.Checked
        txtOtherAccountName.Enabled = rUseOther.Checked And rUseOther.Enabled
    End Sub

    Private Sub chkSubAccount_MouseClick(sender As Object, e As MouseEventArgs) Handles chkSubAccount.MouseClick
    End Sub

    Private Sub chkSubAccount_MouseDown(sender As Object, e As MouseEventArgs) Handles chkSubAccount.MouseDown
    End Sub

    ''' <summary>
    ''' Reserve and Transfer to Reserves exclude each other: the handler for the box just checked
    ''' clears that same box, so the earlier choice stands. Clearing it raises the handler again,
    ''' which then does nothing. LoadCurrentAccount sets Reserve first, so an account stored with
    ''' both flags loads with Transfer to Reserves cleared after this message.
    ''' </summary>
    Private Sub chkReserveAccount_CheckedChanged(sender As Object, e As EventArgs) Handles chkReserveAccount.CheckedChanged
        If chkReserveAccount.Checked And chkTransferToReserves.Checked Then
            MsgBox("You cannot check this account as a 'Reserve' and a 'Transfer to Reserve' account as they are mutually exclusive for resale documentation purposes. Please uncheck the other option first before checking this one.", MsgBoxStyle.Exclamation, "Validation Error")
            chkReserveAccount.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the reserve handler; here Transfer to Reserves is the box that gets cleared.
    ''' </summary>
    Private Sub chkTransferToReserves_CheckedChanged(sender As Object, e As EventArgs) Handles chkTransferToReserves.CheckedChanged
        If chkReserveAccount.Checked And chkTransferToReserves.Checked Then
            MsgBox("You cannot check this account as a 'Reserve' and a 'Transfer to Reserve' account as they are mutually exclusive for resale documentation purposes. Please uncheck the other option first before checking this one.", MsgBoxStyle.Exclamation, "Validation Error")
            chkTransferToReserves.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Paints the themed gradient across the whole client area on every repaint.
    ''' </summary>
    Private Sub frmAccount_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Ignored while bLoading is True, which covers construction, LoadCurrentAccount and the whole
    ''' life of a form opened without an account; otherwise each edit queries the next check number
    ''' again.
    ''' </summary>
    Private Sub txtStartingCheckNumber_TextChanged(sender As Object, e As EventArgs) Handles txtStartingCheckNumber.TextChanged
        If bLoading Then Return
        PopulateNextCheckNumber()
    End Sub

    ''' <summary>
    ''' The threshold text is editable only while the override is checked, matching ThresholdAmount,
    ''' which reports 0 when it is not.
    ''' </summary>
    Private Sub chkOverrideDigitalSignature_CheckedChanged(sender As Object, e As EventArgs) Handles chkOverrideDigitalSignature.CheckedChanged
        txtThresholdAmount.Enabled = chkOverrideDigitalSignature.Checked
    End Sub

    ''' <summary>
    ''' Both help pictures show their tooltip through GetNaviToolTip, passing the clicked picture as
    ''' sender.
    ''' </summary>
    Private Sub pbHelpDuplicate_Click(sender As Object, e As EventArgs) Handles pbHelpDuplicate.Click
        Call GetNaviToolTip(sender)
    End Sub

    Private Sub pbACHCompanyID_Click(sender As Object, e As EventArgs) Handles pbACHCompanyID.Click
        Call GetNaviToolTip(sender)
    End Sub

    ''' <summary>
    ''' Works like Save but sets mbAddNew first, so AddNew is True when the caller sees OK; the
    ''' button is hidden when an existing account is edited.
    ''' </summary>
    Private Sub btnSaveNew_Click(sender As Object, e As EventArgs) Handles btnSaveNew.Click
        If IsValidated() Then
            mbAddNew = True
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub
End Class
