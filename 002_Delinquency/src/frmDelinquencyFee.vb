' Shows a dialog for editing one delinquency fee. The constructor loads fee types into the combo
' box, then fills the controls from the fee it is given, or starts a new fee when given Nothing.
' On save, the inputs are checked for the chosen mode and written back into that same fee object,
' which the DelinquencyFee property exposes. Setting DialogResult to OK signals the caller to read
' it. The mode is stored as two fields: Percentage, and whether both Amount and PercentageAmount
' are positive.
Imports AlmeVo
Imports AlmeVo.Globals

Public Class frmDelinquencyFee

#Region "Declarations"
    ''' <summary>
    ''' The fee being edited. When the caller passes one in, save changes that instance in place.
    ''' </summary>
    Private mDelinquencyFee As Common_Objects.DelinquencyFee
#End Region

    Public Sub New(ByVal df As Common_Objects.DelinquencyFee)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mDelinquencyFee = df
        ' This must run before the FeeTypeID loop below, which can only match items already in the
        ' combo box. The combo box is empty here, so no earlier selection carries over.
        LoadFeeTypes()

        If df Is Nothing Then
            mDelinquencyFee = New Common_Objects.DelinquencyFee
        Else
            txtDescription.Text = mDelinquencyFee.Description
            ' A percentage fee keeps its percent in Amount, not in PercentageAmount. Amount
            ' 12.3456 therefore shows as "12.35" in txtPercent.
            If mDelinquencyFee.Percentage Then
                rdoPercentage.Checked = True
                Me.txtPercent.Text = Math.Round(mDelinquencyFee.Amount, 2).ToString
            Else
                ' The lowest mode is inferred when both values are positive. A fee with
                ' PercentageAmount 0 reopens as a dollar amount.
                If mDelinquencyFee.Amount > 0 AndAlso mDelinquencyFee.PercentageAmount > 0 Then
                    rdoLowest.Checked = True
                    txtAmount.Text = Math.Round(mDelinquencyFee.Amount, 2).ToString
                    txtPercent.Text = Math.Round(mDelinquencyFee.PercentageAmount, 2).ToString
                Else
                    rdoDollarAmount.Checked = True
                    txtAmount.Text = Math.Round(mDelinquencyFee.Amount, 2).ToString
                End If
            End If
            chkSkip.Checked = mDelinquencyFee.OptionalItem
            ' If no type has a matching ID, the combo box stays unselected, and save will refuse
            ' until one is picked.
            For Each fType As Common_Objects.DelinquencyFeeType In cmbFeeType.Items
                If fType.FeeTypeID = mDelinquencyFee.FeeTypeID Then
                    cmbFeeType.SelectedItem = fType
                    Exit For
                End If
            Next
        End If
        ' This is done last because setting the controls above fires the change handlers, which
        ' enable Save.
        btnSave.Enabled = False
    End Sub

#Region "EventHandlers"

    ''' <summary>
    ''' Saves the selected type ID, rebuilds the list from the database, then reselects by ID. The
    ''' rebuilt items are new objects, so the old selected item would not match any of them. Returns
    ''' False after showing a message if the query fails or throws.
    ''' </summary>
    Private Function LoadFeeTypes() As Boolean
        Try
            Dim mSelectedInt As Integer = 0
            Dim mSelectedFeeType As Common_Objects.DelinquencyFeeType = Nothing
            If cmbFeeType.SelectedItem IsNot Nothing Then mSelectedInt = CType(cmbFeeType.SelectedItem, Common_Objects.DelinquencyFeeType).FeeTypeID
            cmbFeeType.Items.Clear()
            Dim ds As New DataSet
            Dim msg As String = ""
            ' On success, the result rows go into table "FT" of ds. On failure, msg holds the text
            ' shown to the user.
            If Not Globals.DT.SelectFill("EXEC [LoadDelinquencyFeeTypes]", "FT", ds, msg) Then
                MsgBox(msg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, gBrandName)
                Return False
            End If
            For Each row As DataRow In ds.Tables("FT").Rows
                Dim ft As New Common_Objects.DelinquencyFeeType(row)
                cmbFeeType.Items.Add(ft)
                If mSelectedInt = ft.FeeTypeID Then mSelectedFeeType = ft
            Next
            If mSelectedFeeType IsNot Nothing Then cmbFeeType.SelectedItem = mSelectedFeeType
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
        Return True
    End Function

    Private Sub btnConfigureTypes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfigureTypes.Click
        Dim frm As New frmConfigureDelinquencyFeeTypes
        frm.ShowDialog()
        frm.Dispose()
        ' Reloads so that types changed in the configuration dialog appear, while the current
        ' selection is kept by ID.
        LoadFeeTypes()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Checks run in order and stop at the first failure, moving focus to the box at fault.
        If cmbFeeType.SelectedItem Is Nothing Then
            MsgBox("You must select a fee type before saving this fee.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
            Exit Sub
        End If
        If rdoDollarAmount.Checked Then
            If txtAmount.Text.Trim = "" Then
                MsgBox("You must specify a charge amount before saving this fee.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                txtAmount.Focus()
                Exit Sub
            End If
            Dim amt As String = txtAmount.Text.Trim
            If Not IsNumeric(amt) Then
                MsgBox("You must specify a numeric charge amount before saving this fee.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                txtAmount.Focus()
                Exit Sub
            End If
            ' PercentageAmount is zeroed so that reopening the fee is not read as the lowest mode.
            mDelinquencyFee.Amount = xNullFunctions.decNull(amt, 0, True, Nothing)
            mDelinquencyFee.PercentageAmount = 0
            mDelinquencyFee.Percentage = False
        ElseIf rdoLowest.Checked Then
            If txtAmount.Text.Trim = "" Then
                MsgBox("You must specify a charge amount before saving this fee.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                txtAmount.Focus()
                Exit Sub
            End If
            Dim amt As String = txtAmount.Text.Trim
            If Not IsNumeric(amt) Then
                MsgBox("You must specify a numeric charge amount before saving this fee.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                txtAmount.Focus()
                Exit Sub
            End If
            If txtPercent.Text.Trim = "" Then
                MsgBox("You must specify a percent amount before saving this fee.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                txtPercent.Focus()
                Exit Sub
            End If
            Dim pcnt As String = txtPercent.Text.Trim
            If Not IsNumeric(pcnt) Then
                MsgBox("You must specify a numeric percent amount before saving this fee.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                txtPercent.Focus()
                Exit Sub
            End If
            ' For example, amount "25" and percent "5" give Amount 25, PercentageAmount 5 and
            ' Percentage False.
            mDelinquencyFee.Amount = xNullFunctions.decNull(amt, 0, True, Nothing)
            mDelinquencyFee.PercentageAmount = xNullFunctions.decNull(pcnt, 0, True, Nothing)
            mDelinquencyFee.Percentage = False
        ElseIf rdoPercentage.Checked Then
            If txtPercent.Text.Trim = "" Then
                MsgBox("You must specify a percent amount before saving this fee.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                txtPercent.Focus()
                Exit Sub
            End If
            Dim pcnt As String = txtPercent.Text.Trim
            If Not IsNumeric(pcnt) Then
                MsgBox("You must specify a numeric percent amount before saving this fee.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, gBrandName)
                txtPercent.Focus()
                Exit Sub
            End If
            ' For example, "10" gives Amount 10, PercentageAmount 0 and Percentage True, matching
            ' how the constructor reads it back.
            mDelinquencyFee.Amount = xNullFunctions.decNull(pcnt, 0, True, Nothing)
            mDelinquencyFee.PercentageAmount = 0
            mDelinquencyFee.Percentage = True
        End If
        ' For a new fee no radio button is set by the constructor, so if none is checked the
        ' amount fields stay unchanged, but these fields are still saved.
        mDelinquencyFee.Description = txtDescription.Text.Trim
        mDelinquencyFee.FeeTypeID = CType(cmbFeeType.SelectedItem, Common_Objects.DelinquencyFeeType).FeeTypeID
        mDelinquencyFee.FeeTypeName = CType(cmbFeeType.SelectedItem, Common_Objects.DelinquencyFeeType).FeeTypeName
        mDelinquencyFee.OptionalItem = chkSkip.Checked

        ' Setting DialogResult closes the modal dialog. The caller then reads DelinquencyFee.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Property DelinquencyFee As Common_Objects.DelinquencyFee
        Get
            Return mDelinquencyFee
        End Get
        Set(Value As Common_Objects.DelinquencyFee)
            mDelinquencyFee = Value
        End Set
    End Property

    ''' <summary>
    ''' Any edit to these controls enables Save. rdoLowest is not in the list.
    ''' </summary>
    Private Sub txtAmount_TextChanged(sender As Object, e As EventArgs) Handles txtAmount.TextChanged, txtDescription.TextChanged, txtPercent.TextChanged,
        rdoDollarAmount.CheckedChanged, rdoPercentage.CheckedChanged, cmbFeeType.SelectedIndexChanged,
        chkSkip.CheckedChanged
        btnSave.Enabled = True
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

#End Region

    ''' <summary>
    ''' Only the dollar and percentage buttons raise this event. The rdoLowest branch runs when one
    ''' of them changes while rdoLowest is the checked one.
    ''' </summary>
    Private Sub rdoDollarAmount_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDollarAmount.CheckedChanged, rdoPercentage.CheckedChanged
        If rdoDollarAmount.Checked Then
            txtAmount.Enabled = True
            txtPercent.Enabled = False
            ' The box being disabled is cleared, and save does not read it in this mode.
            txtPercent.Text = ""
        ElseIf rdoPercentage.Checked Then
            txtAmount.Enabled = False
            txtPercent.Enabled = True
            txtAmount.Text = ""
        ElseIf rdoLowest.Checked Then
            txtAmount.Enabled = True
            txtPercent.Enabled = True
        End If
    End Sub

    Private Sub frmDelinquencyFee_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ' Fills the form background with the shared theme gradient on each repaint.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Class)
    End Sub

End Class
