''' <summary>
''' A dialog for choosing which steps of an architectural stage to run, keeping a list of notes, and
''' picking a fee posting date and an action date. The constructor takes fees, documents and
''' templates from the stage's override when one exists. It marks the caller's chosen steps as
''' selected on the stage's grid-friendly steps, then binds the grid. The step handlers edit
''' mStage.Steps or mStage.DeletedSteps in place and then rebind through SetStepDataSource, so the
''' caller's stage object holds the changes. Notes live as row Tags in dgNotes and become the Notes
''' list only when Continue is clicked, so callers should read the properties after an OK result.
''' </summary>
Public Class frmArcActions

#Region "Class Memberts"
  ''' <summary>
  ''' Holds the override's fees when the stage has an override, otherwise the stage's own fees;
  ''' mDocs and mTemplates follow the same rule.
  ''' </summary>
  Private mFees As ArrayList
    Private mDocs As ArrayList
    Private mTemplates As ArrayList


    ''' <summary>
    ''' Stays Nothing until Continue is clicked, then holds the Tag of each row left in dgNotes.
    ''' </summary>
    Private mNotes As ArrayList
    ''' <summary>
    ''' The stage passed to the constructor; the add, insert, remove and reset handlers change its
    ''' collections directly rather than a copy kept by this form.
    ''' </summary>
    Private mStage As ArcClasses.ArchitecturalStage

    ''' <summary>
    ''' Passed to every frmNote opened from the notes toolbar.
    ''' </summary>
    Private bRental As Boolean = False

    ''' <summary>
    ''' Passed as the client id to frmCheckedlistItem whenever a step is added or inserted.
    ''' </summary>
    Private mClientID As Integer = 0

    ''' <summary>
    ''' The value written to every row's Selected flag when the header above the first column is
    ''' clicked; it flips after each click, so the first click selects all rows and the second
    ''' clears them.
    ''' </summary>
    Private mAllchecked As Boolean = True

#End Region

#Region "Constructors"

    ''' <summary>
    ''' ShowActionDate only controls whether the action date picker and its label are visible;
    ''' ActionDate still returns the picker value, which defaults to today.
    ''' </summary>
    Public Sub New(ByVal arc As ArcClasses.ArchitecturalStage, ByVal includedsteps As List(Of ArcClasses.ArcStep), ByVal ShowActionDate As Boolean, ByVal bIsRental As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        mStage = arc
        'do some formatting here or somthing
        gvSteps.ActiveFilterEnabled = False
        gvSteps.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.RowFullFocus
        gvSteps.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsBehavior.Editable = False
        gvSteps.OptionsSelection.UseIndicatorForSelection = False
        gvSteps.OptionsView.EnableAppearanceOddRow = True
        gvSteps.OptionsView.NewItemRowPosition = DevExpress.XtraGrid.Views.Grid.NewItemRowPosition.None
        gvSteps.OptionsView.ShowDetailButtons = False
        gvSteps.OptionsView.ShowGroupPanel = False
        gvSteps.OptionsView.ShowVerticalLines = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsSelection.EnableAppearanceFocusedCell = False
        gvSteps.OptionsView.ShowIndicator = False
        gvSteps.OptionsView.ColumnAutoWidth = False

        gvSteps.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsBehavior.AllowPartialGroups = DevExpress.Utils.DefaultBoolean.False
        gvSteps.OptionsCustomization.AllowGroup = False


        gvSteps.RowHeight = 22
        If ShowActionDate = False Then
            dtpActionDate.Visible = False
            lblActionDate.Visible = False
        End If

        btnContinue.Enabled = True
        ' Both dates start at today so a caller that never touches them gets the current date.
        dtpFeePostingDate.Value = Date.Today
        dtpActionDate.Value = Date.Today
        Dim temprow As New ControlsLib.DJDataGridViewRow
        Dim oarchOverride As ArcClasses.ArchitecturalStageOverride
        oarchOverride = arc.ArchitecturalOverride
        ' The override replaces all three lists together; the stage's own fees, docs and templates
        ' are not merged in.
        If oarchOverride IsNot Nothing Then
            mFees = oarchOverride.Fees
            mDocs = oarchOverride.ArchitecturalDocs
            mTemplates = oarchOverride.Templates

        Else
            mFees = arc.Fees
            mDocs = arc.ArchitecturalDocs
            mTemplates = arc.Templates

        End If

        ' Matching is by object reference (Is), so a step is marked only if it is the very
        ' instance held in arc.GFSteps; equal but separate step objects are ignored, and
        ' duplicates just set Selected again.
        For Each arcstep1 As ArcClasses.ArcStep In includedsteps

            For Each gfs As ArcClasses.GridFriendlyArcStep In arc.GFSteps
                If arcstep1 Is gfs.ArcStep Then
                    gfs.Selected = True
                End If
            Next

        Next
        ' Binding happens after the Selected flags are set, so the grid opens showing the caller's
        ' choices.
        SetStepDataSource()


        bRental = bIsRental

    End Sub


#End Region

#Region "Getters and Setters"

    ''' <summary>
    ''' BestFitMaxRowCount limits best-fit sizing to the first 10 rows; any exception from the view
    ''' is swallowed.
    ''' </summary>
    Private Sub SetDGColWidthMode(ByVal dgv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal bColumnAutoWidth As Boolean)
        Try
            dgv.BestFitMaxRowCount = 10

            dgv.OptionsView.ColumnAutoWidth = bColumnAutoWidth

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Exceptions from BestFitColumns are swallowed so a sizing failure never interrupts the form.
    ''' </summary>
    Private Sub SetDGColBestFitMode(ByVal dgv As DevExpress.XtraGrid.Views.Grid.GridView)
        Try
            dgv.BestFitColumns()

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Object Effectors"

    ''' <summary>
    ''' Builds a grid row whose first cell is True (checked), followed by the amount as currency
    ''' with two decimals, the description and the fee type name; for example, 1234.5 becomes
    ''' "$1,234.50" under US regional settings.
    ''' </summary>
    Private Function LoadFeeDGArray(ByVal af As ArcClasses.ArchitecturalFee) As Object()
        Return New ArrayList() From {True, FormatCurrency(af.Amount, 2), af.Description, af.FeeTypeName}.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Row layout is checked flag then template name.
    ''' </summary>
    Private Function LoadTemplateDGArray(ByVal at As ArcClasses.ArchitecturalTemplate) As Object()
        Return New ArrayList() From {True, at.TemplateName}.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Row layout is checked flag then description.
    ''' </summary>
    Private Function LoadDocDGArray(ByVal af As ArcClasses.ArchitecturalDocument) As Object()
        Return New ArrayList() From {True, af.Description}.ToArray(GetType(Object))
    End Function


#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Reads the picker directly, so the value is whatever was shown when the dialog closed.
    ''' </summary>
    Public ReadOnly Property FeePostingDate1() As Date
        Get
            Return dtpFeePostingDate.Value
        End Get
    End Property

    Public ReadOnly Property ActionDate() As Date
        Get
            Return dtpActionDate.Value
        End Get
    End Property

    ''' <summary>
    ''' Nothing unless the dialog was closed with Continue.
    ''' </summary>
    Public ReadOnly Property Notes() As ArrayList
        Get
            Return mNotes
        End Get
    End Property
    Public ReadOnly Property StepsToProcess As List(Of ArcClasses.ArcStep)
        Get

        End Get
    End Property

#End Region

#Region "Events"

    ''' <summary>
    ''' Collects notes in grid row order; notes removed through the delete button are no longer
    ''' rows, so they are left out.
    ''' </summary>
    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        mNotes = New ArrayList
        For Each dr As DataGridViewRow In dgNotes.AllRows
            mNotes.Add(dr.Tag)
        Next
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' The new note starts in the Added state and opens editable; after OK, the form's note
    ''' replaces the local one and its Type and RefType are forced to Architectural before its date,
    ''' text, author and category fill a new row tagged with it.
    ''' </summary>
    Private Sub tsbNewNoteNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNewNoteNew.ItemClick

        'create new note
        Dim note1 As New CommonClasses.Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
        note1.Type = AlmeVo.Enums.NoteTypes.Architectural
        note1.State = AlmeVo.Enums.ObjectStates.Added
        Dim oFrm As New Notes.frmNote(note1, True, AlmeVo.Enums.NoteTypes.Architectural, bRental)
        If oFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim newrow As New ControlsLib.DJDataGridViewRow()
            note1 = oFrm.Note
            note1.Type = AlmeVo.Enums.NoteTypes.Architectural
            note1.RefType = AlmeVo.Enums.ObjectTypes.Architectural
            note1.Type = AlmeVo.Enums.NoteTypes.Architectural
            newrow.Tag = note1
            newrow.CreateCells(dgNotes, New Object() {note1.NoteDate.ToShortDateString, note1.NoteText, note1.Author, note1.Category})

        End If
        ' Runs whether or not the note dialog returned OK.
        dgNotes.SetProperties()

    End Sub

    Private Sub tsbViewNoteNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbViewNoteNew.ItemClick
        If dgNotes.SelectedRows.Count > 0 Then
            Dim note As CommonClasses.Note = dgNotes.SelectedRows(0).Tag
            ' False opens the note read-only.
            Dim oFrm As New Notes.frmNote(note, False, AlmeVo.Enums.NoteTypes.Architectural, bRental)
            oFrm.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Only the text, author and category cells are refreshed after editing; the date cell keeps
    ''' its old value.
    ''' </summary>
    Private Sub tsbEditNoteNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditNoteNew.ItemClick
        Dim note As CommonClasses.Note
        If dgNotes.SelectedRows.Count > 0 Then
            Dim dr As DataGridViewRow = dgNotes.SelectedRows(0)
            note = dr.Tag
            Dim oFrm As New Notes.frmNote(note, True, AlmeVo.Enums.NoteTypes.Architectural, bRental)
            If oFrm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                note = oFrm.Note

                dgNotes.SetCellValue(dr, colNote.Index, note.NoteText)
                dgNotes.SetCellValue(dr, colAuthor.Index, note.Author)
                dgNotes.SetCellValue(dr, colCategory.Index, note.Category)
            End If
        End If
    End Sub

    Private Sub tsbDeleteNoteNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteNoteNew.ItemClick

        If dgNotes.SelectedRows.Count > 0 Then
            Dim dr As DataGridViewRow = dgNotes.SelectedRows(0)
            Dim note As CommonClasses.Note = dr.Tag
            If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete") = MsgBoxResult.Yes Then
                ' The note is marked Removed before its row goes, so an object still holding the
                ' note can see the deletion.
                note.State = AlmeVo.Enums.ObjectStates.Removed
                dgNotes.RemoveRow(dr)

                dgNotes.ClearSelection()
            End If

        End If

    End Sub
    ''' <summary>
    ''' Double-click reuses the edit button's handler, but only when a row is selected.
    ''' </summary>
    Private Sub dgNotes_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgNotes.CellDoubleClick
        If dgNotes.SelectedRows.Count > 0 Then
            tsbEditNoteNew.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' View, edit and delete are enabled only while at least one note row is selected.
    ''' </summary>
    Private Sub dgNotes_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgNotes.SelectionChanged

        tsbViewNoteNew.Enabled = (dgNotes.SelectedRows.Count > 0)
        tsbEditNoteNew.Enabled = (dgNotes.SelectedRows.Count > 0)
        tsbDeleteNoteNew.Enabled = (dgNotes.SelectedRows.Count > 0)
    End Sub
    Private Sub frmArcActions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Horizontal)

    End Sub
    Private Sub CheckUncheckAll(ByVal dg As ControlsLib.BMDataGridView, ByVal iColIndex As Integer, ByVal check As Boolean)
        For i As Integer = 0 To Me.gvSteps.RowCount - 1


            Me.gvSteps.GetDataRow(i)(0) = check


        Next

    End Sub
    Private Sub gvSteps_Click(sender As Object, e As EventArgs) Handles gvSteps.Click

    End Sub

    ''' <summary>
    ''' A header hit left of the first column's width applies mAllchecked to every row; the row
    ''' handle is used as the list index, which holds because filtering and sorting are disabled.
    ''' </summary>
    Private Sub gvSteps_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles gvSteps.MouseDown
        Dim p As New System.Drawing.Point(e.X, e.Y)
        Dim info As New DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo()

        info = gvSteps.CalcHitInfo(p)
        If info.HitTest = DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitTest.Column Then
            If e.X < gvSteps.Columns(0).Width Then
                For i = 0 To gvSteps.RowCount - 1
                    ' The cast assumes the grid is bound to a List(Of GridFriendlyArcStep), as
                    ' SetStepDataSource does through mStage.GFSteps.
                    CType(gvSteps.DataSource, List(Of ArcClasses.GridFriendlyArcStep))(i).Selected = mAllchecked
                Next
                gvSteps.RefreshData()
                mAllchecked = Not mAllchecked
            End If

        End If

    End Sub

    Private Sub gvSteps_RowCellClick(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellClickEventArgs) Handles gvSteps.RowCellClick
        ' Clicking any cell in the first visible column flips that step's Selected flag on the
        ' bound list, and RefreshData redraws the check.
        If e.Column.VisibleIndex = 0 Then
            CType(gvSteps.DataSource, List(Of ArcClasses.GridFriendlyArcStep))(e.RowHandle).Selected =
                Not CType(gvSteps.DataSource, List(Of ArcClasses.GridFriendlyArcStep))(e.RowHandle).Selected
            gvSteps.RefreshData()
        End If

    End Sub
    ''' <summary>
    ''' Context menu items forward to the bar items so both entry points share one handler.
    ''' </summary>
    Private Sub InsertStepToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InsertStepToolStripMenuItem.Click
        bbiInsertStep.PerformClick()
    End Sub

    Private Sub RemoveStepToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveStepToolStripMenuItem.Click
        bbiRemoveStep.PerformClick()
    End Sub

    Private Sub ResetToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetToolStripMenuItem.Click
        bbiReset.PerformClick()
    End Sub

    Private Sub bbiAddStep_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiAddStep.ItemClick

        Try
            Dim maxdisplayorder As Decimal
            ' Each pass overwrites the value, so it ends as the DisplayOrder of the last grid row;
            ' with rows ordered 1, 2, 3 the new step gets 4.
            For i1 As Integer = 0 To gvSteps.RowCount - 1
                Dim row1 As ArcClasses.GridFriendlyArcStep = gvSteps.DataSource(gvSteps.GetDataSourceRowIndex(i1))
                maxdisplayorder = row1.ArcStep.DisplayOrder

            Next
            maxdisplayorder += 1
            'newly added step, append to end order no numbers

            Dim arcstep1 As New ArcClasses.ArcStep(mStage.StageID, 0)
            Dim ofrm As New frmCheckedlistItem(arcstep1, mClientID, True, False)
            arcstep1.ArcItemOverride = True

            arcstep1.DisplayOrder = maxdisplayorder
            If ofrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' When the focused row handle is not 0, the loop leaves DisplayOrder as one more
                ' than the last step in mStage.Steps.
                If gvSteps.FocusedRowHandle <> 0 Then
                    For Each arcstep As ArcClasses.ArcStep In mStage.Steps
                        arcstep1.DisplayOrder = arcstep.DisplayOrder + 1
                    Next
                End If
                ' New steps come in selected and are appended to the end of mStage.Steps.
                arcstep1.GridFriendlyObject.Selected = True
                mStage.Steps.Add(arcstep1)

            End If
            ' The grid is rebound even when the dialog is cancelled; any exception in this handler
            ' is swallowed.
            ofrm.Dispose()
            'refresh the data source and grid
            SetStepDataSource()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Captions are reset first, so with no focused row the menu shows the plain text instead of
    ''' the previous step's name.
    ''' </summary>
    Private Sub cmnuSteps_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuSteps.Opening
        InsertStepToolStripMenuItem.Text = "Insert Step"
        RemoveStepToolStripMenuItem.Text = "Remove Step"
        If gvSteps.FocusedRowHandle > -1 Then
            Dim stepText As String = ""
            stepText = CType(gvSteps.DataSource(gvSteps.GetDataSourceRowIndex(gvSteps.FocusedRowHandle)), ArcClasses.GridFriendlyArcStep).ArcStepText
            InsertStepToolStripMenuItem.Text = "Insert Step Before '" & stepText & "'"
            RemoveStepToolStripMenuItem.Text = "Remove Step '" & stepText & "'"
        End If

    End Sub

    Private Sub bbiRemoveStep_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiRemoveStep.ItemClick
        Dim arcstep As ArcClasses.ArcStep = Nothing
        If gvSteps.FocusedRowHandle > -1 Then
            ' Only Yes proceeds; No and Cancel both leave the step in place.
            If MsgBox("Are you sure you wish to remove this step from this arc process?  This will only affect the current Architectural request.", MsgBoxStyle.YesNoCancel, "Confirm") = MsgBoxResult.Yes Then
                arcstep = CType(gvSteps.DataSource(gvSteps.GetDataSourceRowIndex(gvSteps.FocusedRowHandle)), ArcClasses.GridFriendlyArcStep).ArcStep
                ' The step is flagged, moved from Steps to DeletedSteps, and GFSteps is cleared so
                ' the rebind reads the stage's grid list again after the removal.
                arcstep.IsDeleted = True
                mStage.Steps.Remove(arcstep)
                mStage.DeletedSteps.Add(arcstep)
                mStage.GFSteps = Nothing
                SetStepDataSource()

            End If
        Else
            MsgBox("You have not selected a step to remove.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)

        End If
    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Clearing DataSource first makes the grid drop its old binding and columns before binding
    ''' mStage.GFSteps again.
    ''' </summary>
    Private Sub SetStepDataSource()
        dgSteps.DataSource = Nothing
        dgSteps.DataSource = mStage.GFSteps
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In CType(dgSteps.MainView, DevExpress.XtraGrid.Views.Grid.GridView).Columns
            ' Field names are trimmed and lower-cased before comparison, so column name case does
            ' not matter.
            If col.FieldName.Trim.ToLower = "arcstep" Or col.FieldName.Trim.ToLower = "abc" Then
                col.Visible = False
                col.OptionsColumn.ShowInCustomizationForm = False
            ElseIf col.FieldName.Trim.ToLower = "selected" Then
                col.Caption = " "
            ElseIf col.FieldName.Trim.ToLower = "steptext" Then
                col.Caption = "Description"
            End If
        Next
        dgSteps.SetProperties(True, gvSteps, False, True)
        ' Sorting stays off so row handles keep matching list indices, which the click handlers
        ' rely on.
        dgSteps.DisableSorting()
    End Sub

    Private Sub bbiInsertStep_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiInsertStep.ItemClick
        Try
            Dim maxdisplayorder As Decimal = 0
            ' With no focused row the base order stays 0, so the new step gets -0.1.
            If gvSteps.FocusedRowHandle >= 0 Then
                Dim row1 As ArcClasses.GridFriendlyArcStep = gvSteps.DataSource(gvSteps.GetDataSourceRowIndex(gvSteps.FocusedRowHandle))
                maxdisplayorder = row1.ArcStep.DisplayOrder
            End If

            'newly added step, append to end order no numbers

            Dim arcstep1 As New ArcClasses.ArcStep(mStage.StageID, 0)
            Dim ofrm As New frmCheckedlistItem(arcstep1, mClientID, True, False)
            arcstep1.ArcItemOverride = True

            ' Placing the step 0.1 below the focused step orders it just ahead of it; a focused
            ' order of 3 gives 2.9.
            arcstep1.DisplayOrder = maxdisplayorder - 0.1  'could set to high precision but who cares

            If ofrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim row As Integer = 0
                ' Handles 0 and below both insert at index 0; a focused handle of 2 inserts at
                ' index 2 of mStage.Steps.
                If gvSteps.FocusedRowHandle > 0 Then 'if focused rowhandle =0 nothing is highlighted exit loop and insert it at first position in grid control
                    row = gvSteps.FocusedRowHandle
                End If
                arcstep1.GridFriendlyObject.Selected = True
                mStage.Steps.Insert(row, arcstep1)

            End If
            ' The grid is rebound whether or not the dialog returned OK; any exception is
            ' swallowed.
            ofrm.Dispose()
            'refresh the data source and grid
            SetStepDataSource()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar button forwards to the bar item so adding a step has a single handler.
    ''' </summary>
    Private Sub tsbAddStep_Click(sender As Object, e As EventArgs) Handles tsbAddStep.Click
        bbiAddStep.PerformClick()
    End Sub

    ''' <summary>
    ''' Both step collections are set to Nothing before rebinding, so the grid shows whatever the
    ''' stage supplies for GFSteps afterwards.
    ''' </summary>
    Private Sub bbiReset_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiReset.ItemClick
        mStage.Steps = Nothing
        mStage.DeletedSteps = Nothing
        SetStepDataSource()

    End Sub

#End Region

End Class
