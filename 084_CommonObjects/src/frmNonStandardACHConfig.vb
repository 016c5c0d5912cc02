' Dialog for choosing per-bank overrides of the ACH file header (record type 1) fields: the file
' ID modifier, the immediate destination and origin with their names, and the reference code. The
' constructor fills each field with a default from the bank and the management company name. It
' then replaces that default with any stored override and ticks the field's checkbox. Each
' checkbox enables its own editor, and any edit rebuilds a 94-character preview of the header in
' lblOutput. NSSettings writes the checkbox and editor states into the settings list it was given,
' reading the controls at the moment it is called.
Imports SharedObjects

Public Class frmNonStandardACHConfig

    ''' <summary>
    ''' Supplies the default routing numbers and name, and the BankID given to any setting that
    ''' NSSettings has to create.
    ''' </summary>
    Private mBank As Bank = Nothing
    ''' <summary>
    ''' Settings passed in. NSSettings adds to and edits this object's NSSettings list in place and
    ''' returns that same list.
    ''' </summary>
    Private mNSACH As NonStandardACHSettings


    ''' <summary>
    ''' b provides defaults, mgmtcoName is the default origin name, and nsach holds stored
    ''' overrides. The constructor only reads nsach; NSSettings later changes it.
    ''' </summary>
    Public Sub New(ByVal b As Bank, ByVal mgmtcoName As String, ByVal nsach As NonStandardACHSettings)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        mBank = b

        ' Offers the letters A to Z (Chr 65 to 90) followed by the digits 1 to 9 as file ID
        ' modifiers, 35 choices in all, with A as the default.
        For i As Integer = 0 To 25
            cmbFileModifier.Properties.Items.Add(Chr(65 + i))
        Next

        For i As Integer = 1 To 9
            cmbFileModifier.Properties.Items.Add(i.ToString)
        Next

        cmbFileModifier.EditValue = "A"
        txtImmedDest.EditValue = b.DepositRoutingNumber
        ' Destination defaults to the bank's alternate destination routing number, or to its check
        ' routing number when the alternate is an empty string. This replaces the value set on the
        ' line before.
        txtImmedDest.EditValue = IIf(mBank.AlternateDestinationRoutingNumber = "", mBank.CheckRoutingNumber, mBank.AlternateDestinationRoutingNumber)

        txtImmedDestName.EditValue = mBank.Name
        txtImmedOrigin.EditValue = mBank.CheckRoutingNumber
        txtImmedOriginName.EditValue = mgmtcoName
        txtRefCode.EditValue = ""

        mNSACH = nsach

        ' Each stored override ticks its checkbox and replaces the default in its editor. A
        ' setting type not handled here leaves its field at the default, and if two settings share
        ' a type the later one's value wins.
        For Each nsa As NonStandardACHSetting In nsach.NSSettings
            Select Case nsa.SettingType
                Case NonStandardACHSettings.SettingType.R1FileModifier
                    chkFM.Checked = True
                    cmbFileModifier.EditValue = nsa.OverrideValue
                Case NonStandardACHSettings.SettingType.R1ImmedDest
                    chkID.Checked = True
                    txtImmedDest.Text = nsa.OverrideValue
                Case NonStandardACHSettings.SettingType.R1ImmedDestName
                    chkIDN.Checked = True
                    txtImmedDestName.Text = nsa.OverrideValue
                Case NonStandardACHSettings.SettingType.R1ImmedOrig
                    chkIO.Checked = True
                    txtImmedOrigin.Text = nsa.OverrideValue
                Case NonStandardACHSettings.SettingType.R1ImmedOrigName
                    chkION.Checked = True
                    txtImmedOriginName.Text = nsa.OverrideValue
                Case NonStandardACHSettings.SettingType.R1RefCode
                    chkRC.Checked = True
                    txtRefCode.Text = nsa.OverrideValue
            End Select
        Next


    End Sub
    ''' <summary>
    ''' Getter with side effects: it first makes sure the list holds a setting of each of the six
    ''' types, then writes the current control state into every setting. Missing types are added on
    ''' the first call, so a later call adds none and only rewrites values.
    ''' </summary>
    Public ReadOnly Property NSSettings As List(Of NonStandardACHSetting)
        Get
            Dim hasID As Boolean = False
            Dim hasIO As Boolean = False
            Dim hasFM As Boolean = False
            Dim hasIDN As Boolean = False
            Dim hasION As Boolean = False
            Dim hasRC As Boolean = False

            Dim nssID As NonStandardACHSetting

            ' Records which of the six types already exist, so that only the missing ones are
            ' created below.
            For Each StdSetting In mNSACH.NSSettings

                Select Case StdSetting.SettingType
                    Case NonStandardACHSettings.SettingType.R1FileModifier
                        hasFM = True
                    Case NonStandardACHSettings.SettingType.R1ImmedDest
                        hasID = True
                    Case NonStandardACHSettings.SettingType.R1ImmedDestName
                        hasIDN = True
                    Case NonStandardACHSettings.SettingType.R1ImmedOrig
                        hasIO = True
                    Case NonStandardACHSettings.SettingType.R1ImmedOrigName
                        hasION = True
                    Case NonStandardACHSettings.SettingType.R1RefCode
                        hasRC = True
                End Select

            Next

            ' Each missing type gets a new setting tied to the bank; the loop that follows gives
            ' it a value or a deletion mark.
            If Not hasID Then
                nssID = New NonStandardACHSetting(mBank.BankID)
                nssID.SettingType = NonStandardACHSettings.SettingType.R1ImmedDest
                mNSACH.NSSettings.Add(nssID)
            End If
            If Not hasFM Then
                nssID = New NonStandardACHSetting(mBank.BankID)
                nssID.SettingType = NonStandardACHSettings.SettingType.R1FileModifier
                mNSACH.NSSettings.Add(nssID)
            End If
            If Not hasIDN Then
                nssID = New NonStandardACHSetting(mBank.BankID)
                nssID.SettingType = NonStandardACHSettings.SettingType.R1ImmedDestName
                mNSACH.NSSettings.Add(nssID)
            End If
            If Not hasIO Then
                nssID = New NonStandardACHSetting(mBank.BankID)
                nssID.SettingType = NonStandardACHSettings.SettingType.R1ImmedOrig
                mNSACH.NSSettings.Add(nssID)
            End If
            If Not hasION Then
                nssID = New NonStandardACHSetting(mBank.BankID)
                nssID.SettingType = NonStandardACHSettings.SettingType.R1ImmedOrigName
                mNSACH.NSSettings.Add(nssID)
            End If
            If Not hasRC Then
                nssID = New NonStandardACHSetting(mBank.BankID)
                nssID.SettingType = NonStandardACHSettings.SettingType.R1RefCode
                mNSACH.NSSettings.Add(nssID)
            End If

            ' A ticked checkbox copies its editor's value, trimmed, into every setting of that
            ' type. An unticked one marks those settings IsDeleted instead of removing them, so
            ' stored and newly created settings are treated alike. The file modifier takes the
            ' combo's SelectedItem rather than trimmed text.
            For Each mStdSetting In mNSACH.NSSettings
                Select Case mStdSetting.SettingType
                    Case NonStandardACHSettings.SettingType.R1FileModifier
                        If chkFM.Checked Then
                            mStdSetting.OverrideValue = cmbFileModifier.SelectedItem
                        Else
                            mStdSetting.IsDeleted = True
                        End If

                    Case NonStandardACHSettings.SettingType.R1ImmedDest
                        If chkID.Checked Then
                            mStdSetting.OverrideValue = txtImmedDest.Text.Trim
                        Else
                            mStdSetting.IsDeleted = True
                        End If
                    Case NonStandardACHSettings.SettingType.R1ImmedDestName
                        If chkIDN.Checked Then
                            mStdSetting.OverrideValue = txtImmedDestName.Text.Trim
                        Else
                            mStdSetting.IsDeleted = True
                        End If
                    Case NonStandardACHSettings.SettingType.R1ImmedOrig
                        If chkIO.Checked Then
                            mStdSetting.OverrideValue = txtImmedOrigin.Text.Trim
                        Else
                            mStdSetting.IsDeleted = True
                        End If
                    Case NonStandardACHSettings.SettingType.R1ImmedOrigName
                        If chkION.Checked Then
                            mStdSetting.OverrideValue = txtImmedOriginName.Text.Trim
                        Else
                            mStdSetting.IsDeleted = True
                        End If
                    Case NonStandardACHSettings.SettingType.R1RefCode
                        If chkRC.Checked Then
                            mStdSetting.OverrideValue = txtRefCode.Text.Trim
                        Else
                            mStdSetting.IsDeleted = True
                        End If
                End Select
            Next

            Return mNSACH.NSSettings
        End Get
    End Property
    ''' <summary>
    ''' One handler serves all five text editors, so the preview follows every keystroke, including
    ''' the text the constructor sets.
    ''' </summary>
    Private Sub txtImmedDest_TextChanged(sender As Object, e As EventArgs) Handles txtRefCode.TextChanged, txtImmedOriginName.TextChanged, txtImmedOrigin.TextChanged, txtImmedDestName.TextChanged, txtImmedDest.TextChanged
        GenerateRecord1String()
    End Sub
    Private Sub cmbFileModifier_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbFileModifier.SelectedValueChanged
        GenerateRecord1String()
    End Sub
    ''' <summary>
    ''' Builds the header record as fixed-width text and shows it in lblOutput as a preview only;
    ''' nothing is stored. Any exception is swallowed, leaving the previous preview on screen.
    ''' </summary>
    Public Sub GenerateRecord1String()
        Try
            ' The date and time are taken when the preview is built, so they change from one call
            ' to the next.
            Dim mDateTime As DateTime = DateTime.Now
            Dim tmpDate As String = ""
            Dim tmpTime As String = ""
            ParseDate(mDateTime, tmpDate, tmpTime)

            Dim ImmedDest As String = txtImmedDest.Text
            Dim ImmeOrigin As String = txtImmedOrigin.Text
            Dim Output As String = ""

            ' When each helper returns exactly its requested width, the field widths add up to 94:
            ' 1 + 2 + 10 + 10 + 6 + 4 + 1 + 3 + 2 + 1 + 23 + 23 + 8, matching the record size
            ' written later. The comment after each step names the field just appended.
            Output = "1"
            'Record Type Code
            Output = Output & "01"
            'Priority Code 2
            Output = Output & " " & Functions.PadValueLeft(ImmedDest, 9)
            'Immediate Destination 10 + 1 = 11
            If ImmeOrigin.Length <= 9 Then
                ' An origin of up to 9 characters gets a leading space like the destination. For
                ' example, 123456789 becomes a space followed by 123456789, filling the
                ' 10-character slot.
                Output = Output & " " & Functions.PadValueLeft(ImmeOrigin, 9)
            ElseIf ImmeOrigin.Length = 10 Then
                ' A 10-character origin already fills the slot and is used as typed.
                Output = Output & ImmeOrigin
            Else
                'Error The immediate origin value must be 9 characters or less.
                Output = Output & Functions.PadValueLeft(ImmeOrigin, 10)
            End If

            'Immediate Origin 10
            Output = Output & tmpDate
            'Date 6
            Output = Output & tmpTime
            'Time 4

            If Not cmbFileModifier.SelectedItem Is Nothing Then
                ' Uses the chosen modifier, falling back to A when nothing is selected.
                Output = Output & Functions.PadValueLeftSpace(cmbFileModifier.SelectedItem, 1)
            Else
                Output = Output & Functions.PadValueLeftSpace("A", 1)
            End If
            'File ID Modifier 1
            Output = Output & "094"
            'Record Size 3
            Output = Output & "10"
            'Blocking Factor 2
            Output = Output & "1"
            'Format Version Code = 1
            Output = Output & Functions.PadValue(txtImmedDestName.Text, 23)
            'Immediate Destination Name 23
            Output = Output & Functions.PadValue(txtImmedOriginName.Text, 23)
            ' The reference code closes the record as its last 8 characters, after the destination
            ' and origin names of 23 characters each.
            Output = Output & Functions.PadValue(txtRefCode.Text, 8)
            lblOutput.Text = Output
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Turns the time into YYMMDD and HHMM strings through the ByRef outputs, zero-padding
    ''' single-digit parts; month 3, day 9, hour 8 and minute 5 give 0309 and 0805. Substring(2)
    ''' keeps the last two digits of a four-digit year, and Hour uses a 24-hour clock. It returns
    ''' False on an exception, which GenerateRecord1String does not check.
    ''' </summary>
    Private Function ParseDate(ByVal input As DateTime, ByRef dateOutput As String, ByRef timeOutput As String) As Boolean
        Try
            Dim yr As Integer = 0
            Dim Mo As Integer = 0
            Dim dy As Integer = 0

            yr = input.Year
            Mo = input.Month
            dy = input.Day

            Dim hr As Integer = 0
            Dim mi As Integer = 0

            hr = input.Hour
            mi = input.Minute

            dateOutput = yr.ToString.Substring(2) & IIf(Mo.ToString.Length = 1, "0" & Mo.ToString, Mo.ToString) & IIf(dy.ToString.Length = 1, "0" & dy.ToString, dy.ToString)
            timeOutput = IIf(hr.ToString.Length = 1, "0" & hr.ToString, hr.ToString) & IIf(mi.ToString.Length = 1, "0" & mi.ToString, mi.ToString)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Each checkbox enables only its own editor, so an unticked field cannot be edited and
    ''' NSSettings marks it deleted.
    ''' </summary>
    Private Sub chkID_CheckedChanged(sender As Object, e As EventArgs) Handles chkID.CheckedChanged
        txtImmedDest.Enabled = chkID.Checked
    End Sub
    ''' <summary>
    ''' Handles chkIO, enabling the immediate origin editor.
    ''' </summary>
    Private Sub chkOD_CheckedChanged(sender As Object, e As EventArgs) Handles chkIO.CheckedChanged
        txtImmedOrigin.Enabled = chkIO.Checked
    End Sub
    Private Sub chkFM_CheckedChanged(sender As Object, e As EventArgs) Handles chkFM.CheckedChanged
        cmbFileModifier.Enabled = chkFM.Checked
    End Sub
    Private Sub chkIDN_CheckedChanged(sender As Object, e As EventArgs) Handles chkIDN.CheckedChanged
        txtImmedDestName.Enabled = chkIDN.Checked
    End Sub
    Private Sub chkION_CheckedChanged(sender As Object, e As EventArgs) Handles chkION.CheckedChanged
        txtImmedOriginName.Enabled = chkION.Checked
    End Sub
    Private Sub chkRC_CheckedChanged(sender As Object, e As EventArgs) Handles chkRC.CheckedChanged
        txtRefCode.Enabled = chkRC.Checked
    End Sub

    ''' <summary>
    ''' The warning appears only when at least one override is ticked. Answering No leaves the
    ''' dialog open with no result, while setting DialogResult closes a modal form.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If chkFM.Checked Or chkID.Checked Or chkIDN.Checked Or chkIO.Checked Or chkION.Checked Or chkRC.Checked Then
            If MsgBox("By making changes to ACH settings you are creating a Non-Standard ACH output, this may not conform to ACH standards.  Do you wish to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' The settings list stays unchanged only as long as the caller does not read NSSettings,
        ' since that getter is what writes the edits.
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
