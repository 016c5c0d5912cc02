' Options dialog that collects a report end date, a set of checked transaction account IDs, a
' count flag, a posting code summary flag and a cost center for one client. One constructor shows
' the date picker; the other hides it and takes a list of previously chosen account IDs. On Load
' the client's accounts are queried and listed, then either all are checked or only the earlier
' IDs are. Clicking OK copies the control values into private fields, which the caller reads
' through the read-only properties once the dialog returns OK. The cost center fields change as
' soon as the combo selection changes, not on OK.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports SharedObjects

Public Class frmArAgingTAcctOptions
    Private mClientID As Integer = 0
    Private mEndDate As Date = xNullFunctions.dNull(Nothing, 0, True)
    Private mShowCount As Boolean = False
    ''' <summary>
    ''' Stays Nothing with the first constructor, so every account gets checked on load. With the
    ''' second it holds the earlier IDs. SaveSettings replaces it with a new list of the checked
    ''' IDs.
    ''' </summary>
    Private mTAcctIDs As ArrayList
    Private mCCID As Integer = 0
    ''' <summary>
    ''' Matches the text of the ID 0 placeholder entry that LoadCostCenters adds first.
    ''' </summary>
    Private mCCName As String = "NONE"
    Public ReadOnly Property EndDate() As Date
        Get
            Return mEndDate
        End Get
    End Property
    Public ReadOnly Property ShowCount() As Boolean
        Get
            Return mShowCount
        End Get
    End Property
    Public ReadOnly Property TAcctIDs() As ArrayList
        Get
            Return mTAcctIDs
        End Get
    End Property
    Public ReadOnly Property SelectedCostCenterID() As Integer
        Get
            Return mCCID
        End Get
    End Property
    Public ReadOnly Property SelectedCostCenterName() As String
        Get
            Return mCCName
        End Get
    End Property
    Public Sub New(ByVal iClientID As Integer, bShowPCSummOption As Boolean, bShowCCOption As Boolean)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID
        If bShowPCSummOption = True Then
            chkShowPostingCodeSummary.Visible = True
        Else
            chkShowPostingCodeSummary.Visible = False
        End If
        ' Builds the first day of the current month at 23:59:59 and steps back one day, giving the
        ' last day of the previous month. In any March, for example, the result is the last day of
        ' February, whatever its length.
        dtpEndDate.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 23, 59, 59).AddDays(-1)
        prepCostCenterForm(bShowCCOption)
    End Sub
    ''' <summary>
    ''' Hides the date picker, moves the account list to the top and enlarges it. The picker is
    ''' still given a value, so EndDate after OK is still the previous month's last day.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer, ByVal arList As ArrayList, bShowCount As Boolean, bShowPCSUmmOption As Boolean, bShowCCOption As Boolean)
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mClientID = iClientID
        mTAcctIDs = arList
        lblEndDate.Visible = False
        dtpEndDate.Visible = False
        lblTAccts.Location = New Point(12, 9)
        clbTAccts.Location = New Point(12, 22)
        clbTAccts.Size = New Size(338, 174)
        chkCounts.Checked = bShowCount
        If bShowPCSUmmOption = True Then
            chkShowPostingCodeSummary.Visible = True
        Else
            chkShowPostingCodeSummary.Visible = False
        End If
        dtpEndDate.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 23, 59, 59).AddDays(-1)
        prepCostCenterForm(bShowCCOption)
    End Sub
    ''' <summary>
    ''' When cost centers are not wanted, their controls are hidden and the account list grows 15
    ''' pixels into the freed space. Any exception here is caught and dropped without a message.
    ''' </summary>
    Private Sub prepCostCenterForm(bShowCCOption As Boolean)
        Try
            If bShowCCOption = True Then
                LoadCostCenters()
            Else
                lblCostCenters.Visible = False
                cmbCostCenter.Visible = False
                cmbCostCenter.Enabled = False
                clbTAccts.Size = New Size(clbTAccts.Width, clbTAccts.Height + 15)
            End If
        Catch ex As Exception
            Dim sErrorMessage As String = ex.Message
        End Try
    End Sub

    Private Sub LoadCostCenters()
        Try
            Dim results As New DataSet
            Dim sSQL As String = ""

            Dim alParameters As New ArrayList
            alParameters.Add(BuildParam(OleDb.OleDbType.Integer, xNullFunctions.iNull(mClientID, 1, True), "@ClientID", ParameterDirection.Input, 0))

            ' The last argument, sSQL, is what the message box shows when the fill fails. In that
            ' case the combo stays empty and the cost center fields keep their defaults.
            If Not Globals.DT.ExecuteSPFill("[LoadCostCenters]", CType(alParameters.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter()), "CC", results, sSQL) Then
                MsgBox(sSQL, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else

                ' Selecting index 0 raises SelectedIndexChanged, which sets mCCID to 0 and mCCName
                ' to "NONE" before any real cost center is added.
                Dim cbo As ComboObj = New ComboObj(0, "NONE")
                Me.cmbCostCenter.Items.Add(cbo)
                Me.cmbCostCenter.SelectedIndex = 0
                For Each row As DataRow In results.Tables("CC").Rows
                    ' The display text is "number - name". The ID comes from CostCenterID.
                    cbo = New ComboObj(xNullFunctions.iNull(row("CostCenterID"), 0, True), xNullFunctions.sNull(row("CostCenterNumber"), 0, True) & " - " & xNullFunctions.sNull(row("CostCenterName"), 0, True))
                    Me.cmbCostCenter.Items.Add(cbo)
                Next

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    Private Function LoadTAccts(ByRef erMsg As String) As Boolean
        Try
            clbTAccts.Items.Clear()
            Dim dsResults As New DataSet
            ' The client ID is joined straight into the EXEC text instead of being passed as a
            ' parameter.
            Dim sSql As String = "EXEC [LoadClientTransactionAccounts] " & xNullFunctions.iNull(mClientID, 1, True)
            If Not Globals.DT.SelectFillDataset(sSql, "TAccts", dsResults, erMsg) Then Return False
            If dsResults.Tables("TAccts").Rows.Count > 0 Then
                For Each row As DataRow In dsResults.Tables("TAccts").Rows
                    ' VB's And binds tighter than Or, so this reads as Default OR (LinkID > 0 AND
                    ' NOT LinkIsDeleted). A row with DefaultLinkToClient true is therefore listed
                    ' even when LinkIsDeleted is true.
                    If xNullFunctions.bNull(row.Item("DefaultLinkToClient"), 0, True) Or xNullFunctions.iNull(row("LinkID"), 0, True) > 0 And Not xNullFunctions.bNull(row("LinkIsDeleted"), 0, True) Then
                        Dim cbo As New ComboObj(xNullFunctions.iNull(row("TAcctID"), 0, True), xNullFunctions.sNull(row("TAcctName"), 0, True))
                        ' The whole source row rides along in Tag for later use by the item.
                        cbo.Tag = row
                        clbTAccts.Items.Add(cbo)
                    End If
                Next
            Else
                ' An empty result counts as a failure, so the check-all or check-previous step is
                ' never reached.
                erMsg = "Error loading Transaction Accounts."
                Return False
            End If
            If mTAcctIDs Is Nothing Then
                If Not CheckUncheck(True, erMsg) Then Return False
            Else
                If Not CheckPrevious(mTAcctIDs, erMsg) Then Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    Private Function CheckPrevious(ByVal arList As ArrayList, ByRef erMsg As String) As Boolean
        Try
            Dim i As Integer = 0
            ' i counts items in enumeration order and serves as the index passed to
            ' SetItemChecked. Items whose ID is not in arList are left as they are.
            For Each cbo As ComboObj In clbTAccts.GetItems
                If arList.Contains(cbo.ID) Then
                    clbTAccts.SetItemChecked(i, True)
                End If
                i += 1
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    Private Function CheckUncheck(ByVal bCheck As Boolean, ByRef erMsg As String) As Boolean
        Try
            ' Delegates to the list control's CheckUncheckAll and passes its error text back
            ' through erMsg.
            If Not clbTAccts.CheckUncheckAll(bCheck, erMsg) Then Return False
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    Private Function SaveSettings(ByRef erMsg As String) As Boolean
        Try
            mShowCount = chkCounts.Checked
            mEndDate = dtpEndDate.Value
            ' The time part is forced to 23:59:59, whatever time the picker holds.
            mEndDate = New Date(mEndDate.Year, mEndDate.Month, mEndDate.Day, 23, 59, 59)
            mTAcctIDs = New ArrayList
            For Each cbo As ComboObj In clbTAccts.CheckedItems
                ' Duplicate IDs are skipped, so each ID appears once, in checked-item order.
                If Not mTAcctIDs.Contains(cbo.ID) Then mTAcctIDs.Add(cbo.ID)
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function
    Private Sub FrmArAgingTAcctOptions_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim sErrorMessage As String = ""
        If Not LoadTAccts(sErrorMessage) Then MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End Sub
    Private Sub btnCheckAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sErrorMessage As String = ""
        If Not CheckUncheck(True, sErrorMessage) Then MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End Sub
    Private Sub btnUncheckAll_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim sErrorMessage As String = ""
        If Not CheckUncheck(False, sErrorMessage) Then MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
    End Sub
    Private Sub btnOkay_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOkay.Click
        Dim sErrorMessage As String = ""
        If Not SaveSettings(sErrorMessage) Then
            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' Setting DialogResult closes a modal dialog. If saving fails, the method exits first and
        ' the dialog stays open.
        DialogResult = DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Reads and writes the checkbox directly, so the caller can preset it before showing the
    ''' dialog. The value does not go through SaveSettings.
    ''' </summary>
    Public Property ShowPostingCodeSummary As Boolean
        Set(value As Boolean)
            chkShowPostingCodeSummary.Checked = value
        End Set
        Get
            Return chkShowPostingCodeSummary.Checked
        End Get
    End Property
    Private Sub FrmArAgingTAcctOptions_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Any change to this box, checking or unchecking, checks every account. The box is then forced
    ''' back to checked.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        Dim sErrorMessage As String = ""
        If Not CheckUncheck(True, sErrorMessage) Then
            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            chkCheckAll.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Any change to this box unchecks every account. The box is then forced back to unchecked.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        Dim sErrorMessage As String = ""
        If Not CheckUncheck(False, sErrorMessage) Then
            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            chkUncheckAll.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' The cast relies on every combo item being a ComboObj, which holds for everything
    ''' LoadCostCenters adds.
    ''' </summary>
    Private Sub cmbCostCenter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCostCenter.SelectedIndexChanged
        mCCID = CType(cmbCostCenter.SelectedItem, ComboObj).ID
        mCCName = CType(cmbCostCenter.SelectedItem, ComboObj).Text
    End Sub

End Class
