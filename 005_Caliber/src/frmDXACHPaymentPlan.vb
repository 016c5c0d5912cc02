' Edits one ACH payment plan in a dialog. LoadForm takes an existing plan, or Nothing for a new
' one, fills the posting-code and transaction-account lists for the client from the database,
' copies the plan's values into the controls and then applies read-only rules. While bIsLoading is
' set, change handlers leave the plan alone. Afterwards, edits move its State from Clean to Dirty.
' btnSave copies the controls back into the plan only when it is new or dirty, then returns
' DialogResult OK so the caller can read PaymentPlan. LoadForm must run before the form is shown,
' because btnSave reads mPPlan without a null check.
Imports Common_Objects
Imports AlmeVo
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports ThemeTools
Imports DevExpress
Imports DevExpress.XtraEditors
Imports ControlsLib

Public Class frmDXACHPaymentPlan
    ''' <summary>
    ''' The plan being edited. It is the caller's instance when one is passed to LoadForm, otherwise
    ''' one created there, and it is handed back through PaymentPlan.
    ''' </summary>
    Private mPPlan As ACHPaymentPlan
    Private mACHDefinitionID As Int32
    Private mUnitAccountID As Int32
    Private mClientID As Int32
    ''' <summary>
    ''' True only inside LoadForm, so that filling the controls does not mark the plan Dirty.
    ''' </summary>
    Private bIsLoading As Boolean = False
    ''' <summary>
    ''' Starts True. LoadForm sets it from bIsEditable, and it is forced to True again for one-time
    ''' plans.
    ''' </summary>
    Private bReadOnly As Boolean = True

    Public ReadOnly Property PaymentPlan() As ACHPaymentPlan
        Get
            Return mPPlan
        End Get
    End Property

    ''' <summary>
    ''' Both lists are loaded first, because the stored IDs below are matched against the loaded
    ''' items. For an existing plan the recurring/one-time choice is locked.
    ''' </summary>
    Public Sub LoadForm(ByRef pp As ACHPaymentPlan, DefID As Int32, uaID As Int32, clntID As Int32, ByVal bIsEditable As Boolean)
        bIsLoading = True
        mPPlan = pp
        mACHDefinitionID = DefID
        mUnitAccountID = uaID
        mClientID = clntID
        bReadOnly = Not bIsEditable
        LoadPostingCodes()
        LoadTransactionAccounts()


        ' A new plan starts in the NewObject state, so the change handlers never turn it Dirty and
        ' btnSave always writes it.
        If mPPlan Is Nothing Then
            chkRecurring.Enabled = True
            chkOneTime.Enabled = True
            mPPlan = New ACHPaymentPlan
            mPPlan.ACHDefinitionID = mACHDefinitionID
            mPPlan.UnitAccountID = mUnitAccountID
            mPPlan.State = ObjectStates.NewObject
        Else
            chkRecurring.Enabled = False
            chkOneTime.Enabled = False

            With mPPlan
                txtName.Text = .Name
                chkActive.Checked = .IsActive

                If .Type = ACHPaymentPlan.Types.OneTime Then
                    chkOneTime.Checked = True
                    chkRecurring.Checked = False
                    txtOneTimeAmount.Text = FormatCurrency(.ManualAmount, , , , , "$")
                    lblOneTimeStatus.Text = .OneTimeStatusText

                    Dim lngTAcctID As Int32 = 0
                    ' A one-time plan keeps one account, the first ID. An empty list gives 0,
                    ' which matches the "Default Transaction Account" entry; an ID with no match
                    ' leaves index 0 selected.
                    If .TAcctIDS.Count > 0 Then lngTAcctID = .TAcctIDS(0)

                    For Each T As ComboObj In cmbOneTimeTAcct.Items
                        If T.ID = lngTAcctID Then
                            cmbOneTimeTAcct.SelectedItem = T
                            Exit For
                        End If
                    Next

                    'one-time payment plans are not editable externally
                    bReadOnly = True
                    ' SetFormAttributes first disables the button because bReadOnly is now True,
                    ' then enables it again because chkOneTime is checked.
                    btnSave.Enabled = True
                Else
                    chkOneTime.Checked = False
                    chkRecurring.Checked = True

                    'no 1-time status for reocurring payment plans
                    lblOneTimeStatus.Text = ""

                    If .IsManual = True Then
                        rManual.Checked = True
                        txtManualAmount.Text = FormatCurrency(.ManualAmount, , , , , "$")
                    Else
                        rDistribution.Checked = True
                        ' Distribution is stored as a fraction and shown as a percent: 0.25 shows
                        ' as 25, and btnSave divides by 100 again.
                        nudPercent.Value = .Distribution * 100
                    End If

                    dtpStart.Value = .StartDate

                    ' An EndDate at or before dNull() means no end date. The picker shows today
                    ' but stays unchecked, and saving unchecked writes dNull() back.
                    If .EndDate <= dNull() Then
                        dtpEnd.Value = Today()
                        dtpEnd.Checked = False
                    Else
                        dtpEnd.Value = .EndDate
                        dtpEnd.Checked = True
                    End If

                    ' Each stored posting code ID checks the first list item with that ID. IDs
                    ' missing from the loaded list are not shown, and btnSave rebuilds the IDs
                    ' only from checked items.
                    For n As Integer = 0 To .PostingCodeIDs.Count - 1
                        For Each P As CaliberData.PostingCode In clstPostingCodes.Items
                            If P.ID = .PostingCodeIDs(n) Then
                                clstPostingCodes.SetItemChecked(clstPostingCodes.Items.IndexOf(P), True)
                                Exit For
                            End If
                        Next
                    Next

                    For n As Integer = 0 To .TAcctIDS.Count - 1
                        For Each T As ComboObj In clbTransactionAccounts.Items
                            If T.ID = .TAcctIDS(n) Then
                                clbTransactionAccounts.SetItemChecked(clbTransactionAccounts.Items.IndexOf(T), True)
                                Exit For
                            End If
                        Next
                    Next
                End If
            End With
        End If
        ' Runs before bIsLoading is cleared, so control changes made while applying read-only
        ' rules do not dirty the plan either.
        SetFormAttributes()
        bIsLoading = False
    End Sub

    ''' <summary>
    ''' Fills the posting-code list for the client through the LoadPostingCodes procedure and keeps
    ''' only codes whose IsACH is true. The err text returned by SelectFill is not read.
    ''' </summary>
    Private Sub LoadPostingCodes()
        Dim ds As New DataSet, err As String = "", sSQL As String = ""

        sSQL = "EXEC LoadPostingCodes " & iNull(mClientID, 1)
        DT.SelectFill(sSQL, "PC", ds, err)
        clstPostingCodes.Items.Clear()

        For Each drow As DataRow In ds.Tables("PC").Rows
            Dim c As New CaliberData.PostingCode(drow)
            If Not c.IsACH Then Continue For
            clstPostingCodes.Items.Add(c)
        Next
    End Sub

    ''' <summary>
    ''' Both account controls are filled from the same rows, but each list gets its own ComboObj.
    ''' The label is Ensure2Digits of the ID, a hyphen, then the account name.
    ''' </summary>
    Private Sub LoadTransactionAccounts()
        Dim ds As New DataSet, err As String = "", sSQL As String = ""

        sSQL = "EXEC [LoadClientACHTransactionAccounts] " & iNull(mClientID, 1)
        DT.SelectFill(sSQL, "TA", ds, err)
        clbTransactionAccounts.Items.Clear()

        'add specific transaction accounts to both the manual distribution and the one time payment plan added through the UA tab of Client Dashboard
        'and add the Original Transaction Account ID(0) to the one time payment plan added through the Move Money tabe of Client Dashboard
        cmbOneTimeTAcct.Items.Clear()
        ' Added first with ID 0, so SelectedIndex 0 below makes it the default for one-time plans.
        cmbOneTimeTAcct.Items.Add(New ComboObj(0, "Default Transaction Account"))

        For Each drow As DataRow In ds.Tables("TA").Rows
            Dim TA As New ComboObj(iNull(drow("TAcctID")), Ensure2Digits(sNull(drow("TAcctID"))) & "-" & sNull(drow("TAcctName")))
            clbTransactionAccounts.Items.Add(TA)

            Dim TA2 As New ComboObj(iNull(drow("TAcctID")), Ensure2Digits(sNull(drow("TAcctID"))) & "-" & sNull(drow("TAcctName")))
            cmbOneTimeTAcct.Items.Add(TA2)

        Next

        cmbOneTimeTAcct.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The type checkboxes are ANDed with their current state, so a type locked by LoadForm stays
    ''' locked even when the form is editable.
    ''' </summary>
    Private Sub SetFormAttributes()
        chkRecurring.Enabled = chkRecurring.Enabled And Not bReadOnly
        chkOneTime.Enabled = chkOneTime.Enabled And Not bReadOnly
        txtOneTimeAmount.ReadOnly = bReadOnly
        txtName.ReadOnly = bReadOnly
        chkActive.Enabled = Not bReadOnly
        rDistribution.Enabled = Not bReadOnly
        rManual.Enabled = Not bReadOnly
        nudPercent.ReadOnly = bReadOnly
        txtManualAmount.ReadOnly = bReadOnly
        dtpStart.Enabled = Not bReadOnly
        dtpEnd.Enabled = Not bReadOnly
        clstPostingCodes.Enabled = Not bReadOnly
        btnSave.Enabled = Not bReadOnly

        If bReadOnly Then
            Text = "ACH Payment Plan (READ-ONLY)"
        Else
            Text = "ACH Payment Plan"
        End If

        'if the form has otp payment plans we need to enable save button
        If chkOneTime.Checked = True Then
            btnSave.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Shared by both amount boxes. Only numeric text is reformatted, for example 12.5 becomes
    ''' $12.50. Other text is left as typed, and decNull converts it at save.
    ''' </summary>
    Private Sub txtManualAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtManualAmount.Leave, txtOneTimeAmount.Leave
        Dim txtAmount As DJTextBox = DirectCast(sender, DJTextBox)
        If IsNumeric(txtAmount.Text) Then txtAmount.Text = FormatCurrency(txtAmount.Text, , , , , "$")
    End Sub

    ''' <summary>
    ''' Only a Clean plan becomes Dirty. NewObject and Dirty stay as they are, and nothing changes
    ''' while loading.
    ''' </summary>
    Private Sub SomethingChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        rManual.CheckedChanged, rDistribution.CheckedChanged, txtManualAmount.TextChanged, dtpStart.ValueChanged, dtpEnd.ValueChanged, txtName.TextChanged, _
        chkActive.CheckedChanged, cmbOneTimeTAcct.SelectedIndexChanged, nudPercent.ValueChanged

        If Not (mPPlan Is Nothing) Then
            If bIsLoading Then Exit Sub
            If mPPlan.State = ObjectStates.Clean Then mPPlan.State = ObjectStates.Dirty
        End If
    End Sub

    Private Sub clstPostingCodes_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clstPostingCodes.ItemCheck
        If Not mPPlan Is Nothing Then
            If bIsLoading Then Exit Sub
            If mPPlan.State = ObjectStates.Clean Then mPPlan.State = ObjectStates.Dirty
        End If
    End Sub

    ''' <summary>
    ''' Enables only the input that belongs to the selected recurring mode: percent for
    ''' distribution, amount for manual.
    ''' </summary>
    Private Sub rDistribution_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rDistribution.CheckedChanged, rManual.CheckedChanged
        nudPercent.Enabled = rDistribution.Checked
        txtManualAmount.Enabled = rManual.Checked
    End Sub

    ''' <summary>
    ''' A Clean plan is not touched and the dialog still returns OK. A one-time plan gets StartDate
    ''' Now and an EndDate one day earlier, for example start 10 June and end 9 June. It keeps no
    ''' posting codes and exactly one account ID, with 0 when nothing is selected.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If mPPlan.State = ObjectStates.NewObject Or mPPlan.State = ObjectStates.Dirty Then
            With mPPlan

                .Name = txtName.Text
                .IsActive = chkActive.Checked

                If chkOneTime.Checked Then
                    .Type = ACHPaymentPlan.Types.OneTime
                    .IsManual = True
                    .ManualAmount = decNull(txtOneTimeAmount.Text)
                    .Distribution = 0.0
                    .StartDate = Now
                    .EndDate = DateAdd(DateInterval.Day, -1, .StartDate)
                    .PostingCodeIDs.Clear()
                    .TAcctIDS.Clear()

                    If cmbOneTimeTAcct.SelectedItem IsNot Nothing Then
                        .TAcctIDS.Add(CType(cmbOneTimeTAcct.SelectedItem, SharedObjects.ComboObj).ID)
                    Else
                        .TAcctIDS.Add(0)
                    End If

                Else
                    .Type = ACHPaymentPlan.Types.Recurring
                    If rDistribution.Checked Then
                        .IsManual = False
                        .ManualAmount = 0.0
                        ' For example, 40 in the spinner stores 0.4.
                        .Distribution = nudPercent.Value / 100
                    Else
                        .IsManual = True
                        .ManualAmount = decNull(txtManualAmount.Text)
                        .Distribution = 0.0
                    End If

                    .StartDate = dtpStart.Value
                    If dtpEnd.Checked Then
                        .EndDate = dtpEnd.Value
                    Else
                        .EndDate = dNull()
                    End If

                    .PostingCodeIDs.Clear()

                    For Each P As CaliberData.PostingCode In clstPostingCodes.Items
                        If clstPostingCodes.GetItemChecked(clstPostingCodes.Items.IndexOf(P)) Then .PostingCodeIDs.Add(P.ID)
                    Next

                    .TAcctIDS.Clear()

                    For Each TA As ComboObj In clbTransactionAccounts.Items
                        If clbTransactionAccounts.GetItemChecked(clbTransactionAccounts.Items.IndexOf(TA)) Then .TAcctIDS.Add(TA.ID)
                    Next
                End If

                ' The prompt appears when manual is selected and zero, or two or more, accounts
                ' are chosen. Answering No exits before DialogResult is set, so the form stays
                ' open, but the plan's fields have already been overwritten.
                If rManual.Checked AndAlso (.TAcctIDS.Count = 0 Or .TAcctIDS.Count > 1) Then
                    If MsgBox("For manual ACH amounts it is recommended that a specific transaction account is selected, if no transaction account is selected " &
                          "or more than one transaction account is selected the ACH payment will post to the default transaction account." & vbCrLf &
                          "Do you wish to continue with the current configuration?", vbQuestion + vbYesNo, "Confirm") = vbNo Then
                        Exit Sub
                    End If
                End If
            End With
        End If

        ' Setting DialogResult closes the modal form, and the caller then reads PaymentPlan.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Same Clean-to-Dirty rule as the other change handlers, applied to the account checklist.
    ''' </summary>
    Private Sub clbTransactionAccounts_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles clbTransactionAccounts.ItemCheck
        If mPPlan Is Nothing OrElse bIsLoading Then Exit Sub
        If mPPlan.State = ObjectStates.Clean Then mPPlan.State = ObjectStates.Dirty
    End Sub

    ''' <summary>
    ''' Checking one type unchecks the other and enables only its own panel. Unchecking the checked
    ''' box directly leaves both unchecked, and btnSave then treats the plan as recurring.
    ''' </summary>
    Private Sub chkRecurring_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRecurring.CheckedChanged
        pnlRecurring.Enabled = chkRecurring.Checked
        If chkRecurring.Checked Then chkOneTime.Checked = False
    End Sub

    Private Sub chkOneTime_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkOneTime.CheckedChanged
        pnlOneTime.Enabled = chkOneTime.Checked
        If chkOneTime.Checked Then chkRecurring.Checked = False
    End Sub

    ''' <summary>
    ''' Draws the theme gradient across the client area on every paint.
    ''' </summary>
    Private Sub frmACHPaymentPlan_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub txtOneTimeAmount_TextChanged(sender As Object, e As EventArgs) Handles txtOneTimeAmount.TextChanged

    End Sub

End Class
