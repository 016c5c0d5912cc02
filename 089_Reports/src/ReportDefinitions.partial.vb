' Edits a user report definition held in mURD, which must be set before the form loads. On load,
' the stored typed properties (vacant units, phone/email override, payee grouping) are copied into
' controls, but only for the report base types that use them. The columns grid holds one URDCol
' per row in its Tag. Rows are reordered with Up/Down, and a row is edited through a child dialog.
' On save, the inputs are checked, control state is copied back into mURD, the column list is
' rebuilt in grid order, the typed properties are inserted or updated, and mURD.Save is called;
' DialogResult becomes OK only if that call succeeds.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports CommonClasses.xFunctions
Imports AlmeVo.xNullFunctions
Imports CommonObjects.Contacts
Imports ControlsLib
Imports SharedObjects
Imports AlmeVo
Imports DevExpress.XtraBars.Ribbon
Imports Reports.UserReportDefinition

Partial Public Class frmReportDefinition
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Form Functions and Buttons"
    ''' <summary>
    ''' Moves the selected column one place earlier. The row's position comes from AllRows, so the
    ''' top row (index 0) can't move; for example, a row at index 3 goes to index 2. Reselecting and
    ''' scrolling to it keeps the same row selected for repeated clicks.
    ''' </summary>
    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click
        If dgColumns.SelectedRows.Count = 0 Then Return
        Dim idx As Integer = dgColumns.AllRows.IndexOf(dgColumns.SelectedRows(0))
        If idx <= 0 Then Return
        Dim r = dgColumns.AllRows(idx)
        dgColumns.MoveRow(r, -1)
        dgColumns.SelectAndScrollRow(r)
    End Sub

    ''' <summary>
    ''' Mirrors btnUp_Click: a row at the last index, AllRows.Count - 1, stays put, and any other
    ''' row moves one place later and stays selected.
    ''' </summary>
    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click
        If dgColumns.SelectedRows.Count = 0 Then Return
        Dim idx As Integer = dgColumns.AllRows.IndexOf(dgColumns.SelectedRows(0))
        If idx >= dgColumns.AllRows.Count - 1 Then Return
        Dim r = dgColumns.AllRows(idx)
        dgColumns.MoveRow(r, 1)
        dgColumns.SelectAndScrollRow(r)
    End Sub

    ''' <summary>
    ''' Double-clicking any cell opens the same column editor as the Edit link, acting on the
    ''' selected row rather than the clicked cell.
    ''' </summary>
    Private Sub dgColumns_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgColumns.CellDoubleClick
        llEdit_LinkClicked(sender, New DevExpress.Utils.HyperlinkClickEventArgs())
    End Sub

    Private Sub dgColumns_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgColumns.CellMouseClick
    End Sub

    Private Sub dgColumns_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgColumns.CellValueChanged
    End Sub

    Private Sub dgColumns_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgColumns.ColumnHeaderMouseClick
    End Sub

    ''' <summary>
    ''' Both buttons start disabled, so they stay off when nothing is selected. With 5 rows, index 0
    ''' enables only Down, index 4 enables only Up, and indexes 1 to 3 enable both.
    ''' </summary>
    Private Sub dgColumns_SelectionChanged(sender As Object, e As EventArgs) Handles dgColumns.SelectionChanged
        btnUp.Enabled = False
        btnDown.Enabled = False
        If dgColumns.SelectedRows.Count = 0 Then Return
        Dim idx As Integer = dgColumns.AllRows.IndexOf(dgColumns.SelectedRows(0))
        If idx < dgColumns.AllRows.Count - 1 Then btnDown.Enabled = True
        If idx > 0 Then btnUp.Enabled = True
    End Sub

    Private Sub SetColumnInclude(urdc As URDCol, bInclude As Boolean)
    End Sub

    ''' <summary>
    ''' Validation stops at the first failing check and leaves the form open. The sort column is
    ''' required only while the standard options panel is showing.
    ''' </summary>
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        Dim sError As String = ""
        If txtReportName.Text.Trim = "" Then
            MsgBox("Please enter a name to identify this report.", MsgBoxStyle.Information, Globals.gBrandName)
            txtReportName.Focus()
            Return
        End If
        If cmbBaseType.SelectedItem Is Nothing Then
            MsgBox("Please specify a base report type to use.", MsgBoxStyle.Information, Globals.gBrandName)
            Return
        End If
        If pnlStandardOptions.Visible AndAlso cmbSortOrder.SelectedItem Is Nothing Then
            MsgBox("Please specify a column to use for sorting the report.", MsgBoxStyle.Information, Globals.gBrandName)
            Return
        End If

        ' DoEvents lets the wait cursor appear before the work that follows.
        Cursor = Cursors.WaitCursor
        Application.DoEvents()
        mURD.BaseType = CType(cmbBaseType.SelectedItem, ComboObj).ID
        mURD.Description = txtDescription.Text.Trim
        mURD.ReportName = txtReportName.Text.Trim
        mURD.IncludeCurrentOwners = chkCurrentOwners.Checked
        mURD.IncludePriorOwners = chkPriorOwners.Checked
        mURD.HideZeroBalances = chkHideZeroBal.Checked
        mURD.UseCondensedCurrency = chkUseCondensedCurrency.Checked
        mURD.ShowPostingCodeSummary = chkShowPostingCodeSummary.Checked
        mURD.SplitOutREAccount = chkSplitOutREAccount.Checked
        mURD.SplitREByEquityReserve = chkSplitRE.Checked
        mURD.RELabel = txtRELabel.Text.Trim
        mURD.NetIncomeLabel = txtNetIncomeLabel.Text
        mURD.IncludeRenters = chkIncludeRenters1.Checked
        mURD.IncludeOtherContacts = chkIncludeOtherContactTypes.Checked
        mURD.IncludeTAcct = chkIncludeTAccts.Checked
        ' If none of the three radio buttons is checked, the stored BalSheetColumn is left as it
        ' was.
        If rdo1Column.Checked Then
            mURD.BalSheetColumn = BalanceSheetColumns.OneCol
        ElseIf rdo2Column.Checked Then
            mURD.BalSheetColumn = BalanceSheetColumns.TwoCol
        ElseIf rdo3Column.Checked Then
            mURD.BalSheetColumn = BalanceSheetColumns.ThreeCol
        End If
        ' The column list is rebuilt from the grid, so the grid's row order becomes each column's
        ' ColumnIndex. A column at grid position 0 saves as index 0. Cell 2 holds the display name
        ' and cell 0 the include flag.
        mURD.URDColumns1.Clear()
        For idx As Integer = 0 To dgColumns.AllRows.Count - 1
            Dim urdc As URDCol = dgColumns.AllRows(idx).Tag
            urdc.ColumnIndex = idx
            urdc.DisplayName = dgColumns.GetCellValue(dgColumns.AllRows(idx), 2)
            urdc.Include = dgColumns.GetCellValue(dgColumns.AllRows(idx), 0)
            mURD.URDColumns1.Add(urdc)
        Next
        If pnlStandardOptions.Visible Then
            mURD.SortColumn = CType(cmbSortOrder.SelectedItem, ComboObj).ID
            ' IIf returns Object, so CInt turns the chosen SortOrders value back into an integer.
            mURD.SortORder = CInt(IIf(rdoAsc.Checked, SortOrders.ASC, SortOrders.DESC))
            ' For a HomeOwnerCF sort, the combo item's text is stored as the field name, and the
            ' URDCol in its Tag supplies the field type.
            If mURD.SortColumn = ColumnTypes.HomeOwnerCF Then
                mURD.CFSortFieldName = CType(cmbSortOrder.SelectedItem, ComboObj).Text
                mURD.CFSortFieldType = CType(CType(cmbSortOrder.SelectedItem, ComboObj).Tag, URDCol).ColumnType
            End If
        End If
        ' PriorOwnerField is written only when its panel is visible and an item is chosen;
        ' otherwise the earlier value stays.
        If pnlPriorOwner.Visible AndAlso cmbPriorOwner.SelectedItem IsNot Nothing Then
            mURD.PriorOwnerField = CType(cmbPriorOwner.SelectedItem, ComboObj).ID
        End If


        ' Each typed property is stored at most once. An existing entry is found by PropertyType
        ' and has its value overwritten; if there is none, a new one is appended. Values are kept
        ' as Boolean.ToString text ("True"/"False"), which the Load handler reads back.
        If mURD.BaseType = AlmeVo.Enums.ReportTypes.OwnerNames Then
            Dim idx As Integer = 0
            Dim bFound As Boolean = False
            ' A definition with no property list gets an empty one, so the lookup and the Add
            ' below can run.
            If mURD.PropertyList Is Nothing Then mURD.PropertyList = New List(Of UserReportProperty)
            For Each urp As UserReportProperty In mURD.PropertyList
                If urp.PropertyType = ReportProperties.IncludeVacant Then
                    bFound = True
                    idx = mURD.PropertyList.IndexOf(urp)
                    Exit For
                End If
            Next
            If bFound Then
                mURD.PropertyList(idx).PropertyValue = chkIncludeVacant.Checked.ToString
            Else
                Dim urp As New UserReportProperty("IncludeVacant", chkIncludeVacant.Checked.ToString, ReportProperties.IncludeVacant)
                mURD.PropertyList.Add(urp)
            End If

            idx = 0
            bFound = False
            For Each urp As UserReportProperty In mURD.PropertyList
                If urp.PropertyType = ReportProperties.OverridePhoneEmail Then
                    bFound = True
                    idx = mURD.PropertyList.IndexOf(urp)
                    Exit For
                End If
            Next
            If bFound Then
                mURD.PropertyList(idx).PropertyValue = chkHomeownerOverride.Checked.ToString
            Else
                Dim urp As New UserReportProperty("OverridePhoneEmail", chkHomeownerOverride.Checked.ToString, ReportProperties.OverridePhoneEmail)
                mURD.PropertyList.Add(urp)
            End If
        End If

        ' The GroupByPayee search has no Exit For, so idx ends at the last matching entry in the
        ' list. True means group by payee; otherwise the account radio is the choice.
        If mURD.BaseType = AlmeVo.Enums.ReportTypes.PropertyChecklist Then
            Dim idx As Integer = 0
            Dim bFound As Boolean = False
            If mURD.PropertyList Is Nothing Then mURD.PropertyList = New List(Of UserReportProperty)
            For Each urp As UserReportProperty In mURD.PropertyList
                If urp.PropertyType = ReportProperties.GroupByPayee Then
                    bFound = True
                    idx = mURD.PropertyList.IndexOf(urp)
                End If
            Next
            If bFound Then
                mURD.PropertyList(idx).PropertyValue = rdoPayee.Checked.ToString
            Else
                Dim urp As New UserReportProperty("GroupByPayee", rdoPayee.Checked.ToString, ReportProperties.GroupByPayee)
                mURD.PropertyList.Add(urp)
            End If
        End If

        ' If saving fails, the error is shown, the cursor is reset and the form stays open with
        ' DialogResult unset, so the user can correct the input and try again.
        If Not mURD.Save(sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, Globals.gBrandName)
            Cursor = Cursors.Default
            Application.DoEvents()
            Return
        End If
        Cursor = Cursors.Default
        Application.DoEvents()
        DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Edits the column held in the selected row's Tag. If the dialog returns OK, the settings and
    ''' display name go into that URDCol, and grid cell 2 is refreshed so btnSave_Click reads the
    ''' new name.
    ''' </summary>
    Private Sub llEdit_LinkClicked(sender As System.Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llEdit.LinkClicked
        If dgColumns.SelectedRows.Count > 0 Then
            Dim dgvr As DataGridViewRow = dgColumns.SelectedRows(0)
            Dim col As UserReportDefinition.URDCol = dgvr.Tag
            Dim sdr As New frmReportColumnDefinition(col)
            If sdr.ShowDialog() = DialogResult.OK Then
                col.ReportColumnSettings = sdr.ReportColumnSettings
                col.DisplayName = sdr.DisplayName
                dgColumns.SetCellValue(dgvr, 2, col.DisplayName)
            End If
        End If
    End Sub

    Private Sub btnReportOptions_Click(sender As System.Object, e As System.EventArgs) Handles btnReportOptions.Click
        ' The options dialog receives mURD itself. Only its ReportFormatSettings are copied back,
        ' and only when the dialog returns OK.
        Dim sdr As New frmReportCustomOptions(mURD)
        If sdr.ShowDialog() = DialogResult.OK Then
            mURD.ReportFormatSettings = sdr.ReportFormatSettings
        End If
    End Sub

    ''' <summary>
    ''' Builds a blank column after the selected row. With the row at index 2 selected, the new
    ''' URDCol gets index 3; with no selection it gets 1. The row and the URDCol reference each
    ''' other through Tag and DGVR, and their cells come from LoadDGRParams.
    ''' </summary>
    Private Sub llAddBlank_LinkClicked(sender As System.Object, e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAddBlank.LinkClicked
        Dim idx As Integer = 0
        If dgColumns.SelectedRows.Count > 0 Then
            idx = dgColumns.AllRows.IndexOf(dgColumns.SelectedRows(0))
        End If
        Dim urdc As New URDCol("<Blank>", "<Blank>", idx + 1, True, ColumnTypes.Blank, Nothing)

        Dim dgvr As DJDataGridViewRow = New DJDataGridViewRow()
        dgvr.Tag = urdc
        urdc.DGVR = dgvr
        dgvr.CreateCells(dgColumns, urdc.LoadDGRParams())
    End Sub

    ''' <summary>
    ''' Keeps the retained-earnings controls shown and hidden together with the split-out checkbox.
    ''' </summary>
    Private Sub chkSplitOutREAccount_VisibleChanged(sender As Object, e As EventArgs) Handles chkSplitOutREAccount.VisibleChanged
        chkSplitRE.Visible = chkSplitOutREAccount.Visible
        lblRELabel.Visible = chkSplitOutREAccount.Visible
        txtRELabel.Visible = chkSplitOutREAccount.Visible
        txtNetIncomeLabel.Visible = chkSplitOutREAccount.Visible
        Label6.Visible = chkSplitOutREAccount.Visible
    End Sub

    Private Sub frmReportDefinition_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
#End Region

    ''' <summary>
    ''' Does nothing for a null mURD, apart from calling SortOptions.
    ''' </summary>
    Private Sub frmReportDefinition_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If mURD IsNot Nothing Then
            Dim bFound As Boolean = False
            Dim idx As Integer = 0
            If mURD.BaseType = AlmeVo.Enums.ReportTypes.OwnerNames Then
                chkIncludeVacant.Visible = True
                chkHomeownerOverride.Visible = True
                ' If(PropertyList, new list) lets a definition with no property list take the
                ' defaults below without a null check.
                For Each URP As UserReportProperty In If(mURD.PropertyList, New List(Of UserReportProperty))
                    If URP.PropertyType = ReportProperties.IncludeVacant Then
                        bFound = True
                        idx = mURD.PropertyList.IndexOf(URP)
                        Exit For
                    End If
                Next
                If bFound Then
                    ' bNull converts the stored text value into the checkbox state.
                    chkIncludeVacant.Checked = bNull(mURD.PropertyList(idx).PropertyValue, 0, True)
                Else
                    ' With no stored entry, vacant units are included by default.
                    If chkIncludeVacant.Visible Then chkIncludeVacant.Checked = True
                End If

                bFound = False
                idx = 0
                ' This loop has no Exit For, so a duplicate OverridePhoneEmail entry resolves to
                ' the last one. A missing entry leaves the override unchecked.
                For Each URP As UserReportProperty In If(mURD.PropertyList, New List(Of UserReportProperty))
                    If URP.PropertyType = ReportProperties.OverridePhoneEmail Then
                        bFound = True
                        idx = mURD.PropertyList.IndexOf(URP)
                    End If
                Next
                If bFound Then
                    chkHomeownerOverride.Checked = bNull(mURD.PropertyList(idx).PropertyValue, 0, True)
                Else
                    If chkHomeownerOverride.Visible Then chkHomeownerOverride.Checked = False
                End If
            End If

            bFound = False
            idx = 0
            ' For PropertyChecklist the group-by panel is shown. When no stored entry exists,
            ' grouping defaults to account.
            If mURD.BaseType = AlmeVo.Enums.ReportTypes.PropertyChecklist Then
                pnlGroupBy.Visible = True
                For Each URP As UserReportProperty In If(mURD.PropertyList, New List(Of UserReportProperty))
                    If URP.PropertyType = ReportProperties.GroupByPayee Then
                        bFound = True
                        idx = mURD.PropertyList.IndexOf(URP)
                        Exit For
                    End If
                Next
                If bFound Then
                    rdoPayee.Checked = bNull(mURD.PropertyList(idx).PropertyValue, 0, True)
                Else
                    rdoAccount.Checked = True
                End If
            End If
        End If
        SortOptions()
    End Sub

    Private Sub dgColumns_Click(sender As Object, e As EventArgs) Handles dgColumns.Click

    End Sub
End Class
