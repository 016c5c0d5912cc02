' A dialog for viewing and editing the current client's web-portal permission flags for contacts
' and board members, with two buttons for bulk login maintenance. LoadForm must be called before
' the dialog is shown: it copies the ContactWebSetting and BoardWebSetting objects of
' Globals.gCore.CurrentClient onto checkboxes and can lock the form. btnSave copies the checkboxes
' back and calls Save on each object. It sets DialogResult to OK only if both saves succeed. When
' Globals.gCaliberExpress is set, neither load nor save touches the settings. The login buttons
' fetch rows through stored procedures and write each password back through ENCRYPT64, one row at
' a time.
Imports ControlsLib.ControlUtilities
Imports DevExpress.Utils
Imports AlmeVo
Public Class frmCaliberWebSettings

    Private ans As AlmeVo.Enums.AccountNumberSettings = AlmeVo.Enums.AccountNumberSettings.Global

    Dim arAPAccounts As New ArrayList
    Dim mCS As ClientCouponSetting = Nothing
    Dim mARCFDataObjects As ArrayList

    Private bReadOnly As Boolean = False
    Private bIsFirst As Boolean = True
    Private iSigCount As Integer = 0
    ''' <summary>
    ''' Starts True, is set True again at the start of LoadForm and is cleared at its end.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Public Sub LoadForm(IsReadOnly As Boolean)
        bReadOnly = IsReadOnly
        bIsLoading = True
        Dim client As Common_Objects.Client = Globals.gCore.CurrentClient
        If Not Globals.gCaliberExpress Then
            ' The settings are reloaded only when at least one of the three objects is missing.
            ' Each object is then checked on its own, so a missing one leaves its checkboxes at
            ' their designer defaults.
            If client.ContactWebSetting Is Nothing Or client.VendorWebSetting Is Nothing Or client.BoardWebSetting Is Nothing Then
                client.LoadWebSettings()
            End If
            If client.ContactWebSetting IsNot Nothing Then
                With client.ContactWebSetting
                    chkAllowUpdateAcctInfo.Checked = .AllowUpdateAcctInfo
                    chkDoNotAllowMailingAddr.Checked = .DoNotAllowMailingAddress
                    chkAlerts.Checked = .Alerts
                    chkAccounting.Checked = .Accounting
                    chkACH.Checked = .ACH
                    chkCompliance.Checked = .Compliance
                    chkMaintenance.Checked = .Maintenance
                    chkArchitectural.Checked = .Architectural
                    chkAllowMMEdit.Checked = .AllowMMEdit
                    ' This must come after chkAllowMMEdit. If setting chkAllowMMEdit changes its
                    ' value, its CheckedChanged handler may force chkNoFixedItems to True, and
                    ' this line then restores the stored value. Example: stored False/False gives
                    ' a disabled, unchecked box.
                    chkNoFixedItems.Checked = .NoFixedMMItems
                End With
            End If
            If client.VendorWebSetting IsNot Nothing Then
                With client.VendorWebSetting
                End With
            End If
            If client.BoardWebSetting IsNot Nothing Then
                With client.BoardWebSetting
                    chkBAllowUpdateAcctInfo.Checked = .AllowUpdateAcctInfo
                    chkBAlerts.Checked = .Alerts
                    chkBCompliance.Checked = .Compliance
                    chkBMaintenance.Checked = .Maintenance
                    chkBArchitectural.Checked = .Architectural
                    chkBInvoices.Checked = .Invoices
                End With
            End If
        End If
        client = Nothing
        ' btnCancel is passed along with the form. Cancel is relabelled Close and Save is hidden,
        ' so a read-only session cannot write anything.
        If bReadOnly Then
            SharedObjects.Functions.RecurseReadonlyControls(Me, btnCancel)
            btnCancel.Text = "Close"
            btnSave.Visible = False
        End If
        bIsLoading = False
    End Sub


    ''' <summary>
    ''' Returns True and leaves erMsg unchanged. btnSave still handles a False result by showing
    ''' erMsg only when it is non-empty.
    ''' </summary>
    Private Function ValidateForm(ByRef erMsg As String) As Boolean
        ValidateForm = True
    End Function

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim bPushChanges As Boolean = False
        Dim erMsg As String = ""
        If Not ValidateForm(erMsg) Then
            If erMsg <> "" Then MsgBox(erMsg, MsgBoxStyle.Information, gBrandName)
            ' Setting DialogResult to None keeps the modal dialog open so the user can correct the
            ' input.
            Me.DialogResult = DialogResult.None
            Return
        End If

        Dim client As Common_Objects.Client = Globals.gCore.CurrentClient
        If Not Globals.gCaliberExpress Then
            If client.ContactWebSetting IsNot Nothing Then
            With client.ContactWebSetting
                .AllowUpdateAcctInfo = chkAllowUpdateAcctInfo.Checked
                .DoNotAllowMailingAddress = chkDoNotAllowMailingAddr.Checked
                .Alerts = chkAlerts.Checked
                .Accounting = chkAccounting.Checked
                .ACH = chkACH.Checked
                .Compliance = chkCompliance.Checked
                .Maintenance = chkMaintenance.Checked
                .Architectural = chkArchitectural.Checked
                .AllowMMEdit = chkAllowMMEdit.Checked
                ' When Money Matters editing is off, NoFixedMMItems is stored as True whatever the
                ' checkbox shows. This matches what chkAllowMMEdit_CheckedChanged does on screen.
                If .AllowMMEdit Then
                    .NoFixedMMItems = chkNoFixedItems.Checked
                Else
                    .NoFixedMMItems = True
                End If
                ' Contact settings are saved before board settings. A failure here exits before
                ' the board settings are written, and DialogResult is left unset.
                If Not .Save(erMsg) Then
                    MsgBox(erMsg, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End With
            End If

            With client.VendorWebSetting
            End With


            If client.BoardWebSetting IsNot Nothing Then
            With client.BoardWebSetting
                .AllowUpdateAcctInfo = chkBAllowUpdateAcctInfo.Checked
                .Alerts = chkBAlerts.Checked
                .Compliance = chkBCompliance.Checked
                .Maintenance = chkBMaintenance.Checked
                .Architectural = chkBArchitectural.Checked
                .Invoices = chkBInvoices.Checked
                ' If this save fails, the contact settings saved above stay saved. The dialog
                ' still does not close with OK.
                If Not .Save(erMsg) Then
                    MsgBox(erMsg, vbExclamation, gBrandName)
                    Exit Sub
                End If
            End With
            End If

        End If
        client = Nothing
        If bPushChanges Then
            MsgBox("Push Changes")
        End If
        ' This is reached only after every attempted save has succeeded, or directly in express
        ' mode.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmChangeClientDetailsInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btnGroupPermissions_Click(sender As Object, e As EventArgs) Handles btnGroupPermissions.Click
        Dim f As New frmManageClientContactGroups(Globals.gCore.CurrentClient.ClientID)
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' Keeps the rule that fixed Money Matters items can only be chosen while editing is allowed.
    ''' Unchecking forces the option back to True.
    ''' </summary>
    Private Sub chkAllowMMEdit_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllowMMEdit.CheckedChanged
        chkNoFixedItems.Enabled = chkAllowMMEdit.Checked
        If Not chkAllowMMEdit.Checked Then
            chkNoFixedItems.Checked = True
        End If
    End Sub

    Private Sub btnGenerateUIDPWD_Click(sender As Object, e As EventArgs) Handles btnGenerateUIDPWD.Click

        Dim ds As New DataSet
        Dim erMsg As String = ""
        Dim sSQL As String = ""

        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Cursor.Show()

        ' The current client's ID is formatted straight into the EXEC text.
        sSQL = "EXEC GetContactsWithoutUIDPWDs " & xNullFunctions.iNull(gCore.CurrentClient.ClientID, 1)

        ' For each contact that the procedure returns, the row's Password is encrypted and stored
        ' together with the row's Username through SetContactLogin.
        Dim bOK As Boolean = DT.SelectFill(sSQL, "Contacts", ds, erMsg)
        If bOK Then
            For Each dr As DataRow In ds.Tables("Contacts").Rows
                Dim encryptedPWD As String = ""
                encryptedPWD = SharedObjects.Functions.ENCRYPT64(sNull(dr("Password")))
                sSQL = "EXEC SetContactLogin " & iNull(dr("ContactID")) & ", " & sNull(sNull(dr("Username")), 1) & ", " & sNull(encryptedPWD, 1)
                ' A failed row does not stop the loop. bOK becomes False, and erMsg keeps the
                ' message from the most recent failure.
                If Not DT.ExecuteSQL(sSQL, erMsg) Then bOK = False
            Next
        End If

        ' The cursor is reset whether or not the fill and the updates succeeded, and before any
        ' message box appears.
        Me.Cursor = Cursors.Default
        System.Windows.Forms.Cursor.Show()

        If bOK Then
            MsgBox("Usernames and passwords have been generated.", vbInformation, "Success")
        Else
            MsgBox(erMsg, vbExclamation, gBrandName)
        End If

    End Sub

    Private Sub btnOverwritePasswords_Click(sender As Object, e As EventArgs) Handles btnOverwritePasswords.Click

        Dim sSQL As String = ""
        Dim erMsg As String = ""

        ' There are two prompts. The first only confirms. The second picks the scope: Yes means
        ' all logins, No means only logins with a blank password, and Cancel aborts.
        If MsgBox("This action will overwrite existing passwords for all contact records for this client.  Are you sure you want to do this?", vbQuestion + vbYesNo, "WARNING: Data Will Be Overwritten") = vbNo Then
            Exit Sub
        End If

        Dim ds As New DataSet
        Dim iClientID As Integer = gCore.CurrentClient.ClientID
        Dim nAnswer As MsgBoxResult = MsgBox("Do you want to overwrite all passwords or only ones that have a username but the password is blank?" & vbCrLf & vbCrLf & "Click 'Yes' to overwrite all passwords.", vbQuestion + vbYesNoCancel, "Overwrite All Passwords")

        If nAnswer = vbYes Then
            sSQL = "EXEC DIAG_GetAllLoginsForClientID " & iNull(iClientID, 1)
        ElseIf nAnswer = vbNo Then
            sSQL = "EXEC DIAG_GetLoginsWithBlankPasswords " & iNull(iClientID, 1)
        Else
            Exit Sub
        End If
        Dim iUpdated As Integer = 0
        ' Each returned login gets its own UPDATE with the encrypted password. iUpdated counts
        ' only the statements that succeeded.
        If DT.SelectFill(sSQL, "P", ds, erMsg) Then
            For Each dr As DataRow In ds.Tables("P").Rows
                Dim loginid As Integer = iNull(dr("LoginID"))
                Dim encryptedPWD As String = SharedObjects.Functions.ENCRYPT64(sNull(dr("Password")))
                sSQL = "UPDATE Logins" & " SET Password = " & sNull(encryptedPWD, 1) & " WHERE LoginID = " & iNull(loginid, 1)
                If DT.ExecuteSQL(sSQL, erMsg) Then
                    iUpdated += 1
                End If
            Next
        Else
            MsgBox(erMsg, vbExclamation, gBrandName)
            Exit Sub
        End If
        ' If any update failed, the last error is shown first and the summary follows. Example: 10
        ' rows with 8 successes gives the error box and then "8 records updated". With exactly 1
        ' update, IIf drops the plural "s".
        If iUpdated < ds.Tables("P").Rows.Count Then
            MsgBox(erMsg, vbExclamation, gBrandName)
        End If

        MsgBox("Password update is completed.  " & iUpdated & " record" & IIf(iUpdated = 1, "", "s") & " updated.", vbInformation, "Passwords Updated")

    End Sub

    ''' <summary>
    ''' One handler paints the gradient on all three tab pages. The TypeOf check guards the cast to
    ''' TabPage.
    ''' </summary>
    Private Sub tpSecurity_Paint(sender As Object, e As PaintEventArgs) Handles tpSecurity.Paint, tpWOwners.Paint, tpWClientContacts.Paint
        If TypeOf sender Is TabPage Then
            ThemeTools.Functions.PaintGradient(CType(sender, TabPage).ClientRectangle, e)
        End If
    End Sub

    ''' <summary>
    ''' Paints the same gradient over the whole client area of the form.
    ''' </summary>
    Private Sub frmCaliberWebSettings_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
