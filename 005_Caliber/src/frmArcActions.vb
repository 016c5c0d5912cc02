''' <summary>
''' Modal dialog that lets the user choose which fees, template letters and documents of an
''' architectural stage to act on, set a fee posting date and an optional action date, and attach
''' notes. The constructor takes all three lists from the stage's override when one exists,
''' otherwise from the stage itself, and builds one row per non-excluded item, seeded as ticked and
''' tagged with its source object. After an OK result the caller reads Fees, Templates and
''' Documents, which rebuild lists from the ticked rows, plus the two dates and Notes. Notes holds
''' Nothing until Continue copies the note rows' tags into it.
''' </summary>
Public Class frmArcActions

    Private mFees As ArrayList
    Private mDocs As ArrayList
    Private mTemplates As ArrayList
    ''' <summary>
    ''' Assigned only in btnContinue_Click; Nothing before that.
    ''' </summary>
    Private mNotes As ArrayList
    ''' <summary>
    ''' Passed to every note dialog opened from this form; set at the end of the constructor, before
    ''' any note button can be used.
    ''' </summary>
    Private bRental As Boolean = False

    Public Sub New(ByVal arc As ArcClasses.ArchitecturalStage, _
                   ByVal ShowActionDate As Boolean,
                   ByVal bIsRental As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' The action date picker is only hidden, so ActionDate still returns its value, which is
        ' today unless changed.
        If Not ShowActionDate Then
            Me.dtpActionDate.Visible = False
            Me.lblActionDate.Visible = False
        End If
        Me.btnContinue.Enabled = True
        Me.dtpFeePostingDate.Value = Date.Today
        Me.dtpActionDate.Value = Date.Today

        Dim dr As New ControlsLib.DJDataGridViewRow
        ' An override replaces all three lists of the stage; nothing is merged from the stage
        ' itself.
        Dim ao As ArcClasses.ArchitecturalStageOverride = arc.ArchitecturalOverride
        If ao Is Nothing Then
            mFees = arc.Fees
            mDocs = arc.ArchitecturalDocs
            mTemplates = arc.Templates
        Else
            mFees = ao.Fees
            mDocs = ao.ArchitecturalDocs
            mTemplates = ao.Templates
        End If

        ' Excluded items get no row, so the Fees, Templates and Documents properties can never
        ' return them. Each row's Tag keeps the source object, which is what those properties hand
        ' back for ticked rows.
        For Each af As ArcClasses.ArchitecturalFee In mFees
            If Not af.Excluded Then
                dr = New ControlsLib.DJDataGridViewRow
                dr.CreateCells(Me.dgFees, LoadFeeDGArray(af))
                dr.Tag = af
            End If
        Next

        For Each at As ArcClasses.ArchitecturalTemplate In mTemplates
            If Not at.Excluded Then
                dr = New ControlsLib.DJDataGridViewRow
                dr.CreateCells(Me.dgTemplates, LoadTemplateDGArray(at))
                dr.Tag = at
            End If
        Next

        For Each ad As ArcClasses.ArchitecturalDocument In mDocs
            If Not ad.Excluded Then
                dr = New ControlsLib.DJDataGridViewRow
                dr.CreateCells(Me.dgDocuments, LoadDocDGArray(ad))
                dr.Tag = ad
            End If
        Next

        Me.dgFees.SetProperties()
        Me.dgTemplates.SetProperties()
        Me.dgDocuments.SetProperties()
        ' Column 0 is the include checkbox in each grid, and sorting on it is switched off.
        Me.dgFees.DisableSortingForColumn(0)
        Me.dgTemplates.DisableSortingForColumn(0)
        Me.dgDocuments.DisableSortingForColumn(0)
        bRental = bIsRental
    End Sub

    ''' <summary>
    ''' Cell order follows the fee grid's columns: include flag seeded True, formatted amount,
    ''' description, fee type. Wrapping in an ArrayList and calling ToArray with Object gives a
    ''' plain Object array of the same values.
    ''' </summary>
    Private Function LoadFeeDGArray(ByVal af As ArcClasses.ArchitecturalFee) As Object()
        Return New ArrayList(New Object() {True,
                                           Functions.FormatCurrency(af.Amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"),
                                           af.Description,
                                           af.FeeTypeName}).ToArray(GetType(Object))
    End Function
    ''' <summary>
    ''' Template rows carry only the include flag and the template name; document rows likewise
    ''' carry the flag and the description.
    ''' </summary>
    Private Function LoadTemplateDGArray(ByVal at As ArcClasses.ArchitecturalTemplate) As Object()
        Return New ArrayList(New Object() {True, at.TemplateName}).ToArray(GetType(Object))
    End Function
    Private Function LoadDocDGArray(ByVal af As ArcClasses.ArchitecturalDocument) As Object()
        Return New ArrayList(New Object() {True, af.Description}).ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Builds a new list on every read, so it reflects the tick state at the moment of reading. A
    ''' row counts when its column 0 value, passed to bNull with 0 and True, comes back true.
    ''' Templates and Documents follow the same pattern for their grids.
    ''' </summary>
    Public ReadOnly Property Fees() As ArrayList
        Get
            Dim list As New ArrayList
            Dim dgr As DataGridViewRow
            For Each dgr In dgFees.AllRows
                If AlmeVo.xNullFunctions.bNull(Me.dgFees.GetCellValue(dgr, 0), 0, True) Then
                    list.Add(dgr.Tag)
                End If
            Next
            Return list
        End Get
    End Property
    Public ReadOnly Property Templates() As ArrayList
        Get
            Dim list As New ArrayList
            Dim dgr As DataGridViewRow
            For Each dgr In dgTemplates.AllRows
                If AlmeVo.xNullFunctions.bNull(Me.dgTemplates.GetCellValue(dgr, 0), 0, True) Then
                    list.Add(dgr.Tag)
                End If
            Next
            Return list
        End Get
    End Property
    Public ReadOnly Property Documents() As ArrayList
        Get
            Dim list As New ArrayList
            Dim dgr As DataGridViewRow
            For Each dgr In dgDocuments.AllRows
                If AlmeVo.xNullFunctions.bNull(Me.dgDocuments.GetCellValue(dgr, 0), 0, True) Then
                    list.Add(dgr.Tag)
                End If
            Next
            Return list
        End Get
    End Property
    ''' <summary>
    ''' Defaults to today, set in the constructor.
    ''' </summary>
    Public ReadOnly Property FeePostingDate1() As Date
        Get
            Return Me.dtpFeePostingDate.Value
        End Get
    End Property
    Public ReadOnly Property ActionDate() As Date
        Get
            Return Me.dtpActionDate.Value
        End Get
    End Property
    ''' <summary>
    ''' Nothing until Continue is clicked; afterwards the Note objects tagged on the note rows that
    ''' remained.
    ''' </summary>
    Public ReadOnly Property Notes() As ArrayList
        Get
            Return Me.mNotes
        End Get
    End Property

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Me.dgDocuments.ClearSelection()
        Me.dgFees.ClearSelection()
        Me.dgTemplates.ClearSelection()

        ' A new list is built on each click; notes deleted earlier are absent because their rows
        ' were removed from the grid.
        mNotes = New ArrayList
        Dim row As DataGridViewRow
        For Each row In Me.dgNotes.AllRows
            mNotes.Add(row.Tag)
        Next

        ' Setting DialogResult closes the modal form and returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub tsbNewNoteNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbNewNoteNew.ItemClick
        ' The note receives connection parameters built from the global connection string, URL,
        ' connection type and current user.
        Dim n As New CommonClasses.Note(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
        n.Type = AlmeVo.Enums.NoteTypes.ArcAction
        Dim frm As New Global.Notes.frmNote(n, True, AlmeVo.Enums.NoteTypes.ArcAction, bRental)
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim dr As New ControlsLib.DJDataGridViewRow
            ' The dialog's returned note replaces the local one, so Type and RefType are set on
            ' that object before it is tagged to the row.
            n = frm.Note
            n.Type = AlmeVo.Enums.NoteTypes.ArcAction
            n.RefType = AlmeVo.Enums.ObjectTypes.ArcAction
            n.Type = AlmeVo.Enums.NoteTypes.ArcAction
            dr.Tag = n
            ' Cells follow the note grid's columns: short date, text, author, category.
            dr.CreateCells(Me.dgNotes, New Object() {n.NoteDate.ToShortDateString,
                                                  n.NoteText,
                                                   n.Author,
                                                  n.Category})

        End If
        ' Runs whether or not the dialog returned OK.
        Me.dgNotes.SetProperties()
    End Sub

    Private Sub tsbViewNoteNew_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbViewNoteNew.ItemClick

        If Me.dgNotes.SelectedRows.Count > 0 Then
            Dim n As CommonClasses.Note = CType(Me.dgNotes.SelectedRows(0).Tag, CommonClasses.Note)
            ' Passes False where New and Edit pass True, and ignores the dialog result, so the
            ' grid is left unchanged.
            Dim frm As New Global.Notes.frmNote(n, False, AlmeVo.Enums.NoteTypes.ArcAction, bRental)
            frm.ShowDialog()
        End If
    End Sub

    Private Sub tsbEditNoteNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditNoteNew.ItemClick
        If Me.dgNotes.SelectedRows.Count > 0 Then
            Dim dr As DataGridViewRow = Me.dgNotes.SelectedRows(0)
            Dim n As CommonClasses.Note = CType(dr.Tag, CommonClasses.Note)
            Dim frm As New Global.Notes.frmNote(n, True, AlmeVo.Enums.NoteTypes.ArcAction, bRental)
            ' On OK only the text, author and category cells are refreshed; the date cell and the
            ' row's Tag stay as they were.
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                n = frm.Note
                Me.dgNotes.SetCellValue(dr, Me.colNote.Index, n.NoteText)
                Me.dgNotes.SetCellValue(dr, Me.colAuthor.Index, n.Author)
                Me.dgNotes.SetCellValue(dr, Me.colCategory.Index, n.Category)
            End If
        End If
    End Sub

    Private Sub tsbDeleteNoteNew_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDeleteNoteNew.ItemClick
        If Me.dgNotes.SelectedRows.Count > 0 Then
            Dim dr As DataGridViewRow = Me.dgNotes.SelectedRows(0)
            Dim n As CommonClasses.Note = CType(dr.Tag, CommonClasses.Note)
            If MsgBox("Are you sure you want to delete this note?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Delete") = MsgBoxResult.Yes Then
                ' The note is flagged Deleted and its row removed, so btnContinue_Click does not
                ' pass it on through Notes.
                n.State = AlmeVo.Enums.ObjectStates.Deleted
                Me.dgNotes.RemoveRow(dr)
                Me.dgNotes.ClearSelection()
            End If
        End If
    End Sub

    Private Sub dgNotes_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgNotes.CellDoubleClick
        If Me.dgNotes.SelectedRows.Count > 0 Then
            ' Reuses the Edit handler, so a double-click behaves exactly like pressing Edit.
            Me.tsbEditNoteNew.PerformClick()
        End If
    End Sub

    Private Sub dgNotes_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgNotes.SelectionChanged
        ' View, Edit and Delete are usable only while a note row is selected.
        tsbViewNoteNew.Enabled = dgNotes.SelectedRows.Count > 0
        tsbEditNoteNew.Enabled = dgNotes.SelectedRows.Count > 0
        tsbDeleteNoteNew.Enabled = dgNotes.SelectedRows.Count > 0
    End Sub

    Private Sub frmArcActions_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e, ThemeTools.Functions.GradientTypes.Normal)
    End Sub
    Private Sub CheckUncheckAll(ByVal dg As ControlsLib.DJDataGridView, ByVal iColIndex As Integer, ByVal check As Boolean)
        ' Walks indices 0 to RowCount - 1 through AllRows; on an empty grid the loop body never
        ' runs.
        For ipntr As Integer = 0 To dg.RowCount - 1
            Dim dgr As DataGridViewRow = dg.AllRows(ipntr)
            dg.SetCellValue(dgr, iColIndex, check)
        Next
    End Sub
    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        ' Works as a one-way button: any change ticks every fee, then the box is forced back to
        ' checked. When a click unchecks it, forcing True raises CheckedChanged a second time,
        ' which ticks the rows again and sets True with no change, so the handler runs exactly
        ' twice.
        CheckUncheckAll(dgFees, colFeeInclude.Index, True)
        chkCheckAll.Checked = True
    End Sub
    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        ' Mirror of the check-all box: every fee is cleared and the box always ends unchecked.
        CheckUncheckAll(dgFees, colFeeInclude.Index, False)
        chkUncheckAll.Checked = False
    End Sub
    Private Sub chkCheckAllTempLetters_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAllTempLetters.CheckedChanged
        ' Same one-way pattern for template letters, using that grid's own checkbox column.
        CheckUncheckAll(dgTemplates, DataGridViewCheckBoxColumn2.Index, True)
        chkCheckAllTempLetters.Checked = True
    End Sub
    Private Sub chkUncheckAllTempLetters_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAllTempLetters.CheckedChanged
        CheckUncheckAll(dgTemplates, DataGridViewCheckBoxColumn2.Index, False)
        chkUncheckAllTempLetters.Checked = False
    End Sub
    Private Sub chkCheckAllDocs_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAllDocs.CheckedChanged
        ' Same one-way pattern for documents, using that grid's own checkbox column.
        CheckUncheckAll(dgDocuments, DataGridViewCheckBoxColumn1.Index, True)
        chkCheckAllDocs.Checked = True
    End Sub
    Private Sub chkUncheckAllDocs_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAllDocs.CheckedChanged
        CheckUncheckAll(dgDocuments, DataGridViewCheckBoxColumn1.Index, False)
        chkUncheckAllDocs.Checked = False
    End Sub
End Class
