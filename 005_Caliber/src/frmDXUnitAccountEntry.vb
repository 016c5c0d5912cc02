' Edits one unit account and its primary contact in a modal dialog, for an owner, tenant or rental
' owner. Either constructor sets the mode flags and builds the custom field panel; the Load
' handler then fills the controls, and the other tabs fill only when first selected. Save copies
' the contact control's values into the primary contact, then saves the contact, the account, its
' exceptions, notes, documents and custom fields, and the unit account contact link, in that
' order. Each step stops on failure and leaves _ChangesMade set, so FormClosing can keep the form
' open.
Imports Common_Objects
Imports CommonClasses
Imports SharedObjects
Imports ControlsLib
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData

Public Class frmDXUnitAccountEntry
    ''' <summary>
    ''' The account being edited. The second constructor receives it from the caller and the first
    ''' creates a new one; every load and save method reads it.
    ''' </summary>
    Dim _CurUnitAccount As UnitAccount
    ''' <summary>
    ''' Read-only flag for the account fields. LoadCustomFields, SetFormAttributes and the tab
    ''' loaders read it, so each constructor sets it before calling LoadCustomFields.
    ''' </summary>
    Dim _IsReadOnly As Boolean = True
    ''' <summary>
    ''' Rental owner mode: the contact control has no current unit, new account numbers are
    ''' requested with unit 0, and validation sends unit 0.
    ''' </summary>
    Dim _RentalOwner As Boolean = False
    Dim _Renter As Boolean = False
    ''' <summary>
    ''' Holds the CFData objects built by LoadCustomFields; SaveCustomFields walks the same list.
    ''' </summary>
    Dim _ARCFDataObjects As New ArrayList
    ''' <summary>
    ''' Only the ForceMM property reads or writes this field; the constructors pass their flag
    ''' straight to uCnt.ForceMM instead.
    ''' </summary>
    Dim _ForceMM As Boolean = False
    ''' <summary>
    ''' Stays True until the Load handler finishes, so change events and tab selection raised while
    ''' the controls are filled neither mark changes nor start lazy loads.
    ''' </summary>
    Dim _IsLoading As Boolean = True
    ''' <summary>
    ''' Set the first time the documents tab is shown; Save saves uDocs only when this is set.
    ''' </summary>
    Dim _LoadedDocs As Boolean = False
    ''' <summary>
    ''' Set the first time the notes tab is shown; Save saves uNotes only when this is set.
    ''' </summary>
    Dim _LoadedNotes As Boolean = False
    Dim _LoadedEC As Boolean = False
    Dim _LoadedExceptions As Boolean = False
    ''' <summary>
    ''' Set by the first edit after loading and cleared only at the end of a successful Save;
    ''' FormClosing uses it both to prompt and to see whether a Save failed.
    ''' </summary>
    Private _ChangesMade As Boolean = False
    ''' <summary>
    ''' Set only by the second constructor. While it is True, Cancel and closing the form are
    ''' refused until a Save succeeds and clears it.
    ''' </summary>
    Private _IsNewlyCreatedContactFromUnitList As Boolean = False
    ''' <summary>
    ''' Read-only flag for the contact control; the Save button and the close prompt are skipped
    ''' only when both this and _IsReadOnly are set.
    ''' </summary>
    Dim _ContactReadOnly As Boolean = False

    Public ReadOnly Property UnitAccountID() As Integer
        Get
            Return _CurUnitAccount.ID
        End Get
    End Property
    ''' <summary>
    ''' Like the other contact properties below, this forwards to uCnt and reads as False when the
    ''' control does not exist.
    ''' </summary>
    Public Property AddressSameAsUnit() As Boolean
        Get
            If uCnt IsNot Nothing Then
                Return uCnt.AddressSameAsUnit
            Else
                Return False
            End If
        End Get
        Set(ByVal value As Boolean)
            If uCnt IsNot Nothing Then
                uCnt.AddressSameAsUnit = value
            End If
        End Set
    End Property
    Public Property IsEntity() As Boolean
        Get
            If uCnt IsNot Nothing Then
                Return uCnt.IsEntity
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)
            If uCnt IsNot Nothing Then
                uCnt.IsEntity = value
            End If
        End Set
    End Property
    Public Property IsPerson() As Boolean
        Get
            If uCnt IsNot Nothing Then
                Return uCnt.IsPerson
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)

            If uCnt IsNot Nothing Then
                uCnt.IsPerson = value
            End If

        End Set
    End Property

    Public Property IsPersonOriginally() As Boolean
        Get
            If uCnt IsNot Nothing Then
                Return uCnt.IsPersonOriginally
            Else
                Return False
            End If

        End Get
        Set(ByVal value As Boolean)

            If uCnt IsNot Nothing Then
                uCnt.IsPersonOriginally = value
            End If

        End Set
    End Property

    Public Property ForceMM() As Boolean
        Get
            Return _ForceMM
        End Get
        Set(ByVal value As Boolean)
            _ForceMM = value
        End Set
    End Property

    ''' <summary>
    ''' Writes only to the contact control. The form's own _IsNewlyCreatedContactFromUnitList field,
    ''' which gates closing, is not changed here.
    ''' </summary>
    Public WriteOnly Property IsNewlyCreatedContactFromUnitList() As Boolean
        Set(ByVal value As Boolean)
            If uCnt IsNot Nothing Then
                uCnt.IsNewlyCreatedContactFromUnitList = value
            End If
        End Set
    End Property
    Dim _PrevAccountNumber As String = ""
    Public Property PrevAccountNumber As String
        Get
            Return _PrevAccountNumber
        End Get
        Set(value As String)
            _PrevAccountNumber = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the dialog for a new account; the title follows the mode, with rental owner checked
    ''' before tenant.
    ''' </summary>
    Public Sub New(ByVal bForceMM As Boolean, ByVal IsRentalGroupAccount As Boolean, ByVal IsRenter As Boolean)
        MyBase.New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' The end date starts unchecked, so the account is open-ended until the user picks an end
        ' date.
        dtpEnd.Checked = False
        uCnt.ForceMM = bForceMM
        ' The account must exist before LoadCustomFields, which reads its ID to choose which
        ' stored values to load.
        _CurUnitAccount = New UnitAccount()

        'I wish we didn't have to do this.  Just like so many things, we can't refactor because of Caliber Express
        uCnt.CurrentUnit = Globals.gCore.CurrentUnit
        Dim iClientID As Integer = Globals.gCore.CurrentClient.ClientID
        Dim erMsg As String = ""

        ' This is set before LoadCustomFields because that method enables or disables each custom
        ' field control from it.
        _IsReadOnly = False

        ' If custom fields fail to load, the message is shown and the dialog still opens without
        ' them.
        If Not LoadCustomFields(iClientID, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If

        _RentalOwner = IsRentalGroupAccount
        _Renter = IsRenter

        If Me._RentalOwner Then
            ' A rental owner account is not tied to the current unit, so the unit set a few lines
            ' above is removed again.
            uCnt.CurrentUnit = Nothing
            Me.Text = "Rental Owner Account Entry"

        ElseIf Me._Renter Then

            Me.Text = "Tenant Account Entry"

        Else
            Me.Text = "Owner Account Entry"
        End If

        ' This is changed again by the Load handler, which makes the field editable when the
        ' client does not generate account numbers.
        txtAccountNumber.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Builds the dialog for an existing or supplied account. Separate flags make the account
    ''' fields and the contact read-only, and a flag marks a contact just created from the unit
    ''' list, which must be saved before the form can close.
    ''' </summary>
    Public Sub New(ByRef ua As UnitAccount, ByVal bUAEditable As Boolean, ByVal bContactEditable As Boolean, ByVal bforceMM As Boolean, ByVal IsRentalOwner As Boolean,
                   ByVal IsRenter As Boolean, ByVal bIsNewlyCreatedContactFromUnitList As Boolean)

        MyBase.New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        dtpEnd.Checked = False
        uCnt.ForceMM = bforceMM

        uCnt.CurrentUnit = Globals.gCore.CurrentUnit

        ' The caller's object is edited in place, so changes Save makes to it are visible to the
        ' caller afterwards.
        _CurUnitAccount = ua
        _IsReadOnly = Not bUAEditable
        _ContactReadOnly = Not bContactEditable

        Dim iClientID As Integer = Globals.gCore.CurrentClient.ClientID
        Dim erMsg As String = ""

        If Not LoadCustomFields(iClientID, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If


        _RentalOwner = IsRentalOwner
        _Renter = IsRenter
        _IsNewlyCreatedContactFromUnitList = bIsNewlyCreatedContactFromUnitList
        If Me._RentalOwner Then
            uCnt.CurrentUnit = Nothing
            Me.Text = "Rental Owner Account Entry"
        ElseIf Me._Renter Then

            Me.Text = "Tenant Account Entry"

        Else
            Me.Text = "Owner Account Entry"
        End If

        txtAccountNumber.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Loads the custom field definitions and values for the client and current account, creates
    ''' one CFData per row, and stacks their controls in pnlCFData. Returns False with erMsg filled
    ''' if the fill call fails or anything throws, and True otherwise.
    ''' </summary>
    Public Function LoadCustomFields(ByVal clientID As Integer, ByRef erMsg As String) As Boolean
        Try

            Dim accountID As Integer
            Dim sSQL As String = ""
            ' If no account is set, accountID keeps its default of 0.
            If _CurUnitAccount IsNot Nothing Then
                accountID = _CurUnitAccount.ID
            End If
            sSQL = "EXEC [LoadRefCustomFieldData] " & xNullFunctions.iNull(clientID, 1, True) & "," & xNullFunctions.iNull(accountID, 1, True) & _
                    "," & xNullFunctions.iNull(AlmeVo.Enums.ObjectTypes.UnitAccount, 1, True)
            Dim ds As New DataSet
            If Not DT.SelectFill(sSQL, "CCFD", ds, erMsg) Then Return False

            ' A new list and a cleared panel mean that calling this again replaces the fields
            ' instead of adding a second copy.
            _ARCFDataObjects = New ArrayList
            Dim drCFD As DataRow
            For Each drCFD In ds.Tables("CCFD").Rows
                Dim cfd As New CFData(drCFD, clientID)
                _ARCFDataObjects.Add(cfd)
            Next

            ' grHeight is the running Y position and starts at 6. Labels sit at X 8 and inputs at
            ' X 11.
            Dim grHeight As Integer = 6
            Dim grTopSpacer As Integer = 1
            Dim grLabelLeft As Integer = 8
            Dim grCTLLeft As Integer = 11

            pnlCFData.Controls.Clear()

            For i As Integer = 0 To _ARCFDataObjects.Count - 1
                Dim cfd As CFData = CType(_ARCFDataObjects(i), CFData)
                cfd.CTL.Enabled = Not _IsReadOnly
                pnlCFData.Controls.Add(cfd.CTL)

                ' A checkbox shows its own caption, so it takes one row. Every other type gets a
                ' label row above its input.
                Select Case cfd.DataType
                    Case CustomFieldTypes.CheckBox
                        CType(cfd.CTL, TGCheckBox).Text = cfd.FieldName
                        CType(cfd.CTL, TGCheckBox).Width = CType(cfd.CTL, TGCheckBox).CalcBestSize.Width
                        cfd.CTL.Location = New Point(grCTLLeft, grHeight)
                        ' Example: with a checkbox 19 pixels tall at Y 6, the next row starts at 6
                        ' + 19 + 2 = 27, and the spacer below makes it 28.
                        grHeight = grHeight + cfd.CTL.Height + 2
                    Case Else
                        Dim lbl As New Label
                        lbl.Text = cfd.FieldName & ":"
                        lbl.AutoSize = True
                        lbl.Location = New Point(grLabelLeft, grHeight)
                        ' Example: a 13-pixel label at Y 6 ends at 19, so the input goes at Y 20
                        ' and grHeight becomes 20 before the input's height is added.
                        grHeight = lbl.Bottom + 1
                        pnlCFData.Controls.Add(lbl)
                        cfd.CTL.Location = New Point(grCTLLeft, lbl.Bottom + 1)
                        Select Case cfd.DataType
                            Case CustomFieldTypes.DateField
                                cfd.CTL.Width = 140
                            Case CustomFieldTypes.Decimal
                                ' Half the inner width, less the left margin. With a 300-pixel
                                ' panel: (300 - 22) / 2 - 11 = 128. The fractional result is
                                ' converted to the integer Width.
                                cfd.CTL.Width = (((pnlCFData.Width - grCTLLeft * 2) / 2) - grCTLLeft)
                            Case CustomFieldTypes.Integer
                                cfd.CTL.Width = (((pnlCFData.Width - grCTLLeft * 2) / 2) - grCTLLeft)
                            Case CustomFieldTypes.TextBox
                                cfd.CTL.Width = pnlCFData.Width - (grCTLLeft * 2)
                        End Select
                        grHeight = grHeight + cfd.CTL.Height
                End Select

                grHeight += grTopSpacer
            Next

            ' The panel is sized to the last row's bottom, so its height grows with the number of
            ' fields.
            pnlCFData.Height = grHeight
        Catch ex As Exception
            erMsg = "Error loading custom fields." & vbCrLf & ex.Message
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Applies the read-only flags to the controls once the data has been loaded.
    ''' </summary>
    Private Sub SetFormAttributes()
        dtpStart.ReadOnly = _IsReadOnly
        dtpEnd.ReadOnly = _IsReadOnly

        uCnt.ReadOnly = _ContactReadOnly
        ' The Save button is hidden only when both the account and the contact are read-only; if
        ' either can be edited, Save stays available.
        If _IsReadOnly And _ContactReadOnly Then
            btnSave.Visible = False
        End If

        txtOfficialDeedNames.ReadOnly = _IsReadOnly
        txtPriorAccountNumber.ReadOnly = _IsReadOnly
        txtSecurityCode.ReadOnly = _IsReadOnly
        chkSetWebLoginManually.Enabled = Not _IsReadOnly
        txtNextDuesAmount.ReadOnly = _IsReadOnly
        btnUpdateNextDues.Enabled = Not _IsReadOnly

        cmbAlternateStatus.ReadOnly = _IsReadOnly
        chkHold.ReadOnly = _IsReadOnly
    End Sub

    ''' <summary>
    ''' Tenant and rental owner accounts are both rental accounts. This hides the Miscellaneous tab
    ''' and skips the step in Save that clears other accounts' current flag.
    ''' </summary>
    Private Function IsRentalAccount() As Boolean
        Return _RentalOwner Or _Renter
    End Function

    ''' <summary>
    ''' Fills the alternate status combo. A "[None Selected]" entry goes first, and that is the
    ''' entry Save selects at index 0 when nothing is chosen. If the fill fails, the combo stays
    ''' empty.
    ''' </summary>
    Private Sub LoadAlternateStatuses()
        Try
            Dim erMsg As String = ""
            Dim ds As New DataSet
            Dim sSQL As String = ""

            sSQL = "EXEC LoadAlternateStatuses"
            If Not DT.SelectFill(sSQL, "altstat", ds, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Return
            End If

            cmbAlternateStatus.Properties.Items.Add(New AlternateStatus("[None Selected]"))

            Dim dr As DataRow
            For Each dr In ds.Tables("altstat").Rows
                cmbAlternateStatus.Properties.Items.Add(New AlternateStatus(dr))
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Asks for the next free account number, but only when the account number box is empty and the
    ''' client generates account numbers; otherwise it returns an empty string and leaves the box
    ''' unchanged.
    ''' </summary>
    Private Function GenerateNewAccountNumber() As String

        Dim erMsg As String = ""
        Dim AccountNumber As String = ""
        Dim sSQL As String = ""

        If txtAccountNumber.Text = "" And gCore.CurrentClientFull.AccountNumbersRun Then
            ' A rental owner has no unit, so the current client and group are sent with unit 0.
            ' Other accounts send the current unit's client, group and unit.
            If _RentalOwner Then
                sSQL = "EXEC [GetNextAvailableAccountNumber] " & _
                   xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1, True) & ", " & _
                   xNullFunctions.iNull(gCore.CurrentGroup.ID, 1, True) & ", " & _
                   xNullFunctions.iNull(0, 1, True) ''send 0 for unitid
            Else
                sSQL = "EXEC [GetNextAvailableAccountNumber] " & _
                  xNullFunctions.iNull(gCore.CurrentUnit.ClientID, 1, True) & ", " & _
                  xNullFunctions.iNull(gCore.CurrentUnit.GroupID, 1, True) & ", " & _
                  xNullFunctions.iNull(gCore.CurrentUnit.UnitID, 1, True)
            End If
            ' The result is written to the box and also returned, so callers may assign it to the
            ' box again.
            DT.SelectScalarString(sSQL, AccountNumber, erMsg)
            txtAccountNumber.Text = AccountNumber
        End If

        Return AccountNumber
    End Function

    ''' <summary>
    ''' Copies the stored account into the controls. It must run after LoadAlternateStatuses because
    ''' it looks for the stored status among the combo's items.
    ''' </summary>
    Private Sub LoadUnitAccount()
        txtAccountNumber.Text = _CurUnitAccount.AccountNumber
        txtPriorAccountNumber.Text = _CurUnitAccount.PriorAccountNumber
        dtpStart.Value = _CurUnitAccount.StartDate
        chkHold.Checked = _CurUnitAccount.AccountingHold

        Dim sSQL As String = ""
        ' An end date of 1/1/1900 means no end date, so the end picker keeps the unchecked state
        ' set by the constructor.
        If _CurUnitAccount.EndDate <> #1/1/1900# Then
            dtpEnd.Value = _CurUnitAccount.EndDate
        End If
        txtOfficialDeedNames.Text = _CurUnitAccount.OfficialDeedNames
        txtSecurityCode.Text = _CurUnitAccount.SecurityCode

        Dim UnitAccountWebAccessDisabled As Boolean = False
        Dim erm As String = ""
        ' Web login is shown as not authorized when this scalar reads as true, or when the manual
        ' login setting and the manual login value are both set.
        sSQL = "SELECT dbo.udfGetUnitAccountDelinquencyDoNotAllowWebLoginUnitAccountID(" & _CurUnitAccount.ID & ")"
        DT.SelectScalarObject(sSQL, UnitAccountWebAccessDisabled, "b", erm)
        If UnitAccountWebAccessDisabled Or (_CurUnitAccount.ManualSetLogin = True And _CurUnitAccount.ManualLoginValue = True) Then
            lblLoginStatus.Text = "Web Login is NOT authorized"
            lblLoginStatus.ForeColor = System.Drawing.Color.Red
        Else
            lblLoginStatus.Text = "Web Login is authorized"
            lblLoginStatus.ForeColor = System.Drawing.Color.Green
        End If

        chkSetWebLoginManually.Checked = _CurUnitAccount.ManualSetLogin
        ' The enabled box shows the manual value only when manual login is set; otherwise it shows
        ' unchecked.
        If _CurUnitAccount.ManualSetLogin = True Then
            chkWebLoginEnabled.Checked = _CurUnitAccount.ManualLoginValue
        Else
            chkWebLoginEnabled.Checked = False
        End If

        txtNextDuesAmount.Text = Functions.FormatCurrency(_CurUnitAccount.NextDuesAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")

        Dim aStatus As AlternateStatus
        ' If no item matches the stored status ID, the combo keeps no selection.
        For Each aStatus In cmbAlternateStatus.Properties.Items
            If aStatus.AlternateStatusID = _CurUnitAccount.AlternateStatusID Then
                cmbAlternateStatus.SelectedItem = aStatus
                Exit For
            End If
        Next

        uCnt.LoadContact(_CurUnitAccount.PrimaryContact, Globals.gCore.CurrentClient.ClientID, _RentalOwner, _Renter)
        If _CurUnitAccount.PrimaryContact IsNot Nothing Then
            uCnt.chkOwner.Checked = _CurUnitAccount.PrimaryUnitAccountContact.IsOwner
            uCnt.chkPrimaryOwner.Checked = _CurUnitAccount.PrimaryUnitAccountContact.IsPrimary
            ' A contact that is already primary keeps its primary owner box checked, marked by the
            ' Tag and disabled, so it cannot be unchecked here.
            If uCnt.chkPrimaryOwner.Checked Then
                uCnt.chkPrimaryOwner.Tag = True
                uCnt.chkPrimaryOwner.Enabled = False
            End If
            uCnt.chkOccupant.Checked = _CurUnitAccount.PrimaryUnitAccountContact.IsOccupant
            uCnt.chkPrimaryOccupant.Checked = _CurUnitAccount.PrimaryUnitAccountContact.IsPrimaryOccupant
            ' A tenant account's contact is always shown as the primary renter.
            If _Renter Then uCnt.chkPrimaryRenter.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Saves everything in dependency order and stops at the first failure with a message, except
    ''' where noted. bCloseOnSave sets DialogResult OK, which closes the modal form.
    ''' </summary>
    Private Sub Save(ByVal bCloseOnSave As Boolean)

        Dim erMsg As String = ""
        Dim sSQL As String = ""

        Dim uc As Contact = uCnt.Contact
        If Not Me.IsValidated Then Exit Sub
        ' Only for a contact that already exists: when the person or entity choice now differs
        ' from the original, the user must confirm a web login reset, and Cancel stops the whole
        ' save.
        If uc.ContactID > 0 Then
            If Me.IsPersonOriginally = Not Me.IsPerson Then
                If MsgBox("With this change, Caliber Web Settings will be reset.  This user will be required to re-register", vbInformation + vbOKCancel, "Reset Account") <> MsgBoxResult.Ok Then
                    Exit Sub
                End If
                Dim AccountType As Integer
                AccountType = 0
                ' The reset type is 2 when the contact has entity text and 0 otherwise.
                If uc.Entity <> "" Then AccountType = 2
                sSQL = "EXEC ResetCaliberWebLoginAccount 24, " & xNullFunctions.iNull(uc.ContactID, 1, True) & _
                ", " & xNullFunctions.iNull(AccountType, 1, True) & _
                ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)

                ' A failed reset is reported, but the save still continues.
                If Not DT.ExecuteSQL(sSQL, erMsg, Nothing) Then
                    MsgBox("Resetting this account failed for the following reason: " & erMsg, vbExclamation, "Account Reset Failed")
                Else
                    MsgBox("This user's Caliber Portal login account has been reset.", vbInformation, "Account Successfully Reset")
                End If
            End If
        End If
        ' The emergency contact and exception lists are taken from their controls before anything
        ' is saved.
        _CurUnitAccount.EmergencyContacts = uEmergContacts.EmergencyContacts
        _CurUnitAccount.AccountExceptions = uExceptions.Exceptions
        ' With no primary contact yet, a new one is created on the current connection so that the
        ' copy below always has a target.
        If _CurUnitAccount.PrimaryContact Is Nothing Then _CurUnitAccount.PrimaryContact = New Contact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
        If _CurUnitAccount.PrimaryContact IsNot Nothing Then
            With _CurUnitAccount.PrimaryContact
                ' Fields of the type not chosen are blanked, so switching between person and
                ' entity leaves no stale names behind.
                If uCnt.rPerson.Checked Then
                    .Title1 = uCnt.cboTitle1.SelectedItem
                    .FirstName1 = uCnt.txtFirstName1.Text
                    .MiddleInitial1 = uCnt.txtMI1.Text
                    .LastName1 = uCnt.txtLastName1.Text
                    .Suffix1 = uCnt.Suffix1
                    .Title2 = uCnt.cboTitle2.SelectedItem
                    .FirstName2 = uCnt.txtFirstName2.Text
                    .MiddleInitial2 = uCnt.txtMI2.Text
                    .LastName2 = uCnt.txtLastName2.Text
                    .Suffix2 = uCnt.Suffix2
                Else
                    .Title1 = ""
                    .FirstName1 = ""
                    .MiddleInitial1 = ""
                    .LastName1 = ""
                    .Suffix1 = ""
                    .Title2 = ""
                    .FirstName2 = ""
                    .MiddleInitial2 = ""
                    .LastName2 = ""
                    .Suffix2 = ""
                End If
                If uCnt.rEntity.Checked Then
                    .Entity = uCnt.txtEntity.Text
                Else
                    .Entity = ""
                End If
                .DisplayName = uCnt.DisplayName

                ' The address counts as the unit's only when every one of the seven fields matches
                ' the current unit exactly; one differing field, such as the zip, makes it False.
                If _CurUnitAccount.UnitID = 0 Then ' renter contact goes with renter account by default
                    .SameAsUnit = False ' Rentals not associated with a unit anymore
                Else
                    .SameAsUnit = uCnt.txtUnitNumber.Text = Globals.gCore.CurrentUnit.UnitNumber And _
                                uCnt.txtAddress1.Text = Globals.gCore.CurrentUnit.Address1 And _
                                uCnt.txtAddress2.Text = Globals.gCore.CurrentUnit.Address2 And _
                                uCnt.txtCity.Text = Globals.gCore.CurrentUnit.City And _
                                uCnt.txtState.Text = Globals.gCore.CurrentUnit.State And _
                                uCnt.txtZip.Text = Globals.gCore.CurrentUnit.Zip And _
                                uCnt.txtCountry.Text = Globals.gCore.CurrentUnit.Country
                End If
                .InCareOf = uCnt.txtInCareOf.Text
                .UnitNumber = uCnt.txtUnitNumber.Text
                .Address1 = uCnt.txtAddress1.Text
                .Address2 = uCnt.txtAddress2.Text
                .City = uCnt.txtCity.Text
                .State = uCnt.txtState.Text
                .ZipCode = uCnt.txtZip.Text
                .Country = uCnt.txtCountry.Text
                .PreferredLanguageId = uCnt.GetPreferredLanguageId()

                If .Phones Is Nothing Then
                    .Phones = New List(Of Phone)
                End If
                If .EmailAddresses Is Nothing Then
                    .EmailAddresses = New List(Of EmailAddress)
                End If

                .AllowLogIn = uCnt.chkOwnerAllowLogIn.Checked
                .AllowLogIn2 = uCnt.chkAllowSecondLogin.Checked
                .Username1 = uCnt.txtOwnerUserID.Text
                .Password1 = uCnt.txtOwnerPassword.Text
                ' The second login is stored only when a second first or last name exists; if both
                ' are empty, the username and password are saved blank.
                .Username2 = IIf(uCnt.txtLastName2.Text = "" And uCnt.txtFirstName2.Text = "", "", uCnt.txtUserID2.Text)
                .Password2 = IIf(uCnt.txtLastName2.Text = "" And uCnt.txtFirstName2.Text = "", "", uCnt.txtPassword2.Text)
                .DOB1 = uCnt.dtpDOB1.Value
                .DOB2 = uCnt.dtpDOB2.Value
                .OptOut = uCnt.chkOptOut.Checked

                .DOB1Set = uCnt.dtpDOB1.Checked
                .DOB2Set = uCnt.dtpDOB2.Checked


                If uCnt.IsImage1NotFound Then
                    .Photo1 = Nothing
                Else
                    .Photo1 = uCnt.pb1.Image
                End If

                If uCnt.IsImage2NotFound Then
                    .Photo2 = Nothing
                Else
                    .Photo2 = uCnt.pb2.Image
                End If

                ' Tenant mode always marks the contact as a renter, with the account's dates; an
                ' unchecked end picker stores the empty date. Rental owner mode always clears the
                ' flag.
                If _Renter Then
                    .Renter = True
                    .RentalStartDate = dtpStart.Value
                    If dtpEnd.Checked Then
                        .RentalEndDate = dtpEnd.Value
                    Else
                        .RentalEndDate = xNullFunctions.dNull(Nothing, 0, True)
                    End If
                    .CompanyName = ""
                ElseIf _RentalOwner Then
                    .Renter = False
                Else
                    ' Only for a contact not yet marked as a renter, in an owner account: when the
                    ' renter box is checked and the unit is not a rental, the user may flag the
                    ' unit, loading it in full first. If that save fails, the flag is restored and
                    ' the save stops without a message.
                    If Not .Renter And uCnt.chkRenter.Checked And Not gCore.CurrentUnit.IsHOARental Then
                        If MsgBox("You are setting this contact as a renter but the unit is not listed as a rental property.  Would you like to flag this unit as a rental property?", MsgBoxStyle.Question + vbYesNo, "Rental Property") = MsgBoxResult.Yes Then
                            If Not gCore.CurrentUnit.IsFullyLoaded Then gCore.CurrentUnit.LoadFull("")
                            gCore.CurrentUnit.IsHOARental = True
                            If Not gCore.CurrentUnit.Save(erMsg) Then
                                gCore.CurrentUnit.IsHOARental = False
                                Exit Sub
                            End If
                        End If
                    End If
                    ' Example: a contact that is both owner and occupant keeps its stored renter
                    ' flag and dates whatever the renter box shows. Only an occupant who is not an
                    ' owner is updated.
                    If Not uCnt.chkOwner.Checked And uCnt.chkOccupant.Checked Then 'Renters cannot also be owners within a unit - their Is Renter should not be changed if chkOwner is checked
                        .Renter = uCnt.chkRenter.Checked
                        If .Renter Then
                            .RentalStartDate = uCnt.dtpRentalStart.Value
                            If uCnt.dtpRentalEnd.Checked = True Then
                                .RentalEndDate = uCnt.dtpRentalEnd.Value
                            Else
                                .RentalEndDate = xNullFunctions.dNull(Nothing, 0, True)
                            End If
                        Else
                            .RentalStartDate = xNullFunctions.dNull(Nothing, 0, True)
                            .RentalEndDate = xNullFunctions.dNull(Nothing, 0, True)
                        End If
                    End If
                    If uCnt.chk3rdParty.Checked Then
                        .CompanyName = uCnt.txt3rdPartyCompany.Text
                    Else
                        .CompanyName = ""
                    End If
                End If

                'DevX-DirectoryOptOuts Begin
                If uCnt.DirectoryOptOutsLoaded Then
                    .DirectoryOptOuts.Clear()

                    Dim lstDirectoryOptOuts As New List(Of DirectoryOptOut)()

                    If uCnt.rDOOEntirely.Checked Then
                        lstDirectoryOptOuts.Add(New DirectoryOptOut(ObjectTypes.Contact, .ContactID, 0, "", True, OptOutTypes.Checkboxes))
                    Else

                        If uCnt.chkDOOUnitAddress.Checked Then
                            lstDirectoryOptOuts.Add(New DirectoryOptOut(ObjectTypes.Contact, .ContactID, 0, "unitaddress", False, OptOutTypes.UnitAddress))
                        End If

                        If uCnt.chkDOOMailingAddress.Checked Then
                            lstDirectoryOptOuts.Add(New DirectoryOptOut(ObjectTypes.Contact, .ContactID, 0, "mailingaddress", False, OptOutTypes.MailingAddress))
                        End If

                        If uCnt.chkDOOOptOutName.Checked Then
                            lstDirectoryOptOuts.Add(New DirectoryOptOut(ObjectTypes.Contact, .ContactID, 0, "name", False, OptOutTypes.Name))
                        End If

                        If uCnt.chkDOOPhone.Checked Then
                            lstDirectoryOptOuts.Add(New DirectoryOptOut(ObjectTypes.Contact, .ContactID, 0, "phone", False, OptOutTypes.Phone))
                        End If

                        If uCnt.chkDOOEmail.Checked Then
                            lstDirectoryOptOuts.Add(New DirectoryOptOut(ObjectTypes.Contact, .ContactID, 0, "email", False, OptOutTypes.Email))
                        End If

                    End If

                    .DirectoryOptOuts = lstDirectoryOptOuts
                Else
                    .DirectoryOptOuts = Nothing
                End If
                'DevX-DirectoryOptOuts end

                If Not .Save(erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                If Not uCnt.SaveCustomFields(.ContactID, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
            End With
        End If
        _CurUnitAccount.StartDate = dtpStart.Value
        _CurUnitAccount.AccountNumber = txtAccountNumber.Text.Trim
        _CurUnitAccount.PriorAccountNumber = txtPriorAccountNumber.Text.Trim
        _CurUnitAccount.AccountingHold = chkHold.Checked
        ' With nothing selected, the first combo entry, "[None Selected]", is chosen. The ID falls
        ' back to 0 only when the combo has no items.
        If cmbAlternateStatus.SelectedItem Is Nothing Then
            If cmbAlternateStatus.Properties.Items.Count > 0 Then
                cmbAlternateStatus.SelectedIndex = 0
            End If
        End If

        If cmbAlternateStatus.SelectedItem IsNot Nothing Then
            _CurUnitAccount.AlternateStatusID = CType(cmbAlternateStatus.SelectedItem, AlternateStatus).AlternateStatusID
        Else
            _CurUnitAccount.AlternateStatusID = 0
        End If
        ' An end date of today or earlier makes the account not current. Example: ending today
        ' gives False, ending tomorrow gives True, and no end date gives True.
        If dtpEnd.Checked Then
            _CurUnitAccount.EndDate = dtpEnd.Value
            If dtpEnd.Value <= Date.Today Then
                _CurUnitAccount.IsCurrent = False
            Else
                _CurUnitAccount.IsCurrent = True
            End If
        Else
            _CurUnitAccount.EndDate = xNullFunctions.dNull(Nothing, 0, True)
            _CurUnitAccount.IsCurrent = True
        End If
        _CurUnitAccount.OfficialDeedNames = txtOfficialDeedNames.Text
        _CurUnitAccount.SecurityCode = txtSecurityCode.Text

        ' Text that does not parse becomes 0.
        _CurUnitAccount.NextDuesAmount = xNullFunctions.decNull(txtNextDuesAmount.Text, 0, True, Nothing)

        ' Tenants skip this check. It has to come after IsCurrent is set above, because that value
        ' is sent to the validation procedure.
        If Not (_Renter OrElse ValidateCurrentSettings(_CurUnitAccount.StartDate)) Then Exit Sub

        ' Missing IDs are filled from the current context before saving. A rental owner account
        ' never receives a unit ID.
        If Not _RentalOwner AndAlso _CurUnitAccount.UnitID = 0 Then _CurUnitAccount.UnitID = Globals.gCore.CurrentUnit.UnitID
        If _CurUnitAccount.GroupID = 0 Then _CurUnitAccount.GroupID = Globals.gCore.CurrentGroup.ID
        If _CurUnitAccount.ClientID = 0 Then _CurUnitAccount.ClientID = Globals.gCore.CurrentClient.ClientID
        If _CurUnitAccount.AccountNumber = "" Then
            _CurUnitAccount.AccountNumber = GenerateNewAccountNumber()
        End If

        'Set web login methods
        _CurUnitAccount.ManualSetLogin = chkSetWebLoginManually.Checked
        If chkSetWebLoginManually.Checked = True Then
            _CurUnitAccount.ManualLoginValue = chkWebLoginEnabled.Checked
        Else
            _CurUnitAccount.ManualLoginValue = False
        End If
        ' The account is saved before its exceptions, notes, documents and custom fields, because
        ' a new account gets its ID only here.
        If Not _CurUnitAccount.Save(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' If one exception fails to save, the loop stops and the exceptions saved before it remain
        ' saved.
        For Each ae As Common_Objects.AccountException In _CurUnitAccount.AccountExceptions
            ae.UnitAccountID = _CurUnitAccount.ID
            If Not ae.Save(erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        Next

        ' Notes and documents are saved only if their tab was opened; a tab never opened has
        ' nothing loaded to save.
        If Me._LoadedNotes = True Then uNotes.Save()
        If Me._LoadedDocs Then uDocs.Save()

        If Not (Me.SaveCustomFields(_CurUnitAccount.ID, erMsg)) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Only a current owner account is made the unit's current account; tenant and rental owner
        ' accounts never change other accounts.
        If _CurUnitAccount.IsCurrent And Not IsRentalAccount() Then
            'Only set other unit accounts not current and set this unit to the current accountid for owner type accounts
            Dim pList As New List(Of System.Data.OleDb.OleDbParameter)
            pList.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _CurUnitAccount.ID, "@CurUnitAccountID", ParameterDirection.Input, 0))
            pList.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, Globals.gCore.CurrentUnit.UnitID, "@CurUnitID", ParameterDirection.Input, 0))
            pList.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Date, _CurUnitAccount.StartDate, "@NewDate", ParameterDirection.Input, 0))
            If Not DT.ExecuteSP("SetAllOtherUnitAccountsNotCurrent", pList.ToArray, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        End If

        If _CurUnitAccount.PrimaryContact IsNot Nothing Then
            Dim uac As UnitAccountContact
            If _CurUnitAccount.PrimaryUnitAccountContact Is Nothing Then
                uac = New UnitAccountContact
            Else
                uac = _CurUnitAccount.PrimaryUnitAccountContact
            End If

            ' The link reuses the existing primary link, or a new one is created, and its role
            ' flags are set by mode: a tenant is an occupant, a rental owner is an owner, and an
            ' owner account takes the checkboxes.
            uac.Contact = _CurUnitAccount.PrimaryContact
            uac.UnitAccount = _CurUnitAccount

            If _Renter Then
                uac.IsOccupant = True
                uac.IsOwner = False
                uac.IsPrimary = uCnt.chkPrimaryRenter.Checked
                uac.IsPrimaryOccupant = uCnt.chkPrimaryRenter.Checked
                uac.Is3rdParty = False
            ElseIf _RentalOwner Then
                uac.IsOccupant = False
                uac.IsOwner = True
                uac.IsPrimary = uCnt.chkPrimaryOwner.Checked
                uac.IsPrimaryOccupant = False
                uac.Is3rdParty = False
            Else
                uac.IsOccupant = uCnt.chkOccupant.Checked
                uac.IsOwner = uCnt.chkOwner.Checked
                uac.IsPrimary = uCnt.chkPrimaryOwner.Checked
                uac.IsPrimaryOccupant = uCnt.chkPrimaryOccupant.Checked
                uac.Is3rdParty = uCnt.chk3rdParty.Checked
            End If

            If Not uac.Save(erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ' The primary contact is reloaded so that the account reflects the link just saved.
            _CurUnitAccount.LoadPrimaryContact(erMsg)

        End If

        ' These flags are cleared only after every step succeeds, so an early exit leaves
        ' _ChangesMade set. FormClosing relies on that to keep the form open.
        _ChangesMade = False
        _IsNewlyCreatedContactFromUnitList = False

        If bCloseOnSave Then Me.DialogResult = DialogResult.OK

    End Sub

    ''' <summary>
    ''' Checks run in order and the first failure is reported: display name for a person, a
    ''' non-empty account number, account number uniqueness, then the name required by the chosen
    ''' type.
    ''' </summary>
    Private Function IsValidated() As Boolean
        If uCnt.DisplayName = "" And uCnt.rPerson.Checked = True Then
            MsgBox("You must enter a value in the display name field.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Return False
        ElseIf txtAccountNumber.Text.Trim = "" Then
            MsgBox("You must first enter an account number.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
            txtAccountNumber.Focus()
            Return False
        Else
            ' Uniqueness is checked only for a new account or a changed number; an existing
            ' account that keeps its number is not checked again.
            If _CurUnitAccount.ID = 0 Or _CurUnitAccount.AccountNumber.Trim <> txtAccountNumber.Text.Trim Then
                Dim al As New ArrayList
                Dim p() As System.Data.OleDb.OleDbParameter
                Dim count As Integer = 0
                Dim erMsg As String = ""

                al.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.VarChar, txtAccountNumber.Text, "@AccountNumber", ParameterDirection.Input, 50))
                al.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _CurUnitAccount.ID, "@UnitAccountID", ParameterDirection.Input, 0))
                p = DirectCast(al.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())

                If Not DT.ExecuteSPScalarInteger("[CheckAccountNumberUsage]", p, count, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Return False
                End If

                ' Any count above zero blocks the save.
                If count > 0 Then
                    MsgBox("The specified account number is in use by another system account.  Account numbers must be unique system wide, this operation cannot continue.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Return False
                End If
            End If

            If uCnt.rPerson.Checked = True And uCnt.txtFirstName1.Text = "" And uCnt.txtLastName1.Text = "" Then
                MsgBox("If you select the 'Person or Person and Spouse/Partner' option, you must enter a name in the First Name or Last Name fields.  Please try again.", MsgBoxStyle.Information, "Validation Error")
                Return False
            ElseIf uCnt.rEntity.Checked = True And uCnt.txtEntity.Text = "" Then
                MsgBox("If you select the 'Entity/Organization or Combined Names' option, you must enter a name in the Entity field.  Please try again.", MsgBoxStyle.Information, "Validation Error")
                Return False

            Else
                ' An end date earlier than the start date is not rejected; it is silently
                ' unchecked. Example: start on the 10th and end on the 5th gives no end date, so
                ' Save then treats the account as current.
                If dtpEnd.Checked Then
                    If dtpEnd.Value < dtpStart.Value Then
                        dtpEnd.Checked = False
                    End If
                End If

            End If
        End If

        'Object is Valid
        Return True

    End Function

    ''' <summary>
    ''' Runs the server check for the current flag. Returns False on a call error or when the user
    ''' cancels the returned warning; an empty message means the check passed.
    ''' </summary>
    Private Function ValidateCurrentSettings(ByVal AccountStartDate As Date) As Boolean
        Dim Msg As String = ""
        Dim erMsg As String = ""
        Dim al As New ArrayList
        Dim p() As System.Data.OleDb.OleDbParameter
        Dim unitId As Integer = 0
        ' A rental owner has no unit, so unit 0 is sent.
        If Not _RentalOwner Then
            unitId = gCore.CurrentUnit.UnitID
        End If
        al.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, _CurUnitAccount.ID, "@CurUnitAccountID", ParameterDirection.Input, 0))

        al.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Boolean, _CurUnitAccount.IsCurrent, "@CurIsCurrent", ParameterDirection.Input, 0))
        al.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.Integer, unitId, "@CurUnitID", ParameterDirection.Input, 0))

        ' The output message must stay the last parameter, because it is read back by position
        ' from the end of the array.
        al.Add(BuildParam.BuildParam(System.Data.OleDb.OleDbType.VarChar, "", "@Msg", ParameterDirection.Output, 1000))
        p = DirectCast(al.ToArray(GetType(System.Data.OleDb.OleDbParameter)), System.Data.OleDb.OleDbParameter())
        If Not DT.ExecuteSP("ValidateUnitAccountCurrent", p, erMsg) Then
            MsgBox("An error occurred while attempting to validate these settings.  The message was:  " & erMsg, MsgBoxStyle.Exclamation, "Validation Error")
            Return False
        Else
            Msg = xNullFunctions.sNull(p(p.Length - 1).Value, 0, True)

            If Msg <> "" Then
                If (MsgBox(Msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel, "Current Unit Account Warning") = MsgBoxResult.Cancel) Then Return False
            End If

        End If

        Return True
    End Function

    ''' <summary>
    ''' Stamps every field with RefID, but saves only the changed ones. Returns False at the first
    ''' failure, leaving the fields saved before it in place.
    ''' </summary>
    Public Function SaveCustomFields(ByVal RefID As Integer, ByRef erMsg As String) As Boolean
        Dim cfd As CFData
        For Each cfd In _ARCFDataObjects
            cfd.RefID = RefID
            If cfd.Changed Then
                If Not cfd.Save(erMsg) Then
                    erMsg = "Failed to save custom fields." & vbCrLf & erMsg
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Reads the account's next dues amount and shows it as currency. It runs each time the
    ''' Miscellaneous tab is selected and after the dues options dialog returns OK.
    ''' </summary>
    Private Sub LoadNextDuesAmount()
        Dim erMsg As String = ""
        Dim da As Decimal = 0.0
        Dim sSQL As String = ""

        sSQL = "EXEC GetNextDuesAmountForUnitAccount " & xNullFunctions.iNull(_CurUnitAccount.ID, 0, True)
        DT.SelectScalarObject(sSQL, da, "dec", erMsg)
        txtNextDuesAmount.Text = Functions.FormatCurrency(da, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$")
    End Sub

    Private Sub LoadEmergencyContacts()
        uEmergContacts.LoadControl(Me._CurUnitAccount, Me._IsReadOnly)
    End Sub

    Private Sub LoadDocuments()
        uDocs.LoadControl(Nothing, _CurUnitAccount.ClientID, ObjectTypes.UnitAccount, _CurUnitAccount.ID, _IsReadOnly, NoteTypes.Account, gUsr)
    End Sub

    ''' <summary>
    ''' The control gets clones of the exceptions, so edits there stay out of the account's own list
    ''' until Save assigns uExceptions.Exceptions.
    ''' </summary>
    Private Sub LoadExceptions()
        Dim aeList As New List(Of AccountException)

        For Each ae As Common_Objects.AccountException In _CurUnitAccount.AccountExceptions
            aeList.Add(ae.Clone)
        Next

        uExceptions.LoadControl(aeList, _CurUnitAccount.ID, _IsReadOnly)
    End Sub

    Private Sub LoadNotes()
        uNotes.LoadControl(ObjectTypes.UnitAccount, _CurUnitAccount.ID, NoteTypes.Account, _CurUnitAccount.ClientID, _IsReadOnly)
    End Sub

    ''' <summary>
    ''' Fills the form once its controls exist, then applies read-only settings and clears
    ''' _IsLoading. The order matters: alternate statuses load before the account so its status can
    ''' be selected.
    ''' </summary>
    Private Sub frmDXUnitAccountEntry_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If gUsr.AllowedRoleProperties.Contains("Manage Unit Owner Accounts (limited)") Then
            Me.txtOfficialDeedNames.ReadOnly = True
        End If
        tbPrimaryOwner.Selected = True
        tbMiscellaneous.Visible = Not IsRentalAccount()

        ' When the client generates account numbers, the box cannot be edited; otherwise the user
        ' types the number.
        txtAccountNumber.ReadOnly = gCore.CurrentClientFull.AccountNumbersRun
        LoadAlternateStatuses()

        ' A new account gets a generated number, and its contact is forced to be owner and primary
        ' owner, with both boxes locked.
        If _CurUnitAccount.ID = 0 Then
            uCnt.LoadContact(_CurUnitAccount.PrimaryContact, Globals.gCore.CurrentClient.ClientID, _RentalOwner, _Renter)
            txtAccountNumber.Text = GenerateNewAccountNumber()
            uCnt.chkOwner.Checked = True
            uCnt.chkPrimaryOwner.Checked = True
            uCnt.chkOwner.Enabled = False
            uCnt.chkPrimaryOwner.Enabled = False
        Else
            LoadUnitAccount()
            ' An existing account with no number gets one the same way, with the same locked owner
            ' flags.
            If _CurUnitAccount.AccountNumber = "" Then
                txtAccountNumber.Text = GenerateNewAccountNumber()
                uCnt.chkOwner.Checked = True
                uCnt.chkPrimaryOwner.Checked = True
                uCnt.chkOwner.Enabled = False
                uCnt.chkPrimaryOwner.Enabled = False
            End If
            Try
                ' A contact with an empty display name defaults to the person option. Any error
                ' here is ignored so that loading continues.
                If _CurUnitAccount.PrimaryContact IsNot Nothing AndAlso _CurUnitAccount.PrimaryContact.DisplayName = "" Then
                    uCnt.rEntity.Checked = False
                    uCnt.rPerson.Checked = True
                    uCnt.rFFL.Checked = True
                End If
            Catch ex As Exception

            End Try
        End If

        Me.SetFormAttributes()

        ' Cleared only now, so the change and tab events raised while loading are ignored.
        _IsLoading = False

        ' When gCaliberExpress is set, the exceptions tab and the contact's security page are
        ' hidden.
        If Globals.gCaliberExpress Then
            tbExceptions.Visible = False
            uCnt.pSecurity.PageVisible = False
        Else
            tbExceptions.Visible = True
            uCnt.pSecurity.PageVisible = True
        End If

        uCnt.pbHelpAlternateAddresses.Visible = True
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Save(True)
    End Sub

    ''' <summary>
    ''' Cancel is refused while a new contact from the unit list is still unsaved.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        If _IsNewlyCreatedContactFromUnitList Then
            DevExpress.XtraEditors.XtraMessageBox.Show("You must save your changes before closing", "Save first", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' The web login box can be edited only when manual login is on and the account is not
    ''' read-only.
    ''' </summary>
    Private Sub chkSetWebLoginManually_CheckedChanged(sender As Object, e As EventArgs) Handles chkSetWebLoginManually.CheckedChanged
        chkWebLoginEnabled.Enabled = (chkSetWebLoginManually.Checked = True) And Not _IsReadOnly
    End Sub

    ''' <summary>
    ''' After the dues options dialog returns OK, the next dues amount is read again. The button
    ''' click also counts as a change.
    ''' </summary>
    Private Sub btnUpdateNextDues_Click(sender As Object, e As EventArgs) Handles btnUpdateNextDues.Click
        Using frm As New frmNextDuesOptions(frmNextDuesOptions.DuesOptions.ThisUnitAccount, _CurUnitAccount.ID)
            If frm.ShowDialog() = DialogResult.OK Then
                LoadNextDuesAmount()
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Tabs load on first selection; a loaded flag keeps the emergency contacts, documents,
    ''' exceptions and notes tabs from loading twice. The Miscellaneous tab reloads its dues amount
    ''' every time.
    ''' </summary>
    Private Sub tabMain_SelectedTabChanged(sender As Object, e As DevExpress.XtraBars.Ribbon.BackstageViewItemEventArgs) Handles tabMain.SelectedTabChanged
        If _IsLoading OrElse tabMain.SelectedTab Is Nothing Then Exit Sub
        Select Case tabMain.SelectedTab.Name
            Case tbEmergencyContacts.Name
                If _LoadedEC Then Exit Sub
                LoadEmergencyContacts()
                _LoadedEC = True
            Case tbDocuments.Name
                If _LoadedDocs Then Exit Sub
                LoadDocuments()
                _LoadedDocs = True
            Case tbExceptions.Name
                If _LoadedExceptions Then Exit Sub
                LoadExceptions()
                _LoadedExceptions = True
            Case tbNotes.Name
                If _LoadedNotes Then Exit Sub
                LoadNotes()
                _LoadedNotes = True
            Case tbMiscellaneous.Name
                LoadNextDuesAmount()
        End Select
    End Sub

    Private Sub uDocs_DisplayNote(NoteID As Integer, srcType As NoteTypes, docId As Integer) Handles uDocs.DisplayNote
        Dim f As Notes.frmNote = New Notes.frmNote(NoteID, Not Me._IsReadOnly, srcType, False, docId)
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Marks the form changed on the first edit after loading; events raised during loading are
    ''' ignored.
    ''' </summary>
    Private Sub ChangesMade(sender As Object, e As EventArgs) Handles txtAccountNumber.EditValueChanged,
                                                                    chkHold.EditValueChanged,
                                                                    dtpEnd.EditValueChanged,
                                                                    dtpStart.EditValueChanged,
                                                                    cmbAlternateStatus.EditValueChanged,
                                                                    txtOfficialDeedNames.EditValueChanged,
                                                                    txtPriorAccountNumber.EditValueChanged,
                                                                    txtSecurityCode.EditValueChanged,
                                                                    txtNextDuesAmount.EditValueChanged,
                                                                    chkSetWebLoginManually.EditValueChanged,
                                                                    chkWebLoginEnabled.EditValueChanged,
                                                                    btnUpdateNextDues.Click
        If _IsLoading Then Exit Sub
        If _ChangesMade Then Exit Sub
        _ChangesMade = True
    End Sub

    ''' <summary>
    ''' The same change rule for events from the user controls on the other tabs.
    ''' </summary>
    Private Sub UCChangesMade() Handles uNotes.NotesChanged, uCnt.SomethingChanged, uEmergContacts.SomethingChanged, uExceptions.SomethingChanged, uDocs.DocumentsChanged
        If _IsLoading Then Exit Sub
        If _ChangesMade Then Exit Sub
        _ChangesMade = True
    End Sub

    ''' <summary>
    ''' Closing is allowed at once when both parts are read-only. An unsaved new contact cancels the
    ''' close and shows a message. If changes exist, the user picks Save, Discard or Cancel.
    ''' </summary>
    Private Sub frmDXUnitAccountEntry_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'If we came into this form in read only mode for both the contact and unit account info
        'there was nothing that happened in this form, so it closes instead of wondering if we need to save the changes
        'If the contact info is read only but the unit account is not, we need to ask about saving the unit account info
        If Me._IsReadOnly And Me._ContactReadOnly Then Exit Sub

        'If we get to this point, we are editing or viewing for both pieces of information
        'If the user just closes this form, we should inform them that the new contact will not be saved
        If Me._IsNewlyCreatedContactFromUnitList Then
            DevExpress.XtraEditors.XtraMessageBox.Show("You must save your changes before closing", "Save first", MessageBoxButtons.OK, MessageBoxIcon.Information)
            e.Cancel = True
        End If

        If Not _ChangesMade Then Exit Sub
        Select Case DevExpress.XtraEditors.XtraMessageBox.Show("Changes have been made, would you like to save before closing?", "Changes Made", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
            Case DialogResult.Cancel
                e.Cancel = True
            Case DialogResult.Yes
                ' _ChangesMade stays set when Save stops early, so a failed save keeps the form
                ' open instead of losing the edits.
                Save(True)
                If _ChangesMade Then e.Cancel = True
        End Select
    End Sub

    Private Sub uCnt_Load(sender As Object, e As EventArgs) Handles uCnt.Load

    End Sub

    Private Sub tbPrimaryOwner_SelectedChanged(sender As Object, e As DevExpress.XtraBars.Ribbon.BackstageViewItemEventArgs) Handles tbPrimaryOwner.SelectedChanged


    End Sub

End Class
