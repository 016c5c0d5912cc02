' Shows a knowledge base item's default settings for one client and lets the user keep
' client-specific overrides of them. The constructor stores the category, item and a freshly
' reloaded client, then Load fills the read-only "Default" controls, the notification process list
' and any saved override, in that order, because the later steps copy from or select within what
' the earlier ones filled. Two kinds of override are kept: a single item override saved by the
' Save button, and process overrides in a grid whose row Tags hold their objects, saved or deleted
' as soon as a link is used. The bIsLoading flag stops the process combo's change handler from
' prompting while code fills the controls.
Imports Caliber.Common_Objects.KBItem
Imports DataCore.Core
Imports System.Windows.Forms

Public Class frmKBOverride
    Private curKBCat As Common_Objects.KBCategory
    Private curKBItem As Common_Objects.KBItem
    Private curClient As Common_Objects.Client
    Private arCSO As New ArrayList()
    Private curKBItemOverride As Common_Objects.KBItemOverride  'KB Item client override
    ''' <summary>
    ''' True while code fills the controls, so cboNPs_SelectedIndexChanged does not offer to delete
    ''' process overrides for a selection the user never made.
    ''' </summary>
    Private bIsLoading As Boolean = False
    ''' <summary>
    ''' Taken from the constructor and applied in Load, after the data has been filled in.
    ''' </summary>
    Private bReadOnly As Boolean
    ''' <summary>
    ''' Set by InitializeSpellChecker when the setting has any value; Load then skips the first
    ''' spell check of the required action text.
    ''' </summary>
    Private bDisabled As Boolean = False

    ''' <summary>
    ''' Only the form's own client field is replaced by the reload below; the caller's variable
    ''' passed for c is not reassigned, although it is passed ByRef.
    ''' </summary>
    Public Sub New(ByRef cat As Common_Objects.KBCategory, ByRef itm As Common_Objects.KBItem, ByRef c As Common_Objects.Client, ByVal boolReadOnly As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()      

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        InitializeSpellChecker()

        curKBCat = cat
        curKBItem = itm
        curClient = c

        ' Refresh client (support for caching)
        curClient = CType(Globals.gCore.GetObjectFromIDFull(MainObjectTypes.Client, curClient.ClientID), Common_Objects.Client)

        'Set stuff visible depending on type
        If itm.KBItemType = KBItem.KBItemTypes.Violation Then
            pnlCScore.Visible = True
            pnlCV.Visible = True
            pnlMScore.Visible = True
            pnlMV.Visible = True
        Else
            pnlCScore.Visible = False
            pnlCV.Visible = False
            pnlMScore.Visible = False
            pnlMV.Visible = False
        End If

        bReadOnly = boolReadOnly

    End Sub

    ''' <summary>
    ''' Any non-empty value of the setting counts as disabled; an empty result or a failed query
    ''' leaves bDisabled False. When disabled, the checker is switched to as-you-type mode and set
    ''' not to check the other controls in the parent container.
    ''' </summary>
    Private Sub InitializeSpellChecker()
        Try
            Dim sResult As String = ""
            Globals.DT.SelectScalarString("EXEC GetSettingValue 'DisableSpellCheckerDevExpress'", sResult, "")
            If sResult <> "" Then
                bDisabled = True
                spMain.CheckAsYouTypeOptions.CheckControlsInParentContainer = False
                spMain.SpellCheckMode = DevExpress.XtraSpellChecker.SpellCheckMode.AsYouType
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the override controls to the values in the Default controls that LoadDefaults filled.
    ''' It needs curKBItemOverride to be set, which LoadExistingOverrides does in both of its
    ''' branches. It writes nothing to storage, and deleting the process overrides is left to its
    ''' caller.
    ''' </summary>
    Private Sub RestoreDefaults()

        Try

            bIsLoading = True

            ' Only the ID survives the reset. The other fields start fresh and are filled from the
            ' controls when Save runs.
            Dim id As Integer = curKBItemOverride.ID
            curKBItemOverride = New Common_Objects.KBItemOverride()
            curKBItemOverride.ID = id

            chkDisplayInQP.Checked = chkDefaultDisplayInQP.Checked
            ' Scores are 1-based and the combo is 0-based, so a score of 3 selects index 2. A
            ' score of 0 or less selects index 0.
            If curKBItem.Score > 0 Then
                cboScore.SelectedIndex = curKBItem.Score - 1
            Else
                cboScore.SelectedIndex = 0
            End If
            txtRequiredAction.Text = txtDefaultRequiredAction.Text

            If rDefaultBehavioral.Checked Then
                rBehavioral.Checked = True
            Else
                rStructural.Checked = True
            End If

            chkReopenViolation.Checked = chkDefaultReopenViolation.Checked
            If chkReopenViolation.Checked Then
                nudReopenViolation.Value = CType(AlmeVo.xNullFunctions.iNull(txtDefaultReopenViolationDays.Text, 0, True), Decimal)
                ' ReopenViolationFrom is used directly as the combo index. LoadDefaults shows 0 as
                ' "Date Closed" and any other value as "Violation Date".
                cboReopenViolation.SelectedIndex = CInt(curClient.ReopenViolationFrom)
            Else
                nudReopenViolation.Value = 0
                cboReopenViolation.SelectedIndex = 0
            End If

            ' Selects the client's compliance process. If no item matches, the current selection
            ' is left as it is.
            For i As Integer = 0 To cboNPs.Items.Count - 1
                If (CType(cboNPs.Items(i), Common_Objects.NotificationProcess)).ProcessID = curClient.NPComplianceID Then
                    cboNPs.SelectedIndex = i
                    Exit For
                End If
            Next

            dgOverrides.ClearDG()

            ' Cleared only after every control has been set, so none of the change events raised
            ' above count as user edits.
            bIsLoading = False

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

#Region "DAL"

    ''' <summary>
    ''' Fills the override controls from the saved item override, or from the defaults when none is
    ''' saved or loadDefault is True, and then refills the process override grid. Both queries fill
    ''' the same DataSet, into tables "OV" and "PO". Load passes False.
    ''' </summary>
    Private Sub LoadExistingOverrides(ByVal loadDefault As Boolean)

        'Load both the GUI overrides and other process overrides

        Dim ds As New DataSet
        Dim sSQL As String = ""
        Dim sErr As String = ""

        Try

            bIsLoading = True

            ' GUI Overrides First

            'Quick Picker

            sSQL = "EXEC LoadKBItemOverride " & xNullFunctions.iNull(curClient.ClientID) & ", " & xNullFunctions.iNull(curKBItem.KBItemID)
            Globals.DT.SelectFill(sSQL, "OV", ds, sErr)

            ' With no saved row, a new empty override object is used and every control mirrors its
            ' Default counterpart.
            If ds.Tables("OV").Rows.Count = 0 Or loadDefault Then

                curKBItemOverride = New Common_Objects.KBItemOverride()

                chkDisplayInQP.Checked = chkDefaultDisplayInQP.Checked
                If curKBItem.Score > 0 Then
                    cboScore.SelectedIndex = curKBItem.Score - 1
                Else
                    cboScore.SelectedIndex = 0
                End If
                txtRequiredAction.Text = txtDefaultRequiredAction.Text

                If rDefaultBehavioral.Checked Then
                    rBehavioral.Checked = True
                Else
                    rStructural.Checked = True
                End If

                chkReopenViolation.Checked = chkDefaultReopenViolation.Checked
                If chkReopenViolation.Checked Then
                    nudReopenViolation.Value = CType(AlmeVo.xNullFunctions.iNull(txtDefaultReopenViolationDays.Text), Decimal)
                    cboReopenViolation.SelectedIndex = CInt(curClient.ReopenViolationFrom)
                Else
                    nudReopenViolation.Value = 0
                    cboReopenViolation.SelectedIndex = 0
                End If

                For i As Integer = 0 To cboNPs.Items.Count - 1
                    If (CType(cboNPs.Items(i), Common_Objects.NotificationProcess)).ProcessID = curClient.NPComplianceID Then
                        cboNPs.SelectedIndex = i
                        Exit For
                    End If
                Next

            Else

                ' Only the first returned row is used.
                For Each rw As DataRow In ds.Tables("OV").Rows
                    curKBItemOverride = New Common_Objects.KBItemOverride(rw)
                    Exit For
                Next

                With curKBItemOverride

                    chkDisplayInQP.Checked = .QuickPicker
                    ' The saved score is 1-based, so a stored 2 selects index 1. This is the
                    ' inverse of the mapping in btnSave_Click.
                    cboScore.SelectedIndex = .Score - 1
                    txtRequiredAction.Text = .RequiredAction
                    ' Type 0 means behavioral and any other value means structural, matching the 0
                    ' or 1 that btnSave_Click writes.
                    If .Type = 0 Then
                        rBehavioral.Checked = True
                    Else
                        rStructural.Checked = True
                    End If

                    chkReopenViolation.Checked = .ReopenViolation
                    If .ReopenViolation Then
                        nudReopenViolation.Value = CType(.ReopenViolationDays, Decimal)
                        cboReopenViolation.SelectedIndex = .ReopenViolationFrom
                    Else
                        nudReopenViolation.Value = 0
                        cboReopenViolation.SelectedIndex = 0
                    End If

                    ' If the saved ProcessID is not in the list loaded by LoadAllNPs, the combo
                    ' keeps its previous selection.
                    For i As Integer = 0 To cboNPs.Items.Count - 1
                        If (CType(cboNPs.Items(i), Common_Objects.NotificationProcess)).ProcessID = .ProcessID Then
                            cboNPs.SelectedIndex = i
                            Exit For
                        End If
                    Next

                End With

            End If

            ' Other Process Overrides

            sSQL = String.Format("EXEC LoadKBItemProcessOverrides {0}, {1}",
                                 AlmeVo.xNullFunctions.iNull(curClient.ClientID),
                                 AlmeVo.xNullFunctions.iNull(curKBItem.KBItemID))
            Globals.DT.SelectFill(sSQL, "PO", ds, sErr)

            ' The grid is cleared before the rows are refilled, so reloading does not duplicate
            ' rows.
            dgOverrides.ClearDG()

            For Each rw As DataRow In ds.Tables("PO").Rows

                Dim kio As New Common_Objects.KBItemProcessOverride(rw)

                Dim cRw As New ControlsLib.DJDataGridViewRow()
                With cRw
                    .Tag = kio
                    ' Each row's Tag holds its override object, which the edit, delete,
                    ' process-change and restore handlers read back. The days column reads "1 day"
                    ' for 1 and "3 days" for 3. The second column comes from the row's Name field.
                    .CreateCells(dgOverrides, kio.Action, AlmeVo.xNullFunctions.sNull(rw("Name")), kio.FollowUpDays & IIf(kio.FollowUpDays = 1, " day", " days"), kio.FineAmount, kio.AssessFine)
                End With

            Next

            dgOverrides.SetProperties()
            bIsLoading = False
        Catch ex As Exception
            sErr = ex.ToString
            MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the process combo with compliance-type notification process objects. It must run
    ''' before LoadExistingOverrides, which selects among these items by ProcessID. In Load the grid
    ''' is still empty at this point, so any selection change raised by clearing the items asks
    ''' nothing.
    ''' </summary>
    Private Sub LoadAllNPs()

        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim sErr As String = ""

        Try

            sSQL = "EXEC LoadNotificationProcesses " & AlmeVo.xNullFunctions.iNull(Common_Objects.NotificationProcess.NotificationProcessTypes.Compliance)
            Globals.DT.SelectFill(sSQL, "NP", ds, sErr)

            cboNPs.Items.Clear()

            For Each rw As DataRow In ds.Tables("NP").Rows
                Dim g As New Common_Objects.NotificationProcess(rw)
                cboNPs.Items.Add(g)
            Next

        Catch ex As Exception
            sErr = ex.ToString
            MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' The Default controls filled here are the reference values for RestoreDefaults, for
    ''' LoadExistingOverrides and for the change test in btnSave_Click, so this runs first in Load.
    ''' </summary>
    Private Sub LoadDefaults()

        'Defaults are set based on KBItem and Client settings

        Try

            With curKBItem

                chkDefaultDisplayInQP.Checked = .QuickPicker
                ' The default score is shown as at least 1, so an item score of 0 appears as "1".
                ' btnSave_Click compares this text with cboScore.Text.
                txtDefaultScore.Text = Math.Max(1, .Score)
                txtDefaultRequiredAction.Text = .RequiredAction

                If .ViolationType = Common_Objects.KBItem.KBItemViolationTypes.Behavioral Then
                    rDefaultBehavioral.Checked = True
                Else
                    rDefaultStructural.Checked = True
                End If

                txtDefaultNP.Text = curClient.NPComplianceName

                chkDefaultReopenViolation.Checked = curClient.ReopenViolation
                txtDefaultReopenViolationDays.Text = curClient.ReopenViolationDays
                ' btnSave_Click compares this text with cboReopenViolation.Text, so these strings
                ' must match the combo's item texts for an unchanged value to count as unchanged.
                txtDefaultReopenViolationFrom.Text = IIf(curClient.ReopenViolationFrom = 0, "Date Closed", "Violation Date")

            End With

            LoadDefaultNPActions()

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Lists the stages of the client's compliance process, together with the client's stage
    ''' overrides, in the default actions grid.
    ''' </summary>
    Private Sub LoadDefaultNPActions()

        Dim sSQL As String = ""
        Dim ds As New DataSet
        Dim sErr As String = ""

        Try

            dgNP.ClearDG()

            sSQL = String.Format("EXEC LoadClientStagesWithOverrides {0}, {1}",
                                 AlmeVo.xNullFunctions.iNull(curClient.ClientID),
                                 AlmeVo.xNullFunctions.iNull(curClient.NPComplianceID))
            Globals.DT.SelectFill(sSQL, "CSO", ds, sErr)

            For Each rw As DataRow In ds.Tables("CSO").Rows
                Dim cso As New Common_Objects.NotificationStage(rw)
                Dim cRw As New ControlsLib.DJDataGridViewRow()
                Dim sFineAmt As String = cso.FineAmount

                'format the currency in fineAmount
                Dim arFAmts() As String
                ' A fine amount may hold several values separated by ";". Each value is formatted
                ' as currency with "$" and the results are joined with "; ", so "10;25" becomes
                ' "$10.00; $25.00" under default currency settings.
                If sFineAmt.Contains(";") Then
                    arFAmts = sFineAmt.Split(";"c)
                    sFineAmt = ""
                    For i As Integer = 0 To arFAmts.Length - 1
                        If i = 0 Then
                            sFineAmt &= FormatCurrency(arFAmts(i), CurrencySymbol:="$")
                        Else
                            sFineAmt &= "; " & FormatCurrency(arFAmts(i), CurrencySymbol:="$")
                        End If
                    Next

                Else
                    sFineAmt = FormatCurrency(sFineAmt, CurrencySymbol:="$")
                End If

                With cRw
                    .Tag = cso
                    .CreateCells(dgNP, cso.SendLetter, cso.TemplateName, cso.FollowUpDays, cso.AssessFine, sFineAmt)
                End With

            Next

            ' Clears the selection so that no stage appears selected after filling.
            dgNP.ClearSelection()
            dgNP.SetProperties()

        Catch ex As Exception
            sErr = ex.ToString
            MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

#End Region

#Region "Form Events"

    Private Sub frmKBOverride_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    End Sub

    ''' <summary>
    ''' The order matters: defaults first, then the process list, then the saved overrides, which
    ''' read from both.
    ''' </summary>
    Private Sub frmKBOverride_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            lblCategory.Text = curKBCat.CategoryName
            lblItem.Text = curKBItem.ItemName

            LoadDefaults()
            LoadAllNPs()
            LoadExistingOverrides(False)

            ' In read-only mode every control except btnClose is made read-only, and the save and
            ' restore buttons are hidden.
            If bReadOnly Then
                Functions.RecurseReadonlyControlsDX(Me, btnClose)

                btnSave.Visible = False
                btnRestoreDefaults.Visible = False
            End If

            If Not bDisabled Then
                spMain.Check(txtRequiredAction)
            End If
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Returns OK whether or not anything was saved. Process override changes have already been
        ' stored by their own handlers.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' The reopen inputs are enabled only while the box is checked. This also runs when Load or
    ''' RestoreDefaults sets Checked in code.
    ''' </summary>
    Private Sub chkReopenViolation_CheckedChanged(sender As Object, e As EventArgs) Handles chkReopenViolation.CheckedChanged
        nudReopenViolation.Enabled = chkReopenViolation.Checked
        cboReopenViolation.Enabled = chkReopenViolation.Checked
    End Sub

    ''' <summary>
    ''' Saves only the single item override. Process overrides are stored by the link handlers as
    ''' they are made.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Try

            Dim iNPID As Integer = 0        'iProcessID for NP Overrides
            Dim sErr As String = ""
            Dim uOV As Common_Objects.KBItemOverride

            If cboNPs.SelectedItem IsNot Nothing Then
                iNPID = CType(cboNPs.SelectedItem, Common_Objects.NotificationProcess).ProcessID
            Else
                MsgBox("No Notification Process selected. Save canceled.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            ' The reopen days are checked only when reopening is on. When it is off, the value is
            ' saved as-is; the load paths set it to 0 in that case.
            If chkReopenViolation.Checked AndAlso nudReopenViolation.Value < 0 Then
                MsgBox("Reopen violation days must be non-negative.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            'only save overrides when something has changed
            If chkDefaultDisplayInQP.Checked <> chkDisplayInQP.Checked _
            Or txtDefaultScore.Text <> cboScore.Text _
            Or txtDefaultRequiredAction.Text <> txtRequiredAction.Text _
            Or rDefaultBehavioral.Checked <> rBehavioral.Checked _
            Or chkDefaultReopenViolation.Checked <> chkReopenViolation.Checked _
            Or (chkDefaultReopenViolation.Checked AndAlso txtDefaultReopenViolationDays.Text <> nudReopenViolation.Value) _
            Or (chkDefaultReopenViolation.Checked AndAlso txtDefaultReopenViolationFrom.Text <> cboReopenViolation.Text) _
            Or (curClient.NPComplianceID <> iNPID And iNPID <> 0) Then

                ' uOV is the same object as curKBItemOverride, so the values set below stay on the
                ' form's current override after the save. Nothing is saved, and no message is
                ' shown, when every input still equals its default, the reopen days and source are
                ' compared only while the default reopen box is checked, and the process counts as
                ' changed only when it differs from the client's.
                uOV = curKBItemOverride

                With uOV
                    .ClientID = curClient.ClientID
                    .KBItemID = curKBItem.KBItemID
                    ' The client's compliance process is used only when the selected process has
                    ' an ID of 0.
                    .ProcessID = IIf(iNPID <> 0, iNPID, curClient.NPComplianceID)
                    .QuickPicker = chkDisplayInQP.Checked

                    .ReopenViolation = chkReopenViolation.Checked
                    ' Convert.ToInt32 rounds a Decimal to the nearest integer, with halves going
                    ' to the even value, so 2.5 becomes 2.
                    .ReopenViolationDays = Convert.ToInt32(nudReopenViolation.Value)
                    .ReopenViolationFrom = cboReopenViolation.SelectedIndex

                    ' Normalises line endings. CRLF becomes LF, any lone CR becomes LF, then every
                    ' LF becomes CRLF, so "a" CR "b" LF "c" ends as "a" CRLF "b" CRLF "c". Doing
                    ' the LF step first would turn an existing CRLF into CR CR LF.
                    .RequiredAction = txtRequiredAction.Text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).Replace(vbLf, vbCrLf)
                    .Score = cboScore.SelectedIndex + 1
                    .Type = CInt(IIf(rBehavioral.Checked, 0, 1))
                    If cboNPs.SelectedIndex < 0 Then
                        MsgBox("No Notification Process selected. Save canceled.", MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                    ' The confirmation is shown only when Save returns True.
                    If .Save(sErr) Then
                        MsgBox("Your KnowledgeBase override settings have been saved.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "Settings Saved")
                    End If
                End With
            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the override dialog for the selected process. On OK it builds a new process override
    ''' from the dialog, saves it at once and appends a grid row for it.
    ''' </summary>
    Private Sub llAddOverride_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAddOverride.LinkClicked

        Dim sErr As String = ""

        Try

            Dim frm As New frmOverrides(CType(cboNPs.SelectedItem, Common_Objects.NotificationProcess), curClient.ClientID,
                                        curKBItem.KBItemID)

            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim kio As New Common_Objects.KBItemProcessOverride()
                Dim sTemplate As String = ""        'used to populate the grid
                With kio
                    ' The first of Change, Skip and Insert that is True sets the action. If none
                    ' is True, ActionType keeps its initial value.
                    If frm.Change Then
                        kio.ActionType = Common_Objects.KBItemProcessOverride.OverrideActions.Change
                    ElseIf frm.Skip Then
                        kio.ActionType = Common_Objects.KBItemProcessOverride.OverrideActions.Skip
                    ElseIf frm.Insert Then
                        kio.ActionType = Common_Objects.KBItemProcessOverride.OverrideActions.Insert
                    End If
                    kio.AssessFine = frm.AssessFine
                    kio.FineAmount = CType(AlmeVo.xNullFunctions.decNull(frm.FineText), String)
                    kio.FollowUpDays = CType(AlmeVo.xNullFunctions.iNull(frm.FollowUpDays), Integer)
                    kio.InsertWhere = frm.InsertWhere
                    kio.KBItemID = curKBItem.KBItemID
                    kio.ClientID = curClient.ClientID
                    kio.StageID = frm.NotifStage.StageID
                    ' The template is taken only when one was selected. Otherwise the template
                    ' column of the new row stays empty.
                    If frm.SelTemplate IsNot Nothing Then
                        kio.TemplateID = frm.TemplateID
                        sTemplate = frm.TemplateText
                    End If
                    ' The resulting Action text is what the first grid column shows.
                    kio.SetAction(frm.NotifStage.TemplateName, frm.NotifStage)
                    kio.Save(sErr)
                End With

                ' Save shows its own message when it fails.
                If sErr <> "" Then Exit Sub

                ' The new row's Tag holds the saved object, like rows from LoadExistingOverrides,
                ' so it can be edited or deleted later.
                Dim cRw As New ControlsLib.DJDataGridViewRow()
                With cRw
                    .Tag = kio

                    .CreateCells(dgOverrides, kio.Action, sTemplate,
                                                    kio.FollowUpDays & IIf(kio.FollowUpDays = 1, " day", " days"),
                                                    kio.FineAmount, kio.AssessFine)
                End With

                dgOverrides.SetProperties()

            End If

        Catch ex As Exception
            sErr = ex.ToString
            MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Edits the object held in the selected row's Tag in place, saves it, and then updates that
    ''' row's cells by column index 0 to 4, the same order CreateCells uses.
    ''' </summary>
    Private Sub llEditOverride_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEditOverride.LinkClicked

        Try

            If dgOverrides.SelectedRows.Count > 0 Then

                Dim kio As Common_Objects.KBItemProcessOverride = CType(dgOverrides.SelectedRows(0).Tag, Common_Objects.KBItemProcessOverride)
                Dim sErr As String = ""

                Dim frm As New frmOverrides(CType(cboNPs.SelectedItem, Common_Objects.NotificationProcess), curClient.ClientID, curKBItem.KBItemID, kio)
                ' If no template is selected in the dialog, this empty string is written to column
                ' 1 of the row.
                Dim sTemplate As String = ""
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    With kio

                        If frm.Change Then
                            kio.ActionType = Common_Objects.KBItemProcessOverride.OverrideActions.Change
                        ElseIf frm.Skip Then
                            kio.ActionType = Common_Objects.KBItemProcessOverride.OverrideActions.Skip
                        ElseIf frm.Insert Then
                            kio.ActionType = Common_Objects.KBItemProcessOverride.OverrideActions.Insert
                        End If
                        kio.AssessFine = frm.AssessFine
                        kio.FineAmount = CType(AlmeVo.xNullFunctions.decNull(frm.FineText), String)
                        kio.FollowUpDays = CType(AlmeVo.xNullFunctions.iNull(frm.FollowUpDays), Integer)
                        kio.InsertWhere = frm.InsertWhere
                        kio.KBItemID = curKBItem.KBItemID
                        kio.ClientID = curClient.ClientID
                        kio.StageID = frm.NotifStage.StageID
                        If frm.SelTemplate IsNot Nothing Then
                            kio.TemplateID = frm.TemplateID
                            sTemplate = frm.TemplateText
                        End If
                        kio.SetAction(frm.NotifStage.TemplateName, frm.NotifStage)
                        kio.Save(sErr)
                    End With

                    ' Save shows its own message when it fails.
                    If sErr <> "" Then Exit Sub

                    dgOverrides.SetCellValue(dgOverrides.SelectedRows(0), 0, kio.Action)
                    dgOverrides.SetCellValue(dgOverrides.SelectedRows(0), 1, sTemplate)
                    dgOverrides.SetCellValue(dgOverrides.SelectedRows(0), 2, kio.FollowUpDays & IIf(kio.FollowUpDays = 1, " day", " days"))
                    dgOverrides.SetCellValue(dgOverrides.SelectedRows(0), 3, kio.FineAmount)
                    dgOverrides.SetCellValue(dgOverrides.SelectedRows(0), 4, kio.AssessFine)

                End If

            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Only the first selected row is deleted, and only after the user confirms. The row leaves the
    ''' grid only when Delete reports no error.
    ''' </summary>
    Private Sub llDeleteOverride_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llDeleteOverride.LinkClicked

        Try

            If dgOverrides.SelectedRows.Count > 0 AndAlso MsgBox("Are you sure you want to delete this override?", MsgBoxStyle.YesNo _
                Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then

                Dim kio As Common_Objects.KBItemProcessOverride = CType(dgOverrides.SelectedRows(0).Tag, Common_Objects.KBItemProcessOverride)
                Dim sErr As String = ""

                kio.Delete(sErr)
                If sErr <> "" Then
                    MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Else
                    dgOverrides.RemoveRow(dgOverrides.SelectedRows(0))
                End If

            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' When the user changes the process while the grid has rows, this offers to delete every
    ''' process override. If the user answers No, the new selection stays and the overrides remain.
    ''' </summary>
    Private Sub cboNPs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboNPs.SelectedIndexChanged

        Try

            ' And and AndAlso have equal precedence and are evaluated left to right, so the
            ' question appears only when not loading and the grid has rows.
            If Not bIsLoading And dgOverrides.RowCount > 0 AndAlso MsgBox("Changing the notification process will cause all existing process overrides to be deleted. Are you sure you want to continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Change Notification Process") = vbYes Then

                Dim sErr As String = ""

                ' Stops at the first failed delete. Overrides already deleted are gone, but the
                ' grid keeps all of its rows.
                For Each row As DataGridViewRow In dgOverrides.AllRows

                    Dim kio As Common_Objects.KBItemProcessOverride = CType(row.Tag, Common_Objects.KBItemProcessOverride)

                    kio.Delete(sErr)
                    If sErr <> "" Then
                        MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                Next

                ' The grid is cleared only after every delete has succeeded.
                dgOverrides.ClearDG()

            End If

        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    Private Sub frmKBOverride_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub       

    ''' <summary>
    ''' Deletes every process override for the item, warning about this only when the grid has rows,
    ''' and then resets the controls through RestoreDefaults. The saved item override is not written
    ''' here.
    ''' </summary>
    Private Sub btnRestoreDefaults_Click(sender As Object, e As EventArgs) Handles btnRestoreDefaults.Click

        Dim sErr As String = ""

        Try

            Dim message As String = "Are you sure you want to restore defaults?"

            If dgOverrides.AllRows.Count > 0 Then
                message += " This will delete all notification overrides associated with this item as well."
            End If

            If MsgBox(message, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                'Delete any existing process specific overrides
                For i As Integer = 0 To dgOverrides.AllRows.Count - 1
                    Dim kio As Common_Objects.KBItemProcessOverride = CType(dgOverrides.AllRows(i).Tag, Common_Objects.KBItemProcessOverride)
                    kio.Delete(sErr)
                    If sErr <> "" Then
                        MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                Next
                'Reset all UI overrides
                RestoreDefaults()
            End If

        Catch ex As Exception
            sErr = ex.ToString
            MsgBox(sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try


    End Sub
#End Region

End Class
