' A dialog that gathers options for printing address labels: which recipients to include (owners,
' occupants, client contacts by group), a layout template built from bracketed codes, country,
' case, font size, sort order and an ACH filter. On load it fills the contact-group combo from a
' stored procedure for the client and current division, then restores the last-used choices from a
' JSON file under the user settings path. LoadCombos has to run first so that a saved group ID can
' be matched to a combo item. Next rebuilds the settings from the controls, checks the template,
' writes the file back and closes with OK, after which callers read LabelSet, ExcludeEmail,
' ChooseItems and ACHFilterOption.
Imports System.IO
Imports Newtonsoft.Json

Public Class frmSelectAddressLabelOptions
    ''' <summary>
    ''' Replaced with a new object by LoadSettings and by every Next click, so after a Next that
    ''' fails validation it holds a partly filled object while the dialog stays open.
    ''' </summary>
    Private mLabelSet As Common_Objects.LabelSetting
    ''' <summary>
    ''' Set by the constructor and sent to the stored procedure in LoadCombos; it is not part of the
    ''' saved settings.
    ''' </summary>
    Private ClientID As Integer = 0
    ''' <summary>
    ''' Returns True until Next succeeds, after which it mirrors the omit-email checkbox; a
    ''' cancelled dialog therefore reports True.
    ''' </summary>
    Public ReadOnly Property ExcludeEmail As Boolean
        Get
            Return bExcludeEmail
        End Get
    End Property
    ''' <summary>
    ''' Casts the selected ComboObj's ID (0, 1 or 2 from LoadCombos) to the enum, and falls back to
    ''' AllRecipients when nothing is selected.
    ''' </summary>
    Public ReadOnly Property ACHFilterOption() As AlmeVo.Enums.ACHFilterOptions
        Get
            If (cmbACHOptions.SelectedItem IsNot Nothing) Then
                Return CType(DirectCast(cmbACHOptions.SelectedItem, SharedObjects.ComboObj).ID, AlmeVo.Enums.ACHFilterOptions)
            Else
                Return AlmeVo.Enums.ACHFilterOptions.AllRecipients
            End If
        End Get
    End Property

    Private bExcludeEmail As Boolean = True
    Public ReadOnly Property LabelSet As Common_Objects.LabelSetting
        Get
            Return mLabelSet
        End Get
    End Property
    ''' <summary>
    ''' Read live from the checkbox rather than from LabelSet, so it is neither saved nor restored
    ''' with the other settings.
    ''' </summary>
    Public ReadOnly Property ChooseItems As Boolean
        Get
            Return chkChooseItems.Checked
        End Get
    End Property
    ''' <summary>
    ''' The ACH flag only controls visibility; LoadCombos still fills the ACH combo and selects
    ''' index 0, so ACHFilterOption returns the first item's ID even when it is hidden.
    ''' </summary>
    Public Sub New(ByVal cID As Integer, ByVal bSHowACHOptions As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ClientID = cID

        If (bSHowACHOptions = True) Then
            cmbACHOptions.Visible = True
            lblACH.Visible = True
        Else
            cmbACHOptions.Visible = False
            lblACH.Visible = False
        End If
    End Sub
    Private Sub LoadCombos()
        Dim CI As Common_Objects.ListItem = Nothing
        Dim errString As String = ""
        Dim ds As New DataSet
        ' Stays 0 when there is no current division, and that 0 is what reaches the stored
        ' procedure.
        Dim DivisionID As Integer = 0
        Dim SQLstr As String = ""

        If Globals.gCore.CurrentDivision IsNot Nothing Then
            DivisionID = Globals.gCore.CurrentDivision.DivisionID
        End If

        ' Cleared so the group list holds only this client's rows before any saved group is looked
        ' up in it.
        cboClientContactTypes.Items.Clear()

        ' ClientID and DivisionID each go through iNull and are concatenated into the command
        ' text.
        SQLstr = "EXEC LoadClientContactGroups " & AlmeVo.xNullFunctions.iNull(ClientID, 1, True) & ", " & AlmeVo.xNullFunctions.iNull(DivisionID, 1, True)
        Globals.DT.SelectFill(SQLstr, "G", ds, errString)

        For Each R As DataRow In ds.Tables("G").Rows
            ' GroupName becomes the display text and GroupID the Value, which LoadSettings and
            ' btnNext compare against ClientContactGroupID.
            CI = New Common_Objects.ListItem(AlmeVo.xNullFunctions.sNull(R.Item("GroupName"), 0, True), AlmeVo.xNullFunctions.iNull(R.Item("GroupID"), 0, True))
            Me.cboClientContactTypes.Items.Add(CI)
        Next

        ' The order gives IDs 0, 1 and 2, and selecting index 0 makes the first item the default.
        Me.cmbACHOptions.Items.Add(New SharedObjects.ComboObj(0, "All"))
        Me.cmbACHOptions.Items.Add(New SharedObjects.ComboObj(1, "ACH Recipeints Only"))
        Me.cmbACHOptions.Items.Add(New SharedObjects.ComboObj(2, "Non-ACH Recipients Only"))
        Me.cmbACHOptions.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Always leaves mLabelSet non-Nothing: a new default object is used when the file is missing,
    ''' holds invalid JSON or deserializes to Nothing, and in those cases the controls keep their
    ''' designer defaults.
    ''' </summary>
    Private Sub LoadSettings()
        Dim fs As FileStream
        Dim sr As StreamReader

        mLabelSet = New Common_Objects.LabelSetting

        ' The file has a .bin extension, but it holds the JSON text written by SaveSettings.
        If File.Exists(Globals.gUserSettingsPath & "\lblsettings.bin") = True Then
            fs = New FileStream(Globals.gUserSettingsPath & "\lblsettings.bin", FileMode.Open)
            sr = New StreamReader(fs)
            Try
                mLabelSet = JsonConvert.DeserializeObject(Of Common_Objects.LabelSetting)(sr.ReadToEnd())
            Catch ex As JsonException
                mLabelSet = Nothing
            End Try
            ' Closing the FileStream also ends the StreamReader's access, since the reader only
            ' wraps this stream.
            fs.Flush()
            fs.Close()
            fs.Dispose()

            ' Nothing comes either from the catch or from a file whose JSON is the literal null.
            If mLabelSet Is Nothing Then
                mLabelSet = New Common_Objects.LabelSetting
                Exit Sub
            End If

            With mLabelSet
                chkOwners.Checked = .Owners
                ' The radio buttons are set only when the group is enabled; 0 selects mailing
                ' address and any other value selects unit address.
                If chkOwners.Checked = True Then
                    If .OwnerOption = 0 Then
                        rOwnerMailingAddress.Checked = True
                    Else
                        rOwnerUnitAddress.Checked = True
                    End If
                End If
                chkOccupants.Checked = .Occupants
                If chkOccupants.Checked = True Then
                    chkShowResident.Checked = .ShowResident
                    If .OccupantOption = 0 Then
                        rOccupantMailingAddress.Checked = True
                    Else
                        rOccupantUnitAddress.Checked = True
                    End If
                Else
                    ' ShowResident is forced off when occupants are excluded, matching what
                    ' btnNext saves.
                    chkShowResident.Checked = False
                End If
                chkClientContacts.Checked = .ClientContacts
                ' CheckedChanged fires only when the value actually changes, so the enabled state
                ' is set here directly as well.
                chkIncludeExpiredContacts.Enabled = chkClientContacts.Checked
                If chkClientContacts.Checked = True Then
                    If .ClientContactOption = 0 Then
                        rAllClientContacts.Checked = True
                    Else
                        rSelectedClientContacts.Checked = True
                        ' A linear search for the item whose Value equals the saved group ID; if
                        ' no item matches, nothing is selected and Next later asks the user to
                        ' pick a type.
                        For y As Integer = 0 To cboClientContactTypes.Items.Count - 1
                            If .ClientContactGroupID = AlmeVo.xNullFunctions.iNull(DirectCast(cboClientContactTypes.Items(y), Common_Objects.ListItem).Value, 0, True) Then
                                cboClientContactTypes.SelectedIndex = y
                                Exit For
                            End If
                        Next
                    End If
                End If
                ' The saved indexes and font size are assigned directly, so a stored index outside
                ' the combo's range, or a size outside the numeric control's minimum and maximum,
                ' throws ArgumentOutOfRangeException.
                txtFormat.Text = .Format
                cboCountryOptions.SelectedIndex = .CountryOption
                cboCases.SelectedIndex = .TextCase
                nudFontSize.Value = .FontSize
                cboSort.SelectedIndex = .SortByIndex
                chkOmitEmail.Checked = .OmitEmail
                chkThirdParty.Checked = .ThirdParty
                chkIncludeExpiredContacts.Checked = .IncludeExpriredContacts

            End With
        End If
    End Sub

    ''' <summary>
    ''' FileMode.Create truncates or creates the file, so each successful Next overwrites the
    ''' previous settings; the settings folder must already exist.
    ''' </summary>
    Private Sub SaveSettings()
        Dim fs As FileStream = New FileStream(Globals.gUserSettingsPath & "\lblsettings.bin", FileMode.Create)
        Dim sw As StreamWriter = New StreamWriter(fs)

        sw.Write(JsonConvert.SerializeObject(Me.LabelSet))
        sw.Flush()
        fs.Flush()
        fs.Close()
        fs.Dispose()
    End Sub

    ''' <summary>
    ''' Runs two passes and returns False with a message at the first problem. First, a one-level
    ''' bracket check where count acts as an inside-a-code flag, so nesting is rejected: "[City],
    ''' [State" ends with count 1, "[City]]" hits ']' with count 0, and "[[City]]" hits '[' with
    ''' count 1. Second, each bracketed code is checked against the allowed names.
    ''' </summary>
    Private Function ValidateFormat(ByVal Input As String) As Boolean
        Try
            Dim count As Integer = 0
            Dim inputarray() As Char = Input.ToCharArray
            For x As Integer = 0 To inputarray.Length - 1
                If inputarray(x) = "[" And count = 0 Then
                    count = 1
                ElseIf inputarray(x) = "[" And count = 1 Then
                    MsgBox("There is a problem with the layout of this label, one or more of the codes isn't complete with an opening ""["" and closing ""]"" bracket.", vbInformation, AlmeVo.Globals.gBrandName)
                    ValidateFormat = False
                    Exit Function
                ElseIf inputarray(x) = "]" And count = 1 Then
                    count = 0
                ElseIf inputarray(x) = "]" And count = 0 Then
                    MsgBox("There is a problem with the layout of this label, one or more of the codes isn't complete with an opening ""["" and closing ""]"" bracket.", vbInformation, AlmeVo.Globals.gBrandName)
                    ValidateFormat = False
                    Exit Function
                End If
            Next
            If count = 1 Then
                MsgBox("There is a problem with the layout of this label, one or more of the codes isn't complete with an opening ""["" and closing ""]"" bracket.", vbInformation, AlmeVo.Globals.gBrandName)
                ValidateFormat = False
                Exit Function
            End If

            Dim pattern As String = ".+\[(?<Tag>.+?)\].+"
            ' The lazy .*? stops at the first ']', so "[City], [State]" yields two tags, City and
            ' State; an empty "[]" yields an empty tag, which is not in the list and is rejected.
            pattern = "\[(?<Tag>.*?)\]"

            ' These names are lowercase, and each tag is lowered before lookup, so "[ZIPCODE]" and
            ' "[ZipCode]" both pass; they are the same codes the context menu inserts.
            Dim validForms As New ArrayList
            validForms.Add("accountnumber")
            validForms.Add("address1")
            validForms.Add("address2")
            validForms.Add("city")
            validForms.Add("country")
            validForms.Add("displayname")
            validForms.Add("lotnumber")
            validForms.Add("parcelnumber")
            validForms.Add("state")
            validForms.Add("unitnumber")
            validForms.Add("zipcode")
            validForms.Add("incareof")
            validForms.Add("clientcode")

            ' The pattern contains no whitespace, so this option does not change what it matches.
            Dim options As System.Text.RegularExpressions.RegexOptions = System.Text.RegularExpressions.RegexOptions.IgnorePatternWhitespace
            Dim matches As System.Text.RegularExpressions.MatchCollection = _
                System.Text.RegularExpressions.Regex.Matches(Input, pattern, options)
            For Each m As System.Text.RegularExpressions.Match In matches
                Dim code As String = m.Groups("Tag").Value.ToString.ToLower

                If validForms.Contains(code) = False Then
                    MsgBox("You have used a code that is invalid in this operation, please remove or correct " & m.Groups("Tag").Value & ".", vbInformation, AlmeVo.Globals.gBrandName)
                    ValidateFormat = False
                    Exit Function
                End If
            Next

        Catch ex As Exception

        End Try
        ' Reached when every check passes, and also when any exception is thrown inside the Try.
        ValidateFormat = True
    End Function

    ''' <summary>
    ''' Only the enabled state follows the checkbox; the radio selections are kept so re-checking
    ''' restores them.
    ''' </summary>
    Private Sub chkOwners_CheckedChanged(sender As Object, e As EventArgs) Handles chkOwners.CheckedChanged
        rOwnerMailingAddress.Enabled = chkOwners.Checked
        rOwnerUnitAddress.Enabled = chkOwners.Checked
    End Sub

    Private Sub chkOccupants_CheckedChanged(sender As Object, e As EventArgs) Handles chkOccupants.CheckedChanged
        chkShowResident.Enabled = chkOccupants.Checked
        pnlOccupants.Enabled = chkOccupants.Checked
    End Sub

    ''' <summary>
    ''' LoadCombos must come before LoadSettings so the saved contact group can be found in the
    ''' combo; the sort index then defaults to 0 when no saved setting supplied one.
    ''' </summary>
    Private Sub frmSelectAddressLabelOptions_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadCombos()
        LoadSettings()

        If cboSort.SelectedIndex < 0 Then
            cboSort.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh LabelSetting from the controls, leaving options of unchecked groups at their
    ''' defaults. It returns without closing if specific contact types are chosen with no group
    ''' selected, or if the template fails ValidateFormat. Only after both checks pass are the
    ''' settings saved and DialogResult set to OK, which closes the modal dialog.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        mLabelSet = New Common_Objects.LabelSetting
        mLabelSet.Owners = chkOwners.Checked
        If chkOwners.Checked = True Then
            If rOwnerMailingAddress.Checked Then
                mLabelSet.OwnerOption = Common_Objects.LabelSetting.OwnerOptions.MailingAddress
            Else
                mLabelSet.OwnerOption = Common_Objects.LabelSetting.OwnerOptions.UnitAddress
            End If
        End If
        mLabelSet.Occupants = chkOccupants.Checked
        If chkOccupants.Checked Then
            mLabelSet.ShowResident = chkShowResident.Checked
            If rOccupantMailingAddress.Checked Then
                mLabelSet.OccupantOption = Common_Objects.LabelSetting.OwnerOptions.MailingAddress
            Else
                mLabelSet.OccupantOption = Common_Objects.LabelSetting.OwnerOptions.UnitAddress
            End If
        Else
            mLabelSet.ShowResident = False
        End If
        mLabelSet.ClientContacts = chkClientContacts.Checked
        If chkClientContacts.Checked Then
            If rAllClientContacts.Checked Then
                mLabelSet.ClientContactOption = Common_Objects.LabelSetting.ClientContactOptions.AllClientContacts
                mLabelSet.ClientContactGroupID = 0
            Else
                If cboClientContactTypes.SelectedItem Is Nothing Then
                    MsgBox("Based on the options you have chosen, you must select a client contact type to generate labels.", vbInformation + vbOKOnly, AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    mLabelSet.ClientContactOption = Common_Objects.LabelSetting.ClientContactOptions.SpecificContactTypes
                    mLabelSet.ClientContactGroupID = AlmeVo.xNullFunctions.iNull(DirectCast(cboClientContactTypes.SelectedItem, Common_Objects.ListItem).Value, 0, True)
                End If
            End If
        Else
            mLabelSet.ClientContactOption = Common_Objects.LabelSetting.ClientContactOptions.AllClientContacts
            mLabelSet.ClientContactGroupID = 0
        End If

        ' This can only be True when client contacts are checked, because
        ' chkClientContacts_CheckedChanged clears it otherwise.
        mLabelSet.IncludeExpriredContacts = chkIncludeExpiredContacts.Checked

        If ValidateFormat(txtFormat.Text) = True Then
            mLabelSet.Format = txtFormat.Text
            ' The combo indexes are cast straight to the enums, so the combo item order must match
            ' the enum order; with no selection the index is -1.
            mLabelSet.CountryOption = CType(cboCountryOptions.SelectedIndex, Common_Objects.LabelSetting.CountryOptions)
            mLabelSet.TextCase = CType(cboCases.SelectedIndex, Common_Objects.LabelSetting.TextCases)
            mLabelSet.FontSize = Convert.ToInt32(nudFontSize.Value)
            mLabelSet.SortByIndex = cboSort.SelectedIndex
            mLabelSet.OmitEmail = chkOmitEmail.Checked
            mLabelSet.ThirdParty = chkThirdParty.Checked
            ' This is the only place bExcludeEmail changes, and it runs only on a successful Next.
            bExcludeEmail = chkOmitEmail.Checked
            SaveSettings()
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Unchecking also clears the expired-contacts box, so it cannot be saved as True while
    ''' contacts are excluded.
    ''' </summary>
    Private Sub chkClientContacts_CheckedChanged(sender As Object, e As EventArgs) Handles chkClientContacts.CheckedChanged
        pnlClientContacts.Enabled = chkClientContacts.Checked
        chkIncludeExpiredContacts.Enabled = chkClientContacts.Checked
        If chkClientContacts.Checked = False Then
            chkIncludeExpiredContacts.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The group combo is usable only while the specific-types option is chosen.
    ''' </summary>
    Private Sub rSelectedClientContacts_CheckedChanged(sender As Object, e As EventArgs) Handles rSelectedClientContacts.CheckedChanged
        cboClientContactTypes.Enabled = rSelectedClientContacts.Checked
    End Sub

    ''' <summary>
    ''' Each insert item is disabled once its bracketed code is already in the template (compared
    ''' case-insensitively), so the menu offers each code once; a code typed twice by hand still
    ''' passes ValidateFormat.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        AccountNumberToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[accountnumber]")
        Address1ToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[address1]")
        Address2ToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[address2]")
        CityToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[city]")
        CountryToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[country]")
        DisplayNameToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[displayname]")
        LotNumberToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[lotnumber]")
        ParcelNumberToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[parcelnumber]")
        StateToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[state]")
        UnitNumberToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[unitnumber]")
        ZipCodeToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[zipcode]")
        InCareOfToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[incareof]")
        ClientCodeToolStripMenuItem.Enabled = Not txtFormat.Text.ToLower.Contains("[clientcode]")
    End Sub

    ''' <summary>
    ''' Replaces the selected text, or inserts at the caret when nothing is selected, with the code:
    ''' for text "AB" with the caret at 1 and no selection, the result is "A[AccountNumber]B". The
    ''' other insert handlers below follow the same pattern with their own code.
    ''' </summary>
    Private Sub AccountNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountNumberToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[AccountNumber]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub Address1ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Address1ToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[Address1]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub Address2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Address2ToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[Address2]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub CityToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CityToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[City]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub CountryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CountryToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[Country]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub DisplayNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DisplayNameToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[DisplayName]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub LotNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LotNumberToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[LotNumber]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub ParcelNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ParcelNumberToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[ParcelNumber]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub StateToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StateToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[State]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub UnitNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnitNumberToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[UnitNumber]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub ZipCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ZipCodeToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[ZipCode]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub ClientCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClientCodeToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[ClientCode]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    Private Sub InCareOfToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InCareOfToolStripMenuItem.Click
        txtFormat.Text = txtFormat.Text.Substring(0, txtFormat.SelectionStart) & "[InCareOf]" & txtFormat.Text.Substring(txtFormat.SelectionStart + txtFormat.SelectionLength)
    End Sub

    ''' <summary>
    ''' Repaints the gradient over the whole client area on each Paint event.
    ''' </summary>
    Private Sub frmSelectAddressLabelOptions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Both help icons pass themselves as sender so the tooltip is shown for the icon that was
    ''' clicked.
    ''' </summary>
    Private Sub pbHelpEmailSettings_Click(sender As Object, e As EventArgs) Handles pbHelpEmailSettings.Click
        Call ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
    Private Sub pbHelpChooseLabels_Click(sender As Object, e As EventArgs) Handles pbHelpChooseLabels.Click
        Call ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
