' Supports the billing entry grid: it checks whether a row is complete, restores and saves the
' column layout and sort choice from per-user ini files, applies the column configuration dialog,
' drives a type-ahead combo box and removes rows. arColumns is the shared layout list; each
' ListItem holds a display name in Text, visibility in Value and a grid column name in Tag.
' LoadSettings builds that list and then calls LoadSortSettings, GetColumn maps an item to its
' grid column, and pbConfigure_Click rebuilds the list in the grid's new display order. The combo
' box key handlers share the typed-text buffer theString, which cb_Leave empties.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports AlmeVo

Partial Public Class frmBillingEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "GRID EVENTS"

    ''' <summary>
    ''' A row is complete only when it has a client name or code, at least one of account, owner or
    ''' address, and all four of posting code, transaction account, amount and posting date. And and
    ''' Or do not short-circuit, so every tested cell is read each time. Example: a row with only a
    ''' client code and an address, plus all four required values, passes; the same row with an
    ''' empty amount fails.
    ''' </summary>
    Private Function IsValidRow(ByVal dgr As DataGridViewRow) As Boolean
        If GetDGCellValue_THREADSAFE(dgMain, dgr, colClientName.Index) = "" And GetDGCellValue_THREADSAFE(dgMain, dgr, colClientCode.Index) = "" Then Return False
        If GetDGCellValue_THREADSAFE(dgMain, dgr, colAccount.Index) = "" And GetDGCellValue_THREADSAFE(dgMain, dgr, colOwner.Index) = "" And GetDGCellValue_THREADSAFE(dgMain, dgr, colAddress.Index) = "" Then Return False
        If GetDGCellValue_THREADSAFE(dgMain, dgr, colPostingCode.Index) = "" Or GetDGCellValue_THREADSAFE(dgMain, dgr, colTransAccount.Index) = "" Or GetDGCellValue_THREADSAFE(dgMain, dgr, colAmount.Index) = "" Or GetDGCellValue_THREADSAFE(dgMain, dgr, colPostingDate.Index) = "" Then Return False
        Return True
    End Function

#End Region

#Region "SETTINGS"

    ''' <summary>
    ''' Reads billingentrypreview.ini in two sections. Lines before the first "ShowClientName=" line
    ''' are column entries such as "colAccount=Account #:x", added in file order with Text set to
    ''' the part before ':' and Tag set to the part before '='. From "ShowClientName=" on, lines are
    ''' visibility flags and FontSize. A column line without '=' throws at the split.
    ''' </summary>
    Private Sub LoadSettings()
        Dim iReadDS, iReadGroup As Boolean
        Dim iCurrRow As Integer
        Dim sPath As String = gUserSettingsPath + "billingentrypreview.ini"
        Dim sr As IO.StreamReader
        Dim sTemp As String
        Dim li As Common_Objects.ListItem
        Dim bReadClientName As Boolean = False

        ' These flags record whether the Deposit and group columns were listed, so that missing
        ' ones are appended after the file is read.
        iReadDS = False : iReadGroup = False

        arColumns.Clear()
        If IO.File.Exists(sPath) Then

            sr = New IO.StreamReader(sPath)
            sTemp = "" : bReadClientName = False

            Dim bReadUnitNumber As Boolean = False

            ' Continue Do jumps to the Until test, and ReadLine returns Nothing at end of file,
            ' which compares equal to "". Reading therefore stops at the first blank line or at
            ' end of file.
            Do
                iCurrRow = 0
                sTemp = sr.ReadLine

                If sTemp = "" Then Continue Do

                Dim glKVP() As String

                ' Once set, this flag stays on, so every later line is treated as a flag rather
                ' than a column entry.
                If sTemp.StartsWith("ShowClientName=") Then bReadClientName = True

                iCurrRow += 1

                If bReadClientName = False Then
                    Dim liss(), lis() As String
                    li = New Common_Objects.ListItem
                    liss = sTemp.Split("=")
                    lis = liss(1).Split(":")
                    ' Records whether Unit Number was listed. If it was not, a hidden Unit Number
                    ' item is added when the flag section begins, so that ShowUnitNumber= has an
                    ' item to update.
                    If liss(0) = "colUnitNumber" Then bReadUnitNumber = True
                    li.Text = lis(0)
                    li.Value = True
                    li.Tag = liss(0)
                    If li.Tag = colAddToDeposit.Name Then
                        ' The Deposit column counts as read only when deposit slips are on; when
                        ' they are off, the append at the end is skipped anyway.
                        iReadDS = gDepositSettings.UseDepositSlips
                    ElseIf li.Tag = colGroup.Name Then
                        iReadGroup = True
                    ElseIf li.Tag = colGroupCode.Name Then
                        iReadGroup = True
                    End If
                    arColumns.Add(li)
                Else
                    If Not bReadUnitNumber Then
                        li = New Common_Objects.ListItem
                        li.Text = "Unit Number"
                        li.Value = False
                        li.Tag = "colUnitNumber"
                        arColumns.Add(li)
                        bReadUnitNumber = True
                    End If
                    ' SetListItemValue matches on display Text, so each flag changes an item only
                    ' if its column line gave exactly that display text.
                    glKVP = sTemp.Split("=")
                    If sTemp.StartsWith("ShowClientName=") Then SetListItemValue("Client Name", xNullFunctions.bNull(glKVP(1), 0, True))
                    If sTemp.StartsWith("ShowClientCode=") Then SetListItemValue("Client Code", xNullFunctions.bNull(glKVP(1), 0, True))
                    If sTemp.StartsWith("ShowAccountNum=") Then SetListItemValue("Account #", xNullFunctions.bNull(glKVP(1), 0, True))
                    If sTemp.StartsWith("ShowOwner=") Then SetListItemValue("Owner", xNullFunctions.bNull(glKVP(1), 0, True))
                    If sTemp.StartsWith("ShowUnitNumber=") Then SetListItemValue("Unit Number", xNullFunctions.bNull(glKVP(1), 0, True))
                    If sTemp.StartsWith("ShowAddress=") Then SetListItemValue("Address", xNullFunctions.bNull(glKVP(1), 0, True))
                    If sTemp.StartsWith("ShowCostCenter=") Then SetListItemValue("Cost Center", xNullFunctions.bNull(glKVP(1), 0, True))
                    If sTemp.StartsWith("ShowRefNum=") Then SetListItemValue("Ref #", xNullFunctions.bNull(glKVP(1), 0, True))
                    If sTemp.StartsWith("ShowACH=") Then SetListItemValue("ACH", xNullFunctions.bNull(glKVP(1), 0, True))
                    ' Deposit stays hidden whenever deposit slips are off, whatever the file says.
                    If sTemp.StartsWith("ShowDeposit=") Then SetListItemValue("Deposit", IIf(gDepositSettings.UseDepositSlips, xNullFunctions.bNull(glKVP(1), 0, True), False))
                    ' Payment Type is always forced visible and ignores the stored value.
                    If sTemp.StartsWith("ShowPaymentType=") Then SetListItemValue("Payment Type", True)
                    If sTemp.StartsWith("ShowGroupCode=") Then SetListItemValue("Group Code", xNullFunctions.bNull(glKVP(1), 0, True))
                    If sTemp.StartsWith("ShowGroupName=") Then SetListItemValue("Group Name", xNullFunctions.bNull(glKVP(1), 0, True))

                    If sTemp.StartsWith("FontSize=") Then
                        dgMain.Font = New System.Drawing.Font(dgMain.Font.FontFamily, xNullFunctions.iNull(glKVP(1), 0, True), FontStyle.Regular)
                        ' Header height is matched to the first row's height, which is possible
                        ' only when rows exist.
                        If dgMain.Rows.Count > 0 Then dgMain.ColumnHeadersHeight = dgMain.Rows(0).Height
                    End If
                End If
            Loop Until sTemp = ""

            sr.Close()
        Else
            ' With no file, the default layout is used. Both flags are set here so the later
            ' appends don't add Deposit or the group columns a second time. The group columns
            ' start hidden, and Deposit is added only when slips are on.
            iReadDS = gDepositSettings.UseDepositSlips : iReadGroup = True
            li = New Common_Objects.ListItem()
            li.Text = "Client Name"
            li.Value = True
            li.Tag = "colClientName"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Client Code"
            li.Value = True
            li.Tag = "colClientCode"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Group Name"
            li.Value = False
            li.Tag = "colGroup"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Group Code"
            li.Value = False
            li.Tag = "colGroupCode"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Account #"
            li.Value = True
            li.Tag = "colAccount"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Owner"
            li.Value = True
            li.Tag = "colOwner"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Unit Number"
            li.Value = True
            li.Tag = "colUnitNumber"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Address"
            li.Value = True
            li.Tag = "colAddress"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Transaction Account"
            li.Value = True
            li.Tag = "colTransAccount"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Posting Code"
            li.Value = True
            li.Tag = "colPostingCode"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Cost Center"
            li.Value = True
            li.Tag = "colCostCenter"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Posting Date"
            li.Value = True
            li.Tag = "colPostingDate"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Description"
            li.Value = True
            li.Tag = "colDescription"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Ref #"
            li.Value = True
            li.Tag = "colRefNumber"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Amount"
            li.Value = True
            li.Tag = "colAmount"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "ACH"
            li.Value = True
            li.Tag = "colACH"
            arColumns.Add(li)

            If gDepositSettings.UseDepositSlips Then
                li = New Common_Objects.ListItem()
                li.Text = "Deposit"
                li.Value = gDepositSettings.UseDepositSlips
                li.Tag = "colAddToDeposit"
                arColumns.Add(li)
            End If
        End If

        ' The check column is pinned first, so layout items are placed from display index 1
        ' onward.
        colCheck.DisplayIndex = 0

        ' Adds Deposit at the end when deposit slips are on but the file did not list it.
        If Not iReadDS And gDepositSettings.UseDepositSlips Then
            li = New Common_Objects.ListItem()
            li.Text = "Deposit"
            li.Value = gDepositSettings.UseDepositSlips
            li.Tag = "colAddToDeposit"
            arColumns.Add(li)
        End If

        If Not iReadGroup Then
            li = New Common_Objects.ListItem()
            li.Text = "Group Name"
            li.Value = False
            li.Tag = "colGroup"
            arColumns.Add(li)

            li = New Common_Objects.ListItem()
            li.Text = "Group Code"
            li.Value = False
            li.Tag = "colGroupCode"
            arColumns.Add(li)
        End If

        ' Applies order and visibility: item n goes to DisplayIndex n+1, so the third item (n=2)
        ' lands at 3. Items whose Tag names no grid column are skipped. If the index is rejected,
        ' the column is moved to the last position instead.
        For iCurrRow = 0 To arColumns.Count - 1
            Dim col As DataGridViewColumn = GetColumn(arColumns(iCurrRow))
            If Not col Is Nothing Then
                Try
                    col.DisplayIndex = iCurrRow + 1
                Catch ex As Exception
                    col.DisplayIndex = dgMain.Columns.Count - 1
                End Try
                col.Visible = DirectCast(arColumns.Item(iCurrRow), Common_Objects.ListItem).Value
            End If
        Next

        ' The sort choice is loaded only after the column layout has been applied.
        LoadSortSettings()
    End Sub

    ''' <summary>
    ''' Only a "SortType=" line in billingentry.ini is used. Reading stops at the first blank line
    ''' or end of file, and mSortType keeps its current value when the file is absent.
    ''' </summary>
    Private Sub LoadSortSettings()
        Dim sPath As String = gUserSettingsPath + "billingentry.ini"
        Dim sr As IO.StreamReader
        Dim sTemp As String

        If IO.File.Exists(sPath) Then

            sr = New IO.StreamReader(sPath)
            sTemp = ""

            Do
                sTemp = sr.ReadLine

                If sTemp = "" Then Continue Do

                Dim glKVP() As String

                glKVP = sTemp.Split("=")
                If sTemp.StartsWith("SortType=") Then mSortType = xNullFunctions.iNull(glKVP(1), 0, True)
            Loop Until sTemp = ""

            sr.Close()
        End If

    End Sub

    ''' <summary>
    ''' FileMode.Create replaces any existing file with the single SortType line. Any exception is
    ''' swallowed, so a failed save goes unreported.
    ''' </summary>
    Private Sub SaveSortSettings()
        Try
            Dim uiFS As New System.IO.FileStream(gUserSettingsPath & "billingentry.ini", IO.FileMode.Create, IO.FileAccess.ReadWrite)
            Dim uiSR As New System.IO.StreamWriter(uiFS)
            uiSR.WriteLine("SortType=" & xNullFunctions.iNull(mSortType, 1, True))
            uiSR.Flush()
            uiSR.Close()
            uiFS.Close()
            uiSR.Dispose()
            uiFS.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Changes only the first item whose display text matches; if nothing matches, no item changes.
    ''' </summary>
    Private Sub SetListItemValue(ByVal liText As String, ByVal liValue As Boolean)
        For Each li As Common_Objects.ListItem In arColumns
            If li.Text = liText Then
                li.Value = liValue
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Matches a grid column's Name against the item's Tag and returns Nothing when no column
    ''' matches.
    ''' </summary>
    Private Function GetColumn(ByVal li As Common_Objects.ListItem) As DataGridViewColumn
        For Each col As DataGridViewColumn In dgMain.Columns
            If col.Name = li.Tag.ToString Then Return col
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Opens the configuration dialog on the current layout list with the grid's font size filled
    ''' in. On OK, the grid is reordered and shown or hidden from the dialog's list and flags.
    ''' arColumns is then rebuilt from the resulting display order.
    ''' </summary>
    Private Sub pbConfigure_Click(sender As Object, e As System.EventArgs) Handles pbConfigure.Click
        Dim frm As New frmBillingPreviewConfiguration(arColumns, frmBillingPreviewConfiguration.BillingConfigType.Entry)

        frm.nudFont.Value = dgMain.Font.Size
        If frm.ShowDialog = DialogResult.OK Then
            colCheck.DisplayIndex = 0
            For i As Integer = 0 To frm.lstFields.Items.Count - 1
                Dim col As DataGridViewColumn = GetColumn(frm.lstFields.Items(i))
                If Not col Is Nothing Then
                    ' DisplayIndex is set only while i+1 is below Columns.Count-1. With 20
                    ' columns, i=18 gives 19, which is not below 19, so that column keeps its
                    ' position.
                    If i + 1 < dgMain.Columns.Count - 1 Then col.DisplayIndex = i + 1
                    Select Case DirectCast(frm.lstFields.Items(i), Common_Objects.ListItem).Text
                        Case "Client Name" : col.Visible = frm.ClientName
                        Case "Client Code" : col.Visible = frm.ClientCode
                        Case "Account #" : col.Visible = frm.AccountNumber
                        Case "Owner" : col.Visible = frm.ShowOwner
                        Case "Address" : col.Visible = frm.Address
                        Case "Unit Number" : col.Visible = frm.UnitNumber
                        Case "Cost Center" : col.Visible = frm.CostCenter
                        Case "Ref #" : col.Visible = frm.ReferenceNumber
                        Case "ACH" : col.Visible = frm.ACH
                        Case "Payment Type" : col.Visible = True
                        Case "Group Name" : col.Visible = frm.GroupName
                        Case "Group Code" : col.Visible = frm.GroupCode
                        ' Columns without their own case, such as posting code, amount and
                        ' deposit, are always made visible.
                        Case Else : col.Visible = True
                    End Select
                End If
            Next

            'cost center is hidden but we need to see if we need to show it for a client
            If Not dgMain.Columns(colCostCenter.Index).Visible Then
                ' The selected client is found by the cell value's position in the combo cell's
                ' items, and that position is used as an index into arClients. The client name
                ' cell is used when that column is visible, otherwise the client code cell. One
                ' client that forces cost centers is enough to show the column, and errors on a
                ' row are ignored.
                For Each dgr As DataGridViewRow In dgMain.Rows
                    Try
                        Dim idx As Integer = 0
                        If colClientName.Visible Then
                            idx = DirectCast(dgr.Cells(colClientName.Index), DataGridViewComboBoxCell).Items.IndexOf(dgr.Cells(colClientName.Index).Value)
                        Else
                            idx = DirectCast(dgr.Cells(colClientCode.Index), DataGridViewComboBoxCell).Items.IndexOf(dgr.Cells(colClientCode.Index).Value)
                        End If
                        Dim cl As Common_Objects.Client = Nothing
                        If idx >= 0 Then cl = arClients(idx)
                        If Not cl Is Nothing AndAlso SharedObjects.Globals.CCSettings.ForceCostCenters(cl.ClientID) Then
                            dgMain.Columns(colCostCenter.Index).Visible = True
                            Exit For
                        End If
                    Catch ex As Exception

                    End Try
                Next
            End If

            ' Walks display indexes 0 to Count-1, moves each matching item into a new list in that
            ' order and marks it True. Items left over are appended and marked False. Removing
            ' from arColumns inside the For Each is followed at once by Exit For, so enumeration
            ' does not continue over the changed list.
            Dim arNewColumnsList As New ArrayList

            For col As Integer = 0 To dgMain.Columns.Count - 1
                Dim gcTemp As DataGridViewColumn = Nothing
                For Each gc As DataGridViewColumn In dgMain.Columns
                    If gc.DisplayIndex = col Then
                        gcTemp = gc
                        Exit For
                    End If
                Next
                If Not gcTemp Is Nothing Then
                    'look in our arraylist and grab the object and switch the display index in there
                    For Each li As Common_Objects.ListItem In arColumns
                        If li.Tag = gcTemp.Name.ToString Then
                            li.Value = True
                            arColumns.Remove(li)
                            arNewColumnsList.Add(li)
                            Exit For
                        End If
                    Next
                End If
            Next
            For Each li2 As Common_Objects.ListItem In arColumns
                li2.Value = False
                arNewColumnsList.Add(li2)
            Next
            arColumns = arNewColumnsList
            dgMain.Font = New System.Drawing.Font(dgMain.Font.FontFamily, Convert.ToSingle(frm.nudFont.Value), FontStyle.Regular)
            ' Header height is resynced to the first row after the font change, when a row exists.
            If dgMain.Rows.Count > 0 Then dgMain.ColumnHeadersHeight = dgMain.Rows(0).Height
        End If
    End Sub

#End Region

#Region "EVENTS"

    Private Sub cb_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cb.KeyDown
        ' The Down arrow opens a closed list instead of moving the selection.
        If e.KeyValue = Keys.Down And Not cb.DroppedDown Then
            cb.DroppedDown = True
            e.Handled = True
        End If
    End Sub

    Private Sub cb_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cb.KeyUp

    End Sub

    ''' <summary>
    ''' Type-ahead: theString accumulates the typed characters. When the buffer is empty, it is
    ''' first seeded from the selected text, or else from the whole text. The first item that
    ''' contains the buffer, ignoring case, is selected, and the matching span is highlighted.
    ''' Example: with items "Oak Main" and "Main St", typing "ma" picks "Oak Main" and highlights
    ''' characters 4 to 5.
    ''' </summary>
    Private Sub cb_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cb.KeyPress
        Dim bFound As Boolean = False

        If Control.ModifierKeys <> Keys.Control Then	'Filter out ctrl-c 
            If theString = "" Then
                If cb.SelectedText <> "" Then
                    theString = cb.SelectedText
                ElseIf cb.Text <> "" Then
                    theString = cb.Text
                End If
            End If

            ' Backspace trims the buffer unless the whole text is selected; in every other case
            ' the character is appended.
            If Asc(e.KeyChar) = Keys.Back And cb.SelectedText <> cb.Text Then
                If theString.Length > 0 Then theString = theString.Substring(0, theString.Length - 1)
            Else
                theString &= e.KeyChar.ToString
            End If

            If theString <> "" Then
                For i As Integer = 0 To cb.Items.Count - 1
                    If cb.Items.Item(i).ToString.ToLower.Contains(theString.ToLower) Then
                        cb.SelectedIndex = i
                        cb.Text = cb.Items.Item(i).ToString
                        cb.Select(cb.Items.Item(i).ToString.ToLower.IndexOf(theString.ToLower), theString.Length)
                        bFound = True
                        e.Handled = True
                        Exit For
                    End If
                Next
                ' With no match, mMustMatch clears both the text and the buffer. Without it, the
                ' buffer is resynced to whatever text the box holds.
                If Not bFound Then
                    cb.SelectedIndex = -1
                    If mMustMatch Then
                        theString = "" : cb.Text = ""
                    Else
                        theString = cb.Text
                    End If
                End If
            ElseIf cb.Text <> "" And mMustMatch Then
                cb.Text = ""
            End If
        End If	'Filter out ctrl-c 
    End Sub

    ''' <summary>
    ''' Clearing the buffer makes the next visit start a fresh search.
    ''' </summary>
    Private Sub cb_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cb.Leave
        theString = ""
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub RemoveCheckedItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveCheckedItemsToolStripMenuItem.Click
        Dim arRowsToDelete As New ArrayList
        ' Rows are gathered first and removed afterwards, so the row collection is not changed
        ' while it is being enumerated. The last grid row is never gathered, even when checked.
        ' Cell 0 holds the check value.
        For Each dgr As DataGridViewRow In dgMain.Rows
            If dgr.Cells(0).Value And dgr.Index < dgMain.RowCount - 1 Then
                arRowsToDelete.Add(dgr)
            End If
        Next
        For Each row As DataGridViewRow In arRowsToDelete
            dgMain.Rows.Remove(row)
        Next
    End Sub

    Private Sub RemoveAllItemsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveAllItemsToolStripMenuItem.Click
        dgMain.Rows.Clear()
    End Sub

    Private Sub dgMain_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        ' RowIndex -1 (the header) is ignored; only changes to amount or the check column trigger
        ' a recalculation of the totals.
        If e.RowIndex > -1 AndAlso (e.ColumnIndex = dgMain.Columns.IndexOf(colAmount) Or e.ColumnIndex = colCheck.Index) Then
            CalculateTotals()
        End If
    End Sub

#End Region

End Class
