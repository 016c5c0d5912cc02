''' <summary>
''' Dialog that gathers the settings for a run: an as-of date, a statement start date, a fee posting
''' date, a due date, the sort order, and optionally a checked set of transaction accounts. The
''' constructor fills in default dates and sort items. If it gets no account data, it hides the
''' account list and the sort controls and makes the form shorter. After the dialog closes with OK,
''' the caller reads the choices through the properties, which read the controls directly. Save will
''' not close the dialog while the account list is shown with nothing checked.
''' </summary>
Public Class frmRunDelinquencyDate
    ''' <summary>
    ''' Set to True only when the constructor fills the account list, so SelectedTAccts returns
    ''' Nothing in every other case.
    ''' </summary>
    Private mbShowTaccts As Boolean = False

    Public Sub New(ByVal bShowTAccts As Boolean, ByVal ds As DataSet, ByVal Label1Text As String, ByVal enableSuperAdvance As Boolean)
        MyBase.New()

        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        Me.chkAllowSuperAdv.Visible = enableSuperAdvance
        ' Default as-of date is the 16th of the current month, and the start date is the 1st of
        ' that same month, so on any day in March these give March 16 and March 1.
        Me.calAsOfDate.SelectedDate = New Date(Today.Year, Today.Month, 16)
        Me.calBeginStatementDate.SelectedDate = New Date(Me.calAsOfDate.SelectedDate.Year, Me.calAsOfDate.SelectedDate.Month, 1)
        Me.calFeePostingDate.SelectedDate = Today
        Me.calDueDate.SelectedDate = Today

        ' An empty string keeps the label text set in the designer.
        If Label1Text <> "" Then Me.lblStatementEndDate.Text = Label1Text
        ' SortType casts these IDs to DelinquencyListSortTypes, so each number must match that
        ' enum. Index 0 selects the first item added, Account Number with ID 4.
        Me.cmbSort.Items.Add(New SharedObjects.ComboObj(4, "Account Number"))
        Me.cmbSort.Items.Add(New SharedObjects.ComboObj(1, "Unit Address"))
        Me.cmbSort.Items.Add(New SharedObjects.ComboObj(0, "Last Name"))
        Me.cmbSort.Items.Add(New SharedObjects.ComboObj(2, "Lot Number"))
        Me.cmbSort.Items.Add(New SharedObjects.ComboObj(3, "Unit Number"))
        cmbSort.SelectedIndex = 0

        ' Both are needed: the dataset must have a "TA" table with TAcctID, TacctName and
        ' IsDefault columns, and it is read only when the flag is set.
        If bShowTAccts And ds IsNot Nothing Then
            mbShowTaccts = True
            For Each dr As DataRow In ds.Tables("TA").Rows
                ' The CheckedListBox Add overload takes a check state, so IsDefault decides which
                ' accounts start checked.
                Me.clbTransactionAccounts.Items.Add(New SharedObjects.ComboObj(CInt(AlmeVo.xNullFunctions.iNull(dr("TAcctID"), 0, True)),
                                                                               AlmeVo.xNullFunctions.sNull(dr("TacctName"), 0, True)),
                                                    CBool(AlmeVo.xNullFunctions.bNull(dr("IsDefault"), 0, True)))
            Next
        Else
            Me.clbTransactionAccounts.Visible = False
            Me.cmbSort.Visible = False
            Me.chkAscending.Visible = False
            ' Hiding this box here overrides the enableSuperAdvance visibility set above.
            Me.chkAllowSuperAdv.Visible = False
            Me.Label1.Visible = False

            ' Shrinks the form by 92 pixels to close the gap left by the hidden controls.
            Me.Height -= 92
        End If
    End Sub
    Public Property AsOfDate() As Date
        Get
            Return Me.calAsOfDate.SelectedDate
        End Get
        Set(ByVal value As Date)
            Me.calAsOfDate.SelectedDate = value
        End Set
    End Property
    Public Property StatementStartDate() As Date
        Get
            Return calBeginStatementDate.SelectedDate
        End Get
        Set(ByVal value As Date)
            Me.calBeginStatementDate.SelectedDate = value
        End Set
    End Property
    Public Property FeePostingDate() As Date
        Get
            Return calFeePostingDate.SelectedDate
        End Get
        Set(ByVal value As Date)
            Me.calFeePostingDate.SelectedDate = value
        End Set
    End Property
    Public Property IncludePriorOwners() As Boolean
        Get
            Return chkIncludePrior.Checked
        End Get
        Set(ByVal value As Boolean)
            chkIncludePrior.Checked = value
        End Set
    End Property
    Public Property StatementDueDate() As Date
        Get
            ' When "upon receipt" is checked, the getter returns the fixed date in the code
            ' instead of the picker value. The setter still writes only the picker.
            If chkUponReceipt.Checked Then
                Return New Date(2000, 1, 1)
            Else
                Return calDueDate.SelectedDate
            End If
        End Get
        Set(ByVal value As Date)
            calDueDate.SelectedDate = value
        End Set
    End Property
    Public ReadOnly Property SuperAdvanceOption() As Boolean
        Get
            Return chkAllowSuperAdv.Checked
        End Get
    End Property
    Public ReadOnly Property SortType() As AlmeVo.Enums.DelinquencyListSortTypes
        Get
            Try
                ' If nothing is selected, SelectedItem is Nothing and reading .ID throws, so the
                ' Catch falls back to AcctNum.
                Return CType(DirectCast(Me.cmbSort.SelectedItem, SharedObjects.ComboObj).ID, AlmeVo.Enums.DelinquencyListSortTypes)
            Catch ex As Exception
                Return AlmeVo.Enums.DelinquencyListSortTypes.AcctNum
            End Try
        End Get
    End Property
    Public ReadOnly Property SortAscending() As Boolean
        Get
            Return chkAscending.Checked
        End Get
    End Property
    Public ReadOnly Property SelectedTAccts() As List(Of Integer)
        Get
            ' Returns Nothing when the list was never shown. When the list is shown, a list is
            ' returned, even an empty one.
            Dim li As List(Of Integer) = Nothing
            If mbShowTaccts Then
                li = New List(Of Integer)

                For Each co As SharedObjects.ComboObj In Me.clbTransactionAccounts.CheckedItems
                    li.Add(co.ID)
                Next
            End If

            Return li
        End Get
    End Property
    Public ReadOnly Property UseLastZeroBalanceDate() As Boolean
        Get
            Return chkStartDateFromZeroBalance.Checked
        End Get
    End Property
    Public ReadOnly Property InsertPageBreakBetweenClients() As Boolean
        Get
            Return chkInsertPageBreakBetweenClients.Checked
        End Get
    End Property
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The check runs only when the account list is visible. On the warning, DialogResult is
        ' left unset, so the dialog stays open.
        If clbTransactionAccounts.Visible AndAlso clbTransactionAccounts.CheckedItems.Count = 0 Then
            MsgBox("You have not selected any transaction accounts to include in this process.")
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub
    Private Sub frmRunDelinquencyDate_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
    End Sub
    Private Sub chkAscending_CheckedChanged(sender As Object, e As EventArgs) Handles chkAscending.CheckedChanged
    End Sub
    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click
    End Sub
    Private Sub calDueDate_EditValueChanged(sender As Object, e As EventArgs) Handles calDueDate.EditValueChanged
    End Sub
    Private Sub pbAsOfDateHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbAsOfDateHelp.Click
        ' Each help icon passes itself as the sender, so this shared call can tell which tooltip
        ' to show.
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
    Private Sub pbStmntDateHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbStmntDateHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
    Private Sub pbFeePstngDateHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbFeePstngDateHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
    Private Sub pbDueDateHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbDueDateHelp.Click
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
    Private Sub TgCheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles chkStartDateFromZeroBalance.CheckedChanged
        ' Disabling the start-date picker does not change StatementStartDate, which still returns
        ' the picker's value. Callers should check UseLastZeroBalanceDate first.
        Me.calBeginStatementDate.Enabled = Not chkStartDateFromZeroBalance.Checked
    End Sub
End Class
