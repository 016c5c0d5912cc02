' This dialog lets the user pick a lockbox output type and its validation-file options, then hands
' the choices back through read-only properties after it closes. The constructor fills the type
' combo and preselects the caller's type, which fires the selection handler. That handler shows,
' hides and presets the option checkboxes for each type ID, then restacks the movable controls.
' Continue validates the choices, copies the checkbox state into private fields and returns OK.
' Cancel leaves those fields at their initial values, so callers should read the properties only
' after an OK result.
Option Explicit On

Imports AlmeVo

Public Class frmValidationOptions : Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' mHideTAcctExtension through mRunApplications are written only by btnSave_Click, so until
    ''' Continue succeeds they keep these initial values; mCustomFileID is written by the selection
    ''' handler instead.
    ''' </summary>
    Private mHideTAcctExtension As Boolean = False
    Private mIncludeCurrent As Boolean = False
    Private mIncludePrior As Boolean = False
    Private mIncludeBothOwners As Boolean = False
    Private mInclude9Digit As Boolean = False
    Private mInclude10digit As Boolean = False
    Private mCustomFileID As Integer = 0
    ''' <summary>
    ''' Nothing gives the enum's zero value, which is also the ID of a selectable type, so an
    ''' OutputType of 0 does not by itself show that Continue was pressed.
    ''' </summary>
    Private mOuputType As Enums.LockboxOutputTypes = Nothing
    Private mRunApplications As Boolean = True
    ''' <summary>
    ''' Holds the controls that RelocateControls stacks; controls outside this list keep their
    ''' designer positions.
    ''' </summary>
    Private mARControls As System.Collections.ArrayList

    Public Sub New(ByVal bRemoveTAcctExtension As Boolean, ByVal lockboxType As Enums.LockboxOutputTypes, iCustomFileID As Integer, HideType As Boolean)
        MyBase.New()

        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' The order of these Add calls is the top-to-bottom order in which RelocateControls stacks
        ' the controls.
        mARControls = New System.Collections.ArrayList
        mARControls.Add(pnlCab)
        mARControls.Add(chkIncludePrior)
        mARControls.Add(chkIncludeSecondOwner)
        mARControls.Add(chkRemoveTAcctExtension)
        btnSave.Enabled = True
        btnSave.Text = "Continue"
        Dim co As SharedObjects.ComboObj = Nothing

        ' When the caller passes type 6, an extra item with ID 6 labelled "Paylease" is appended
        ' after the loaded types.
        Common_Objects.Globals.LoadLockboxTypes(cmbLockbox)
        If lockboxType = 6 Then
            Dim cbo As New SharedObjects.ComboObj(6, "Paylease")
            cmbLockbox.Items.Add(cbo)
        End If
        ' Picks the item to preselect: the first one whose ID matches. For type 23 with a nonzero
        ' custom file ID, the item's Tag must also equal that ID, so several type-23 entries are
        ' told apart by Tag. If nothing matches, co stays Nothing and no item is selected.
        For Each cbo As SharedObjects.ComboObj In cmbLockbox.Items
            If cbo.ID = lockboxType Then
                If (lockboxType = 23) And (iCustomFileID <> 0) Then
                    If cbo.Tag <> iCustomFileID Then Continue For
                    co = cbo
                    Exit For
                Else
                    co = cbo
                    Exit For
                End If
            End If
        Next
        If bRemoveTAcctExtension Then chkRemoveTAcctExtension.Checked = bRemoveTAcctExtension
        ' Assigning SelectedItem fires cmbLockbox_SelectedIndexChanged after the extension
        ' checkbox is set above. Every ID branch in that handler sets chkRemoveTAcctExtension to
        ' unchecked, so for those types the caller's bRemoveTAcctExtension does not survive.
        If Not co Is Nothing Then cmbLockbox.SelectedItem = co
        ' In a single-line If, both statements after Then are conditional, so the combo is swapped
        ' for txtPaylease only when HideType is True.
        If HideType Then cmbLockbox.Visible = False : txtPaylease.Visible = True

    End Sub

    ''' <summary>
    ''' Stacks each visible control in mARControls 2 pixels below the previous one, starting under
    ''' chkIncludeCurrent; hidden controls are skipped and keep their old Top. For example, if
    ''' chkIncludeCurrent ends at 40, pnlCab is hidden and chkIncludePrior is 20 high,
    ''' chkIncludePrior moves to 42 and the next visible control to 64.
    ''' </summary>
    Private Sub RelocateControls()
        If Not mARControls Is Nothing Then
            Dim l As Integer = chkIncludeCurrent.Bottom + 2
            For Each c As Control In mARControls
                If c.Visible = True Then
                    c.Top = l
                    l = c.Bottom + 2
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' First resets a common baseline of visibility, then the branch for the selected item's ID
    ''' overrides visibility and presets check states. An ID with no branch keeps the baseline and
    ''' the previous check states. chk10Digit is not in the baseline, so its visibility and check
    ''' carry over from the last selection unless a branch sets them.
    ''' </summary>
    Private Sub cmbLockbox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbLockbox.SelectedIndexChanged
        chkIncludeCurrent.Visible = True
        chkIncludePrior.Visible = True
        pnlCab.Visible = False
        chkIncludeSecondOwner.Visible = False
        chkNineDigit.Visible = True
        chkRemoveTAcctExtension.Visible = True
        ' Type 0 shows every option, including pnlCab and the second-owner box, and hides the
        ' extension option. It checks current owners and both digit formats, which btnSave_Click
        ' counts as two entries, exactly its limit.
        If CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 0 Then
            chkIncludeCurrent.Visible = True
            chkIncludePrior.Visible = True
            pnlCab.Visible = True
            chkIncludePrior.Checked = False
            chkIncludeCurrent.Checked = True
            chkIncludeSecondOwner.Visible = True
            chkRemoveTAcctExtension.Checked = False
            chkRemoveTAcctExtension.Visible = False
            chkNineDigit.Visible = True
            chkNineDigit.Checked = True
            chk10Digit.Visible = True
            chk10Digit.Checked = True
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 7 Then
            chkIncludePrior.Checked = False
            chkIncludeCurrent.Checked = True
            chkRemoveTAcctExtension.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 8 Then
            ' Both include boxes are checked and then hidden, so the user cannot change them, and
            ' IncludeCurrent and IncludePrior both report True.
            chkIncludePrior.Checked = True
            chkIncludeCurrent.Checked = True
            chkIncludeCurrent.Visible = False
            chkIncludePrior.Visible = False
            chkRemoveTAcctExtension.Visible = True
            chkRemoveTAcctExtension.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 21 Then
            chkIncludePrior.Checked = True
            chkIncludeCurrent.Checked = True
            chkIncludeCurrent.Visible = False
            chkIncludePrior.Visible = False
            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 10 Then
            chkIncludePrior.Checked = False
            chkIncludeCurrent.Checked = True
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Visible = False
            chkIncludePrior.Visible = False
            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 9 Then
            ' Type 9 starts with ten-digit only and hides the nine-digit box; the two
            ' CheckedChanged handlers keep the digit boxes exclusive for this type.
            chkIncludePrior.Checked = False
            chkIncludeCurrent.Checked = True
            chkRemoveTAcctExtension.Checked = False
            chkRemoveTAcctExtension.Visible = False
            chkNineDigit.Checked = False
            chk10Digit.Checked = True
            chkNineDigit.Visible = False
            pnlCab.Visible = True
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 6 Then
            chkIncludePrior.Checked = False
            chkIncludeCurrent.Checked = True
            chkRemoveTAcctExtension.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 2 Then
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 3 Then
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 19 Then
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
            chkRemoveTAcctExtension.Visible = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 4 Then
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 5 Then
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 12 Then

            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
            chk10Digit.Visible = True : chkNineDigit.Visible = True
            chk10Digit.Checked = True : chkNineDigit.Checked = False
            pnlCab.Visible = True
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 20 Then

            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
            chk10Digit.Visible = True : chkNineDigit.Visible = True
            chk10Digit.Checked = True : chkNineDigit.Checked = True
            pnlCab.Visible = True
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 24 Then

            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
            chk10Digit.Visible = True : chkNineDigit.Visible = True
            chk10Digit.Checked = True : chkNineDigit.Checked = False
            pnlCab.Visible = True

        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 13 Then
            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 14 Then
            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 15 Then
            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 16 Then
            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 17 Then
            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
            ' Current owners are forced on and hidden, while prior owners start checked but stay
            ' visible so the user can clear them.
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = True
            chkIncludeCurrent.Visible = False : chkIncludePrior.Visible = True
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 18 Then
            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
        ElseIf CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 23 Then
            chkRemoveTAcctExtension.Visible = False
            chkRemoveTAcctExtension.Checked = False
            chkIncludeCurrent.Checked = True : chkIncludePrior.Checked = False
            chkIncludeCurrent.Visible = False : chkIncludePrior.Visible = False
            ' Only a nonzero Tag updates mCustomFileID; a zero Tag, or a later switch to another
            ' type, leaves the earlier value in place.
            If CInt(CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).Tag) <> 0 Then
                mCustomFileID = CInt(CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).Tag)
            End If
        End If
        ' Both include boxes are re-enabled on every selection, whichever branch ran.
        chkIncludeCurrent.Enabled = True
        chkIncludePrior.Enabled = True
        ' Restacks last, because the branches above have just changed which listed controls are
        ' visible.
        RelocateControls()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Without a selection, the ID cast below would have no item to read, so the dialog stays
        ' open.
        If cmbLockbox.SelectedItem Is Nothing Then
            MsgBox("You must select a type.", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
        mOuputType = CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID

        If mOuputType = 0 Then
            ' val counts the entries written per account; current owners alone add nothing. For
            ' example, nine-digit plus ten-digit plus second owner gives 3 and triggers the
            ' confirmation.
            Dim val As Integer = 0
            If chkNineDigit.Checked = True Then val += 1
            If chk10Digit.Checked = True Then val += 1
            If chkIncludePrior.Checked = True Then val += 1
            If chkIncludeSecondOwner.Checked = True Then val += 1
            ' Current owners need at least one account-number format, otherwise no line could be
            ' produced for them.
            If chkIncludeCurrent.Checked = True And chk10Digit.Checked = False And chkNineDigit.Checked = False Then
                MsgBox("You must select at least one or both types of account number options when including current owners.", MsgBoxStyle.Information, "Error")
                Exit Sub
            End If
            ' Any answer but Yes, including Cancel or closing the box, returns without setting
            ' DialogResult, so the form stays open and the fields are unchanged.
            If val > 2 Then
                If MsgBox($"Community Association Bank requires that no more than two entries can be specified for a given account. The options you have selected would result in more than two lines in the validation file for each unit account.  If you continue with your selections your file may be rejected by Community Association Bank or owner payments may be subsequently rejected due to the validation data.{vbCrLf}Do you wish to continue?",
                           MsgBoxStyle.YesNoCancel, "Confirm") <> MsgBoxResult.Yes Then Exit Sub
            End If
        End If
        ' These read Checked regardless of visibility, so a hidden but checked box still reports
        ' True, as both include boxes do for type 8.
        mIncludeCurrent = chkIncludeCurrent.Checked
        mIncludePrior = chkIncludePrior.Checked
        mHideTAcctExtension = chkRemoveTAcctExtension.Checked
        mRunApplications = chkRunApplications.Checked

        ' These are gated by Visible, so a hidden box reports False even if checked; for type 9
        ' the nine-digit box is hidden, so IncludeNineDigit is False.
        mInclude10digit = (chk10Digit.Visible And chk10Digit.Checked)
        mInclude9Digit = (chkNineDigit.Visible And chkNineDigit.Checked)
        mIncludeBothOwners = (chkIncludeSecondOwner.Visible And chkIncludeSecondOwner.Checked)

        ' Setting DialogResult on a modally shown form closes it and returns OK from ShowDialog.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(id As Object, e As EventArgs) Handles btnCancel.Click
        ' None of the option fields are written, so the properties keep their initial values.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Reflects the type only after a successful Continue; otherwise it is the zero value set by
    ''' the field initializer.
    ''' </summary>
    Public ReadOnly Property OutputType As Enums.LockboxOutputTypes
        Get
            Return mOuputType
        End Get
    End Property

    Public ReadOnly Property IncludeCurrent As Boolean
        Get
            Return mIncludeCurrent
        End Get
    End Property

    Public ReadOnly Property IncludePrior As Boolean
        Get
            Return mIncludePrior
        End Get
    End Property

    Public ReadOnly Property IncludeTenDigit As Boolean
        Get
            Return mInclude10digit
        End Get
    End Property
    Public ReadOnly Property IncludeNineDigit As Boolean
        Get
            Return mInclude9Digit
        End Get
    End Property

    Public ReadOnly Property IncludeBothOwners As Boolean
        Get
            Return mIncludeBothOwners
        End Get
    End Property
    Public ReadOnly Property HideTAcct As Boolean
        Get
            Return mHideTAcctExtension
        End Get
    End Property
    ''' <summary>
    ''' Defaults to True when Continue was never pressed.
    ''' </summary>
    Public ReadOnly Property RunApplications As Boolean
        Get
            Return mRunApplications
        End Get
    End Property

    ''' <summary>
    ''' Set by the selection handler, not by Continue, so it can hold a value even after Cancel.
    ''' </summary>
    Public ReadOnly Property CustomFileID() As Integer
        Get
            Return mCustomFileID
        End Get
    End Property

    ''' <summary>
    ''' Restacks once the form loads, covering the case where the constructor selected no item.
    ''' </summary>
    Private Sub frmValidationOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RelocateControls()
    End Sub

    ''' <summary>
    ''' Repaints the gradient across the whole client area on every Paint.
    ''' </summary>
    Private Sub frmValidationOptions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Only for type 9: checking ten-digit clears nine-digit. Unchecking does nothing, so both can
    ''' end up unchecked. The cleared box raises its own handler, which stops because that box is
    ''' now unchecked.
    ''' </summary>
    Private Sub chk10Digit_CheckedChanged(sender As Object, e As EventArgs) Handles chk10Digit.CheckedChanged
        If cmbLockbox.SelectedItem Is Nothing Then Exit Sub
        If CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 9 Then
            If chk10Digit.Checked = True Then
                chkNineDigit.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of chk10Digit_CheckedChanged: for type 9, checking nine-digit clears ten-digit.
    ''' </summary>
    Private Sub chkNineDigit_CheckedChanged(sender As Object, e As EventArgs) Handles chkNineDigit.CheckedChanged
        If cmbLockbox.SelectedItem Is Nothing Then Exit Sub
        If CType(cmbLockbox.SelectedItem, SharedObjects.ComboObj).ID = 9 Then
            If chkNineDigit.Checked = True Then
                chk10Digit.Checked = False
            End If
        End If
    End Sub
End Class
