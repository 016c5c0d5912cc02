' Manages the delinquency entry grid `dgMain` and the type-ahead combo box `cb`. The configure
' button opens a dialog that sets the grid's column order, visibility and font. It then rebuilds
' the shared `arColumns` list so the list follows the new display order. Key handlers on `cb` keep
' a typed-search buffer in `theString`, which `mMustMatch` decides whether to keep or wipe when
' nothing matches. Menu handlers delete checked rows or every row. Each method wraps its body in
' the same logging and timing pattern.
Imports System.Runtime.CompilerServices
Imports Common_Objects.Common_Functions
Imports Common_Objects.Enums
Imports DevExpress.Utils.Frames
Imports DevExpress.XtraCharts.ViewModel
Imports DevExpress.XtraEditors
Imports Serilog
Imports Validation
Imports Timer = System.Timers.Timer

Partial Public Class FrmDelinquencyEntry
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Fields"
#End Region

#Region "Methods"
    ' Adds the value to the given column name
    Private Sub SetListItemValue(liText As String, liValue As Boolean)
        ' This pattern repeats in each method here. Enter logs the call with its arguments, the
        ' stopwatch times the body, the Catch logs the fault and rethrows the same exception, and
        ' the Finally logs elapsed milliseconds whether or not the body failed.
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {liText, liValue},
            False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' The scan is linear by display text, and only the first item with that text is
            ' updated. If no item matches, `arColumns` is left as it was and no error is raised.
            For Each li As Common_Objects.ListItem In arColumns
                If li.Text = liText Then
                    li.Value = liValue
                    Exit For
                End If
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Function GetColumn(li As Common_Objects.ListItem) As DataGridViewColumn
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {li},
            False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Columns are matched by comparing the column `Name` with the item's `Tag` as text.
            ' `Nothing` is returned when no column matches, so callers must check before using the
            ' result.
            For Each c As DataGridViewColumn In dgMain.Columns
                If c.Name = li.Tag.ToString Then
                    Return c
                End If
            Next
            Return Nothing
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Function

    Private Sub pbConfigure_Click(sender As System.Object, e As System.EventArgs) Handles pbConfigure.Click
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e},
            False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' The dialog receives the current `arColumns` and is preloaded with the grid's font
            ' size. Nothing is applied unless it returns OK, and the Using block disposes it
            ' afterwards.
            Using frm As New frmDelinquencyEntryConfiguration(arColumns)
            frm.nudFont.Value = dgMain.Font.Size
            If frm.ShowDialog = DialogResult.OK Then
                ' The order of `lstFields` becomes the display order, shifted by one so position 0
                ' keeps whatever column already has it. The bound check limits this: with 8 grid
                ' columns, `i + 1 < 7` lets only items 0 to 5 move, taking display indexes 1 to 6.
                For i As Integer = 0 To frm.lstFields.Items.Count - 1
                    Dim Col As DataGridViewColumn = GetColumn(frm.lstFields.Items(i))
                    If Col IsNot Nothing Then
                        If i + 1 < dgMain.Columns.Count - 1 Then
                            Col.DisplayIndex = i + 1
                        End If

                        ' Only these five fields follow their dialog checkboxes. Any other listed
                        ' column is forced visible each time the dialog is confirmed.
                        Select Case CType(frm.lstFields.Items(i), Common_Objects.ListItem).Text
                            Case "Client Name"
                                Col.Visible = frm.chkClientName.Checked
                            Case "Client Code"
                                Col.Visible = frm.chkClientCode.Checked
                            Case "Account #"
                                Col.Visible = frm.chkAccountNum.Checked
                            Case "Owner"
                                Col.Visible = frm.chkOwner.Checked
                            Case "Address"
                                Col.Visible = frm.chkAddress.Checked
                            Case Else
                                Col.Visible = True
                        End Select

                    End If
                Next
                'Record selection
                Dim arTmp As New ArrayList
                ' `arColumns` is rebuilt in display order. For each position from 0 upward, the
                ' column sitting there is found, and the list item whose `Tag` equals its `Name`
                ' is moved into `arTmp`. Grid columns with no matching item are simply skipped.
                For i As Integer = 0 To dgMain.Columns.Count - 1
                    Dim Col As DataGridViewColumn = Nothing
                    For Each cc As DataGridViewColumn In dgMain.Columns
                        If cc.DisplayIndex = i Then
                            Col = cc
                            Exit For
                        End If
                    Next

                    If Col IsNot Nothing Then
                        ' The Exit For right after Remove stops the loop from advancing over an
                        ' ArrayList that was just changed. Advancing would make its enumerator
                        ' throw.
                        For Each col1 As Common_Objects.ListItem In arColumns
                            If col1.Tag = Col.Name.ToString Then
                                ' `Value` here is set to True for every item that matched a grid
                                ' column, whether or not that column is visible.
                                col1.Value = True
                                arColumns.Remove(col1)
                                arTmp.Add(col1)
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Only items that matched no grid column remain here, and they go to the end
                ' marked False. Example: list A, B, C with grid columns for B at display 1 and A
                ' at display 2 yields B (True), A (True), C (False).
                For Each col1 As Common_Objects.ListItem In arColumns
                    col1.Value = False
                    arTmp.Add(col1)
                Next
                ' The field now points at the new list rather than the one handed to the dialog.
                arColumns = arTmp

                ' The size comes from the dialog, and the style is always set to Regular. The
                ' header height is then copied from the first row, which is skipped when the grid
                ' has no rows.
                dgMain.Font = New Font(dgMain.Font.FontFamily, Convert.ToSingle(frm.nudFont.Value), FontStyle.Regular)
                If dgMain.Rows.Count > 0 Then
                    dgMain.ColumnHeadersHeight = dgMain.Rows(0).Height
                End If
            End If
            End Using
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Sub cb_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cb.KeyDown
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e},
            False)
        Dim sw = Stopwatch.StartNew()

        Try

            ' When the list is closed, the Down arrow opens it instead of stepping the selection.
            ' The key is marked handled so the combo box does not also act on it.
            If e.KeyValue = Keys.Down And Not cb.DroppedDown Then
                cb.DroppedDown = True
                e.Handled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Sub cb_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cb.KeyUp
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e},
            False)
        Dim sw = Stopwatch.StartNew()

        ' KeyUp does nothing beyond the timing log.
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Sub cb_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles cb.KeyPress
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e},
            False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' The search is skipped only when Control alone is held, so Ctrl shortcuts reach the
            ' combo box. Ctrl+Shift is not equal to `Keys.Control` and still enters the search.
            If ModifierKeys <> Keys.Control Then
                Dim bFound As Boolean = False
                ' An empty buffer, such as after `cb_Leave`, is seeded from the selected text, or
                ' otherwise from the whole text. The typed key then extends that seed.
                If theString = "" Then
                    If cb.SelectedText <> "" Then
                        theString = cb.SelectedText
                    ElseIf cb.Text <> "" Then
                        theString = cb.Text
                    End If
                End If
                ' Backspace (character code 8, equal to `Keys.Back`) trims the last buffered
                ' character unless the entire text is selected. Every other key is appended to the
                ' buffer.
                If Asc(e.KeyChar) = Keys.Back And cb.SelectedText <> cb.Text Then
                    If theString.Length > 0 Then
                        theString = theString.Substring(0, theString.Length - 1)
                    End If
                Else
                    theString = theString & e.KeyChar.ToString
                End If
                If theString <> "" Then
                    ' The first item containing the buffer anywhere, ignoring case, wins, rather
                    ' than the first item that starts with it. Example: buffer "ar" with items
                    ' "Mark", "Arden" picks "Mark" and highlights from index 1 for 2 characters.
                    For i As Integer = 0 To cb.Items.Count - 1
                        If cb.Items(i).ToString.ToLower.Contains(theString.ToLower) Then
                            cb.SelectedIndex = i
                            cb.Text = cb.Items(i).ToString
                            cb.Select(cb.Items(i).ToString.ToLower.IndexOf(theString.ToLower), theString.Length)
                            bFound = True
                            ' Marking the key handled stops the combo box from inserting the
                            ' character again, since the text was already replaced with the
                            ' matching item.
                            e.Handled = True
                            Exit For
                        End If
                    Next
                    ' With no match the selection is cleared. If `mMustMatch` is set, the buffer
                    ' and text are wiped. Otherwise the buffer is resynced to the box text, and
                    ' because the key was not handled, the control still inserts the typed
                    ' character.
                    If Not bFound Then
                        cb.SelectedIndex = -1
                        If mMustMatch Then
                            theString = ""
                            cb.Text = ""
                        Else
                            theString = cb.Text
                        End If
                    End If
                ElseIf cb.Text <> "" And mMustMatch Then
                    cb.Text = ""
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    ''' <summary>
    ''' This handles the combo box's Leave event, so the buffer resets when focus leaves the combo box.
    ''' </summary>
    Private Sub cb_Leave(sender As Object, e As System.EventArgs) Handles cb.Leave
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e},
            False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' The next KeyPress reseeds the buffer from whatever text the box then holds.
            theString = ""
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e},
            False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' When the form is shown with ShowDialog, setting `DialogResult` closes it and the
            ' caller receives Cancel.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Sub RemoveCheckedItemsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveCheckedItemsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e},
            False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Rows are collected first and removed afterwards, so the `Rows` collection is not
            ' changed while it is being enumerated. The grid's last row is never removed here,
            ' whatever its checkbox says.
            Dim ar As New ArrayList
            For Each rw As DataGridViewRow In dgMain.Rows
                ' `And` does not short-circuit, so the checkbox value is converted to Boolean for
                ' every row, including the last one.
                If rw.Cells.Item(colSelected.Index).Value And rw.Index < dgMain.RowCount - 1 Then
                    ar.Add(rw)
                End If
            Next
            For Each rw As DataGridViewRow In ar
                dgMain.Rows.Remove(rw)
            Next
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Sub RemoveAllItemsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RemoveAllItemsToolStripMenuItem.Click
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e},
            False)
        Dim sw = Stopwatch.StartNew()

        Try
            ' Removes every row in one call. The `RowsRemoved` handler below fires for this and
            ' for the single removals above.
            dgMain.Rows.Clear()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

    Private Sub dgMain_CellValueChanged(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMain.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e},
            False)
        Dim sw = Stopwatch.StartNew()

        Try
            With dgMain

                ' Whatever the row index, no cell change is acted on here. Only the timing log
                ' runs.
                Select Case e.RowIndex
                    Case Else
                End Select

            End With
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub
    Private Sub dgMain_RowsRemoved(sender As Object, e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgMain.RowsRemoved
        LoggingService.MethodTimeLogger.Enter(
            System.Reflection.MethodBase.GetCurrentMethod(),
            "Delinquency.Enter Account Delinquencies",
            New Object() {sender, e},
            False)
        Dim sw = Stopwatch.StartNew()

        ' Row removals are only timed and logged. No grid state or `arColumns` entry is changed
        ' when rows go away.
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Enter Account Delinquencies")
        End Try
    End Sub

#End Region

End Class
