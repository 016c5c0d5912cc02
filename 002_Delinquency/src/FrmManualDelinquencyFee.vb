''' <summary>
''' A modal dialog that creates or edits one postable delinquency fee for a client. The constructor
''' stores the client, posting date and account ID, fills the fee type and cost center lists from
''' stored procedures, and, when an existing fee is passed in, copies its amount and description
''' into the text boxes and selects the matching list items by ID. On OK the input is checked, a new
''' fee is built if none was passed in, and the chosen values are written onto the fee before the
''' dialog result is set. The caller reads the outcome through DelinquencyFee.
''' </summary>
Public Class FrmManualDelinquencyFee
    Private mDelinquencyFee As PostableDelinquencyFee
    Private mClientID As Integer = 0
    Private mPostingDate As Date
    Private mTAcctID As Integer = 0
    Public Sub New(ByVal df As PostableDelinquencyFee, ByVal iClientID As Integer, ByVal PostingDate As Date, ByVal TAcctID As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon

        ' Add any initialization after the InitializeComponent() call.
        mClientID = iClientID
        mPostingDate = PostingDate
        mTAcctID = TAcctID
        ' Both lists must be filled before the matching loops below, since those loops search the
        ' items loaded here.
        LoadFeeTypes()
        If df IsNot Nothing Then
            mDelinquencyFee = df
            txtAmount.Text = df.FeeAmount
            txtDescription.Text = df.Description
            ' The match is by ID. If no item matches, the fee type stays unselected and Save will
            ' refuse to continue until one is chosen.
            For Each feet As SharedObjects.ComboObj In cmbFeeType.Items
                If feet.ID = df.FeeTypeID Then
                    cmbFeeType.SelectedItem = feet
                    Exit For
                End If
            Next
            For Each costcenter As SharedObjects.ComboObj In cmbCostCenters.Items
                If costcenter.ID = df.CostCenterID Then
                    cmbCostCenters.SelectedItem = costcenter
                    ' Leaving the constructor here skips nothing, because this loop is its last
                    ' step.
                    Exit Sub
                End If
            Next
        End If
    End Sub
    Private Function LoadFeeTypes() As Boolean
        Try
            Dim iSelectedID As Integer = 0
            Dim strSQL As String = ""
            If cmbFeeType.SelectedItem IsNot Nothing Then
                iSelectedID = DirectCast(cmbFeeType.SelectedItem, Common_Objects.DelinquencyFeeType).FeeTypeID
            End If
            cmbFeeType.Items.Clear()

            ' Passing ds by reference
            Dim ds As New DataSet
            Dim sError As String = ""
            ' The client ID is joined into the EXEC text. If the fee type load fails, the error is
            ' shown and cost centers are not loaded.
            If Globals.DT.SelectFill("EXEC [LoadDelinquencyClientFeeTypeSettings] " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True), "FT", ds, sError) = False Then
                MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Return False
            End If

            For Each row As DataRow In ds.Tables("FT").Rows
                ' The source DataRow is kept on each item, because Save reads PostingCodeID back
                ' from the item's Tag.
                Dim catl As New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(row("FeeTypeID"), 0, True), AlmeVo.xNullFunctions.sNull(row("FeeTypeName"), 0, True), row)
                cmbFeeType.Items.Add(catl)
            Next
            strSQL = "EXEC LoadCostCenters " & AlmeVo.xNullFunctions.iNull(mClientID, 1, True)
            Globals.DT.SelectFill(strSQL, "CC", ds, sError)
            ' The "NONE" entry carries ID 0, the same value Save uses when no cost center is
            ' selected.
            cmbCostCenters.Items.Add(New SharedObjects.ComboObj(0, "NONE"))
            For Each row As DataRow In ds.Tables("CC").Rows
                ' The shown text is the cost center number followed directly by its name, with
                ' nothing between them.
                Dim catl As New SharedObjects.ComboObj(AlmeVo.xNullFunctions.iNull(row("CostCenterID"), 0, True), AlmeVo.xNullFunctions.sNull(row("CostCenterNumber"), 0, True) & AlmeVo.xNullFunctions.sNull(row("CostCenterName"), 0, True))
                cmbCostCenters.Items.Add(catl)
            Next

        Catch ex As Exception
            ' Any exception is shown and the method returns False. The constructor does not check
            ' the return value.
            MsgBox(ex.Message)
            Return False
        End Try
        Return True
    End Function

    Private Sub btnConfigureTypes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New frmConfigureDelinquencyFeeTypes
        frm.ShowDialog()
        LoadFeeTypes()
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If cmbFeeType.SelectedItem Is Nothing Then
            MsgBox("You must first select a fee type for this item.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' Amount text that converts to zero or less is rejected, so an amount of 0.00 cannot be
        ' saved.
        If AlmeVo.xNullFunctions.decNull(txtAmount.Text, 0, True, Nothing) <= 0 Then
            MsgBox("You must enter a positive dollar amount for this fee.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        If txtDescription.Text.Trim = "" Then
            MsgBox("You must enter a description for this fee.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        Dim costcenterid As Integer = 0

        If cmbCostCenters.SelectedItem IsNot Nothing Then
            Dim co As SharedObjects.ComboObj = cmbCostCenters.SelectedItem
            costcenterid = co.ID
        End If
        ' A new fee is built only when none was passed in. It takes the posting date and account
        ' from the constructor, zeros and False for the fields this form does not edit, and the
        ' fee type's text as its name.
        If mDelinquencyFee Is Nothing Then
            mDelinquencyFee = New PostableDelinquencyFee(CType(CType(cmbFeeType.SelectedItem, SharedObjects.ComboObj).Tag, DataRow)("PostingCodeID"), txtAmount.Text, txtDescription.Text.Trim, CType(cmbFeeType.SelectedItem, SharedObjects.ComboObj).ID, cmbFeeType.SelectedItem.ToString, mPostingDate, mTAcctID, 0, 0, False, costcenterid)
        End If

        ' These assignments run for both new and existing fees, so the current form values always
        ' replace what the fee held.
        mDelinquencyFee.FeeAmount = txtAmount.Text
        mDelinquencyFee.Description = txtDescription.Text
        mDelinquencyFee.FeeTypeID = CType(cmbFeeType.SelectedItem, SharedObjects.ComboObj).ID
        mDelinquencyFee.PostingCodeID = CType(CType(cmbFeeType.SelectedItem, SharedObjects.ComboObj).Tag, DataRow)("PostingCodeID")
        mDelinquencyFee.CostCenterID = costcenterid

        ' Setting DialogResult on a modal form closes it and returns OK to the caller.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public Property DelinquencyFee() As PostableDelinquencyFee
        Get
            Return mDelinquencyFee
        End Get
        Set(ByVal value As PostableDelinquencyFee)
            mDelinquencyFee = value
        End Set
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub FrmManualDelinquencyFee_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' The client area is repainted with a horizontal gradient on every paint.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Horizontal)
    End Sub
End Class
