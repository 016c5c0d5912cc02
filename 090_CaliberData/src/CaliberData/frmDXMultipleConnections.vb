' Runs a modal picker over the saved connection settings, shown in a DevExpress grid whose rows
' are ConnectionSettings objects. The caller passes its current settings in; on load the saved
' list is read, sorted and bound, and the row matching those settings is focused. If no row
' matches, the user is asked for a name and the settings are inserted into the list. The selection
' is kept in curCS, and the Select, Default and Testing buttons end the dialog with OK. The
' context menu renames, deletes or flags the focused row and saves the list after each change.
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors
Imports SharedObjects
Imports System.ComponentModel

Namespace CaliberData
Public Class frmDXMultipleConnections
    ''' <summary>
    ''' Bound list behind the grid, replaced on each load; grid row handles are used as indexes into
    ''' it.
    ''' </summary>
    Dim csCollection As ConnectionSettingsCollection
    ''' <summary>
    ''' Starts as the caller's settings, then follows the focused row; SelectedCS returns it after
    ''' the dialog closes.
    ''' </summary>
    Dim curCS As ConnectionSettings
    ''' <summary>
    ''' Set only by the Default and Testing shortcut buttons, so the caller can tell a shortcut
    ''' choice from a manual one.
    ''' </summary>
    Dim _defaultOrTestingClicked As Boolean = False
    ''' <summary>
    ''' Stays True until LoadConnections finishes, so focus changes made while loading do not
    ''' overwrite the caller's settings in curCS.
    ''' </summary>
    Dim bIsLoading As Boolean = True

    ReadOnly Property SelectedCS() As ConnectionSettings
        Get
            Return Me.curCS
        End Get
    End Property
    ReadOnly Property HasSelection() As Boolean
        Get
            Return Me.curCS IsNot Nothing
        End Get
    End Property
    ReadOnly Property DefaultOrTestingButtonClicked() As Boolean
        Get
            Return Me._defaultOrTestingClicked
        End Get
    End Property
    Public Sub New(ByRef cs As ConnectionSettings)
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon
        Me.curCS = cs
    End Sub
    Private Sub frmDXMultipleConnections_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadConnections()
        Me.bIsLoading = False
    End Sub
    Private Function LoadConnections() As Boolean
        Dim bFoundMatch As Boolean = False

        ' Unbinds first so the grid drops its columns and rows before the new list is attached.
        Me.gcMain.DataSource = Nothing

        csCollection = New ConnectionSettingsCollection
        csCollection.Load()
        csCollection.Sort()

        Me.gcMain.DataSource = csCollection

        Dim boundColumns As String() = {"DisplayName", "ConnectionString", "URL", "ConnectionType", "BinaryServer", "BinaryServerPort"}

        ' Shows only the listed fields, ordered by their position in boundColumns; for example URL
        ' gets VisibleIndex 2. Every other column is hidden.
        For Each gc As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
            If boundColumns.Contains(gc.FieldName) Then
                gc.VisibleIndex = boundColumns.ToList.IndexOf(gc.FieldName)
                gc.Visible = True
            Else
                gc.Visible = False
            End If
        Next

        gvMain.BestFitColumns()

        ' Clears focus so that no row looks selected when nothing matches.
        gvMain.ClearSelection()
        gvMain.FocusedRowHandle = -1
        If (Me.curCS IsNot Nothing) Then
            For iRow As Integer = 0 To gvMain.RowCount - 1
                Dim cs As ConnectionSettings = gvMain.GetRow(iRow)
                ' A row matches on an equal display name alone, or else on all five connection
                ' fields being equal. The first match wins.
                If ((cs.DisplayName = curCS.DisplayName) Or _
                   (cs.ConnectionType = curCS.ConnectionType And _
                    cs.ConnectionString = curCS.ConnectionString And _
                    cs.URL = curCS.URL And _
                    cs.BinaryServer = curCS.BinaryServer And _
                    cs.BinaryServerPort = curCS.BinaryServerPort)) Then
                    gvMain.FocusedRowHandle = iRow
                    ' The matched row is the selection, as if the user had focused it.
                    Me.curCS = cs

                    bFoundMatch = True
                    Exit For
                End If
            Next
            ' A blank or cancelled InputBox returns an empty string, so nothing is inserted and
            ' curCS keeps the caller's object, which is not in the grid.
            If (bFoundMatch = False) Then
                Dim sName As String = InputBox("What display name would you like to give the current connection setting?", "Connection Setting Display Name")
                If (sName.Trim() <> "") Then
                    Dim bInserted As Boolean = False
                    Dim iInsertedRow As Integer = -1
                    curCS.DisplayName = sName.Trim()
                    ' Inserts before the first entry whose name compares greater, keeping the
                    ' sorted order; with "Alpha" and "Gamma", a new "Beta" goes in at index 1. The
                    ' list is not saved here, so the entry is persisted only when a later handler
                    ' calls Save.
                    For j As Integer = 0 To csCollection.Count - 1
                        If (csCollection(j).DisplayName > curCS.DisplayName) Then
                            csCollection.Insert(j, curCS)
                            bInserted = True
                            iInsertedRow = j
                            Exit For
                        End If
                    Next
                    If (bInserted = False) Then
                        csCollection.Add(curCS)
                        iInsertedRow = csCollection.Count - 1
                    End If

                    gvMain.RefreshData()
                    gvMain.BestFitColumns()

                    ' Uses the list index as a row handle, which holds only while the grid shows
                    ' rows in list order.
                    gvMain.FocusedRowHandle = iInsertedRow
                End If
            End If
        End If

        ' Always returns True; callers get no signal about whether a match was found.
        Return True
    End Function
    Private Sub gvMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.DoubleClick
        ' A negative handle means no data row is focused, so a double-click elsewhere does
        ' nothing.
        If (gvMain.FocusedRowHandle >= 0) Then
            Me.curCS = gvMain.GetRow(gvMain.FocusedRowHandle)
            ' Reuses the Select button so a double-click closes the dialog the same way, with OK.
            btnSelect.PerformClick()
        End If
    End Sub
    Private Sub gvMain_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        If Me.bIsLoading = False Then
            ' Every focus change after loading updates the selection, including a change to a
            ' negative handle.
            Me.curCS = gvMain.GetRow(e.FocusedRowHandle)
        End If
    End Sub
    Private Sub btnSelectDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectDefault.Click
        ' Picks the first row flagged IsDefault; the Set As Default menu item keeps at most one
        ' flagged.
        For i As Integer = 0 To gvMain.RowCount - 1
            Dim csCurrent As ConnectionSettings = gvMain.GetRow(i)
            If csCurrent.IsDefault Then
                gvMain.FocusedRowHandle = i
                Me.curCS = csCurrent
                Me._defaultOrTestingClicked = True

                ' Ends the dialog with OK; Exit Sub then skips the warning below.
                btnSelect.PerformClick()

                Exit Sub
            End If
        Next

        MsgBox("You have not set a 'Default' connection setting.", MsgBoxStyle.Exclamation, "Default Connection Not Set")
    End Sub
    Private Sub btnSelectTesting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectTesting.Click
        ' Same as the Default shortcut, but keyed on IsTesting.
        For i As Integer = 0 To gvMain.RowCount - 1
            Dim csCurrent As ConnectionSettings = gvMain.GetRow(i)
            If csCurrent.IsTesting Then
                gvMain.FocusedRowHandle = i
                Me.curCS = csCurrent
                Me._defaultOrTestingClicked = True

                btnSelect.PerformClick()

                Exit Sub
            End If
        Next

        MsgBox("You have not set a 'Testing' connection setting.", MsgBoxStyle.Exclamation, "Testing Connection Not Set")
    End Sub
    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' Setting DialogResult on a modal form closes it and returns this value to the caller of
        ' ShowDialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ' Rename and Delete need a focused row; the flag checkmarks mirror that row's current
        ' values.
        If (gvMain.FocusedRowHandle >= 0) Then
            RenameToolStripMenuItem.Enabled = True
            DeleteToolStripMenuItem.Enabled = True

            Dim cs As ConnectionSettings = gvMain.GetRow(gvMain.FocusedRowHandle)
            SetAsDefaultToolStripMenuItem.Checked = cs.IsDefault
            SetAsTestingToolStripMenuItem.Checked = cs.IsTesting
        Else
            RenameToolStripMenuItem.Enabled = False
            DeleteToolStripMenuItem.Enabled = False
        End If
    End Sub
    Private Sub RenameToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RenameToolStripMenuItem.Click
        If (gvMain.FocusedRowHandle >= 0) Then
            Dim cs As ConnectionSettings = gvMain.GetRow(gvMain.FocusedRowHandle)

            Dim sName As String = InputBox("Please enter the name for this connection setting", "Connection Setting Name", cs.DisplayName)
            ' An empty name or an unchanged name is ignored.
            If ((sName.Trim() <> "") And (sName.Trim() <> cs.DisplayName)) Then
                cs.DisplayName = sName.Trim()

                ' Saves first, then re-sorts in memory so the renamed row moves to its place in
                ' name order.
                csCollection.Save()
                csCollection.Sort()

                gvMain.RefreshData()
                gvMain.BestFitColumns()
            End If
        End If
    End Sub
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        If (MsgBox("Are you sure you want to delete this connection?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes) Then
            ' Removes the focused row's object from the bound list; the menu disables this item
            ' when no row is focused.
            csCollection.Remove(gvMain.GetRow(gvMain.FocusedRowHandle))
            csCollection.Save()

            gvMain.RefreshData()
            gvMain.BestFitColumns()
        End If
    End Sub
    Private Sub SetAsDefaultToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetAsDefaultToolStripMenuItem.Click
        If (gvMain.FocusedRowHandle >= 0) Then
            Dim cs As ConnectionSettings = gvMain.GetRow(gvMain.FocusedRowHandle)

            ' When checked, every row's IsDefault is cleared before the focused row is set, so
            ' exactly one row ends up as default. When unchecked, only the focused row is cleared.
            If (SetAsDefaultToolStripMenuItem.Checked) Then
                For i As Integer = 0 To gvMain.RowCount - 1
                    Dim c As ConnectionSettings = gvMain.GetRow(i)
                    c.IsDefault = False
                Next

                cs.IsDefault = True
            Else
                cs.IsDefault = False
            End If

            ' Saves the flag change straight away and refreshes the grid to show it.
            csCollection.Save()

            gvMain.RefreshData()
        End If
    End Sub
    Private Sub SetAsTestingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SetAsTestingToolStripMenuItem.Click
        If (gvMain.FocusedRowHandle >= 0) Then
            Dim cs As ConnectionSettings = gvMain.GetRow(gvMain.FocusedRowHandle)

            ' Mirrors the default logic, keeping IsTesting on one row at most.
            If (SetAsTestingToolStripMenuItem.Checked) Then
                For i As Integer = 0 To gvMain.RowCount - 1
                    Dim c As ConnectionSettings = gvMain.GetRow(i)
                    c.IsTesting = False
                Next

                cs.IsTesting = True
            Else
                cs.IsTesting = False
            End If

            csCollection.Save()

            gvMain.RefreshData()
        End If
    End Sub
End Class
End Namespace
