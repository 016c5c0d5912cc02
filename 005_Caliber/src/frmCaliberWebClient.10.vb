' Loads and saves client-level settings on the client form: login credentials for contacts, the
' invoice settings dialog, email notification options, payment provider checkboxes and directory
' listing display options. The credential handlers read rows with DT.SelectFill, pass each plain
' password through ENCRYPT64, then write it back one row at a time with DT.ExecuteSQL, collecting
' per-row errors instead of stopping. The directory listing methods copy option objects into many
' checkboxes. They set the shared bIsLoading flag to True while doing so and restore its earlier
' value afterwards. That way, CheckedChanged events raised by these programmatic changes run while
' the flag is set. LoadDirectoryListingOptions resets the contact group combo to its first item,
' which in turn drives cboDLContactGroups_SelectedIndexChanged to load that group's options.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraNavBar
Imports APVBCheckPrinting

Imports AlmeVo
Imports System.Data.OleDb
Imports AutoUpdaterDotNET
Imports Common_Objects
Imports ControlsLib.Values
Imports CaliberControls
Imports Validation.Library
Imports DevExpress.Utils

Partial Public Class frmCaliberWebClient
    Inherits XtraForm

#Region "Password Generation"
    ''' <summary>
    ''' For every row GetContactsWithoutUIDPWDs returns, the Password column is encrypted with
    ''' ENCRYPT64 and sent with the Username to SetContactLogin. A failing row does not stop the
    ''' loop: its username and error are appended to sFailures on a new line, so the final message
    ''' lists each failure separately.
    ''' </summary>
    Private Sub btnGenerateUIDPWD_Click(sender As Object, e As EventArgs) Handles btnGenerateUIDPWD.Click
        Dim ds As New DataSet, sError As String = "", sSQL As String = ""

        ' The wait cursor covers the whole row loop; both branches below restore the default
        ' cursor before showing any message box.
        Me.Cursor = Cursors.WaitCursor
        Cursor.Show()

        ' The client ID comes from gCore.CurrentClient here, while the directory listing code
        ' below uses curClient.
        sSQL = "EXEC GetContactsWithoutUIDPWDs " & xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1, True)
        If DT.SelectFill(sSQL, "Contacts", ds, sError) Then
            Dim sFailures As String = ""
            For Each contact As DataRow In ds.Tables("Contacts").Rows
                Dim encryptedPW As String = ""
                encryptedPW = SharedObjects.Functions.ENCRYPT64(xNullFunctions.sNull(contact("Password"), 0, True))
                sSQL = "EXEC SetContactLogin " & xNullFunctions.iNull(contact("ContactID"), 0, True) & ", " &
                        xNullFunctions.sNull(xNullFunctions.sNull(contact("Username"), 0, True), 1, True) & ", " &
                        xNullFunctions.sNull(encryptedPW, 1, True)
                ' sError is cleared before each call, so the check after ExecuteSQL sees only this
                ' row's error and never a leftover from the previous row.
                sError = ""
                DT.ExecuteSQL(sSQL, sError, Nothing)
                If sError <> "" Then sFailures &= vbCrLf & xNullFunctions.sNull(contact("Username"), 0, True) & ":  " & sError
            Next

            Me.Cursor = Cursors.Default
            Cursor.Show()
            If sFailures <> "" Then
                MsgBox("Some usernames and passwords could not be generated:" & sFailures, MsgBoxStyle.Exclamation, "Failure")
            Else
                MsgBox("Usernames and passwords have been generated.", MsgBoxStyle.Information, "Success")
            End If
        Else
            Me.Cursor = Cursors.Default
            Cursor.Show()
            MsgBox("Generation of usernames and passwords failed for the following reason:  " & sError, MsgBoxStyle.Exclamation, "Failure")
        End If
    End Sub
    ''' <summary>
    ''' Asks for confirmation twice. The first question is Yes/No; the second is Yes/No/Cancel and
    ''' picks the source procedure. Yes re-encrypts every login for the client, No only logins with
    ''' a username but a blank password, and Cancel or closing leaves without changes. Each returned
    ''' row's Password is then encrypted and written to Logins by LoginID.
    ''' </summary>
    Private Sub btnOverwritePasswords_Click(sender As Object, e As EventArgs) Handles btnOverwritePasswords.Click
        If MsgBox("This action will overwrite existing passwords for all contact records for this client.  Are you sure you want to do this?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "WARNING: Data Will Be Overwritten") = MsgBoxResult.Yes Then
            Dim ds As New DataSet, sError As String = "", nClientID As Integer = gCore.CurrentClient.ClientID, sSQL As String = ""

            Dim sBlanksOnly As MsgBoxResult = MsgBox("Do you want to overwrite all passwords or only ones that have a username but the password is blank?" & vbCrLf & vbCrLf & "Click 'Yes' to overwrite all passwords.", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "Overwrite All Passwords")

            ' Despite its name, a Yes in sBlanksOnly selects all logins, and No selects the
            ' blank-password subset.
            If sBlanksOnly = MsgBoxResult.Yes Then
                sSQL = "EXEC DIAG_GetAllLoginsForClientID " & xNullFunctions.iNull(nClientID, 1, True)
            ElseIf sBlanksOnly = MsgBoxResult.No Then
                sSQL = "EXEC DIAG_GetLoginsWithBlankPasswords " & xNullFunctions.iNull(nClientID, 1, True)
            Else
                Exit Sub
            End If

            If DT.SelectFill(sSQL, "P", ds, sError) Then
                ' nUpdated counts only rows whose ExecuteSQL left sError empty. For example, 5
                ' rows with one failure report "4 records updated" followed by the failed LoginID
                ' and its error.
                Dim nUpdated As Integer = 0, sFailures As String = ""
                For Each p As DataRow In ds.Tables("P").Rows
                    Dim nLoginID As Integer = xNullFunctions.iNull(p("LoginID"), 0, True)
                    Dim sEncryptedPW As String = SharedObjects.Functions.ENCRYPT64(xNullFunctions.sNull(p("Password"), 0, True))

                    sSQL = "UPDATE Logins" &
                            " SET Password = " & xNullFunctions.sNull(sEncryptedPW, 1, True) &
                            " WHERE LoginID = " & xNullFunctions.iNull(nLoginID, 1, True)
                    ' Reset per row for the same reason as in the generate handler: a success must
                    ' leave sError empty for the count to rise.
                    sError = ""
                    DT.ExecuteSQL(sSQL, sError, Nothing)
                    If sError = "" Then nUpdated += 1 Else sFailures &= vbCrLf & "LoginID " & nLoginID & ":  " & sError
                Next

                ' IIf picks the singular "record" only when nUpdated is exactly 1, so 0 or 2 give
                ' "records". The failure list is added only when sFailures is non-empty.
                MsgBox("Password update is completed.  " & nUpdated & " record" & IIf(nUpdated = 1, "", "s") & " updated." & IIf(sFailures = "", "", vbCrLf & vbCrLf & "The following updates failed:" & sFailures), MsgBoxStyle.Information, "Passwords Updated")
            Else
                MsgBox("Password update failed for the following reason:  " & sError, MsgBoxStyle.Exclamation, "Failure")
            End If
        End If
    End Sub
#End Region

#Region "Payment Options"
    ''' <summary>
    ''' Does nothing when ccSettings is Nothing. Otherwise it opens the invoice settings dialog on
    ''' ccSettings.CaliberWebInvoiceSettings with the form's read-only state. Save is called only
    ''' when the dialog returns OK and the form is not read-only. The dialog is disposed whichever
    ''' button closed it.
    ''' </summary>
    Private Sub btnInvoiceSettings_Click(sender As Object, e As EventArgs) Handles btnInvoiceSettings.Click
        If ccSettings Is Nothing Then Exit Sub

        With ccSettings
            Dim frm As New frmCaliberWebInvoiceSettings(.CaliberWebInvoiceSettings, bReadOnly)

            Dim sError As String = ""

            If frm.ShowDialog() = DialogResult.OK Then
                If Not bReadOnly Then
                    ccSettings.Save(sError)
                    If sError <> "" Then MsgBox("Saving the invoice settings failed for the following reason:  " & sError, MsgBoxStyle.Exclamation, "Failure")
                End If
            End If
            frm.Dispose()
        End With
    End Sub
#End Region

#Region "Emails"
    ''' <summary>
    ''' Setting Checked in code, as btnUseGlobalEmailSettings does, also fires this handler, so the
    ''' panel follows the copied value.
    ''' </summary>
    Private Sub chkSendEmail_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendEmail.CheckedChanged
        pnlEmail.Enabled = chkSendEmail.Checked
    End Sub
    Private Sub chkEmailOther_CheckedChanged(sender As Object, e As EventArgs) Handles chkEmailOther.CheckedChanged
        txtEmail.Enabled = chkEmailOther.Checked
    End Sub
    ''' <summary>
    ''' Copies gblSettings into the email controls. When global SendEmail is off, the manager and
    ''' other boxes are cleared and the address emptied, whatever the other global values hold. The
    ''' address is copied only when EmailOther is True, so a stale address never stays in the box.
    ''' </summary>
    Private Sub btnUseGlobalEmailSettings_Click(sender As Object, e As EventArgs) Handles btnUseGlobalEmailSettings.Click
        With gblSettings
            chkSendEmail.Checked = .SendEmail

            If .SendEmail Then
                chkEmailManager.Checked = .EmailManager
                chkEmailOther.Checked = .EmailOther

                If .EmailOther Then
                    txtEmail.Text = .Email
                Else
                    txtEmail.Text = ""
                End If
            Else
                chkEmailManager.Checked = False
                chkEmailOther.Checked = False
                txtEmail.Text = ""
            End If
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Redraws the gradient over the whole client area on every paint of the form.
    ''' </summary>
    Private Sub frmCaliberWebClient_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
    ''' <summary>
    ''' Shared by both radio buttons. Every CheckBox that is a direct child of tpPaymentOptions is
    ''' enabled only when rSelectedProviders is checked and the form is not read-only. Checkboxes
    ''' inside nested containers are not in this Controls collection and are left alone.
    ''' </summary>
    Private Sub rSelectedProviders_CheckedChanged(sender As Object, e As EventArgs) Handles rPONone.CheckedChanged, rSelectedProviders.CheckedChanged
        For Each ctrl As Control In tpPaymentOptions.Controls
            If TypeOf (ctrl) Is CheckBox Then
                CType(ctrl, CheckBox).Enabled = rSelectedProviders.Checked And Not bReadOnly
            End If
        Next
    End Sub
    ''' <summary>
    ''' Only ever enables the checkbox; nothing in this handler disables it again.
    ''' </summary>
    Private Sub btnEnableCheckbox_Click(sender As Object, e As EventArgs) Handles btnEnableCheckbox.Click
        chkUseCaliberWeb2.Enabled = True
    End Sub

#Region "Directory Listing Options"
    ''' <summary>
    ''' Loads the client's contact directory options with type 24 and group 0. If several rows come
    ''' back, the last one wins. With no row or a failed query, a default
    ''' DirectoryListingContactOptions object is used. bIsLoading is restored to its earlier value
    ''' rather than to False, so a nested load keeps an outer load's flag set.
    ''' </summary>
    Private Sub LoadDirectoryListingOptions()
        Dim sError As String = "", ds As New DataSet(), bWasLoading As Boolean = bIsLoading, sSQL As String = ""

        bIsLoading = True

        ' Cleared first so an object from an earlier load is not reused when the query returns no
        ' row.
        dloContact = Nothing
        ' Changing SelectedIndex raises cboDLContactGroups_SelectedIndexChanged, which loads the
        ' first group's options while bIsLoading is already True.
        If cboDLContactGroups.Items.Count > 0 Then
            cboDLContactGroups.SelectedIndex = 0
        End If

        sSQL = "EXEC LoadDirectoryListingOptions " & xNullFunctions.iNull(curClient.ClientID, 1, True) & ", 24, 0"
        If DT.SelectFill(sSQL, "C", ds, sError) Then
            For Each rC As DataRow In ds.Tables("C").Rows
                dloContact = New DirectoryListingOption(rC)
            Next
        End If

        If dloContact Is Nothing Then
            dloContact = New DirectoryListingOption(AlmeVo.Enums.ObjectTypes.DirectoryListingContactOptions)
        End If

        With dloContact
            ' A ClientID of 0 marks an object not tied to a client yet; it gets OptionID 0 and the
            ' current client's ID.
            If .ClientID = 0 Then
                .OptionID = 0
                .ClientID = curClient.ClientID
            End If

            chkDLC.Checked = .Show

            chkDLCName.Checked = .Name
            If .NameFirstLast Then
                rDLCFL.Checked = True
            Else
                rDLCLF.Checked = True
            End If
            chkDLCPrimaryOwner.Checked = .PrimaryOwner
            chkDLCAllOtherOwners.Checked = .AllOtherOwners
            chkDLCPrimaryOccupant.Checked = .PrimaryOccupant
            chkDLCAllOtherOccupants.Checked = .AllOtherOccupants
            chkDLCThirdParties.Checked = .ThirdParties
            chkDLCSplitSpouse.Checked = .SplitSpouse

            chkDLCUnitAddress.Checked = .UnitAddress
            chkDLCUnitAddress1.Checked = .UnitAddress1
            chkDLCUnitAddress2.Checked = .UnitAddress2
            chkDLCUnitUnitNumber.Checked = .UnitUnitNumber
            chkDLCUnitLotNumber.Checked = .UnitLotNumber
            chkDLCUnitCity.Checked = .UnitCity
            chkDLCUnitState.Checked = .UnitState
            chkDLCUnitZipCode.Checked = .UnitZipCode
            chkDLCUnitCountry.Checked = .UnitCountry
            chkDLCUnitOneLine.Checked = .UnitAddressOneLine

            chkDLCMailingAddress.Checked = .MailingAddress
            chkDLCMailingAddress1.Checked = .MailingAddress1
            chkDLCMailingAddress2.Checked = .MailingAddress2
            chkDLCMailingUnitNumber.Checked = .MailingUnitNumber
            chkDLCMailingCity.Checked = .MailingCity
            chkDLCMailingState.Checked = .MailingState
            chkDLCMailingZipCode.Checked = .MailingZipCode
            chkDLCMailingCountry.Checked = .MailingCountry
            chkDLCMailingOneLine.Checked = .MailingAddressOneLine

            chkDLCPhone.Checked = .Phone
            chkDLCEmail.Checked = .Email
            chkDLCOwnersCanView.Checked = .OwnersCanView

            ' ColumnOrder is pipe-delimited, and each segment becomes one list item in the same
            ' order. For example, "Name|Phone|Email" gives three items.
            Dim sColumns() As String = .ColumnOrder.Split("|"c)
            lstDLCOrder.Items.Clear()
            For Each s As String In sColumns
                lstDLCOrder.Items.Add(s)
            Next

            If .OrderBy <> "" Then
                Dim asOrderBy() As String = .OrderBy.Split("|"c)
                ' OrderBy segments map by 1-based position to combos named cboCOrderBy1,
                ' cboCOrderBy2 and so on. For example, "LastName|City" loads LastName into
                ' cboCOrderBy1 and City into cboCOrderBy2. Find searches nested children, and
                ' segments with no matching combo are skipped. An empty OrderBy loads only
                ' cboCOrderBy1, with "".
                For i As Integer = 1 To asOrderBy.Length
                    Dim sOrderBy As String = asOrderBy(i - 1)

                    Dim aOrderByControl() As Control = pnlDLC.Controls.Find("cboCOrderBy" & i, True)
                    If aOrderByControl.Length > 0 Then
                        Dim cboCOrderBy As ControlsLib.BMComboBox = aOrderByControl(0)
                        LoadOrderOptions(cboCOrderBy, sOrderBy)
                    End If
                Next
            Else
                LoadOrderOptions(cboCOrderBy1, "")
            End If
        End With
        bIsLoading = bWasLoading
    End Sub

    ''' <summary>
    ''' Finds the entry in listClientContactDLO whose ClientContactGroupID matches the selected
    ''' item's Value. If no entry matches, curDLOClientContact keeps what it held before. An entry
    ''' not yet loaded is replaced by a new object built from the type 25 query for that group,
    ''' carrying over the group name and taking the ID from the selected item.
    ''' </summary>
    Private Sub cboDLContactGroups_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboDLContactGroups.SelectedIndexChanged
        Dim sError As String = "", ds As New DataSet(), bWasLoading As Boolean = bIsLoading, sSQL As String = ""

        bIsLoading = True

        If cboDLContactGroups.SelectedItem IsNot Nothing Then
            For Each cc In listClientContactDLO
                If cc.ClientContactGroupID = CType(cboDLContactGroups.SelectedItem, ListItem).Value Then
                    curDLOClientContact = cc
                    Exit For
                End If
            Next

            If curDLOClientContact.IsLoaded = False Then
                sSQL = "EXEC LoadDirectoryListingOptions " & xNullFunctions.iNull(curClient.ClientID, 1, True) & ", 25, " & xNullFunctions.iNull(curDLOClientContact.ClientContactGroupID, 1, True)
                If DT.SelectFill(sSQL, "CC", ds, sError) Then
                    ' If the query returns several rows, the last one becomes curDLOClientContact;
                    ' with no rows, the list entry stays current.
                    For Each rCC As DataRow In ds.Tables("CC").Rows
                        Dim c As New ClientContactDirectoryListingOption(rCC)
                        c.ClientContactGroupName = curDLOClientContact.ClientContactGroupName
                        c.ClientContactGroupID = CInt(CType(cboDLContactGroups.SelectedItem, ListItem).Value)
                        curDLOClientContact = c
                    Next
                End If
            End If

            ' Fallback to a default client contact option object when nothing above produced one.
            If curDLOClientContact Is Nothing Then
                curDLOClientContact = New ClientContactDirectoryListingOption(AlmeVo.Enums.ObjectTypes.DirectoryListingClientContactOptions)
            End If

            With curDLOClientContact
                If .ClientID = 0 Then
                    .OptionID = 0
                    .ClientID = curClient.ClientID
                End If

                chkDLCC.Checked = .Show

                chkDLCCName.Checked = .Name
                chkCWLayout.Checked = .CWLayout

                chkDLCCAddress.Checked = .UnitAddress
                chkDLCCAddress1.Checked = .UnitAddress1
                chkDLCCAddress2.Checked = .UnitAddress2
                chkDLCCUnitNumber.Checked = .UnitUnitNumber
                ' The lot number box is always cleared here rather than read from the option
                ' object.
                chkDLCCLotNumber.Checked = False
                chkDLCCCity.Checked = .UnitCity
                chkDLCCState.Checked = .UnitState
                chkDLCCZipCode.Checked = .UnitZipCode
                chkDLCCCountry.Checked = .UnitCountry
                chkDLCCOneLine.Checked = .UnitAddressOneLine

                chkDLCCTitle.Checked = .Title
                chkDLCCStart.Checked = .StartDate
                chkDLCCEnd.Checked = .EndDate
                chkDLCCDateRange.Checked = .DateRange

                chkDLCCPhone.Checked = .Phone
                chkDLCCEmail.Checked = .Email
                chkDLCCPhoto.Checked = .Photo
                chkDLCCOwnersCanView.Checked = .OwnersCanView

                Dim sColumns() As String = .ColumnOrder.Split("|"c)
                lstDLCCOrder.Items.Clear()
                For Each s As String In sColumns
                    lstDLCCOrder.Items.Add(s)
                Next

                If .OrderBy <> "" Then
                    Dim asOrderBy() As String = .OrderBy.Split("|"c)
                    ' Same positional mapping as the contact options, using cboCCOrderBy1,
                    ' cboCCOrderBy2 and so on inside pnlDLCC.
                    For i As Integer = 1 To asOrderBy.Length
                        Dim sOrderBy As String = asOrderBy(i - 1)

                        Dim aOrderByControl() As Control = pnlDLCC.Controls.Find("cboCCOrderBy" & i, True)
                        If aOrderByControl.Length > 0 Then
                            Dim cboCCOrderBy As ControlsLib.BMComboBox = aOrderByControl(0)
                            LoadOrderOptions(cboCCOrderBy, sOrderBy)
                        End If
                    Next
                Else
                    LoadOrderOptions(cboCCOrderBy1, "")
                End If

                ' The date range option is shown only when both the start and end date options are
                ' on.
                chkDLCCDateRange.Visible = .StartDate And .EndDate
            End With

            pnlDLCC.Refresh()
        End If

        bIsLoading = bWasLoading
    End Sub

    ''' <summary>
    ''' Unchecking the address box disables its panel and clears each sub-checkbox with bIsLoading
    ''' set True around the changes. Checking it again only re-enables the panel; the sub-boxes stay
    ''' cleared.
    ''' </summary>
    Private Sub chkDLCCAddress_CheckedChanged(sender As Object, e As EventArgs) Handles chkDLCCAddress.CheckedChanged
        pnlDLCCAddress.Enabled = chkDLCCAddress.Checked
        If Not pnlDLCCAddress.Enabled Then
            Dim bWasLoading As Boolean = bIsLoading

            bIsLoading = True
            chkDLCCAddress1.Checked = False
            chkDLCCAddress2.Checked = False
            chkDLCCUnitNumber.Checked = False
            chkDLCCLotNumber.Checked = False
            chkDLCCCity.Checked = False
            chkDLCCState.Checked = False
            chkDLCCZipCode.Checked = False
            chkDLCCCountry.Checked = False
            chkDLCCOneLine.Checked = False

            bIsLoading = bWasLoading
        End If
    End Sub
    ''' <summary>
    ''' Same pattern for the contact unit address: disabling clears all nine sub-options, and
    ''' re-checking restores none of them.
    ''' </summary>
    Private Sub chkDLCUnitAddress_CheckedChanged(sender As Object, e As EventArgs) Handles chkDLCUnitAddress.CheckedChanged
        pnlDLCUnitAddress.Enabled = chkDLCUnitAddress.Checked
        If Not pnlDLCUnitAddress.Enabled Then
            Dim bWasLoading As Boolean = bIsLoading

            bIsLoading = True
            chkDLCUnitAddress1.Checked = False
            chkDLCUnitAddress2.Checked = False
            chkDLCUnitUnitNumber.Checked = False
            chkDLCUnitLotNumber.Checked = False
            chkDLCUnitCity.Checked = False
            chkDLCUnitState.Checked = False
            chkDLCUnitZipCode.Checked = False
            chkDLCUnitCountry.Checked = False
            chkDLCUnitOneLine.Checked = False
            bIsLoading = bWasLoading
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for the mailing address. This group has no lot number option, so eight
    ''' sub-checkboxes are cleared.
    ''' </summary>
    Private Sub chkDLCMailingAddress_CheckedChanged(sender As Object, e As EventArgs) Handles chkDLCMailingAddress.CheckedChanged
        pnlDLCMailingAddress.Enabled = chkDLCMailingAddress.Checked
        If Not pnlDLCMailingAddress.Enabled Then
            Dim bWasLoading As Boolean = bIsLoading

            bIsLoading = True
            chkDLCMailingAddress1.Checked = False
            chkDLCMailingAddress2.Checked = False
            chkDLCMailingUnitNumber.Checked = False
            chkDLCMailingCity.Checked = False
            chkDLCMailingState.Checked = False
            chkDLCMailingZipCode.Checked = False
            chkDLCMailingCountry.Checked = False
            chkDLCMailingOneLine.Checked = False
            bIsLoading = bWasLoading
        End If
    End Sub
#End Region

End Class
