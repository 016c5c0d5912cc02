''' <summary>
''' Lets the user choose and order the search boxes and batch result columns for deposit entry, plus
''' several on/off options, and writes them to a DepositEntrySettings object. Load creates that
''' object and fills two checked lists: saved entries first, checked and in their stored order, then
''' the other known names, unchecked and sorted. The move buttons reorder entries and keep their
''' check state, and the SelectedIndexChanged handlers enable each button only when the selection
''' has a neighbour in that direction. Save validates, copies the checked entries in on-screen order
''' and the option boxes into the settings, calls its Save and closes with OK.
''' </summary>
Public Class frmDepositEntryConfiguration
    Private mSettings As Common_Objects.DepositEntrySettings
    ''' <summary>
    ''' Every name the search-box list can offer. Load removes the saved ones, so only the unchosen
    ''' names remain.
    ''' </summary>
    Private mFullControlList As New ArrayList
    ''' <summary>
    ''' Does the same for batch result columns.
    ''' </summary>
    Private mFullBatchList As New ArrayList

    Public ReadOnly Property Settings() As Common_Objects.DepositEntrySettings
        Get
            Return mSettings
        End Get
    End Property


    Private Sub frmDepositEntryConfiguration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Icon = SharedObjects.Globals.Favicon
        ' The lists and checkboxes below are filled from whatever this newly created settings
        ' object holds.
        mSettings = New Common_Objects.DepositEntrySettings

        mFullControlList.AddRange(New String() {"DebitGLAccount", "TransactionAccount", "PostingCode", "CostCenter", "PostingDate", "RefNumber", "Amount", "Description", "AddToDepositSlip"})
        mFullBatchList.AddRange(New String() {"DebitGLAccount", "CreditGLAccount", "TransactionAccount", "PostingCode", "CostCenter", "PostingDate", "RefNumber", "Amount", "Description", "DepositSlip", "Client", "Owner", "Address", "AccountNumber"})

        clstControls.Items.Clear()
        ' Saved entries stay at the top in their stored order. Removing each one from the full
        ' list stops it from showing again unchecked. A saved name that is not in the full list
        ' still appears, because ArrayList.Remove ignores missing items.
        For Each item As String In mSettings.ControlsList
            clstControls.Items.Add(item, True)
            mFullControlList.Remove(item)
        Next
        ' Only the leftover names are sorted. For example, saved {Amount, RefNumber} leaves seven
        ' names listed alphabetically after those two.
        mFullControlList.Sort()
        For Each item As String In mFullControlList
            clstControls.Items.Add(item, False)
        Next

        clstBatchColumns.Items.Clear()
        For Each item As String In mSettings.BatchList
            clstBatchColumns.Items.Add(item, True)
            mFullBatchList.Remove(item)
        Next
        mFullBatchList.Sort()
        For Each item As String In mFullBatchList
            clstBatchColumns.Items.Add(item, False)
        Next

        With mSettings
            chkAdvanceFocus.Checked = .AdvanceFocus
            chkHideTAccts.Checked = .HideTAcct
            chkHidePC.Checked = .HidePC
            chkHideCC.Checked = .HideCC
            chkUsePCDescription.Checked = .UsePCDescription
            chkAddToDepositSlip.Checked = .AddToDepositSlip
            chkClearFilters.Checked = .ClearFilters
            chkUseClientCode.Checked = .UseClientCode
        End With

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        If IsValidated() = True Then

            ' Both lists are cleared and rebuilt rather than merged. This makes the order set with
            ' the move buttons the saved order and drops unchecked entries.
            With mSettings
                .ControlsList.Clear()
                For i As Integer = 0 To clstControls.Items.Count - 1
                    If clstControls.GetItemChecked(i) Then
                        .ControlsList.Add(clstControls.Items(i).ToString)
                    End If
                Next

                .BatchList.Clear()
                For i As Integer = 0 To clstBatchColumns.Items.Count - 1
                    If clstBatchColumns.GetItemChecked(i) Then
                        .BatchList.Add(clstBatchColumns.Items(i).ToString)
                    End If
                Next

                .AdvanceFocus = chkAdvanceFocus.Checked
                .HideTAcct = chkHideTAccts.Checked
                .HidePC = chkHidePC.Checked
                .HideCC = chkHideCC.Checked
                .UsePCDescription = chkUsePCDescription.Checked
                .AddToDepositSlip = chkAddToDepositSlip.Checked
                .ClearFilters = chkClearFilters.Checked
                .UseClientCode = chkUseClientCode.Checked

                .Save()
            End With

            ' Setting DialogResult closes a form shown with ShowDialog. When validation fails it
            ' is not set, and the dialog stays open.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If

    End Sub

    ''' <summary>
    ''' Requires at least one checked entry in each list, checking search boxes first. On failure it
    ''' shows a message, focuses the list at fault and returns False.
    ''' </summary>
    Private Function IsValidated() As Boolean

        If clstControls.CheckedIndices.Count = 0 Then
            MsgBox("You must select at least one search box. Please try again.", MsgBoxStyle.Exclamation, _
                   "Validation Error")
            clstControls.Focus()
            Return False
        End If

        If clstBatchColumns.CheckedIndices.Count = 0 Then
            MsgBox("You must select at least one result column. Please try again.", MsgBoxStyle.Exclamation, _
                   "Validation Error")
            clstBatchColumns.Focus()
            Return False
        End If

        Return True

    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

    End Sub

    Private Sub pbSearchMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSearchMoveUp.Click

        Dim ind As Integer
        Dim item As String
        Dim checked As Boolean

        ind = clstControls.SelectedIndex
        item = clstControls.SelectedItem

        ' The check state is read before removal because removing the item discards it. It is
        ' reapplied at the new position.
        checked = clstControls.GetItemChecked(ind)
        ' Removes by value. The entries are distinct names, so this removes the one at ind.
        clstControls.Items.Remove(item)
        ' Relies on the button being enabled only when ind is above 0, so ind - 1 is a valid
        ' position.
        clstControls.Items.Insert(ind - 1, item)
        clstControls.SetItemChecked(ind - 1, checked)
        ' Reselecting the item raises SelectedIndexChanged, which refreshes which move buttons are
        ' enabled for the new position.
        clstControls.SelectedItem = item

    End Sub

    Private Sub pbSearchMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbSearchMoveDown.Click

        Dim ind As Integer
        Dim item As String
        Dim checked As Boolean

        ind = clstControls.SelectedIndex
        item = clstControls.SelectedItem

        checked = clstControls.GetItemChecked(ind)
        clstControls.Items.Remove(item)
        ' ind + 1 is valid because the down button is enabled only when the selection is not the
        ' last entry.
        clstControls.Items.Insert(ind + 1, item)
        clstControls.SetItemChecked(ind + 1, checked)
        clstControls.SelectedItem = item

    End Sub

    ''' <summary>
    ''' Uses the same capture, remove, reinsert and recheck steps as the search-box move, applied to
    ''' the result-column list.
    ''' </summary>
    Private Sub pbColumnsMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbColumnsMoveUp.Click

        Dim ind As Integer
        Dim item As String
        Dim checked As Boolean

        ind = clstBatchColumns.SelectedIndex
        item = clstBatchColumns.SelectedItem

        checked = clstBatchColumns.GetItemChecked(ind)
        clstBatchColumns.Items.Remove(item)
        clstBatchColumns.Items.Insert(ind - 1, item)
        clstBatchColumns.SetItemChecked(ind - 1, checked)
        clstBatchColumns.SelectedItem = item

    End Sub

    Private Sub pbColumnsMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbColumnsMoveDown.Click

        Dim ind As Integer
        Dim item As String
        Dim checked As Boolean

        ind = clstBatchColumns.SelectedIndex
        item = clstBatchColumns.SelectedItem

        checked = clstBatchColumns.GetItemChecked(ind)
        clstBatchColumns.Items.Remove(item)
        clstBatchColumns.Items.Insert(ind + 1, item)
        clstBatchColumns.SetItemChecked(ind + 1, checked)
        clstBatchColumns.SelectedItem = item

    End Sub

    Private Sub clstControls_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clstControls.SelectedIndexChanged

        ' With five entries, index 0 disables up, index 4 disables down (4 < 4 is False), and
        ' indexes 1 to 3 enable both.
        pbSearchMoveUp.Enabled = clstControls.SelectedIndex > 0
        pbSearchMoveDown.Enabled = clstControls.SelectedIndex < clstControls.Items.Count - 1

    End Sub

    Private Sub clstBatchColumns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clstBatchColumns.SelectedIndexChanged

        ' Follows the same enabling rule as the search-box list.
        pbColumnsMoveUp.Enabled = clstBatchColumns.SelectedIndex > 0
        pbColumnsMoveDown.Enabled = clstBatchColumns.SelectedIndex < clstBatchColumns.Items.Count - 1

    End Sub

    Private Sub frmDepositEntryConfiguration_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Fills the client area with a gradient background on each repaint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
