' Lets the user create or edit one rental management fee for a unit. The fee is a fixed amount, a
' percent of rents billed or a percent of rents collected, with an optional minimum and a system
' fee type chosen from a combo. Load copies an existing fee into the controls and fills the combo
' from the supplied table. The radio handlers keep only the chosen amount box enabled. Save closes
' the dialog only after ValidateForm passes, and the RentalMgmtFee property then writes the
' control values back into the fee object.
Imports DevExpress.Utils
Imports AlmeVo.xNullFunctions
Imports AlmeVo
Imports SharedObjects
Public Class frmRentalMgmtFees
    ''' <summary>
    ''' Holds Nothing after the unit constructor until RentalMgmtFee is first read; the edit
    ''' constructor sets it to the caller's fee object, which the property later updates in place.
    ''' </summary>
    Private mRMGF As RentalMgmtFee = Nothing
    Private mUnitID As Integer = 0
    Private mbReadOnly As Boolean = False
    ''' <summary>
    ''' Rows with RentalFeeTypeID and RentalFeeType columns that fill the fee type combo on Load.
    ''' </summary>
    Private mDTRFT As DataTable

    ''' <summary>
    ''' Used to add a fee: only the unit ID is kept, and RentalMgmtFee builds the new fee object on
    ''' first read.
    ''' </summary>
    Public Sub New(ByVal iUnitID As Integer, dt As DataTable)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' The minimum option starts cleared, so Load turns it on only when an existing fee has a
        ' nonzero minimum.
        rdoMinimum.Checked = False
        mUnitID = iUnitID
        mDTRFT = dt
    End Sub
    ''' <summary>
    ''' Used to edit or view an existing fee; bReadOnly disables the inputs once Load has run.
    ''' </summary>
    Public Sub New(ByVal rmgf As RentalMgmtFee, dt As DataTable, bReadOnly As Boolean)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        rdoMinimum.Checked = False
        mRMGF = rmgf
        mbReadOnly = bReadOnly
        mDTRFT = dt
    End Sub

    Private Sub frmRentalMgmtFees_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dr As DataRow
        ' The combo must be filled before the selection loop below, or the saved fee type could
        ' not be matched.
        For Each dr In mDTRFT.Rows
            cmbSystemFeeTypes.Items.Add(New ComboObj(iNull(dr.Item("RentalFeeTypeID"), , True), sNull(dr.Item("RentalFeeType"), , True)))
        Next

        If Not mRMGF Is Nothing Then
            ' Checking a radio here fires rdoRentsBilled_CheckedChanged, which clears the other
            ' amount boxes. The minimum is restored only after this step, so that handler cannot
            ' wipe it.
            Select Case mRMGF.FeeType
                Case RentalMgmtFee.MgmtFeeTypes.Fixed
                    rdoFixedAmount.Checked = True
                    txtFixed.Text = mRMGF.AmountValue
                Case RentalMgmtFee.MgmtFeeTypes.PercentRentsBilled
                    rdoRentsBilled.Checked = True
                    txtRentBilled.Text = mRMGF.AmountValue
                Case RentalMgmtFee.MgmtFeeTypes.PercentRentsCollected
                    rdoRentsCollected.Checked = True
                    txtRentCollected.Text = mRMGF.AmountValue
            End Select
            ' A MinimumAmount of 0 means no minimum, the same rule the property applies when
            ' saving.
            If mRMGF.MinimumAmount <> 0 Then
                rdoMinimum.Checked = True
                txtMinimum.Text = mRMGF.MinimumAmount
            End If
            ' If no item has the saved type ID, the combo is left with no selection, and
            ' ValidateForm will then block saving.
            For Each lb As ComboObj In cmbSystemFeeTypes.Items
                If lb.ID = mRMGF.SystemRentalFeeTypeID Then
                    cmbSystemFeeTypes.SelectedItem = lb
                End If
            Next
        End If

        If mbReadOnly Then
            rdoFixedAmount.Enabled = False
            rdoRentsBilled.Enabled = False
            rdoRentsCollected.Enabled = False
            rdoMinimum.Enabled = False
            txtFixed.Enabled = False
            txtMinimum.Enabled = False
            txtRentBilled.Enabled = False
            txtRentCollected.Enabled = False
            cmbSystemFeeTypes.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Each read copies the current control values into the same fee object. Read it only after
    ''' ValidateForm has passed, because the casts below take the combo's selected item.
    ''' </summary>
    ReadOnly Property RentalMgmtFee() As RentalMgmtFee
        Get
            If mRMGF Is Nothing Then
                mRMGF = New RentalMgmtFee
                mRMGF.UnitID = mUnitID
            End If
            mRMGF.SystemRentalFeeTypeID = iNull(DirectCast(cmbSystemFeeTypes.SelectedItem, ComboObj).ID, , True)
            mRMGF.FriendlyFeeTypeName = sNull(DirectCast(cmbSystemFeeTypes.SelectedItem, ComboObj).Text, , True)
            ' If no radio is checked, FeeType and AmountValue keep their earlier values.
            If rdoFixedAmount.Checked Then
                mRMGF.FeeType = RentalMgmtFee.MgmtFeeTypes.Fixed
                mRMGF.AmountValue = txtFixed.Text
            ElseIf rdoRentsBilled.Checked Then
                mRMGF.FeeType = RentalMgmtFee.MgmtFeeTypes.PercentRentsBilled
                mRMGF.AmountValue = txtRentBilled.Text
            ElseIf rdoRentsCollected.Checked Then
                mRMGF.FeeType = RentalMgmtFee.MgmtFeeTypes.PercentRentsCollected
                mRMGF.AmountValue = txtRentCollected.Text
            End If
            ' A minimum is stored only if its option is checked and decNull gives a value above 0.
            ' For example, with the option checked and "0" entered, the user may answer Yes in
            ' ValidateForm, and 0 is stored here.
            If rdoMinimum.Checked AndAlso decNull(txtMinimum.Text.Trim) > 0 Then
                mRMGF.MinimumAmount = txtMinimum.Text
            Else
                mRMGF.MinimumAmount = 0
            End If

            Return mRMGF
        End Get
    End Property
    Private Sub frmRentalMgmtFees_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        'Paint background...
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes the form when it is shown modally. A failed validation leaves it
    ''' open with focus on the offending box.
    ''' </summary>
    Private Sub btnRentalPropertiesSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRentalPropertiesSave.Click
        If ValidateForm() Then
            DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' One handler serves all three fee type radios. Fixed amounts never carry a minimum, so
    ''' choosing Fixed unchecks and disables the minimum option, which also clears txtMinimum
    ''' through rdoMinimum_CheckedChanged.
    ''' </summary>
    Private Sub rdoRentsBilled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoRentsBilled.CheckedChanged, rdoFixedAmount.CheckedChanged, rdoRentsCollected.CheckedChanged
        If rdoFixedAmount.Checked Then
            txtFixed.Enabled = True
            txtRentBilled.Text = ""
            txtRentCollected.Text = ""
            txtRentCollected.Enabled = False
            txtRentBilled.Enabled = False
            rdoMinimum.Checked = False
            rdoMinimum.Enabled = False
        ElseIf rdoRentsBilled.Checked Then
            txtFixed.Text = ""
            txtRentCollected.Text = ""
            txtFixed.Enabled = False
            txtRentCollected.Enabled = False
            txtRentBilled.Enabled = True
            rdoMinimum.Enabled = True
        ElseIf rdoRentsCollected.Checked Then
            txtFixed.Text = ""
            txtRentBilled.Text = ""
            txtFixed.Enabled = False
            txtRentBilled.Enabled = False
            txtRentCollected.Enabled = True
            rdoMinimum.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the minimum option clears its text, so no old value stays in the hidden box.
    ''' </summary>
    Private Sub rdoMinimum_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoMinimum.CheckedChanged
        If rdoMinimum.Checked Then
            txtMinimum.Enabled = True
        Else
            txtMinimum.Text = ""
            txtMinimum.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Amounts must be above 0 under decNull. A fee type must be selected. A minimum that is
    ''' checked but not positive only asks for confirmation and does not block.
    ''' </summary>
    Private Function ValidateForm() As Boolean

        If rdoFixedAmount.Checked Then
            If decNull(txtFixed.Text.Trim) <= 0 Then
                MsgBox("You must enter a positive fixed amount for this fee.", MsgBoxStyle.Information, Globals.gBrandName)
                txtFixed.Focus()
                Return False
            End If
        ElseIf rdoRentsBilled.Checked Then
            If decNull(txtRentBilled.Text.Trim) <= 0 Then
                MsgBox("You must enter a positive percent amount for this fee.", MsgBoxStyle.Information, Globals.gBrandName)
                txtRentBilled.Focus()
                Return False
            End If
        ElseIf rdoRentsCollected.Checked Then
            If decNull(txtRentCollected.Text.Trim) <= 0 Then
                MsgBox("You must enter a positive percent amount for this fee.", MsgBoxStyle.Information, Globals.gBrandName)
                txtRentCollected.Focus()
                Return False
            End If
        End If
        If cmbSystemFeeTypes.SelectedItem Is Nothing Then
            MsgBox("You must select a system fee type, before proceeding", MsgBoxStyle.Information, Globals.gBrandName)
            Return False
        End If
        If rdoMinimum.Checked Then
            If decNull(txtMinimum.Text.Trim) <= 0 Then
                If MsgBox("You have not entered a valid minimum fee amount for this fee.  Do you wish to continue without a minimum amount?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
                    txtMinimum.Focus()
                    Return False
                End If
            End If
        End If

        Return True
    End Function

    Private Sub llAddCC_LinkClicked(sender As Object, e As HyperlinkClickEventArgs) Handles llAddCC.LinkClicked
        Dim sVal = ""
        sVal = InputBox("Enter New Rental Fee Type", "New Fee Type", "")
        If sVal <> "" Then

            ' The new type name is saved through the SaveSystemRentalFeeType procedure with a type
            ' ID of 0, and the procedure's new key comes back in the @NewID output parameter.
            Dim prms As OleDb.OleDbParameter() = New ArrayList From {
            BuildParam(OleDb.OleDbType.Integer, 0, "@RentalFeeTypeID", ParameterDirection.Input, 0),
            BuildParam(OleDb.OleDbType.VarChar, sNull(sVal, , True), "@RentalFeeType", ParameterDirection.Input, 255),
            BuildParam(OleDb.OleDbType.Integer, Globals.gUsr.RefID, "@UserID", ParameterDirection.Input, 0),
            BuildParam(OleDb.OleDbType.Integer, 0, "@NewID", ParameterDirection.Output, 0)
            }.ToArray(GetType(OleDb.OleDbParameter))
            Dim sError As String = ""
            If Not Globals.DT.ExecuteSP("[SaveSystemRentalFeeType]", prms, sError) Then
                MsgBox(sError, , Globals.gBrandName)
                Exit Sub
            End If
            ' The new ID is read from the last parameter, so @NewID must stay last in the array
            ' above.
            Dim iRentalFeeTypeID As Integer = iNull(prms(prms.Length - 1).Value, , True)
            Dim lb As ComboObj = New ComboObj(iRentalFeeTypeID, sVal)

            ' The new type is added to the combo and selected. mDTRFT is left unchanged, so the
            ' new type appears in this form only.
            cmbSystemFeeTypes.Items.Add(lb)
            cmbSystemFeeTypes.SelectedItem = lb
        End If
    End Sub

    Private Sub btnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        MsgBox("System rental fee types are used for configuration of billing records.  Using a fee type in a billing record configuration for a rental owner will include all fees of a specified type in that billing.", MsgBoxStyle.Information, "Help")
    End Sub
End Class
