' Responds to user actions in the contact editor: username uniqueness checks, change tracking,
' name-format captions and display name, owner/occupant/third-party role flags, photos, login
' generation and reset, directory opt-outs and the mailing matrix grid. Field edits flow through
' SomeItemWasChanged, which raises SomethingChanged only while _Loading is False, so values
' written while the control fills itself do not count as changes. The flags _IsNew and
' _MailingMatrixChanged decide whether role changes rewrite the mailing matrix with defaults
' cached in _MMDS, and opening the mail matrix tab stops that rewriting. Tab pages load their data
' on first view, each guarded by its own _Loaded flag. The login buttons call the database through
' Globals.DT and change the on-screen fields only after the call succeeds.
Imports Caliber
Imports System.ComponentModel
Imports System.IO
Imports CommonClasses
Imports CaliberData
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports AlmeVo
Imports AlmeVo.Enums
Imports SharedObjects

Namespace Global.Caliber

Partial Public Class ucDXContact
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Checks the second username when focus leaves the box, but only when the text differs from
    ''' the contact's stored Username2, so tabbing through an unchanged name makes no lookup. Field
    ''' number 1 selects the second login slot, matching the 0 used for the owner's login below.
    ''' When the name is taken, ValidateUsernameUniqueness fills sNewUsername with a suggestion. Yes
    ''' puts the suggestion in the box and No blanks the box. Either assignment raises TextChanged
    ''' and so SomeItemWasChanged.
    ''' </summary>
    Private Sub txtUserID2_Leave(sender As Object, e As EventArgs) Handles txtUserID2.Leave
        Dim nFieldID As Integer = 1
        Dim nContactID As Integer = _Contact.ContactID
        Dim sNewUsername As String = ""
        If txtUserID2.Text <> _Contact.Username2 Then
            If Not (Functions.ValidateUsernameUniqueness(nFieldID, nContactID, txtUserID2.Text, sNewUsername)) Then
                Select Case MsgBox("The username '" + txtUserID2.Text + "' is already in use. '" + sNewUsername + "' is a suggested alternative." + vbNewLine + vbNewLine + "Would you like to use this username ('" + sNewUsername + "') instead?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Duplicate Username")
                    Case MsgBoxResult.Yes
                        txtUserID2.Text = sNewUsername
                    Case MsgBoxResult.No
                        txtUserID2.Text = ""
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' The same check for the first username (field 0), against the stored Username1.
    ''' </summary>
    Private Sub txtOwnerUserID_Leave(sender As Object, e As EventArgs) Handles txtOwnerUserID.Leave
        Dim sNewUsername As String = ""
        If txtOwnerUserID.Text <> _Contact.Username1 Then
            If Not (Functions.ValidateUsernameUniqueness(0, _Contact.ContactID, txtOwnerUserID.Text, sNewUsername)) Then
                Select Case MsgBox("The username '" + txtOwnerUserID.Text + "' is already in use. '" + sNewUsername + "' is a suggested alternative." + vbNewLine + vbNewLine + "Would you like to use this username ('" + sNewUsername + "') instead?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Duplicate Username")
                    Case MsgBoxResult.Yes
                        txtOwnerUserID.Text = sNewUsername
                    Case MsgBoxResult.No
                        txtOwnerUserID.Text = ""
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' One handler for every editable field on the main page. _Loading suppresses it while the
    ''' control fills its own fields, so only user edits raise SomethingChanged. Each edit also
    ''' reruns ShowBasedOnNames so the dependent layout follows the names and flags. Several of
    ''' these controls (chkOwner, chkOccupant, chk3rdParty, the name-format radios) also have
    ''' dedicated handlers below, and each of those handlers runs on the same event.
    ''' </summary>
    Private Sub SomeItemWasChanged(sender As Object, e As EventArgs) _
        Handles txtFirstName1.TextChanged,
                txtLastName1.TextChanged,
                txtFirstName2.TextChanged,
                txtLastName2.TextChanged,
                txtInCareOf.TextChanged,
                txtEntity.TextChanged,
                chkSameAsUnit.CheckedChanged,
                txtAddress1.TextChanged,
                txtAddress2.TextChanged,
                txtCity.TextChanged,
                txtState.TextChanged,
                txtZip.TextChanged,
                txtCountry.TextChanged,
                cboTitle1.SelectedIndexChanged,
                cboTitle2.SelectedIndexChanged,
                cbiSuffix1st.SelectedIndexChanged,
                cbiSuffix2nd.SelectedIndexChanged,
                txtMI1.TextChanged,
                txtMI2.TextChanged,
                chkAllowSecondLogin.CheckedChanged,
                txtPassword2.TextChanged,
                txtUserID2.TextChanged,
                chkOwnerAllowLogIn.CheckedChanged,
                txtOwnerUserID.TextChanged,
                txtOwnerPassword.TextChanged,
                dtpDOB1.ValueChanged,
                dtpDOB2.ValueChanged,
                chkRenter.CheckedChanged,
                dtpRentalStart.ValueChanged,
                dtpRentalEnd.ValueChanged,
                chkPrimaryOwner.CheckedChanged,
                chkPrimaryOccupant.CheckedChanged,
                txtUnitNumber.TextChanged,
                txtOther.TextChanged,
                rOther.CheckedChanged,
                chkOccupant.CheckedChanged,
                chkOwner.CheckedChanged,
                rPerson.CheckedChanged,
                rEntity.CheckedChanged,
                rFFL.CheckedChanged,
                rFLFL.CheckedChanged,
                rTTL.CheckedChanged,
                rFF.CheckedChanged,
                rTTFL.CheckedChanged,
                chk3rdParty.CheckedChanged,
                txt3rdPartyCompany.TextChanged

        If Not _Loading Then
            RaiseEvent SomethingChanged()
            ShowBasedOnNames()
        End If
    End Sub

    ''' <summary>
    ''' Keeps txtDisplayName in step with the chosen name format. A preset radio copies its own
    ''' caption, which rTextChanged keeps current, while rOther copies the free text in txtOther. It
    ''' runs on every CheckedChanged of these six buttons. It skips while _Loading, so a display
    ''' name loaded with the contact is kept.
    ''' </summary>
    Private Sub rValueChanged(sender As Object, e As EventArgs) _
        Handles rFFL.CheckedChanged,
                rFLFL.CheckedChanged,
                rTTL.CheckedChanged,
                rFF.CheckedChanged,
                rTTFL.CheckedChanged,
                rOther.CheckedChanged

        If Not _Loading Then
            If sender IsNot rOther Then
                txtDisplayName.Text = CType(sender, RadioButton).Text
            Else
                txtDisplayName.Text = txtOther.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds cmbNameOptions whenever a format radio's caption changes. The list is built from
    ''' the five preset captions in a fixed order (FFL, FLFL, TTFL, TTL, FF); rOther has no entry in
    ''' the list.
    ''' </summary>
    Private Sub rTextChanged(sender As Object, e As EventArgs) _
        Handles rFFL.TextChanged,
                rFLFL.TextChanged,
                rTTL.TextChanged,
                rFF.TextChanged,
                rTTFL.TextChanged,
                rOther.TextChanged

        ' -1 stands for no selection. The index is captured before Clear because clearing the
        ' items drops the selection.
        Dim nIndexBeforeChanging As Integer = -1
        If cmbNameOptions.SelectedItem IsNot Nothing Then
            nIndexBeforeChanging = cmbNameOptions.Properties.Items.IndexOf(cmbNameOptions.SelectedItem)
        End If

        cmbNameOptions.Properties.Items.Clear()

        cmbNameOptions.Properties.Items.Add(rFFL.Text)
        cmbNameOptions.Properties.Items.Add(rFLFL.Text)
        cmbNameOptions.Properties.Items.Add(rTTFL.Text)
        cmbNameOptions.Properties.Items.Add(rTTL.Text)
        cmbNameOptions.Properties.Items.Add(rFF.Text)

        ' An existing contact gets its earlier position back, so rebuilt captions keep the same
        ' index, while a new contact always starts at the first entry. Example: with the third
        ' entry selected, the rebuilt list selects index 2 again for an existing contact and index
        ' 0 for a new one.
        If Not _IsNew Then
            cmbNameOptions.SelectedIndex = nIndexBeforeChanging
        Else
            cmbNameOptions.SelectedIndex = 0
        End If

        ' The display name follows a changed caption only when that caption belongs to the
        ' currently checked preset button. rOther is excluded because its display name comes from
        ' txtOther.
        If TypeOf (sender) Is RadioButton AndAlso sender IsNot rOther AndAlso sender Is GetSelectedRadioButton() Then
            txtDisplayName.Text = CType(sender, RadioButton).Text
        End If
    End Sub
    ''' <summary>
    ''' Scans Panel3's direct child controls in collection order and returns the first checked
    ''' RadioButton, or Nothing when none is checked.
    ''' </summary>
    Private Function GetSelectedRadioButton() As RadioButton

        Dim voRetVal As RadioButton = Nothing
        For Each oCtrl As Control In Panel3.Controls
            If TypeOf oCtrl Is RadioButton Then
                Dim oRb As RadioButton = CType(oCtrl, RadioButton)
                If oRb.Checked Then
                    voRetVal = oRb
                    Exit For
                End If
            End If
        Next

        Return voRetVal

    End Function

    ''' <summary>
    ''' For new contacts, this reapplies the mailing matrix defaults every time the owner, occupant
    ''' or primary-owner box changes. It stops once the user has opened the mail matrix tab, which
    ''' sets _MailingMatrixChanged; after that the user's settings are left alone. _OwnerOccChanging
    ''' is True while the update runs and is reset on both the failure exit and the normal end.
    ''' </summary>
    Private Sub chkPrimaryOwner_CheckChanged(sender As Object, e As EventArgs) _
        Handles chkOwner.CheckedChanged,
        chkOccupant.CheckedChanged,
        chkPrimaryOwner.CheckedChanged

        If _IsNew And Not _MailingMatrixChanged Then

            _OwnerOccChanging = True

            ' Both default tables are fetched once and kept in _MMDS for later role changes. If
            ' either call reports an error or a table is missing, the cache is dropped so the next
            ' change tries again, and no setting is altered.
            If _MMDS Is Nothing Then
                _MMDS = New DataSet
                Dim vsError As String = ""
                Globals.DT.ExecuteSPFill("GetContactMailMatrixDefaults", "MM", _MMDS, vsError)
                Globals.DT.ExecuteSPFill("GetDefaultMailMatrix", "MMDefault", _MMDS, vsError)
                If vsError <> "" OrElse _MMDS.Tables("MM") Is Nothing OrElse _MMDS.Tables("MMDefault") Is Nothing Then
                    _MMDS = Nothing
                    _OwnerOccChanging = False
                    MsgBox("The mailing matrix defaults could not be loaded: " & vsError, MsgBoxStyle.Exclamation, "Mailing Matrix Defaults")
                    Exit Sub
                End If
            End If

            For Each oMM As MailingMatrixSetting In _Contact.MailingMatrices
                Dim nCorrespondenceTypeID As Integer = 0
                Dim oDefault As Common_Objects.MailMatrixDefaultByType = Nothing
                Dim oDefaultContact As Common_Objects.MailingMatrixDefault = Nothing
                ' Only the first MMDefault row matching the setting's Correspondence is used. Its
                ' MailingMatrixID (0 when null) becomes the key for the per-role lookup below.
                For Each dr As DataRow In _MMDS.Tables("MMDefault").Select("Correspondence = " & xNullFunctions.sNull(oMM.Correspondence, 1, True))
                    oDefaultContact = New Common_Objects.MailingMatrixDefault(dr)
                    nCorrespondenceTypeID = xNullFunctions.iNull(dr("MailingMatrixID"), 0, True)
                    Exit For
                Next

                ' The role is chosen by precedence: primary owner, then owner, otherwise occupant.
                ' The occupant defaults therefore also apply when no box is checked. If several MM
                ' rows match, the loop leaves the last one in oDefault.
                If chkPrimaryOwner.Checked Then
                    For Each dr As DataRow In _MMDS.Tables("MM").Select("ContactType = " & xNullFunctions.iNull(Enums.MMContactDefaultTypes.PrimaryOwner, 1, True) & " AND CorrespondenceTypeID = " & xNullFunctions.iNull(nCorrespondenceTypeID, 1, True))
                        oDefault = New Common_Objects.MailMatrixDefaultByType(dr)
                    Next
                ElseIf chkOwner.Checked Then
                    For Each dr As DataRow In _MMDS.Tables("MM").Select("ContactType = " & xNullFunctions.iNull(Enums.MMContactDefaultTypes.Owner, 1, True) & " AND CorrespondenceTypeID = " & xNullFunctions.iNull(nCorrespondenceTypeID, 1, True))
                        oDefault = New Common_Objects.MailMatrixDefaultByType(dr)
                    Next
                Else
                    For Each dr As DataRow In _MMDS.Tables("MM").Select("ContactType = " & xNullFunctions.iNull(Enums.MMContactDefaultTypes.Occupant, 1, True) & " AND CorrespondenceTypeID = " & xNullFunctions.iNull(nCorrespondenceTypeID, 1, True))
                        oDefault = New Common_Objects.MailMatrixDefaultByType(dr)
                    Next
                End If

                ' Values start False and take the general default first. A per-role default then
                ' overrides both Mail and Email, and finally ForceMail from the general default
                ' turns Mail on regardless. Example: general Mail=False, Email=True,
                ' ForceMail=True with role Mail=False, Email=False gives Mail=True and
                ' Email=False.
                Dim blMail As Boolean = False
                Dim blEmail As Boolean = False
                Dim blForceMail As Boolean = False

                If oDefaultContact IsNot Nothing Then
                    If oDefaultContact.ForceMail Then
                        blForceMail = True
                    End If
                    blMail = oDefaultContact.MailDefault
                    blEmail = oDefaultContact.EmailDefault
                End If

                If oDefault IsNot Nothing Then
                    blMail = oDefault.MailDefault
                    blEmail = oDefault.EmailDefault
                End If

                If blForceMail Then
                    blMail = True
                End If
                oMM.Mail = blMail
                oMM.Email = blEmail
            Next

            ' The settings objects were changed in place, so the grid is refreshed to show their
            ' new values.
            gvMailMatrix.RefreshData()
            _OwnerOccChanging = False
        End If
    End Sub

    ''' <summary>
    ''' The company name takes part in the radio captions, so they are recomputed through
    ''' AdjustRBText on each keystroke.
    ''' </summary>
    Private Sub txt3rdPartyCompany_TextChanged(sender As Object, e As EventArgs) Handles txt3rdPartyCompany.TextChanged
        AdjustRBText()
    End Sub

    ''' <summary>
    ''' Third party and owner/occupant exclude each other. Checking third party clears owner,
    ''' occupant, primary occupant and primary owner (the last only while it is enabled), then locks
    ''' chkOwner. Unchecking it re-enables chkOwner only when chkOwner is not checked. The captions
    ''' are recomputed in both cases.
    ''' </summary>
    Private Sub chk3rdParty_CheckedChanged(sender As Object, e As EventArgs) Handles chk3rdParty.CheckedChanged
        txt3rdPartyCompany.Enabled = chk3rdParty.Checked

        If chk3rdParty.Checked Then
            chkOwner.Checked = False
            If chkPrimaryOwner.Enabled Then chkPrimaryOwner.Checked = False
            chkOccupant.Checked = False
            chkPrimaryOccupant.Checked = False

            chkOwner.Enabled = False
        ElseIf Not chkOwner.Checked Then
            chkOwner.Enabled = True
        End If

        AdjustRBText()
    End Sub

    ''' <summary>
    ''' This is the reverse direction: checking owner or occupant clears third party. When
    ''' chk3rdParty itself clears these boxes, this handler sees both unchecked and does nothing, so
    ''' the two handlers do not keep triggering each other.
    ''' </summary>
    Private Sub chkOwnerOrOccupant_CheckedChanged(sender As Object, e As EventArgs) Handles chkOwner.CheckedChanged, chkOccupant.CheckedChanged
        If chkOwner.Checked Or chkOccupant.Checked Then
            chk3rdParty.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The context menu's SourceControl tells which picture box opened the menu; anything other
    ''' than pb1 is treated as pb2.
    ''' </summary>
    Private Sub LoadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LoadToolStripMenuItem.Click
        ofdSig.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)

        If ofdSig.ShowDialog() = DialogResult.OK Then

            If File.Exists(ofdSig.FileName) Then
                If CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip).SourceControl Is pb1 Then
                    _Photo1Changed = True
                    ' The file is read into a temporary Bitmap, which is copied and then disposed
                    ' at End Using. A GDI+ bitmap built from a file keeps that file locked while
                    ' it lives, so working from the copy leaves the file free.
                    Using oSrc1 As New Bitmap(ofdSig.FileName)
                        pb1.Image = New Bitmap(oSrc1)
                    End Using
                    ResizePhoto(pb1.Image, pb1)

                    ' Clearing the not-found flag lets the Remove item become available for this
                    ' box.
                    _IsImage1NotFound = False
                    pb1.Refresh()
                Else
                    _Photo2Changed = True
                    Using oSrc2 As New Bitmap(ofdSig.FileName)
                        pb2.Image = New Bitmap(oSrc2)
                    End Using
                    ResizePhoto(pb2.Image, pb2)

                    _IsImage2NotFound = False
                    pb2.Refresh()
                End If
            End If

            ' Only the first change after a load raises SomethingChanged. Moving _State to
            ' oChanged stops later photo loads from raising it again, and nothing is raised while
            ' _Loading.
            If Not _Loading And _State = ObjectStates.oLoaded Then
                RaiseEvent SomethingChanged()
                _State = ObjectStates.oChanged
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both items start disabled, so a read-only control shows neither. Load is allowed whenever
    ''' the control is editable. Remove is allowed only when the box holds a real photo: not empty,
    ''' not the placeholder image, and not flagged as not found.
    ''' </summary>
    Private Sub cmnuPhoto_Opening(sender As Object, e As CancelEventArgs) Handles cmnuPhoto.Opening
        LoadToolStripMenuItem.Enabled = False
        RemoveToolStripMenuItem.Enabled = False

        If Not _ReadOnly Then
            LoadToolStripMenuItem.Enabled = True

            If CType(sender, ContextMenuStrip).SourceControl Is pb1 Then
                If pb1.Image Is Nothing Then
                    RemoveToolStripMenuItem.Enabled = False
                ElseIf pb1.Image Is imgNoPicture.Images(0) Or _IsImage1NotFound Then
                    RemoveToolStripMenuItem.Enabled = False
                Else
                    RemoveToolStripMenuItem.Enabled = True
                End If
            Else
                If pb2.Image Is Nothing Then
                    RemoveToolStripMenuItem.Enabled = False
                ElseIf pb2.Image Is imgNoPicture.Images(0) Or _IsImage2NotFound Then
                    RemoveToolStripMenuItem.Enabled = False
                Else
                    RemoveToolStripMenuItem.Enabled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removal puts in the placeholder at its own width and height and sets the not-found flag.
    ''' That flag keeps Remove disabled for the box until a new photo is loaded, and the changed
    ''' flag records that the photo was altered.
    ''' </summary>
    Private Sub RemoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveToolStripMenuItem.Click
        If MsgBox("Are you sure you want to remove this photo?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Remove Photo") = MsgBoxResult.Yes Then
            If CType(CType(sender, ToolStripMenuItem).Owner, ContextMenuStrip).SourceControl Is pb1 Then
                _Photo1Changed = True
                _IsImage1NotFound = True

                pb1.Image = imgNoPicture.Images(0)
                pb1.Width = imgNoPicture.Images(0).Width
                pb1.Height = imgNoPicture.Images(0).Height
                pb1.Refresh()
            Else
                _Photo2Changed = True
                _IsImage2NotFound = True

                pb2.Image = imgNoPicture.Images(0)
                pb2.Width = imgNoPicture.Images(0).Width
                pb2.Height = imgNoPicture.Images(0).Height
                pb2.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike SomeItemWasChanged, this reruns ShowBasedOnNames even while _Loading.
    ''' </summary>
    Private Sub chkAllowSecondLogin_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowSecondLogin.CheckedChanged
        ShowBasedOnNames()
    End Sub

    ''' <summary>
    ''' The person/entity switch changes which name fields apply, so the layout is recomputed on
    ''' both radios' events, including while _Loading.
    ''' </summary>
    Private Sub rEntity_CheckedChanged(sender As Object, e As EventArgs) Handles rEntity.CheckedChanged, rPerson.CheckedChanged
        ShowBasedOnNames()
    End Sub

    ''' <summary>
    ''' Tabs load their data lazily. Each page's loader runs the first time the page is shown while
    ''' a contact is set, and its _Loaded flag prevents reloads. Every page change also reruns
    ''' ShowBasedOnNames.
    ''' </summary>
    Private Sub tabMain_SelectedPageChanged(sender As Object, e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles tabMain.SelectedPageChanged
        Dim ocnSharedSearch As New ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)

        If e.Page IsNot Nothing Then
            ShowBasedOnNames()

            Select Case tabMain.SelectedTabPage.Name
                Case pFamily.Name
                    If Not _LoadedFamily And _Contact IsNot Nothing Then
                        LoadFamilyMembers()
                        _LoadedFamily = True
                    End If
                Case pPets.Name
                    If Not _LoadedPets And _Contact IsNot Nothing Then
                        LoadPets()
                        _LoadedPets = True
                    End If
                Case pMailingAddress.Name
                    If Not _LoadedAltAddresses And _Contact IsNot Nothing Then
                        LoadAlternateAddresses()
                        _LoadedAltAddresses = True
                    End If
                Case pPictures.Name
                    If Not _LoadedPictures And _Contact IsNot Nothing Then
                        LoadPictures()
                        _LoadedPictures = True
                    End If
                Case pPhoneNumbers.Name
                    If Not _LoadedPhones And _Contact IsNot Nothing Then
                        LoadPhones()
                        _LoadedPhones = True
                    End If
                Case pEmail.Name
                    If Not _LoadedEmails And _Contact IsNot Nothing Then
                        LoadEmails()
                        _LoadedEmails = True
                    End If
                Case pDirectory.Name
                    If Not _LoadedDirectoryOptOuts And _Contact IsNot Nothing Then
                        LoadDirectoryOptOuts()
                        _LoadedDirectoryOptOuts = True
                    End If
                Case pAPIChangeLog.Name
                    If Not _LoadedAPIChangeLog And _Contact IsNot Nothing Then
                        LoadAPIChangeLog()
                        _LoadedAPIChangeLog = True
                    End If
                Case pMailMatrix.Name
                    ' Opening the mail matrix page counts as the user taking over the matrix. From
                    ' then on, chkPrimaryOwner_CheckChanged no longer overwrites the settings with
                    ' role defaults.
                    _MailingMatrixChanged = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The rental dates can be edited only for renters. When the panel is enabled and both pickers
    ''' hold the same value (compared including time), the end date is left unset by unchecking its
    ''' picker.
    ''' </summary>
    Private Sub chkRenter_CheckedChanged(sender As Object, e As EventArgs) Handles chkRenter.CheckedChanged
        pnlRenter.Enabled = chkRenter.Checked
        If pnlRenter.Enabled Then
            If dtpRentalStart.Value = dtpRentalEnd.Value Then dtpRentalEnd.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The icon reveals the password only while the pointer is over it, and MouseLeave masks it
    ''' again.
    ''' </summary>
    Private Sub pbPWD1_MouseEnter(sender As Object, e As EventArgs) Handles pbPWD1.MouseEnter
        txtOwnerPassword.Properties.UseSystemPasswordChar = False
    End Sub
    Private Sub pbPWD1_MouseLeave(sender As Object, e As EventArgs) Handles pbPWD1.MouseLeave
        txtOwnerPassword.Properties.UseSystemPasswordChar = True
    End Sub

    Private Sub pbPWD2_MouseEnter(sender As Object, e As EventArgs) Handles pbPWD2.MouseEnter
        txtPassword2.Properties.UseSystemPasswordChar = False
    End Sub
    Private Sub pbPWD2_MouseLeave(sender As Object, e As EventArgs) Handles pbPWD2.MouseLeave
        txtPassword2.Properties.UseSystemPasswordChar = True
    End Sub

    ''' <summary>
    ''' The button caption sets the mode: "GENERATE" creates and stores a login for slot 1, and any
    ''' other caption clears it. The contact must have an ID above 0, so a new contact has to be
    ''' saved first.
    ''' </summary>
    Private Sub btnGenUIDPWD1_Click(sender As Object, e As EventArgs) Handles btnGenUIDPWD1.Click
        Dim vsUserName As String = ""
        Dim vsPassword As String = ""
        Dim vsSalt As String = ""
        Dim vsErr As String = ""
        Dim vsSQL As String = ""

        If btnGenUIDPWD1.Text = "GENERATE" Then
            If _Contact.ContactID <= 0 Then
                MsgBox("You must save this new contact before you can generate a password.", MsgBoxStyle.Exclamation, "Must Save First")
                Exit Sub
            End If
            ' The generated username and salt go to SetContactLogin, with the salt bound to the
            ' @Password parameter, and _Contact.LoginID1 is passed along with the error string. On
            ' a reported error the screen is not touched. Only on success does the plain password
            ' appear in the box and the caption switch to "CLEAR". If generation returns False,
            ' nothing happens.
            If Functions.GenerateUIDPasswordForContact(_Contact.ContactID, 1, vsUserName, vsPassword, vsSalt) Then

                'Call the stored procedure to save the data to the database
                Dim oParams() As OleDb.OleDbParameter = (New ArrayList From {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, _Contact.ContactID, "@ContactID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.VarChar, vsUserName, "@Username", ParameterDirection.Input, 50),
                BuildParam.BuildParam(OleDb.OleDbType.VarChar, vsSalt, "@Password", ParameterDirection.Input, 50)
            }.ToArray(GetType(OleDb.OleDbParameter)))
                Globals.DT.ExecuteSPScalarInteger("SetContactLogin", oParams, _Contact.LoginID1, vsErr)
                If vsErr <> "" Then
                    MsgBox("Saving the login failed for the following reason: " & vsErr, MsgBoxStyle.Exclamation, "Login Not Saved")
                    Exit Sub
                End If

                txtOwnerUserID.Text = vsUserName
                txtOwnerPassword.Text = vsPassword
                btnGenUIDPWD1.Text = "CLEAR"
            End If
        Else
            ' Clearing runs ClearContactLogin with the contact ID built into the SQL text. Only on
            ' success is LoginID1 reset to 0, the fields emptied and the button returned to
            ' "GENERATE".
            vsSQL = "EXEC ClearContactLogin " & xNullFunctions.iNull(_Contact.ContactID, 0, True)
            If Not Globals.DT.ExecuteSQL(vsSQL, vsErr, Nothing) Then
                MsgBox("Clearing the login failed for the following reason: " & vsErr, MsgBoxStyle.Exclamation, "Login Not Cleared")
                Exit Sub
            End If
            _Contact.LoginID1 = 0
            txtOwnerUserID.Text = ""
            txtOwnerPassword.Text = ""
            btnGenUIDPWD1.Text = "GENERATE"
        End If

    End Sub
    ''' <summary>
    ''' Same flow as btnGenUIDPWD1_Click, but for the second login: slot 2, SetContactLogin2 and
    ''' ClearContactLogin2, LoginID2, and the second-login fields.
    ''' </summary>
    Private Sub btnGenUIDPWD2_Click(sender As Object, e As EventArgs) Handles btnGenUIDPWD2.Click
        Dim vsUserName As String = ""
        Dim vsPassword As String = ""
        Dim vsSalt As String = ""
        Dim vsErr As String = ""
        Dim vsSQL As String = ""

        If btnGenUIDPWD2.Text = "GENERATE" Then
            If _Contact.ContactID <= 0 Then
                MsgBox("You must save this new contact before you can generate a password.", MsgBoxStyle.Exclamation, "Must Save First")
                Exit Sub
            End If
            If Functions.GenerateUIDPasswordForContact(_Contact.ContactID, 2, vsUserName, vsPassword, vsSalt) Then

                'Call the stored procedure to save the data to the database
                Dim oParams() As OleDb.OleDbParameter = (New ArrayList From {
                BuildParam.BuildParam(OleDb.OleDbType.Integer, _Contact.ContactID, "@ContactID", ParameterDirection.Input, 0),
                BuildParam.BuildParam(OleDb.OleDbType.VarChar, vsUserName, "@Username", ParameterDirection.Input, 50),
                BuildParam.BuildParam(OleDb.OleDbType.VarChar, vsSalt, "@Password", ParameterDirection.Input, 50)
            }.ToArray(GetType(OleDb.OleDbParameter)))
                Globals.DT.ExecuteSPScalarInteger("SetContactLogin2", oParams, _Contact.LoginID2, vsErr)
                If vsErr <> "" Then
                    MsgBox("Saving the login failed for the following reason: " & vsErr, MsgBoxStyle.Exclamation, "Login Not Saved")
                    Exit Sub
                End If

                txtUserID2.Text = vsUserName
                txtPassword2.Text = vsPassword
                btnGenUIDPWD2.Text = "CLEAR"
            End If
        Else
            vsSQL = "EXEC ClearContactLogin2 " & xNullFunctions.iNull(_Contact.ContactID, 0, True)
            If Not Globals.DT.ExecuteSQL(vsSQL, vsErr, Nothing) Then
                MsgBox("Clearing the login failed for the following reason: " & vsErr, MsgBoxStyle.Exclamation, "Login Not Cleared")
                Exit Sub
            End If
            _Contact.LoginID2 = 0
            txtUserID2.Text = ""
            txtPassword2.Text = ""
            btnGenUIDPWD2.Text = "GENERATE"
        End If

    End Sub

    Private Sub pnlPrimaryRenter_VisibleChanged(sender As Object, e As EventArgs) Handles pnlPrimaryRenter.VisibleChanged
    End Sub

    Private Sub llOneWayEncryption_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs)
        System.Diagnostics.Process.Start("http://www.vendorsupport.example/support/getdoc.aspx?docid=79")
    End Sub

    ''' <summary>
    ''' Read-only mode exits without a message. The client type is 0 by default and 2 when the
    ''' contact's Entity is non-empty. It is sent with the fixed first argument 24, the contact ID
    ''' and the current user's RefID, and only after the user confirms.
    ''' </summary>
    Private Sub llResetAccount1_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llResetAccount1.LinkClicked
        If _ReadOnly Then Exit Sub

        Dim sError As String = ""
        Dim sSQL As String = ""
        Dim nClientType As Integer = 0 'Default to a contact login account

        If _Contact.Entity <> "" Then nClientType = 2 'Entity account

        If MsgBox("Resetting the account will require the user to register a new account login on Telmevia Portal." + vbCrLf + vbCrLf _
                  + "Are you sure you want to reset this account?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Reset Account") = MsgBoxResult.Yes Then
            sSQL = "EXEC ResetTelmeviaWebLoginAccount 24, " & xNullFunctions.iNull(_Contact.ContactID, 1, True) & ", " & xNullFunctions.iNull(nClientType, 1, True) _
                   & ", " & xNullFunctions.iNull(gUsr.RefID, 1, True)
            If Globals.DT.ExecuteSQL(sSQL, sError, Nothing) Then
                MsgBox("This user's Telmevia Portal login account has been reset.", MsgBoxStyle.Information, "Account Successfully Reset")
            Else
                MsgBox("Resetting this account failed for the following reason: " & sError, MsgBoxStyle.Exclamation, "Account Reset Failed")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Differs from the first reset only in passing a fixed client type of 1 instead of deriving it
    ''' from Entity.
    ''' </summary>
    Private Sub llResetAccount2_LinkClicked(sender As Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llResetAccount2.LinkClicked
        If _ReadOnly Then Exit Sub

        Dim sError As String = ""
        Dim sSQL As String = ""

        If MsgBox("Resetting the account will require the user to register a new account login on Telmevia Portal." + vbCrLf + vbCrLf _
                  + "Are you sure you want to reset this account?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Reset Account") = MsgBoxResult.Yes Then
            sSQL = "EXEC ResetTelmeviaWebLoginAccount 24, " & xNullFunctions.iNull(_Contact.ContactID, 1, True) & ", 1, " & xNullFunctions.iNull(gUsr.RefID, 1, True)
            If Globals.DT.ExecuteSQL(sSQL, sError, Nothing) Then
                MsgBox("This user's Telmevia Portal login account has been reset.", MsgBoxStyle.Information, "Account Successfully Reset")
            Else
                MsgBox("Resetting this account failed for the following reason: " & sError, MsgBoxStyle.Exclamation, "Account Reset Failed")
            End If
        End If
    End Sub

    ''' <summary>
    ''' pnlOptOut is enabled only when the "certain info" choice is made on an editable control.
    ''' Both radios raise CheckedChanged on a switch, so the sender test makes the checkboxes clear
    ''' once, on rDOOEntirely becoming checked. TriggerSomethingChanged still runs for each event.
    ''' </summary>
    Private Sub rDOOCertainInfo_CheckedChanged(sender As Object, e As EventArgs) Handles rDOOCertainInfo.CheckedChanged, rDOOEntirely.CheckedChanged
        pnlOptOut.Enabled = rDOOCertainInfo.Checked And Not _ReadOnly

        If rDOOEntirely.Checked And sender Is rDOOEntirely Then
            chkDOOUnitAddress.Checked = False
            chkDOOMailingAddress.Checked = False
            chkDOOOptOutName.Checked = False
            chkDOOPhone.Checked = False
            chkDOOEmail.Checked = False
        End If

        TriggerSomethingChanged()

    End Sub

    ''' <summary>
    ''' Each Mail or Email cell gets a fresh check editor. It is read-only when the row's EnableMail
    ''' or EnableEmail flag is off and editable otherwise; other columns keep the grid's default
    ''' editor. Example: EnableMail=False with EnableEmail=True makes that row's Mail cell read-only
    ''' and its Email cell editable.
    ''' </summary>
    Private Sub gvMailMatrix_CustomRowCellEdit(sender As Object, e As CustomRowCellEditEventArgs) _
        Handles gvMailMatrix.CustomRowCellEdit

        Dim oMM As MailingMatrixSetting = CType(gvMailMatrix.GetRow(e.RowHandle), MailingMatrixSetting)

        Dim oRepCheckReadOnly As New RepositoryItemCheckEdit()
        oRepCheckReadOnly.Name = "repositoryItemCheckEditReadOnly"
        oRepCheckReadOnly.ReadOnly = False

        If (Not oMM.EnableMail And e.Column.FieldName = "Mail") Or (Not oMM.EnableEmail And e.Column.FieldName = "Email") Then
            oRepCheckReadOnly.ReadOnly = True
            e.RepositoryItem = oRepCheckReadOnly
        ElseIf e.Column.FieldName = "Mail" Or e.Column.FieldName = "Email" Then
            e.RepositoryItem = oRepCheckReadOnly
        End If
    End Sub
End Class

End Namespace
