' A user control that lists the notes tied to one referenced object and note type in a grid, and
' lets the user view, add, edit and delete them through a note dialog. LoadControl stores the
' reference, note type, client and read-only settings, fills the Notes list from a stored
' procedure and binds that list to the grid. Changes only set each note's State. Save then writes
' or deletes each note by its state, and the button handlers call it after every change only when
' AutoSave is on. The _IsLoading flag keeps NotesChanged from firing while the list is loaded and
' bound.
Imports DevExpress.XtraBars
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports CommonClasses
Imports AlmeVo

Public Class ucNotes

    ''' <summary>
    ''' The grid's data source. With AutoSave off, a deleted note stays in this list, hidden by the
    ''' grid filter, until Save runs.
    ''' </summary>
    Public Notes As New List(Of Note)
    Private mRefType As Enums.ObjectTypes
    Private mRefID As Integer
    Private mNoteType As Enums.NoteTypes
    Private mClientID As Integer
    Private mReadOnly As Boolean = False
    Private mAutoSave As Boolean = False
    Private _IsLoading As Boolean = False

    Public Property AutoSave As Boolean
        Get
            Return mAutoSave
        End Get
        Set(ByVal value As Boolean)
            mAutoSave = value
        End Set
    End Property

#Region "Loading"

    Public Sub LoadControl(ByVal refType As Enums.ObjectTypes, ByVal refID As Integer, ByVal noteType As Enums.NoteTypes, ByVal clientID As Integer, ByVal bReadOnly As Boolean)
        mRefType = refType
        mRefID = refID
        mNoteType = noteType
        mClientID = clientID
        mReadOnly = bReadOnly

        Me.tsbNew.Enabled = Not bReadOnly

        ' Raised around loading and binding, so row-count changes during binding do not raise
        ' NotesChanged.
        _IsLoading = True

        LoadNotes()

        Me.gcMain.DataSource = Me.Notes

        _IsLoading = False

        ' This array sets both position and visibility. "Author" gets VisibleIndex 2, and a field
        ' not listed gets IndexOf -1 and is hidden.
        Dim currOrder() As String = New String() {"NoteDate",
                                               "NoteText", "Author",
                                               "Category"}

        Dim bestFitWidthFields() As String = New String() {"NoteDate"}

        For Each col As GridColumn In Me.gvMain.Columns
            col.VisibleIndex = currOrder.ToList.IndexOf(col.FieldName)
            col.Visible = currOrder.Contains(col.FieldName)
            col.Caption = FixColumnHeader(col.FieldName)
            col.OptionsColumn.ShowInCustomizationForm = col.Visible

            If bestFitWidthFields.Contains(col.FieldName) Then
                col.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            End If

            If col.FieldName = "NoteDate" Then
                col.MaxWidth = 80
            End If

            If col.FieldName <> "Note" Then
                col.BestFit()
            End If

            ' Runs after FixColumnHeader, so the NoteText column is captioned "Note".
            If col.FieldName.Trim.ToLower = "notetext" Then
                col.Caption = "Note"
            End If

        Next

        ' Hides rows whose State equals 3.
        Me.gvMain.ActiveFilterString = "State <> " & 3

        Me.gvMain.BestFitColumns()

        Me.gvMain.ClearSelection()
        ' Runs after BestFitColumns, so the best widths it sums are current.
        AdjustColumnBestFit(Me.gvMain)
    End Sub

    Private Function FixColumnHeader(ByVal fn As String) As String
        Select Case fn
            Case "NoteDate"
                Return "Date"
            Case Else
                Return fn
        End Select
    End Function

    Private Sub LoadNotes()
        Dim ds As New DataSet
        Dim msg As String = ""

        Me.Notes.Clear()

        Dim sql As String = ""
        ' The procedure receives the reference type, reference ID and note type. The client ID is
        ' not sent; it is used only when saving.
        sql = "EXEC LoadNotes " & xNullFunctions.iNull(mRefType, 1, True) & ", " & xNullFunctions.iNull(mRefID, 1, True) & ", " & xNullFunctions.iNull(mNoteType, 1, True)

        If Globals.DT.SelectFill(sql, "Notes", ds, msg) Then
            For Each dr As DataRow In ds.Tables("Notes").Rows
                ' Each row becomes a Note carrying the shared connection settings and the current
                ' user. The list is cleared first, so a failed query leaves it empty.
                Me.Notes.Add(New Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dr))
            Next
        Else
            MsgBox(msg, MsgBoxStyle.Exclamation, "Notes")
        End If
    End Sub

    Private Sub tsbView_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbView.ItemClick

        If Me.gvMain.FocusedRowHandle >= 0 Then
            Dim tmp As Note = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle)

            ' The second argument is False here and True in the edit handler; it is the only
            ' difference between view and edit.
            Dim frm As New frmNote(tmp, False, Me.mNoteType, False)
            frm.ShowDialog()
            frm.Dispose()
        End If


    End Sub

    Private Sub tsbNew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNew.ItemClick
        ' Once the dialog returns OK, the new note is stamped with this control's reference and
        ' type, so a later Save stores it linked. Adding it changes the row count, and that raises
        ' NotesChanged.
        Dim frm As New frmNote(0, True, Me.mNoteType, False, 0)
        If frm.ShowDialog = DialogResult.OK Then
            frm.Note.RefID = mRefID
            frm.Note.RefType = mRefType
            frm.Note.Type = mNoteType

            Notes.Add(frm.Note)

            If mAutoSave Then
                Save()
            End If

            Me.gvMain.RefreshData()
        End If
        frm.Dispose()

    End Sub

    Private Sub tsbEdit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEdit.ItemClick
        If Me.gvMain.FocusedRowHandle >= 0 Then
            Dim tmp As Note = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle)

            ' The dialog edits the Note object in place, so RefreshData is enough to show the
            ' change. NotesChanged is raised by hand because the row count does not change.
            Dim frm As New frmNote(tmp, True, Me.mNoteType, False)
            If frm.ShowDialog = DialogResult.OK Then
                If mAutoSave Then
                    Save()
                End If

                Me.gvMain.RefreshData()

                TriggerSomethingchanged()

            End If
            frm.Dispose()
        End If
    End Sub

    Private Sub tsbDelete_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDelete.ItemClick
        If Me.gvMain.FocusedRowHandle >= 0 AndAlso MsgBox("Are you sure you want to delete this note?", CType((MsgBoxStyle.Question + MsgBoxStyle.YesNo), MsgBoxStyle), "Confirm Delete") = MsgBoxResult.Yes Then
            Dim tmp As Note = Me.gvMain.GetRow(Me.gvMain.FocusedRowHandle)

            ' This only marks the note. With AutoSave on, Save deletes it and only then is it
            ' taken out of the list.
            tmp.State = Enums.ObjectStates.MarkForDeletion

            If mAutoSave Then
                Save()
                Notes.Remove(tmp)
            End If

            Me.gvMain.RefreshData()
        End If
    End Sub

    ''' <summary>
    ''' Each note is handled by its state, and Unchanged notes are skipped. The message text is
    ''' passed to each call but never shown.
    ''' </summary>
    Public Sub Save()
        Dim msg As String = ""
        For Each tmp In Notes
            Select Case tmp.State
                Case Enums.ObjectStates.Added, Enums.ObjectStates.Changed
                    tmp.Save(msg, mClientID)
                Case Enums.ObjectStates.MarkForDeletion
                    tmp.Delete(msg)
                Case Enums.ObjectStates.Unchanged
            End Select
        Next
    End Sub

    Private Sub gvMain_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.DoubleClick
        If Me.gvMain.FocusedRowHandle >= 0 Then
            ' A double-click opens the view dialog when the control is read-only, and the edit
            ' dialog otherwise.
            If mReadOnly Then
                Me.tsbView.PerformClick()
            Else
                Me.tsbEdit.PerformClick()
            End If
        End If
    End Sub

#End Region

#Region "Grid Functions"

    Private Sub gvMain_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        ' A negative handle means no data row is focused, so the buttons are disabled.
        Me.tsbView.Enabled = e.FocusedRowHandle >= 0
        Me.tsbEdit.Enabled = e.FocusedRowHandle >= 0 And Not mReadOnly
        Me.tsbDelete.Enabled = e.FocusedRowHandle >= 0 And Not mReadOnly
    End Sub

    Private Sub gvMain_RowCountChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gvMain.RowCountChanged
        Dim rc As Integer = Me.gvMain.RowCount
        ' For example, 1 row gives "1 note" and 4 rows give "4 notes".
        Me.sbMain.Caption = rc.ToString & " note" & IIf(rc = 1, "", "s")

        TriggerSomethingchanged()

    End Sub

    Private Sub AdjustColumnBestFit(ByRef view As GridView)
        Dim minWidth As Integer = 0
        ' Adds one pixel per column when vertical lines are shown. Three columns with best widths
        ' 80, 200 and 60 sum to 343, so a 300-wide view turns auto width off and the columns keep
        ' their best widths.
        Dim fudge As Integer = If(view.OptionsView.ShowVerticalLines <> DevExpress.Utils.DefaultBoolean.False, 1, 0)

        For Each col As GridColumn In view.VisibleColumns
            minWidth += col.GetBestWidth + fudge
        Next col

        view.OptionsView.ColumnAutoWidth = view.ViewRect.Width > minWidth
    End Sub

    Public Sub SelectNote(ByVal NoteID As Integer, ByVal bReadOnly As Boolean)

        ' Only row handles 0 to RowCount-1 are scanned. The first match is focused and opened. If
        ' nothing matches, nothing happens.
        For i As Integer = 0 To Me.gvMain.RowCount - 1
            If CType(Me.gvMain.GetRow(i), Note).NoteID = NoteID Then
                Me.gvMain.FocusedRowHandle = i

                If bReadOnly Then
                    Me.tsbView.PerformClick()
                Else
                    Me.tsbEdit.PerformClick()
                End If

                Exit For
            End If
        Next

    End Sub

#End Region

#Region "Somethings"

    Public Event NotesChanged()

    Private Sub TriggerSomethingchanged()
        ' Suppressed while LoadControl is binding the list.
        If Not _IsLoading Then
            RaiseEvent NotesChanged()
        End If
    End Sub

#End Region

End Class
