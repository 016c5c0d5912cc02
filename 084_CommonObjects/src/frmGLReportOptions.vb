' Shows a modal dialog where the user picks options for a general-ledger report: accounts, cost
' centers, sources, a date range and several flags. Every constructor overload passes its values
' on to the longest one. That constructor sets flags and visibility, fills the account list
' through LoadForm and, when asked, the cost-center list through LoadCostCenters, each from a
' stored procedure run for mClientID. Account rows are cached in two lists so
' UpdateShowInactiveAccounts can rebuild the visible list without another query. Selections are
' copied into fields only when OK is clicked; flag and date properties read the controls directly.
Imports AlmeVo
Imports DevExpress.XtraEditors

Public Class frmGLReportOptions

    ''' <summary>
    ''' Client whose accounts and cost centers are queried; it is set in the constructor before
    ''' LoadForm runs, because LoadForm builds its query from it.
    ''' </summary>
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Checked account IDs, filled by btnOK_Click, so ARAccounts returns Nothing until OK is
    ''' clicked.
    ''' </summary>
    Private mARSelectedAccounts As ArrayList
    Private mARSelectedAccountNames As ArrayList
    Private mARSelectedSources As ArrayList
    Private mBLoadCostCenters As Boolean = False
    ''' <summary>
    ''' Filled with the checked cost-center ComboObj items, not their IDs, when OK is clicked.
    ''' </summary>
    Private mARCostCenters As ArrayList = Nothing
    Private mbBanksOnly As Boolean = False
    ''' <summary>
    ''' Every row LoadForm kept after the bank filter, active and inactive, in query order; it is
    ''' the source for rebuilding the list when inactive accounts are shown.
    ''' </summary>
    Private mARAllGLAccounts As ArrayList
    ''' <summary>
    ''' Subset of mARAllGLAccounts whose Tag (the Inactive column) is False; it is used when
    ''' inactive accounts are hidden.
    ''' </summary>
    Private mARActiveGLAccounts As ArrayList
    Private mPreSelectedAccounts As ArrayList

    ''' <summary>
    ''' Most flags only show or hide a control or set its first value. The order below matters
    ''' because LoadForm reads mbBanksOnly and the inactive-accounts checkbox.
    ''' </summary>
    ''' <summary>For callers that name only the first options: no source list, sources, page-break or zero-balance choice, and no GL-account checkboxes.</summary>
    Public Sub New(ByVal iClientID As Integer, ByVal bLoadCostCenters As Boolean, ByVal showVoidCb As Boolean, ByVal arAccounts As ArrayList, ByVal bZeroBalances As Boolean, ByVal arCCIDS As ArrayList, ByVal bPageBreakbyCostCenter As Boolean, ByVal bRemoveVoids As Boolean, ByVal bHideDates As Boolean, ByVal bBanksOnly As Boolean)
        ' A Nothing arSources becomes indices 0 to 5 in the full constructor, so SelectedSources
        ' still returns those indices even though the list is hidden.
        Me.New(iClientID, bLoadCostCenters, showVoidCb, arAccounts, bZeroBalances, arCCIDS, bPageBreakbyCostCenter, bRemoveVoids, bHideDates, bBanksOnly, Nothing, False, False, False, False, False, False)
    End Sub

    ''' <summary>For callers that stop before the all-accounts and GL-ID checkboxes, which are then not shown.</summary>
    Public Sub New(ByVal iClientID As Integer, ByVal bLoadCostCenters As Boolean, ByVal showVoidCb As Boolean, ByVal arAccounts As ArrayList, ByVal bZeroBalances As Boolean, ByVal arCCIDS As ArrayList, ByVal bPageBreakbyCostCenter As Boolean, ByVal bRemoveVoids As Boolean, ByVal bHideDates As Boolean, ByVal bBanksOnly As Boolean, ByVal arSources As ArrayList, ByVal bShowSources As Boolean, ByVal showPageBreakOption As Boolean, ByVal showIncludeZero As Boolean, ByVal bAllGLAccountsChecked As Boolean)
        Me.New(iClientID, bLoadCostCenters, showVoidCb, arAccounts, bZeroBalances, arCCIDS, bPageBreakbyCostCenter, bRemoveVoids, bHideDates, bBanksOnly, arSources, bShowSources, showPageBreakOption, showIncludeZero, bAllGLAccountsChecked, False, False)
    End Sub

    ''' <summary>For callers that stop before the GL-ID checkbox, which is then not shown.</summary>
    Public Sub New(ByVal iClientID As Integer, ByVal bLoadCostCenters As Boolean, ByVal showVoidCb As Boolean, ByVal arAccounts As ArrayList, ByVal bZeroBalances As Boolean, ByVal arCCIDS As ArrayList, ByVal bPageBreakbyCostCenter As Boolean, ByVal bRemoveVoids As Boolean, ByVal bHideDates As Boolean, ByVal bBanksOnly As Boolean, ByVal arSources As ArrayList, ByVal bShowSources As Boolean, ByVal showPageBreakOption As Boolean, ByVal showIncludeZero As Boolean, ByVal bAllGLAccountsChecked As Boolean, ByVal bShowAllGLCheckbox As Boolean)
        Me.New(iClientID, bLoadCostCenters, showVoidCb, arAccounts, bZeroBalances, arCCIDS, bPageBreakbyCostCenter, bRemoveVoids, bHideDates, bBanksOnly, arSources, bShowSources, showPageBreakOption, showIncludeZero, bAllGLAccountsChecked, bShowAllGLCheckbox, False)
    End Sub

    Public Sub New(ByVal iClientID As Integer, ByVal bLoadCostCenters As Boolean, ByVal showVoidCb As Boolean, ByVal arAccounts As ArrayList, ByVal bZeroBalances As Boolean, ByVal arCCIDS As ArrayList, ByVal bPageBreakbyCostCenter As Boolean, ByVal bRemoveVoids As Boolean, ByVal bHideDates As Boolean, ByVal bBanksOnly As Boolean, ByVal arSources As ArrayList, ByVal bShowSources As Boolean, ByVal showPageBreakOption As Boolean, ByVal showIncludeZero As Boolean, ByVal bAllGLAccountsChecked As Boolean, ByVal bShowAllGLCheckbox As Boolean, ByVal bShowGLIDsCheckbox As Boolean, Optional ByVal bCheckShowInactiveGlAccounts As Boolean = False)

        Dim I As Integer

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        ' Setting Checked to True can raise chkAllGLAccounts_CheckedChanged now, which disables
        ' the still-empty account list; LoadForm then fills it while it stays disabled.
        If Not bShowAllGLCheckbox Then
            chkAllGLAccounts.Visible = False
        End If
        chkAllGLAccounts.Checked = bAllGLAccountsChecked
        ' Set before LoadForm so it decides whether inactive rows are added. Any event raised here
        ' reaches UpdateShowInactiveAccounts while both cached lists are still Nothing, so it
        ' changes nothing.
        chkShowInactiveAccounts.Checked = bCheckShowInactiveGlAccounts

        'Make sources list and set boxes for AR, AP, GL
        If arSources Is Nothing Then
            arSources = New ArrayList
        End If
        ' Both Nothing and an empty list mean every source is preselected. Contains compares with
        ' Equals, so a caller's entries must be boxed Integers: for example {1, 3} checks items 1
        ' and 3, but Long values would match nothing.
        If arSources.Count = 0 Then
            arSources = New ArrayList
            arSources.Add(0)
            arSources.Add(1)
            arSources.Add(2)
            arSources.Add(3)
            arSources.Add(4)
            arSources.Add(5)
        End If
        ' Only indexes that exist in clbSources are used; entries in arSources beyond the item
        ' count are ignored.
        For I = 0 To clbSources.Items.Count - 1
            If arSources.Contains(I) Then
                clbSources.SetItemChecked(I, True)
            Else
                clbSources.SetItemChecked(I, False)
            End If
        Next

        If Not bShowSources Then
            clbSources.Visible = False
            lblSources.Visible = False
        End If

        mbBanksOnly = bBanksOnly

        If showVoidCb = True Then
            chkRemoveVoids.Visible = True
        Else
            chkRemoveVoids.Visible = False
        End If

        'Make accounts list
        mClientID = iClientID
        mBLoadCostCenters = bLoadCostCenters
        mPreSelectedAccounts = arAccounts
        ' LoadForm must run after mbBanksOnly, mClientID and the inactive checkbox are set, and
        ' before the bHideDates layout changes move the list.
        Call LoadForm(arAccounts)
        If mBLoadCostCenters = True Then
            Call LoadCostCenters(arCCIDS)
        Else
            clbCostCenters.Visible = False
            lCCS.Visible = False
            chkCCCheckAll.Visible = False
            chkCCUncheckAll.Visible = False
            ' With the cost-center controls hidden, the two checkboxes move up into the list's
            ' slot, with RemoveVoids 2 pixels below ZeroBalances. Re-anchoring them to the
            ' top-left keeps them there when the form is resized.
            chkZeroBalances.Location = New System.Drawing.Point(chkZeroBalances.Location.X, clbCostCenters.Location.Y)
            chkRemoveVoids.Top = chkZeroBalances.Bottom + 2
            chkZeroBalances.Anchor = AnchorStyles.Left Or AnchorStyles.Top
            chkRemoveVoids.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        End If
        ' Defaults to the previous whole month. The first of the current month minus one month
        ' gives the first of last month, and minus one day gives its last day, whatever the
        ' month's length and across a year boundary.
        dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMonths(-1)
        dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddDays(-1)
        ' The check state is applied even when a later step hides the checkbox, so ZeroBalances
        ' still returns the caller's value for a banks-only form.
        chkZeroBalances.Checked = bZeroBalances
        chkRemoveVoids.Checked = bRemoveVoids
        If bHideDates = True Then
            dtpFrom.Visible = False
            dtpTo.Visible = False
            lblTop.Visible = False
            lblBottom.Visible = False
            ' The account label and its two checkboxes move up to the row the hidden date label
            ' used.
            lblAccounts.Top = lblTop.Top
            chkAllGLAccounts.Top = lblTop.Top
            chkShowInactiveAccounts.Top = lblTop.Top
            ' Height is grown before Top is reassigned because it uses the old Top. With the
            ' designer sizes, the list goes from Top 63, Height 148 to Top 21, Height 190.
            clbGLAccounts.Height += clbGLAccounts.Top - (lblAccounts.Bottom + 4)
            clbGLAccounts.Top = lblAccounts.Bottom + 4
        End If

        If bBanksOnly = True Then
            chkZeroBalances.Visible = False
        End If

        chkPageBreakbyCC.Visible = showPageBreakOption
        chkPageBreakbyCC.Checked = bPageBreakbyCostCenter
        chkIncludeZero.Visible = showIncludeZero
        ' The GL-ID option always starts unchecked, whatever the caller passes.
        cbShowGLIDs.Checked = False
        cbShowGLIDs.Visible = bShowGLIDsCheckbox

    End Sub

    ''' <summary>
    ''' Loads account rows, fills both cached lists and the visible checklist, then applies any
    ''' preselection. Both cached lists are created before the query, so after a failed query they
    ''' are empty, not Nothing, and a later toggle of the inactive checkbox clears the list.
    ''' </summary>
    Private Sub LoadForm(ByVal arAccounts As ArrayList)
        Try
            mARAllGLAccounts = New ArrayList
            mARActiveGLAccounts = New ArrayList
            Dim ds As New DataSet
            Dim s As String = ""
            Dim strsql As String = ""
            strsql = "EXEC LoadAllReportingGLAccounts " & iNull(mClientID, 1, True)
            If Not Globals.DT.SelectFill(strsql, "GL", ds, s) Then
                MsgBox(s, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            For Each row As DataRow In ds.Tables("GL").Rows
                Dim includeAccountBasedOnType As Boolean = True
                ' When mbBanksOnly is set, rows whose AccountTypeID is not 3 are skipped entirely
                ' and never reach either cached list.
                If iNull(row("AccountTypeID"), 0, True) <> 3 And mbBanksOnly = True Then
                    includeAccountBasedOnType = False
                End If
                If includeAccountBasedOnType = True Then
                    ' The display text is "number - name", and the Inactive column becomes the
                    ' item's Tag; the later tests and the strikeout drawing read that Tag.
                    Dim pComboObj As SharedObjects.ComboObj = New SharedObjects.ComboObj(CInt(iNull(row("AccountID"), 0, True)), sNull(row("AccountNumber"), 0, True) & " - " & sNull(row("AccountName"), 0, True), bNull(row("Inactive"), 0, True))
                    mARAllGLAccounts.Add(pComboObj)
                    If pComboObj.Tag = False Then
                        mARActiveGLAccounts.Add(pComboObj)
                    End If
                    If pComboObj.Tag = False Or (chkShowInactiveAccounts.Checked = True And pComboObj.Tag = True) Then
                        clbGLAccounts.Items.Add(pComboObj)
                    End If
                    ' In banks-only mode each account shown starts checked, but the preselection
                    ' step below can override this.
                    If mbBanksOnly = True And (pComboObj.Tag = False Or (chkShowInactiveAccounts.Checked = True And pComboObj.Tag = True)) Then
                        clbGLAccounts.SetItemChecked(clbGLAccounts.Items.IndexOf(pComboObj), True)
                    End If
                    ' A non-empty arAccounts decides each shown item exactly: checked if its ID is
                    ' listed, unchecked otherwise. With banks only and arAccounts {12}, account 12
                    ' stays checked and every other bank account is unchecked again. An account
                    ' that is hidden because it is inactive gets index -1 and is skipped.
                    If Not arAccounts Is Nothing Then
                        If arAccounts.Count > 0 Then
                            If clbGLAccounts.Items.Count > 0 Then
                                Dim pindex As Integer = FindAccountItemIndex(pComboObj.ID)
                                If pindex > -1 AndAlso arAccounts.Contains(pComboObj.ID) Then
                                    clbGLAccounts.SetItemChecked(pindex, True)
                                ElseIf pindex > -1 AndAlso Not arAccounts.Contains(pComboObj.ID) Then
                                    clbGLAccounts.SetItemChecked(pindex, False)
                                End If
                            End If
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    ''' <summary>
    ''' Linear scan that returns the first index whose item's ComboObj ID matches, or -1. LoadForm
    ''' and UpdateShowInactiveAccounts depend on the -1 result for items that are not shown.
    ''' </summary>
    Private Function FindAccountItemIndex(ByVal id As Integer) As Integer
        For pindex As Integer = 0 To clbGLAccounts.Items.Count - 1
            If clbGLAccounts.GetItem(pindex).Value.ID = id Then
                Return pindex
            End If
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Adds a NONE entry with ID 0 first, then one entry per cost center. Nothing for arCCIDS
    ''' checks every entry; an empty but non-Nothing list leaves every entry unchecked; otherwise an
    ''' entry is checked only when its ID is listed.
    ''' </summary>
    Private Sub LoadCostCenters(ByVal arCCIDS As ArrayList)
        Try
            Dim ds As New DataSet
            Dim s As String = ""
            Dim strsql As String = ""
            strsql = "EXEC LoadCostCenters " & iNull(mClientID, 1, True)
            If Not Globals.DT.SelectFill(strsql, "CC", ds, s) Then
                MsgBox(s, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            'add none item to cost center list
            Dim pcombo As SharedObjects.ComboObj = New SharedObjects.ComboObj(0, "NONE")
            If Not arCCIDS Is Nothing Then
                If arCCIDS.Contains(0) Then
                    clbCostCenters.Items.Add(pcombo, True)
                Else
                    clbCostCenters.Items.Add(pcombo, False)
                End If
            Else
                clbCostCenters.Items.Add(pcombo, True) 'set default to all checked
            End If

            For Each row As DataRow In ds.Tables("CC").Rows
                Dim combo As SharedObjects.ComboObj = New SharedObjects.ComboObj(CInt(iNull(row("CostCenterID"), 0, True)), sNull(row("CostCenterNumber"), 0, True) & " - " & sNull(row("CostCenterName"), 0, True))
                If Not arCCIDS Is Nothing Then
                    If arCCIDS.Contains(combo.ID) Then
                        clbCostCenters.Items.Add(combo, True)
                    Else
                        clbCostCenters.Items.Add(combo, False)
                    End If
                Else
                    clbCostCenters.Items.Add(combo, True)
                End If
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End Try

    End Sub

    Private Sub SetAllCheckState(ByVal Checked As Boolean)
        Dim I As Integer
        If clbGLAccounts.Enabled = True Then
            For I = 0 To clbGLAccounts.Items.Count - 1
                clbGLAccounts.SetItemChecked(I, Checked)
            Next I
        End If
    End Sub

    Private Sub SetAllCheckStateCC(ByVal Checked As Boolean)
        Dim I As Integer
        For I = 0 To clbCostCenters.Items.Count - 1
            clbCostCenters.SetItemChecked(I, Checked)
        Next I
    End Sub

    ''' <summary>
    ''' Writing this property raises the checkbox's change event, which rebuilds the account list
    ''' from the cache and keeps the current checks.
    ''' </summary>
    Public Property ShowInactiveGlAccounts As Boolean
        Get
            Return chkShowInactiveAccounts.Checked
        End Get
        Set(value As Boolean)
            chkShowInactiveAccounts.Checked = value
        End Set
    End Property

    Public ReadOnly Property ARAccounts() As ArrayList
        Get
            Return mARSelectedAccounts
        End Get
    End Property

    ''' <summary>
    ''' Not cleared when all accounts is chosen, so it keeps the names of whatever items were
    ''' checked, while ARAccounts holds only -1.
    ''' </summary>
    Public ReadOnly Property ARAccountNames() As ArrayList
        Get
            Return mARSelectedAccountNames
        End Get
    End Property

    Public ReadOnly Property CostCenters As ArrayList
        Get
            Return mARCostCenters
        End Get
    End Property

    Public ReadOnly Property IncludeAllGLAccounts() As Boolean
        Get
            Return chkAllGLAccounts.Checked
        End Get
    End Property

    Public ReadOnly Property RemoveVoids() As Boolean
        Get
            Return chkRemoveVoids.Checked
        End Get
    End Property

    ''' <summary>
    ''' Read directly from the picker, so a hidden date range still returns the previous-month
    ''' default.
    ''' </summary>
    Public ReadOnly Property StartDate() As DateTime
        Get
            Return dtpFrom.Value
        End Get
    End Property

    Public ReadOnly Property EndDate() As DateTime
        Get
            Return dtpTo.Value
        End Get
    End Property

    Public ReadOnly Property ZeroBalances() As Boolean
        Get
            Return chkZeroBalances.Checked
        End Get
    End Property

    Public ReadOnly Property SelectedSources As ArrayList
        Get
            Return mARSelectedSources
        End Get
    End Property

    Public ReadOnly Property PageBreakByCostCenter() As Boolean
        Get
            Return chkPageBreakbyCC.Checked
        End Get
    End Property

    Public ReadOnly Property IncludeZero() As Boolean
        Get
            Return chkIncludeZero.Checked
        End Get
    End Property


    Public ReadOnly Property ShowGLIDs As Boolean
        Get
            Return cbShowGLIDs.Checked
        End Get
    End Property

    ''' <summary>
    ''' Copies every selection into fields before DialogResult is set. On a dialog shown modally,
    ''' setting DialogResult closes the form, and callers then read the properties.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Combo As SharedObjects.ComboObj

        mARSelectedAccounts = New ArrayList
        mARSelectedAccountNames = New ArrayList

        For Each Combo In clbGLAccounts.CheckedItems
            mARSelectedAccounts.Add(Combo.ID)
            mARSelectedAccountNames.Add(Combo.ToString)
        Next

        ' All accounts is reported as the single marker -1 in place of any IDs.
        If chkAllGLAccounts.Checked Then
            mARSelectedAccounts.Clear()
            mARSelectedAccounts.Add(-1)
        End If

        mARCostCenters = New ArrayList
        ' Left as an empty list when cost centers were not loaded, so CostCenters is not Nothing
        ' after OK.
        If mBLoadCostCenters = True Then
            Dim CC As SharedObjects.ComboObj
            For Each CC In clbCostCenters.CheckedItems
                mARCostCenters.Add(CC)
            Next
        End If

        mARSelectedSources = New ArrayList
        ' Sources are reported by their item index, the same numbering the constructor accepts in
        ' arSources.
        For i = 0 To clbSources.Items.Count - 1
            If clbSources.GetItemChecked(i) = True Then
                mARSelectedSources.Add(i)
            End If
        Next

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub frmGLReportOptions_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Checking all accounts unchecks every item and locks the list. Unchecking it only re-enables
    ''' the list and does not bring back the earlier checks.
    ''' </summary>
    Private Sub chkAllGLAccounts_CheckedChanged(sender As Object, e As EventArgs) Handles chkAllGLAccounts.CheckedChanged
        If chkAllGLAccounts.Checked Then
            For i = 0 To clbGLAccounts.Items.Count - 1
                clbGLAccounts.SetItemChecked(i, False)
            Next
            clbGLAccounts.Enabled = False
        Else
            clbGLAccounts.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Forcing Checked back to True makes the checkbox act like a button: clicking it when checked
    ''' raises this handler again once, and every click checks all accounts.
    ''' </summary>
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        clbGLAccounts.CheckAll()
        chkCheckAll.Checked = True
    End Sub

    ''' <summary>
    ''' Forcing Checked back to False keeps this checkbox acting like a button, so each click
    ''' unchecks all accounts.
    ''' </summary>
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        clbGLAccounts.UnCheckAll()
        chkUncheckAll.Checked = False
    End Sub

    Private Sub chkCCCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCCCheckAll.CheckedChanged
        clbCostCenters.CheckAll()
        chkCCCheckAll.Checked = True
    End Sub

    Private Sub chkCCUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCCUncheckAll.CheckedChanged
        clbCostCenters.UnCheckAll()
        chkCCUncheckAll.Checked = False
    End Sub

    Private Sub chkRemoveVoids_CheckedChanged(sender As Object, e As EventArgs) Handles chkRemoveVoids.CheckedChanged

    End Sub

    Private Sub chkShowInactiveAccounts_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowInactiveAccounts.CheckedChanged
        Call UpdateShowInactiveAccounts()
    End Sub

    ''' <summary>
    ''' Items whose Tag is True, the inactive accounts from LoadForm, are drawn struck out. The new
    ''' Font copies the current one with only the style changed.
    ''' </summary>
    Private Sub clbGLAccounts_DrawItem(sender As Object, e As DevExpress.XtraEditors.ListBoxDrawItemEventArgs) Handles clbGLAccounts.DrawItem

        If e.Item.Tag = True Then
            e.Appearance.Font = New Font(e.Appearance.Font, FontStyle.Strikeout)
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the visible list from the cached lists and re-checks by ID, because Items.Clear
    ''' drops check states. Only items visible at that moment are saved. If inactive account 7 is
    ''' checked, hiding inactive accounts drops it, and showing them again leaves 7 unchecked. The
    ''' banks-only automatic checks from LoadForm are not reapplied.
    ''' </summary>
    Private Sub UpdateShowInactiveAccounts()

        Dim checkedIDs As New ArrayList
        For Each Combo As SharedObjects.ComboObj In clbGLAccounts.CheckedItems
            checkedIDs.Add(Combo.ID)
        Next
        ' Both Nothing checks leave the list untouched when this runs before LoadForm has built
        ' the caches, as when the constructor sets the checkbox.
        If chkShowInactiveAccounts.Checked = True And Not mARAllGLAccounts Is Nothing Then
            clbGLAccounts.Items.Clear()
            clbGLAccounts.Items.AddRange(mARAllGLAccounts)
        ElseIf chkShowInactiveAccounts.Checked = False And Not mARActiveGLAccounts Is Nothing Then
            clbGLAccounts.Items.Clear()
            clbGLAccounts.Items.AddRange(mARActiveGLAccounts)
        End If
        For Each id As Integer In checkedIDs
            Dim pindex As Integer = FindAccountItemIndex(id)
            If pindex > -1 Then
                clbGLAccounts.SetItemChecked(pindex, True)
            End If
        Next

    End Sub
End Class
