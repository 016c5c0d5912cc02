' Loads a contact record into an editing control and decides which parts the current user may
' change. LoadContact is the entry point. It raises _Loading, creates a contact when none is
' passed, and loads custom fields, the mailing matrix and languages. It then copies the name,
' address, login, birth date and rental values into the controls, picks person or entity, and sets
' the display name and photos. After that it rearranges panels for rental owner or tenant mode and
' for the client's directory opt-out options, and clears _Loading. SetFormAttributes acts only
' once _Loading is false. The tab loaders hand _Contact and the current _ReadOnly value to child
' controls. SaveCustomFields writes back the CFData objects that LoadCustomFields built.
Imports APVBCheckPrinting
Imports AutoUpdaterDotNET
Imports Caliber.Base.Lib
Imports CaliberData
Imports Common_Objects
Imports CommonClasses
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraTreeList
Imports Hydra
Imports AlmeVo
Imports Notes.BusinessObjects
Imports SharedObjects
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Validation
Imports Microsoft.VisualBasic.CallType
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.TextEdit
Imports DevExpress.Export.Xl

Partial Public Class ucDXContact
    Inherits XtraUserControl

    ''' <summary>
    ''' Does nothing while _Loading is set or no user is present. _ReadOnly is true when forced, or
    ''' when the user has neither the full nor the limited contact property. For example, a
    ''' limited-only user with _ForceReadOnly false gets _ReadOnly false. Every setting below
    ''' follows _ReadOnly, except the address block and the identity locks.
    ''' </summary>
    Private Sub SetFormAttributes()
        If Not _Loading Then

            If gUsr IsNot Nothing Then
                _ReadOnly = _ForceReadOnly Or (
                            Not gUsr.CheckRoleProperty("Manage Unit Contacts") And
                            Not gUsr.CheckRoleProperty("Manage Unit Contacts (limited)"))

                ' Without the full property, the person/entity choice, the names panel, the entity
                ' name, the owner/occupant panel and the display name panel are locked, even when
                ' _ReadOnly is false.
                If Not gUsr.CheckRoleProperty("Manage Unit Contacts") Then
                    rPerson.Enabled = False
                    rEntity.Enabled = False
                    pnlPerson.Enabled = False
                    txtEntity.ReadOnly = True
                    pnlOwnerOccupants.Enabled = False
                    pnlDisplayName.Enabled = False
                End If

                ' The address property overrides _ReadOnly: holders can edit the mailing address
                ' and toggle "same as unit" even on a read-only contact. The unit number is not in
                ' this block; it follows _ReadOnly further down.
                If gUsr.CheckRoleProperty("Manage Unit Contact Addresses") Then
                    txtAddress1.ReadOnly = False
                    txtAddress2.ReadOnly = False
                    txtCity.ReadOnly = False
                    txtState.ReadOnly = False
                    Me.txtZip.ReadOnly = False
                    txtCountry.ReadOnly = False
                    txtInCareOf.ReadOnly = False
                    Me.chkSameAsUnit.Enabled = True
                Else
                    txtAddress1.ReadOnly = _ReadOnly
                    txtAddress2.ReadOnly = _ReadOnly
                    txtCity.ReadOnly = _ReadOnly
                    txtState.ReadOnly = _ReadOnly
                    Me.txtZip.ReadOnly = _ReadOnly
                    txtCountry.ReadOnly = _ReadOnly
                    txtInCareOf.ReadOnly = _ReadOnly
                    Me.chkSameAsUnit.Enabled = Not _ReadOnly
                End If

                ' For a limited-only user, a new contact cannot be made an owner, because both
                ' owner boxes are cleared and locked. An existing contact gets the identity locks
                ' instead.
                If gUsr.AllowedRoleProperties.Contains("Manage Unit Contacts (limited)") And Not gUsr.CheckRoleProperty("Manage Unit Contacts") Then
                    If _IsNew Then
                        chkOwner.Checked = False
                        chkOwner.Enabled = False
                        chkPrimaryOwner.Checked = False
                        chkPrimaryOwner.Enabled = False
                    Else
                        rPerson.Enabled = False
                        rEntity.Enabled = False
                        pnlPerson.Enabled = False
                        txtEntity.ReadOnly = True
                        pnlOwnerOccupants.Enabled = False
                        pnlDisplayName.Enabled = False
                    End If
                End If

                Me.cboTitle1.Enabled = Not _ReadOnly
                txtFirstName1.ReadOnly = _ReadOnly
                txtMI1.ReadOnly = _ReadOnly
                txtLastName1.ReadOnly = _ReadOnly
                cbiSuffix1st.Enabled = Not _ReadOnly

                Me.cboTitle2.Enabled = Not _ReadOnly
                txtFirstName2.ReadOnly = _ReadOnly
                txtMI2.ReadOnly = _ReadOnly
                txtLastName2.ReadOnly = _ReadOnly
                cbiSuffix2nd.Enabled = Not _ReadOnly

                rFF.Enabled = Not _ReadOnly
                rFFL.Enabled = Not _ReadOnly
                rFLFL.Enabled = Not _ReadOnly
                rOther.Enabled = Not _ReadOnly
                rTTFL.Enabled = Not _ReadOnly
                rTTL.Enabled = Not _ReadOnly
                Me.txtOther.ReadOnly = _ReadOnly

                txtOwnerPassword.ReadOnly = _ReadOnly
                txtOwnerUserID.ReadOnly = _ReadOnly

                Me.txtUnitNumber.ReadOnly = _ReadOnly

                chkOccupant.Enabled = Not _ReadOnly
                chkOwnerAllowLogIn.Enabled = Not _ReadOnly

                Me.txt3rdPartyCompany.Enabled = Not _ReadOnly
                Me.chk3rdParty.Enabled = Not _ReadOnly

                btnGenUIDPWD1.Enabled = Not _ReadOnly
                dtpDOB1.Enabled = Not _ReadOnly
                dtpDOB2.Enabled = Not _ReadOnly

                chkOptOut.Enabled = Not _ReadOnly


                txtDisplayName.ReadOnly = _ReadOnly
                Me.cmbNameOptions.ReadOnly = _ReadOnly
                rDOOCertainInfo.ReadOnly = _ReadOnly
                rDOOEntirely.ReadOnly = _ReadOnly

            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True for any input; erMsg is left as it came in.
    ''' </summary>
    Private Function SetNewDefaultx(ByVal aa As AlternateAddress, ByRef erMsg As String) As Boolean

        Return True
    End Function


    ''' <summary>
    ''' An end date later than the fixed cutoff is shown checked with that value; an earlier or
    ''' default date leaves the picker unchecked. If assigning Value throws, the picker keeps its
    ''' earlier value with Checked already set to True.
    ''' </summary>
    Private Sub CheckEndDate()
        Try
            If _Contact.RentalEndDate > #1/2/2000# Then
                dtpRentalEnd.Checked = True
                dtpRentalEnd.Value = _Contact.RentalEndDate
            Else
                dtpRentalEnd.Checked = False
            End If
        Catch
        End Try

    End Sub

    ''' <summary>
    ''' The contact object passed in becomes _Contact itself. clientID selects the custom fields and
    ''' the directory opt-out options. The two flags pick the owner or tenant layout.
    ''' </summary>
    Public Sub LoadContact(ByRef cnt As Contact,
                           ByVal clientID As Integer,
                           ByVal IsRentalOwner As Boolean,
                           ByVal IsRentalUnit As Boolean)

        Dim errStr As String = ""

        ' set up the form
        Me._Loading = True
        Me._IsRentalOwnerAccount = IsRentalOwner
        Me._IsRentalTenantAccount = IsRentalUnit
        ' First layout pass, based only on the tenant flag. It is refined after the data is
        ' loaded.
        If _IsRentalTenantAccount Then
            pnlOwnerOccupants.Visible = False
            pnlPrimaryRenter.Visible = True
            grpRenter.Visible = False
            chkPrimaryRenter.Checked = True
        Else
            pnlOwnerOccupants.Visible = True
            pnlPrimaryRenter.Visible = False
            grpRenter.Visible = True
        End If
        _Contact = cnt
        ' Must come before LoadCustomFields, which reads _Contact.ContactID.
        If _Contact Is Nothing Then _Contact = New Contact(New ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr))
        ' A failure here only shows a message; loading carries on without custom fields.
        If Not LoadCustomFields(clientID, errStr) Then
            MsgBox(errStr, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
        End If

        If Not _Contact Is Nothing Then
            ' An ID of zero or less marks the contact as new. That affects the person default
            ' below and the limited-user branch of SetFormAttributes.
            If _Contact.ContactID <= 0 Then
                _IsNew = True
                lblContactID.Text = ""
            Else
                lblContactID.Text = "ContactID: " & _Contact.ContactID
            End If
            ' Both loads run before the fields are copied, so cmbPreferredLanguage already holds
            ' its items when the selection is set below.
            LoadMailingMatrixItems()
            LoadPreferredLanguages()
            ' set up form items
            With _Contact

                Me.cboTitle1.SelectedItem = _Contact.Title1
                Me.txtFirstName1.Text = _Contact.FirstName1
                Me.txtMI1.Text = _Contact.MiddleInitial1
                Me.txtLastName1.Text = _Contact.LastName1
                Me.cbiSuffix1st.Text = _Contact.Suffix1
                Me.cboTitle2.SelectedItem = _Contact.Title2
                Me.txtFirstName2.Text = _Contact.FirstName2
                Me.txtMI2.Text = _Contact.MiddleInitial2
                Me.txtLastName2.Text = _Contact.LastName2
                Me.cbiSuffix2nd.Text = _Contact.Suffix2
                Me.txtEntity.Text = _Contact.Entity

                ' Any non-empty name part, or a new contact, selects person. An existing contact
                ' whose six name boxes are all empty selects entity. IsPersonOriginally keeps that
                ' starting choice.
                If Me.txtFirstName1.Text <> "" Or Me.txtMI1.Text <> "" Or Me.txtLastName1.Text <> "" Or
                                Me.txtFirstName2.Text <> "" Or Me.txtMI2.Text <> "" Or Me.txtLastName2.Text <> "" Or _IsNew Then
                    rPerson.Checked = True
                    Me.IsPersonOriginally = True
                Else
                    rEntity.Checked = True
                    Me.IsPersonOriginally = False
                End If

                ' Runs after person/entity is chosen, because SetDisplayName matches format
                ' buttons only when rPerson is checked. An entity always ends up on "Other".
                Me.SetDisplayName(_Contact.DisplayName)

                Me.txtInCareOf.Text = _Contact.InCareOf
                Me.txtUnitNumber.Text = _Contact.UnitNumber
                Me.txtAddress1.Text = _Contact.Address1
                Me.txtAddress2.Text = _Contact.Address2
                Me.txtCity.Text = _Contact.City
                Me.txtState.Text = _Contact.State
                Me.txtZip.Text = _Contact.ZipCode
                Me.txtCountry.Text = _Contact.Country

                ' Selects a language only when exactly one row has the contact's LanguageId. No
                ' match or several matches leave the combo as it was.
                If _Contact.PreferredLanguageId.HasValue AndAlso _PreferredLanguages IsNot Nothing Then
                    Dim l As DataRow() = _PreferredLanguages.Select("LanguageId=" & _Contact.PreferredLanguageId)
                    If l.Length = 1 Then
                        cmbPreferredLanguage.SelectedItem = l(0).Item("Name")
                    End If
                End If


                ' Recomputes SameAsUnit from the text just loaded and stores it on the contact.
                ' All seven fields must equal the unit's; one differing field, for example the
                ' ZIP, makes it False. Without a current unit, the stored flag is kept.
                If Not CurrentUnit Is Nothing Then
                    _Contact.SameAsUnit = (Me.txtUnitNumber.Text = CurrentUnit.UnitNumber) And
                                    (Me.txtAddress1.Text = CurrentUnit.Address1) And
                                    (Me.txtAddress2.Text = CurrentUnit.Address2) And
                                    (Me.txtCity.Text = CurrentUnit.City) And
                                    (Me.txtState.Text = CurrentUnit.State) And
                                    (Me.txtZip.Text = CurrentUnit.Zip) And
                                    (Me.txtCountry.Text = CurrentUnit.Country)
                End If
                chkSameAsUnit.Checked = _Contact.SameAsUnit

                ' A same-as-unit address is locked. A False flag does not unlock the boxes here.
                If _Contact.SameAsUnit Then
                    Me.txtUnitNumber.ReadOnly = True
                    Me.txtAddress1.ReadOnly = True
                    Me.txtAddress2.ReadOnly = True
                    Me.txtCity.ReadOnly = True
                    Me.txtState.ReadOnly = True
                    Me.txtZip.ReadOnly = True
                    Me.txtCountry.ReadOnly = True
                End If


                Me.chkOwnerAllowLogIn.Checked = _Contact.AllowLogIn
                Me.chkAllowSecondLogin.Checked = _Contact.AllowLogIn2
                Me.txtOwnerUserID.Text = _Contact.Username1
                Me.txtOwnerPassword.Text = _Contact.Password1
                Me.txtUserID2.Text = _Contact.Username2
                Me.txtPassword2.Text = _Contact.Password2


                ' "CLEAR" needs both a username and a password. If either is empty, the button
                ' offers "GENERATE".
                If txtOwnerUserID.Text <> "" And txtOwnerPassword.Text <> "" Then
                    btnGenUIDPWD1.Text = "CLEAR"
                Else
                    btnGenUIDPWD1.Text = "GENERATE"
                End If
                If txtUserID2.Text <> "" And txtPassword2.Text <> "" Then
                    btnGenUIDPWD2.Text = "CLEAR"
                Else
                    btnGenUIDPWD2.Text = "GENERATE"
                End If

                ' Reads the login IDs from _Contact, not from the boxes filled above.
                LoadLoginHistory()

                ' Checked follows the Set flags. Value is assigned only when a date is set, so an
                ' unset date leaves the picker's current value.
                Me.dtpDOB1.Checked = _Contact.DOB1Set
                Me.dtpDOB2.Checked = _Contact.DOB2Set

                If _Contact.DOB1Set Then Me.dtpDOB1.Value = _Contact.DOB1
                If _Contact.DOB2Set Then Me.dtpDOB2.Value = _Contact.DOB2

                ' Must follow the name, person/entity and second-login assignments, since
                ' ShowBasedOnNames reads all of them.
                ShowBasedOnNames()

                Me.chkRenter.Checked = _Contact.Renter
                ' A non-renter shows today as the start date and no end date.
                If Me.chkRenter.Checked Then
                    Me.dtpRentalStart.Value = _Contact.RentalStartDate
                    CheckEndDate()
                Else
                    Me.dtpRentalStart.Value = Today
                    Me.dtpRentalEnd.Checked = False
                End If

                ' The company name is copied only if chk3rdParty is already checked. LoadContact
                ' itself never sets that box.
                If chk3rdParty.Checked Then txt3rdPartyCompany.Text = _Contact.CompanyName

                chkOptOut.Checked = _Contact.OptOut

            End With

            ' Photos are loaded onto the contact before LoadPictures reads Photo1 and Photo2.
            _Contact.LoadPhotos(errStr)
            LoadPictures()

            _LoadedPictures = True
        Else
            _IsNew = True
            LoadMailingMatrixItems()
        End If

        Try
            ' Second layout pass. If both flags are set, the owner layout wins. If neither is set,
            ' the layout from the first pass stays. Only the tenant layout keeps "same as unit"
            ' visible. Exceptions are swallowed.
            If _IsRentalOwnerAccount Then
                pnlOwnerOccupants.Visible = True
                pnlPrimaryRenter.Visible = False
                grpRenter.Visible = False
                chkOccupant.Visible = False
                chkPrimaryOccupant.Visible = False
                Label38.Visible = False
                txt3rdPartyCompany.Visible = False
                chk3rdParty.Visible = False
                chkSameAsUnit.Visible = False

            ElseIf _IsRentalTenantAccount Then
                pnlOwnerOccupants.Visible = False
                pnlPrimaryRenter.Visible = True
                grpRenter.Visible = False
                chkOccupant.Visible = False
                chkPrimaryOccupant.Visible = False
                Label38.Visible = False
                txt3rdPartyCompany.Visible = False
                chk3rdParty.Visible = False
                chkSameAsUnit.Visible = True
            End If
        Catch ex As Exception
        End Try

        ' When the client does not show directory opt-outs, the whole tab is removed. Otherwise
        ' each opt-out box is enabled according to its own client option.
        Dim Opt As New ClientDirectoryOptOutOptions(clientID, ObjectTypes.Contact)
        If Opt IsNot Nothing Then
            If Not Opt.Show Then
                Me.pDirectory.Visible = False
                Me.tabMain.TabPages.Remove(pDirectory)
            Else
                chkDOOUnitAddress.Enabled = Opt.UnitAddress
                chkDOOMailingAddress.Enabled = Opt.MailingAddress
                chkDOOOptOutName.Enabled = Opt.OwnerName
                chkDOOPhone.Enabled = Opt.Phone
                chkDOOEmail.Enabled = Opt.Email
            End If
        End If

        Try
            ' The display name box is set again from the contact after the layout changes,
            ' overwriting what SetDisplayName wrote.
            Me.txtDisplayName.Text = _Contact.DisplayName
        Catch ex As Exception
        End Try

        ' Cleared last, so SetFormAttributes can act only after everything above is in place.
        _Loading = False

    End Sub

    ''' <summary>
    ''' On failure a message is shown and _PreferredLanguages keeps its earlier value, possibly
    ''' Nothing; LoadContact checks for that. The combo holds only names, and the table maps them
    ''' back to LanguageId.
    ''' </summary>
    Private Sub LoadPreferredLanguages()

        Dim ds As New DataSet
        Dim errStr As String = String.Empty

        If Not DT.ExecuteSPFill("LoadPreferredLanguages", "Languages", ds, errStr) Then
            MsgBox(errStr, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
            Exit Sub
        End If

        _PreferredLanguages = ds.Tables("Languages")

        For Each row As DataRow In _PreferredLanguages.Rows
            Me.cmbPreferredLanguage.Properties.Items.Add(row.Item("Name"))
        Next

    End Sub

    ''' <summary>
    ''' Fills each history box only for a login ID above zero; otherwise that box is left unchanged.
    ''' Each row becomes one line in "M/d/yy h:mm tt" format, so a time of 14:05 prints as "2:05
    ''' PM".
    ''' </summary>
    Private Sub LoadLoginHistory()
        Dim ds As New DataSet
        Dim errStr As String = ""
        Dim sql As String = ""
        Dim hx As String = ""
        If _Contact IsNot Nothing Then
            If _Contact.LoginID1 > 0 Then
                sql = "EXEC GetCaliberWebLoginLog " & AlmeVo.xNullFunctions.iNull(_Contact.LoginID1, 1, True)
                DT.SelectFill(sql, "L1", ds, errStr)
                ' When the fill produced no table, the error text is shown in the history box
                ' instead.
                If ds.Tables("L1") Is Nothing Then
                    hx = errStr
                ElseIf (ds.Tables("L1").Rows.Count > 0) Then
                    For Each row As DataRow In ds.Tables("L1").Rows
                        If hx = "" Then
                            hx = Strings.Format(AlmeVo.xNullFunctions.dNull(row.Item("DateCreated"), 0, True), "M/d/yy h:mm tt")
                        Else
                            hx = hx & vbCrLf & Strings.Format(AlmeVo.xNullFunctions.dNull(row.Item("DateCreated"), 0, True), "M/d/yy h:mm tt")
                        End If
                    Next
                Else
                    hx = "[ never logged in ]"
                End If
                txtLoginHistory1.Text = hx
                ' Reset so the second history does not start with the first one's text. The
                ' DataSet is shared, so each login uses its own table name.
                hx = ""
            End If
            If _Contact.LoginID2 > 0 Then
                sql = "EXEC GetCaliberWebLoginLog " & AlmeVo.xNullFunctions.iNull(_Contact.LoginID2, 1, True)
                DT.SelectFill(sql, "L2", ds, errStr)
                If ds.Tables("L2") Is Nothing Then
                    hx = errStr
                ElseIf (ds.Tables("L2").Rows.Count > 0) Then
                    For Each row As DataRow In ds.Tables("L2").Rows
                        If hx = "" Then
                            hx = Strings.Format(AlmeVo.xNullFunctions.dNull(row.Item("DateCreated"), 0, True), "M/d/yy h:mm tt")
                        Else
                            hx = hx & vbCrLf & Strings.Format(AlmeVo.xNullFunctions.dNull(row.Item("DateCreated"), 0, True), "M/d/yy h:mm tt")
                        End If
                    Next
                Else
                    hx = "[ never logged in ]"
                End If
                txtLoginHistory2.Text = hx
            End If
        End If
    End Sub

    ''' <summary>
    ''' A missing photo shows the first placeholder image, and its NotFound flag is set. Only a real
    ''' photo is resized.
    ''' </summary>
    Private Sub LoadPictures()
        With _Contact
            If .Photo1 IsNot Nothing Then
                pb1.Image = CType(.Photo1, Image)
                _IsImage1NotFound = False
                ResizePhoto(.Photo1, pb1)
            Else
                pb1.Image = imgNoPicture.Images(0)
                _IsImage1NotFound = True
            End If
            If .Photo2 IsNot Nothing Then
                pb2.Image = CType(.Photo2, Image)
                _IsImage2NotFound = False
                ResizePhoto(.Photo2, pb2)
            Else
                pb2.Image = imgNoPicture.Images(0)
                _IsImage2NotFound = True
            End If
        End With
    End Sub


    ''' <summary>
    ''' The address label is Address1 plus ", Unit #" and the unit number when there is one, so
    ''' Address1 "A" with unit "4" gives "A, Unit #4". With no current unit the label is empty.
    ''' </summary>
    Private Sub LoadAPIChangeLog()
        Dim addrStr As String = ""
        If Not _CurUnit Is Nothing Then
            addrStr = _CurUnit.Address1 & IIf(_CurUnit.UnitNumber <> "", ", Unit #" & _CurUnit.UnitNumber, "")
        End If
        uAPIChangeLog.LoadControl("Contacts", _Contact.ContactID, _Contact.DisplayName, addrStr, True)
    End Sub


    ''' <summary>
    ''' The child control gets the read-only state as it stands when this runs.
    ''' </summary>
    Private Sub LoadEmails()
        uEmail.LoadControl(_Contact.EmailAddresses, _ReadOnly, ObjectTypes.Contact)
    End Sub

    Private Sub LoadPhones()
        uPhones.LoadControl(_Contact.Phones, _ReadOnly, ObjectTypes.Contact)
    End Sub

    ''' <summary>
    ''' Searches only a BindingList(Of ListItem) and returns the Text of the first item whose Value
    ''' equals nameOption. An empty list returns "0". No match, or any other kind of data source,
    ''' returns "".
    ''' </summary>
    Private Function GetNameOptionName(nameOption As NameOptions, dataSource As Object) As String
        If TypeOf dataSource Is BindingList(Of ListItem) Then
            For i As Integer = 0 To CType(dataSource, BindingList(Of ListItem)).Count - 1
                Dim item As ListItem = dataSource(i)
                If item.Value = nameOption Then
                    Return item.Text
                End If
            Next

            If CType(dataSource, BindingList(Of ListItem)).Count = 0 Then
                Return "0"
            End If
        End If

        Return ""
    End Function

#Region "Loading the tabs"
    ''' <summary>
    ''' Fits the picture box to the photo inside the box's container, keeping the photo's aspect
    ''' ratio: a 300x400 photo in a 200x100 container becomes 75x100.
    ''' </summary>
    Private Sub ResizePhoto(ByVal img As System.Drawing.Image, ByVal pb As PictureBox)
        ' The zero-width guards keep the divisions below from dividing by zero.
        If img Is Nothing OrElse pb.Parent Is Nothing OrElse img.Width = 0 OrElse pb.Parent.Width = 0 Then Exit Sub
        pb.SizeMode = PictureBoxSizeMode.Zoom
        ' A photo proportionally taller than the container fills its height; any other fills its
        ' width. A 400x100 photo in a 200x100 container has ratio 0.25 against 0.5, so it becomes
        ' 200x50.
        If img.Height / img.Width > pb.Parent.Height / pb.Parent.Width Then
            pb.Height = pb.Parent.Height
            pb.Width = CInt(img.Width / img.Height * pb.Height)
        Else
            pb.Width = pb.Parent.Width
            pb.Height = CInt(img.Height / img.Width * pb.Width)
        End If
    End Sub

    Private Sub LoadFamilyMembers()
        Dim eMsg As String = ""
        ' A load failure shows a message, but the child control still loads with whatever the
        ' contact holds.
        If Not _Contact.LoadFamilyMembers(eMsg) Then MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
        uFamily.LoadControl(_Contact, _ReadOnly)
    End Sub

    Private Sub LoadPets()
        Dim eMsg As String = ""
        If Not _Contact.LoadPets(eMsg) Then MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
        uPets.LoadControl(_Contact, _ReadOnly)
    End Sub

    Private Sub LoadAlternateAddresses()
        Dim eMsg As String = ""
        If Not _Contact.LoadAlternateAddresses(eMsg) Then MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
        uAltAddresses.LoadControl(_Contact, _CurUnit, _ReadOnly)
    End Sub

    ''' <summary>
    ''' An opt-out with OptOutEntirely set checks "Entirely"; otherwise each opt-out ticks the box
    ''' of its kind under "Certain info".
    ''' </summary>
    Private Sub LoadDirectoryOptOuts()
        Dim eMsg As String = ""
        If Not _Contact.LoadDirectoryOptOuts(eMsg) Then MsgBox(eMsg, MsgBoxStyle.Exclamation, gBrandName)
        ' Raising _Loading makes code that tests it treat these check changes as loading. The
        ' caller's own value is restored afterwards rather than simply cleared.
        Dim wasLoading As Boolean = _Loading
        _Loading = True
        Dim entirely As Boolean = _Contact.DirectoryOptOuts.Any(Function(o) o.OptOutEntirely)
        rDOOEntirely.Checked = entirely
        rDOOCertainInfo.Checked = Not entirely
        For Each o In _Contact.DirectoryOptOuts
            Select Case o.OptOutType
                Case Enums.OptOutTypes.Name : chkDOOOptOutName.Checked = True
                Case Enums.OptOutTypes.UnitAddress : chkDOOUnitAddress.Checked = True
                Case Enums.OptOutTypes.MailingAddress : chkDOOMailingAddress.Checked = True
                Case Enums.OptOutTypes.Phone : chkDOOPhone.Checked = True
                Case Enums.OptOutTypes.Email : chkDOOEmail.Checked = True
            End Select
        Next
        ' The detail boxes can be edited only under "Certain info", and never when the control is
        ' read-only.
        pnlOptOut.Enabled = rDOOCertainInfo.Checked And Not _ReadOnly
        _Loading = wasLoading
    End Sub

    ''' <summary>
    ''' Fills the contact's mail matrix (one row per kind of correspondence); only Mail and Email
    ''' can be changed, and not when the control is read-only.
    ''' </summary>
    Private Sub LoadMailingMatrixItems()
        Dim ds As New DataSet
        Dim strMsg As String = ""
        Dim pars() As OleDb.OleDbParameter = {BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(_Contact.ContactID, 1), "@RefID"),
                                              BuildParam.BuildParam(OleDb.OleDbType.Integer, CInt(CommonClasses.MailingMatrixItem.UserTypes.Contact), "@UserType")}
        ' The fill's result is not checked. If no MMC table comes back, the matrix is left empty
        ' after the Clear.
        DT.ExecuteSPFill("LoadMailingMatrixItems", pars, "MMC", ds, strMsg)
        _Contact.MailingMatrices.Clear()
        If ds.Tables.Contains("MMC") Then
            For Each dr As DataRow In ds.Tables("MMC").Rows
                _Contact.MailingMatrices.Add(New MailingMatrixSetting(dr))
            Next
        End If
        ' The source is set to Nothing first so the grid rebinds to the refilled list, which is
        ' the same list instance.
        gcMailMatrix.DataSource = Nothing
        gcMailMatrix.DataSource = _Contact.MailingMatrices
        ' Position in this array sets the column order: Correspondence 0, Mail 1, Email 2. Every
        ' other column is hidden.
        Dim sShow() As String = {"Correspondence", "Mail", "Email"}
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvMailMatrix.Columns
            col.Visible = sShow.Contains(col.FieldName)
            If col.Visible Then col.VisibleIndex = Array.IndexOf(sShow, col.FieldName)
            col.OptionsColumn.AllowEdit = (col.FieldName = "Mail" OrElse col.FieldName = "Email") AndAlso Not _ReadOnly
        Next
    End Sub

    ''' <summary>
    ''' Lays out the client's custom fields for this contact: a check box with its own text, any
    ''' other field under a label with its name.
    ''' </summary>
    Private Function LoadCustomFields(ByVal clientID As Integer, ByRef errStr As String) As Boolean
        Dim ds As New DataSet
        Dim pars() As OleDb.OleDbParameter = {BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(clientID, 1), "@ClientID"),
                                              BuildParam.BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(_Contact.ContactID, 1), "@RefID"),
                                              BuildParam.BuildParam(OleDb.OleDbType.Integer, CInt(Enums.ObjectTypes.Contact), "@RefType")}
        ' On failure it returns False with errStr set, and the panel keeps its earlier controls.
        If Not DT.ExecuteSPFill("[LoadRefCustomFieldData]", pars, "CCFD", ds, errStr) Then Return False
        ' Every row goes into the list, even one without a control, so SaveCustomFields still
        ' visits it.
        _ARCFDataObjects = New ArrayList()
        pnlCFData.Controls.Clear()
        ' yLoc is the next free row. For a text field with a 13-pixel label and a 20-pixel
        ' control, the label sits at 6 with its bottom at 19. The control then sits at 20, and the
        ' next field starts at 44. A Boolean field has no label, and its control starts straight
        ' at yLoc.
        Dim yLoc As Integer = 6
        For Each dr As DataRow In ds.Tables("CCFD").Rows
            Dim oCFD As New CFData(dr, clientID)
            _ARCFDataObjects.Add(oCFD)
            If oCFD.CTL Is Nothing Then Continue For
            If oCFD.DataType = Enums.CustomFieldTypes.Boolean Then
                oCFD.CTL.Text = oCFD.FieldName
            Else
                Dim lbl As New Label With {.Text = oCFD.FieldName & ":", .AutoSize = True, .Location = New System.Drawing.Point(8, yLoc), .BackColor = System.Drawing.Color.Transparent}
                pnlCFData.Controls.Add(lbl)
                yLoc = lbl.Bottom + 1
            End If
            oCFD.CTL.Location = New System.Drawing.Point(11, yLoc)
            oCFD.CTL.Enabled = Not _ReadOnly
            pnlCFData.Controls.Add(oCFD.CTL)
            yLoc = oCFD.CTL.Bottom + 4
        Next
        Return True
    End Function

    ''' <summary>
    ''' Saves the changed custom fields under the contact's ID (a new contact has its ID only once it
    ''' is saved). The first failure stops, with erMsg set; fields saved before it stay saved.
    ''' </summary>
    Public Function SaveCustomFields(ByVal contactID As Integer, ByRef erMsg As String) As Boolean
        ' Every field gets the new RefID, changed or not. Changed is cleared after each successful
        ' save, so a retry after a failure skips fields already saved.
        For Each cfd As CFData In _ARCFDataObjects
            cfd.RefID = contactID
            If cfd.Changed Then
                If Not cfd.Save(erMsg) Then
                    erMsg = "Failed to save custom fields." & vbCrLf & erMsg
                    Return False
                End If
                cfd.Changed = False
            End If
        Next
        Return True
    End Function
#End Region

#Region "Names"
    ''' <summary>
    ''' The chosen display format's text; "Other" and an entity use the typed name.
    ''' </summary>
    Private Function GetDisplayName() As String
        ' When no format button is selected, the text already in txtDisplayName is kept.
        If rOther.Checked OrElse rEntity.Checked Then Return txtOther.Text
        Dim rb As RadioButton = GetSelectedRadioButton()
        Return If(rb Is Nothing, txtDisplayName.Text, rb.Text)
    End Function

    ''' <summary>
    ''' Checks the display format whose text is this name, or "Other" with the name typed in.
    ''' </summary>
    Public Sub SetDisplayName(ByVal name As String)
        ' AdjustRBText runs first, so the button texts compared below are the ones current after
        ' it.
        AdjustRBText()
        txtDisplayName.Text = name
        ' Buttons are tried in this fixed order and the first match wins. Only an enabled button
        ' counts, and only for a person.
        For Each rb As RadioButton In {rFFL, rFLFL, rTTFL, rTTL, rFF}
            If rPerson.Checked AndAlso rb.Enabled AndAlso rb.Text = name Then
                rb.Checked = True
                Exit Sub
            End If
        Next
        rOther.Checked = True
        txtOther.Text = name
    End Sub

    ''' <summary>
    ''' Names the login history boxes after the people, shows the owner's login once the contact is
    ''' named, and the second login and second birth date only when a second person is named.
    ''' </summary>
    Private Sub ShowBasedOnNames()
        ' Trimming means empty first and last names give "". A first name "A" with no last name
        ' gives "A".
        Dim name1 As String = Trim(txtFirstName1.Text & " " & txtLastName1.Text)
        Dim name2 As String = Trim(txtFirstName2.Text & " " & txtLastName2.Text)
        ' Panel1 needs a named person, or an entity with entity text.
        Panel1.Visible = name1 <> "" OrElse (rEntity.Checked AndAlso txtEntity.Text <> "")
        If name1 = "" Then name1 = If(rEntity.Checked AndAlso txtEntity.Text <> "", txtEntity.Text, "Contact 1")
        ' An entity hides the second-person controls even if second names remain in the boxes.
        Dim hasSecond As Boolean = rPerson.Checked AndAlso name2 <> ""
        lblLoginContact1.Text = "Login History (" & name1 & "):"
        lblLoginContact2.Text = "Login History (" & If(name2 = "", "Contact 2", name2) & "):"
        pnlSecondLogin.Visible = hasSecond
        ' The second history also needs the second login to be allowed. Its label follows the
        ' panel's visibility.
        pnlLoginContact2.Visible = hasSecond AndAlso chkAllowSecondLogin.Checked
        lblLoginContact2.Visible = pnlLoginContact2.Visible
        lblDOB2.Visible = hasSecond
        dtpDOB2.Visible = hasSecond
    End Sub
#End Region
End Class
