' Defines a dialog for entering or viewing one account and its bank and check-printing options. On
' load it fills an account-type list from the database and, when a CurrentAccount was set
' beforehand, copies that account into the controls. Save checks the required fields and asks a
' stored procedure whether the number is a duplicate, and it closes with OK only when both checks
' pass; the caller then reads the values back through the public properties. Bank choice is left
' to whoever handles SelectBank, which hands the bank back through SetBank. A read-only mode set
' in the constructor locks the controls and leaves only Close usable.
Imports Common_Objects
Imports AlmeVo
Public Class frmCDAccount
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Account being edited; it stays Nothing for a new account, and then Load skips filling the
    ''' fields.
    ''' </summary>
    Private mCurAccount As Account = Nothing
    Private mCurClientID As Integer
    ''' <summary>
    ''' Bank shown in the bank label and gating the check-options group; it is set from the account
    ''' on load or through SetBank.
    ''' </summary>
    Private mCurBank As Bank = Nothing
    Private bReadOnly As Boolean = False

    ''' <summary>
    ''' The form has no bank picker of its own, so a handler is expected to pick a bank and pass it
    ''' to SetBank.
    ''' </summary>
    Public Event SelectBank(ByVal sender As frmCDAccount)

    ''' <summary>
    ''' ListItem entries (type text and ID) from LoadAccountTypes, used only to turn the account's
    ''' type ID into a label.
    ''' </summary>
    Private mARAccountTypes As ArrayList

    Public Property ShowBankAddress() As Boolean
        Get
            Return chkBankAddress.Checked
        End Get
        Set(ByVal boolShow As Boolean)
            chkBankAddress.Checked = boolShow
        End Set
    End Property

    Public Property ShowLocation() As Boolean
        Get
            Return chkLocation.Checked
        End Get
        Set(ByVal boolShow As Boolean)
            chkLocation.Checked = boolShow
        End Set
    End Property

    Public Property ShowFractional() As Boolean
        Get
            Return chkFractional.Checked
        End Get
        Set(ByVal boolShow As Boolean)
            chkFractional.Checked = boolShow
        End Set
    End Property

    Public Property ShowAccountName() As Boolean
        Get
            Return chkShowAccountName.Checked
        End Get
        Set(ByVal boolShow As Boolean)
            chkShowAccountName.Checked = boolShow
        End Set
    End Property


    ''' <summary>
    ''' Read-only mode hides Save, renames Cancel to Close and walks the control tree so no field
    ''' can be edited.
    ''' </summary>
    Public Sub New(ByVal boolReadOnly As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        bReadOnly = boolReadOnly
        If bReadOnly Then
            btnSave.Visible = False
            btnCancel.Text = "Close"
            Me.RecurseReadonlyControls(Me)
        End If
    End Sub

    ''' <summary>
    ''' Locks known input controls by type and recurses only into controls that match none of the
    ''' tested types, so containers are searched but a matched control's children are not.
    ''' DataGridView is matched and left as it is. CheckedListBox is tested before ListBox because
    ''' it derives from it.
    ''' </summary>
    Private Sub RecurseReadonlyControls(ByVal topCTL As Control)
        For Each ctl As Control In topCTL.Controls
            If TypeOf ctl Is TextBox Then
                DirectCast(ctl, TextBox).ReadOnly = True
            ElseIf TypeOf ctl Is CheckBox Then
                DirectCast(ctl, CheckBox).Enabled = False
            ElseIf TypeOf ctl Is RadioButton Then
                DirectCast(ctl, RadioButton).Enabled = False
            ElseIf TypeOf ctl Is DateTimePicker Then
                DirectCast(ctl, DateTimePicker).Enabled = False
            ElseIf TypeOf ctl Is CheckedListBox Then
                DirectCast(ctl, CheckedListBox).Enabled = False
            ElseIf TypeOf ctl Is ListBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is DataGridView Then
            ElseIf TypeOf ctl Is ComboBox Then
                ctl.Enabled = False
            ElseIf TypeOf ctl Is LinkLabel Then
                DirectCast(ctl, LinkLabel).Enabled = False
            ElseIf TypeOf ctl Is Button Then
                ' The Cancel button, renamed Close, must stay usable or a read-only form could not
                ' be dismissed.
                If ctl IsNot Me.btnCancel Then
                    ctl.Enabled = False
                End If
            Else
                If ctl.Controls.Count > 0 Then
                    RecurseReadonlyControls(ctl)
                Else
                End If
            End If
        Next
    End Sub


    Public ReadOnly Property Bank() As Bank
        Get
            Return mCurBank
        End Get
    End Property


    Public Property CurrentClient() As Integer
        Get
            Return mCurClientID
        End Get
        Set(ByVal setClient As Integer)
            mCurClientID = setClient
        End Set
    End Property


    Public Property CurrentAccount() As Account
        Get
            Return mCurAccount
        End Get
        Set(ByVal setAccount As Account)
            mCurAccount = setAccount
        End Set
    End Property

    ''' <summary>
    ''' This getter and the other text getters return trimmed text, so surrounding spaces typed by
    ''' the user never reach the caller.
    ''' </summary>
    Public Property BankAccountNumber() As String
        Get
            Return txtBankAccountNumber.Text.Trim
        End Get
        Set(ByVal strAccountNumber As String)
            txtBankAccountNumber.Text = strAccountNumber
        End Set
    End Property

    Public WriteOnly Property BankAccountNumberEnabled() As Boolean
        Set(ByVal boolEnabled As Boolean)
            txtBankAccountNumber.Enabled = boolEnabled
        End Set
    End Property

    Public Property AccountNumber() As String
        Get
            Return txtAccountNumber.Text.Trim
        End Get
        Set(ByVal strAccountNumber As String)
            txtAccountNumber.Text = strAccountNumber
        End Set
    End Property

    Public Property AccountName() As String
        Get
            Return txtAccountName.Text.Trim
        End Get
        Set(ByVal strAccountName As String)
            txtAccountName.Text = strAccountName
        End Set
    End Property

    ''' <summary>
    ''' Always True, whatever the form shows.
    ''' </summary>
    Public ReadOnly Property Active() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Property Description() As String
        Get
            Return txtDescription.Text.Trim
        End Get
        Set(ByVal strDesc As String)
            txtDescription.Text = strDesc
        End Set
    End Property

    ''' <summary>
    ''' Always 0; the form offers no parent choice.
    ''' </summary>
    Public ReadOnly Property ParentID() As Integer
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property StartingCheckNumber() As String
        Get
            Return txtStartingCheckNumber.Text.Trim
        End Get
    End Property


    Private Sub frmAccount_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Types must be loaded first, because LoadCurrentAccount looks up the account's type name
        ' in this list.
        LoadAccountTypes()
        If mCurAccount IsNot Nothing Then
            LoadCurrentAccount()
        End If
        ' Load runs after the constructor's read-only pass, so this button's state is set here from
        ' the read-only flag.
        btnChangeStartingCheckNumber.Enabled = Not bReadOnly
    End Sub

    Private Sub LoadAccountTypes()
        mARAccountTypes = New ArrayList
        Dim dsAT As New DataSet, strError As String = "", strSQL As String = ""
        Dim liAT As New ListItem

        liAT.Text = ""
        liAT.Value = 0
        strSQL = "EXEC LoadAccountTypes"
        ' Each returned row becomes a ListItem, with null columns converted by sNull and iNull.
        Call DT.SelectFill(strSQL, "AT", dsAT, strError)

        For Each dr As DataRow In dsAT.Tables("AT").Rows
            liAT = New ListItem
            liAT.Text = sNull(dr("AccountType"))
            liAT.Value = iNull(dr("AccountTypeID"))
            mARAccountTypes.Add(liAT)
        Next
    End Sub

    Private Sub LoadCurrentAccount()
        txtAccountNumber.Text = mCurAccount.AccountNumber
        txtAccountName.Text = mCurAccount.AccountName
        txtDescription.Text = mCurAccount.Description
        Dim liTemp As ListItem
        ' The first item whose ID matches sets the label; if none matches, the label keeps its
        ' designer text.
        For i As Integer = 0 To (mARAccountTypes.Count - 1)
            liTemp = CType(mARAccountTypes.Item(i), ListItem)
            If liTemp.Value = mCurAccount.AccountTypeID Then
                Me.lblAccountType.Text = liTemp.Text
                Exit For
            End If
        Next
        Me.mCurBank = mCurAccount.Bank
        txtBankAccountNumber.Text = mCurAccount.BankAccountNumber

        txtStartingCheckNumber.Text = mCurAccount.StartingCheckNumber
        ' Check options show only when a bank is known and the client ID is positive, e.g. a bank
        ' with client 0 still hides them.
        Me.grpCheckOptions.Visible = (Me.mCurBank IsNot Nothing And mCurClientID > 0)
        Me.chkBankAddress.Checked = mCurAccount.ShowBankAddress
        Me.chkLocation.Checked = mCurAccount.ShowLocation
        Me.chkFractional.Checked = mCurAccount.ShowFractional
        ' Setting this box fires chkShowAccountName_CheckedChanged, which enables or disables the
        ' radio buttons before they are checked below, so rUseOther_CheckedChanged sees the right
        ' Enabled state.
        Me.chkShowAccountName.Checked = mCurAccount.ShowAccountName
        ' The other-name option wins only when UseOther is True and UseName is False; with both
        ' False, for example, the account name option is chosen and the other-name box is cleared.
        If mCurAccount.UseName Or Not mCurAccount.UseOther Then
            Me.rUseName.Checked = True
            txtOtherAccountName.Text = ""
        Else
            Me.rUseOther.Checked = True
            Me.txtOtherAccountName.Text = mCurAccount.OtherName
        End If
        DisplayBankInfo()
        ' Only type ID 3 enables this group; any other type leaves it disabled.
        If mCurAccount.AccountTypeID = 3 Then
            GroupBox3.Enabled = True
        Else
            GroupBox3.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Checks the name first, then the number, and focuses the first empty field; only when both
    ''' are filled does it ask the database about duplicates.
    ''' </summary>
    Private Function IsValidated() As Boolean
        If txtAccountName.Text.Trim = "" Then
            MsgBox("You must first enter an Account Name.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtAccountName.Focus()
            Return False
        ElseIf txtAccountNumber.Text.Trim = "" Then
            MsgBox("You must first enter an Account Number.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtAccountNumber.Focus()
            Return False
        End If

        ' A new account sends 0 as its ID to the duplicate check.
        Dim AccID As Integer = 0

        If mCurAccount IsNot Nothing Then
            AccID = mCurAccount.AccountID
        End If

        Dim paramAccountNumber As System.Data.OleDb.OleDbParameter = BuildParam.BuildParam(OleDb.OleDbType.VarChar, txtAccountNumber.Text.Trim, "@AccountNumber", ParameterDirection.Input, 50)
        Dim paramClientID As System.Data.OleDb.OleDbParameter = BuildParam.BuildParam(OleDb.OleDbType.Integer, mCurClientID, "@ClientID", ParameterDirection.Input)
        Dim paramAccountID As System.Data.OleDb.OleDbParameter = BuildParam.BuildParam(OleDb.OleDbType.Integer, AccID, "@AccountID", ParameterDirection.Input)
        Dim dtoParamArray As ArrayList = New ArrayList
        dtoParamArray.Add(paramAccountNumber)
        dtoParamArray.Add(paramClientID)
        dtoParamArray.Add(paramAccountID)
        Dim arParams() As System.Data.OleDb.OleDbParameter = dtoParamArray.ToArray(GetType(System.Data.OleDb.OleDbParameter))

        Dim dup As Integer = 0
        ' The procedure puts its count in dup; any value above zero rejects the save.
        Call DT.ExecuteSPScalarInteger("[CheckForGLDuplications]", arParams, dup, "")

        If dup > 0 Then
            MsgBox("The specified Account Number already exists, duplicate account numbers are not acceptable.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        End If

        Return True
    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If IsValidated() Then
            ' Setting DialogResult closes a modal dialog, so a failed validation leaves the form
            ' open for correction.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnSelectBank_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectBank.Click
        RaiseEvent SelectBank(Me)
    End Sub

    ''' <summary>
    ''' Called from outside, usually by a SelectBank handler. It refreshes the options group and
    ''' bank label the same way LoadCurrentAccount does.
    ''' </summary>
    Public Sub SetBank(ByVal bnk As Bank)
        mCurBank = bnk
        Me.grpCheckOptions.Visible = (Me.mCurBank IsNot Nothing And mCurClientID > 0)
        DisplayBankInfo()
    End Sub

    ''' <summary>
    ''' Builds the label from name, branch and routing number, adding each optional line only when
    ''' non-empty; with no bank the label keeps its old text.
    ''' </summary>
    Private Sub DisplayBankInfo()
        If mCurBank IsNot Nothing Then
            Dim bnk As Bank = mCurBank
            lblBankInfo.Text = bnk.Name
            If bnk.Branch <> "" Then
                ' The prefix is skipped when the branch text already holds the word, in any case:
                ' "Main Branch" shows as is, while "Downtown" shows as "Branch:  Downtown".
                lblBankInfo.Text &= vbCrLf & IIf(bnk.Branch.ToLower.Contains("branch"), "", "Branch:  ") & bnk.Branch
            End If
            If bnk.CheckRoutingNumber <> "" Then
                lblBankInfo.Text &= vbCrLf & "Routing #:  " & bnk.CheckRoutingNumber
            End If
            bnk = Nothing
        End If
    End Sub

    Private Sub btnChangeStartingCheckNumber_Click(sender As System.Object, e As System.EventArgs) Handles btnChangeStartingCheckNumber.Click
        If mCurAccount IsNot Nothing Then
            ' The account's series counter goes up by one each time this runs; disabling the
            ' button below limits it to once per showing of the form.
            mCurAccount.CheckNumberSeries += 1
        End If
        txtStartingCheckNumber.Enabled = True
        txtStartingCheckNumber.Focus()
        txtStartingCheckNumber.SelectAll()
        btnChangeStartingCheckNumber.Enabled = False
    End Sub

    Private Sub rUseOther_CheckedChanged(sender As Object, e As EventArgs) Handles rUseOther.CheckedChanged
        ' The other-name box is editable only when its option is both selected and enabled.
        txtOtherAccountName.Enabled = rUseOther.Checked And rUseOther.Enabled
    End Sub

    ''' <summary>
    ''' The name options are available only while the account name is shown, and the other-name box
    ''' follows the same rule as in rUseOther_CheckedChanged.
    ''' </summary>
    Private Sub chkShowAccountName_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAccountName.CheckedChanged
        rUseName.Enabled = chkShowAccountName.Checked
        rUseOther.Enabled = chkShowAccountName.Checked
        txtOtherAccountName.Enabled = rUseOther.Checked And rUseOther.Enabled
    End Sub
End Class
