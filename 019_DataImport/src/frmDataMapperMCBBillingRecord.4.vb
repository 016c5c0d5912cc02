' Lets the user map import source columns, shown as rows of dgExcelSource, to destination fields,
' shown as rows of dgDestination. The user drags a destination row onto a source row, and each
' link is drawn as a colored line across pnlLines between the two grids.
' LoadDestinationImportProperties builds the destination Column objects from the ImportParameters
' table and carries over links and transforms from the process's previous columns.
' ResizeRedrawHandler stores an anchor CenterPoint and PaintRect on each row's Column;
' pnlLines_Paint and DrawLink draw from these, and pnlLines_MouseDown hit-tests the LineRects that
' painting records. Anchors must be recomputed before the panel repaints, and mLinkCount, kept by
' the drop handler, sets the spacing of the vertical lanes.
Imports ControlsLib.DJWindowsDataGridView
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports ControlsLib
Imports AlmeVo

Partial Public Class frmDataMapperMCBBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Variables"

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Rebuilds dgDestination, mDS and mImportProcess.DestinationCols from the ImportParameters
    ''' rows for impType. It returns False with erMsg set when the query fails or any step throws,
    ''' and True otherwise.
    ''' </summary>
    Private Function LoadDestinationImportProperties(ByVal impType As ImportTypeObject, ByRef erMsg As String) As Boolean
        Try

            Dim alDest As New ArrayList
            dgDestination.Rows.Clear()
            Dim sSQL As String = ""
            ' mDS is replaced on each call. tempTable is added first, so it is Tables(0): an
            ' all-String table whose columns are the destination system column names. The
            ' ImportParameters rows are filled in beside it.
            mDS = New DataSet
            Dim tempTable As New DataTable
            tempTable.TableName = impType.TableName
            mDS.Tables.Add(tempTable)
            sSQL = "SELECT * FROM ImportParameters WHERE ImportTypeID = " & impType.ImportTypeID
            ' In multiple-import billing mode the parameters stored under the negated type ID are
            ' loaded too, e.g. type 12 also pulls rows with ImportTypeID -12.
            If mMultipleImportBilling Then
                sSQL &= " OR ImportTypeID = " & (impType.ImportTypeID * -1)
            End If

            If Not Globals.DT.SelectFill(sSQL, "ImportParameters", mDS, erMsg) Then Return False
            ' Rows are taken in DisplayOrder, which sets both the grid row order and the order of
            ' alDest.
            For Each aRow As DataRow In mDS.Tables("ImportParameters").Select("", "DisplayOrder")
                Dim dataCol As New Column
                dataCol.DataType = CType(xNullFunctions.iNull(aRow("DataType"), 0, True), Globals.DataTypes)
                dataCol.TableName = mDS.Tables(0).TableName
                dataCol.SystemColName = xNullFunctions.sNull(aRow("ImportColumnName"), 0, True)
                dataCol.DisplayColumnName = xNullFunctions.sNull(aRow("ImportColDisplayName"), 0, True)
                dataCol.DisplayOrder = CType(xNullFunctions.iNull(aRow("DisplayOrder"), 0, True), Integer)
                dataCol.IsRequired = CType(xNullFunctions.bNull(aRow("IsRequired"), 0, True), Boolean)
                dataCol.IsUnique = CType(xNullFunctions.bNull(aRow("IsUnique"), 0, True), Boolean)
                dataCol.IsHidden = CType(xNullFunctions.bNull(aRow("IsHidden"), 0, True), Boolean)
                dataCol.IsCombo = CType(xNullFunctions.bNull(aRow("IsCombo"), 0, True), Boolean)
                dataCol.IsIdentity = CType(xNullFunctions.bNull(aRow("IsIdentity"), 0, True), Boolean)
                dataCol.IsSecondaryKey = xNullFunctions.bNull(aRow("IsSecondaryKey"), 0, True)
                ' DefaultNullValue is copied raw, so it may be DBNull.
                dataCol.DefaultNullValue = aRow("DefaultNullValue")
                dataCol.AllowComboAdd = xNullFunctions.bNull(aRow("AllowComboAdd"), 0, True)
                dataCol.ComboTableName = xNullFunctions.sNull(aRow("ComboTable"), 0, True)
                dataCol.IsLinkTable = xNullFunctions.bNull(aRow("IsLinkField"), 0, True)
                dataCol.LinkTableName = xNullFunctions.sNull(aRow("LinkTableName"), 0, True)
                dataCol.LinkTableMyKeyField = xNullFunctions.sNull(aRow("LinkTableKeyName"), 0, True)
                dataCol.LinkTableForeignKeyField = xNullFunctions.sNull(aRow("LinkTableFKName"), 0, True)
                dataCol.ComboTableIDField = xNullFunctions.sNull(aRow("ComboTableIDField"), 0, True)
                dataCol.ComboTableDataField = xNullFunctions.sNull(aRow("ComboTableDataField"), 0, True)

                ' Hidden columns get no grid row and so can't be linked by drag, but they are
                ' still kept in alDest and in tempTable.
                If Not dataCol.IsHidden Then
                    Dim tempDGVR As New DataGridViewRow
                    tempDGVR.Tag = dataCol
                    ' The grid row's Tag holds the Column; every drawing, hit-test and drop
                    ' handler below reads the Column back from Tag.
                    tempDGVR.CreateCells(dgDestination, dataCol.ColArray(imgLocks, False))
                    dgDestination.Rows.Add(tempDGVR)
                    tempDGVR.Cells(2).ToolTipText = IIf(dataCol.IsRequired, "Required Field", "")
                    tempDGVR.Cells(3).ToolTipText = IIf(dataCol.IsUnique, "Unique Field", "")
                End If
                alDest.Add(dataCol)

                ' mImportProcess.DestinationCols still holds the previous columns here. The first
                ' one with the same system name hands over its source links and transforms, so a
                ' reload keeps the existing mapping.
                For Each oldDataCol As Column In mImportProcess.DestinationCols
                    If oldDataCol.SystemColName = dataCol.SystemColName Then
                        For Each newSourceCol As Column In oldDataCol.SourceCols
                            dataCol.SourceCols.Add(newSourceCol)
                        Next
                        dataCol.DestinationTransforms = oldDataCol.DestinationTransforms
                        dataCol.TransformCompleteOutput = oldDataCol.TransformCompleteOutput
                        Exit For
                    End If
                Next

                ' The Contains check skips names already added, which can happen when both the
                ' positive and the negated type IDs define the same column.
                If Not tempTable.Columns.Contains(dataCol.SystemColName) Then tempTable.Columns.Add(dataCol.SystemColName, GetType(String))
            Next

            mImportProcess.DestinationCols = alDest
            ' Called directly so destination anchor points exist before ReconcileSourcesAndDests
            ' and the next paint.
            dgExcelSource_Scroll(dgDestination, New ScrollEventArgs(ScrollEventType.First, 0))
            ReconcileSourcesAndDests()
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Left-click selection tests source rows first, by their marker rectangle and then by their
    ''' line segments. A hit on a destination marker or line selects the first source row linked to
    ''' that destination. A click that hits nothing clears mCurrentSelection, and every path
    ''' refreshes the panel so the highlight is redrawn.
    ''' </summary>
    Private Sub pnlLines_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLines.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'check each dgr in the source col to see if point is in the paint rect or any of the linerects
            'if its source, highlight it, if it is dest, highlight that in the source grid
            For Each sourceDGVR As DataGridViewRow In dgExcelSource.Rows
                Dim tempSourceCol As Column = CType(sourceDGVR.Tag, Column)
                If tempSourceCol.PaintRect.Contains(e.X, e.Y) Then
                    mCurrentSelection = sourceDGVR
                    pnlLines.Refresh()
                    Exit Sub
                Else
                    For Each line As Rectangle In tempSourceCol.LineRects
                        If line.Contains(e.X, e.Y) Then
                            mCurrentSelection = sourceDGVR
                            pnlLines.Refresh()
                            Exit Sub
                        End If
                    Next
                End If
            Next
            For Each destDGVR As DataGridViewRow In dgDestination.Rows
                Dim tempDestCol As Column = CType(destDGVR.Tag, Column)
                If tempDestCol.PaintRect.Contains(e.X, e.Y) Then
                    For Each sourceDGVR As DataGridViewRow In dgExcelSource.Rows
                        Dim tempSourceCol As Column = CType(sourceDGVR.Tag, Column)
                        If tempSourceCol.DestinationCols.Contains(tempDestCol) Then
                            mCurrentSelection = sourceDGVR
                            pnlLines.Refresh()
                            Exit Sub
                        End If
                    Next
                Else
                    ' A destination Column's LineRects are filled only when DrawLink is given that
                    ' column, which happens in the selected-source pass of pnlLines_Paint.
                    For Each line As Rectangle In tempDestCol.LineRects
                        If line.Contains(e.X, e.Y) Then
                            For Each sourceDGVR As DataGridViewRow In dgExcelSource.Rows
                                Dim tempSourceCol As Column = CType(sourceDGVR.Tag, Column)
                                If tempSourceCol.DestinationCols.Contains(tempDestCol) Then
                                    mCurrentSelection = sourceDGVR
                                    pnlLines.Refresh()
                                    Exit Sub
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            mCurrentSelection = Nothing
            pnlLines.Refresh()
        End If
    End Sub

    Private Sub pnlLines_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLines.Paint
        If dgExcelSource.Rows.Count = 0 Then Exit Sub
        ' Hit rectangles are rebuilt from scratch on each paint so they match the current anchors.
        For Each clearDGVR As DataGridViewRow In dgExcelSource.Rows
            CType(clearDGVR.Tag, Column).LineRects.Clear()
        Next
        For Each clearDGVR As DataGridViewRow In dgDestination.Rows
            CType(clearDGVR.Tag, Column).LineRects.Clear()
        Next
        'redo the center calcs for new realistic data
        mLineRegion = New Rectangle(dgExcelSource.Right, dgExcelSource.Top, dgDestination.Left - dgExcelSource.Right, dgExcelSource.Height + mRectHt)
        ' The gap between the grids is split into mLinkCount + 1 lanes, using at least two. E.g. a
        ' 120-pixel gap with 3 links gives an increment of 30, so lanes sit 30, 60 and 90 pixels
        ' past the source edge plus mRectWid. With no links the divisor is 2.
        mCenterIncrement = (dgDestination.Left - dgExcelSource.Right) / Math.Max(mLinkCount + 1, 2)
        mCenterX = dgExcelSource.Right + mCenterIncrement + mRectWid

        For Each sourceDGVR As DataGridViewRow In dgExcelSource.Rows
            If sourceDGVR.Visible Then
                ' mCenterX advances once per drawn link across all sources, so each link gets its
                ' own vertical lane; firstCenterX records where this source's lanes begin.
                Dim firstCenterX As Integer = mCenterX
                For Each destDGVR As DataGridViewRow In dgDestination.Rows
                    Dim tempSourceCol As Column = CType(sourceDGVR.Tag, Column)
                    If tempSourceCol.DestinationCols.Contains(destDGVR.Tag) Then
                        DrawLink(e.Graphics, sourceDGVR, destDGVR, sourceDGVR.Tag)
                        mCenterX += mCenterIncrement
                    End If
                Next
                If sourceDGVR Is mCurrentSelection Then mSelCenterX = firstCenterX
            End If
        Next
        ' The selected source is drawn again after all other links so its highlight pen sits on
        ' top. It starts from mSelCenterX, the lane of that source's first link in the pass
        ' above.
        If Not mCurrentSelection Is Nothing Then
            mCenterX = mSelCenterX
            For Each destDGVR As DataGridViewRow In dgDestination.Rows
                Dim tempSourceCol As Column = CType(mCurrentSelection.Tag, Column)
                If tempSourceCol.DestinationCols.Contains(destDGVR.Tag) Then
                    DrawLink(e.Graphics, mCurrentSelection, destDGVR, destDGVR.Tag)
                    mCenterX += mCenterIncrement
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws one link from the source row's anchor to the destination row's anchor and appends its
    ''' hit rectangles to col.LineRects. The source Column owns the colors, and Globals.GetNextColor
    ''' is called when it has no pen yet. The selected source uses mHighlightPen for lines and
    ''' outlines but keeps its own fill.
    ''' </summary>
    Private Sub DrawLink(ByVal g As Graphics, ByVal srcDGVR As DataGridViewRow, ByVal destDGVR As DataGridViewRow, ByRef col As Column)
        Dim srcCol As Column = CType(srcDGVR.Tag, Column)
        Dim destCol As Column = CType(destDGVR.Tag, Column)
        If srcCol.DrawPen Is Nothing Then Globals.GetNextColor(srcCol.DrawPen, srcCol.FillBrush)
        Dim drawPen As Pen = srcCol.DrawPen
        Dim fillBrush As Brush = srcCol.FillBrush
        If srcDGVR Is mCurrentSelection Then
            drawPen = mHighlightPen
        End If
        ' With a positive lane X the link is an elbow: across to the lane, along it, then across
        ' to the destination. Each segment gets a 4-pixel-thick hit rectangle centered on it. The
        ' vertical one uses Min and Abs, so it works whether the destination lies above or below.
        If mCenterX > 0 Then
            g.DrawLine(drawPen, srcCol.CenterPoint, New Point(mCenterX, srcCol.CenterPoint.Y))
            col.LineRects.Add(New Rectangle(srcCol.CenterPoint.X, srcCol.CenterPoint.Y - 2, mCenterX - srcCol.CenterPoint.X, 4))
            g.DrawLine(drawPen, New Point(mCenterX, srcCol.CenterPoint.Y), New Point(mCenterX, destCol.CenterPoint.Y))
            col.LineRects.Add(New Rectangle(mCenterX - 2, Math.Min(srcCol.CenterPoint.Y, destCol.CenterPoint.Y), 4, Math.Abs(destCol.CenterPoint.Y - srcCol.CenterPoint.Y)))
            g.DrawLine(drawPen, New Point(mCenterX, destCol.CenterPoint.Y), destCol.CenterPoint)
            col.LineRects.Add(New Rectangle(mCenterX, destCol.CenterPoint.Y - 2, destCol.CenterPoint.X - mCenterX, 4))
        Else
            ' Otherwise a single straight line is drawn with one 4-pixel hit band.
            g.DrawLine(drawPen, srcCol.CenterPoint, destCol.CenterPoint)
            col.LineRects.Add(New Rectangle(srcCol.CenterPoint.X, srcCol.CenterPoint.Y - 2, destCol.CenterPoint.X - srcCol.CenterPoint.X, 4))
        End If
        ' The endpoint markers are painted last so they sit over the line ends.
        g.FillRectangle(fillBrush, srcCol.PaintRect)
        g.DrawRectangle(drawPen, srcCol.PaintRect)
        g.FillRectangle(fillBrush, destCol.PaintRect)
        g.DrawRectangle(drawPen, destCol.PaintRect)
    End Sub

    ''' <summary>
    ''' A left press on a destination row selects it and starts a drag carrying the DataGridViewRow,
    ''' which dgExcelSource_DragOver and dgExcelSource_DragDrop accept. The SelectedRows check keeps
    ''' DoDragDrop from running when selecting the cell did not select a row.
    ''' </summary>
    Private Sub dgDestination_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDestination.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim hti As DataGridView.HitTestInfo = dgDestination.HitTest(e.X, e.Y)
            If hti.RowIndex >= 0 Then
                dgDestination.Rows(hti.RowIndex).Cells(0).Selected = True
                If dgDestination.SelectedRows.Count > 0 Then
                    dgDestination.DoDragDrop(dgDestination.SelectedRows(0), DragDropEffects.All)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles scrolling of both grids; anchors are recomputed for whichever grid scrolled.
    ''' </summary>
    Private Sub dgExcelSource_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgExcelSource.Scroll, dgDestination.Scroll
        ResizeRedrawHandler(sender)
        'force the destination datagrid to refresh
        dgDestination.Hide()
        dgDestination.Show()
        dgDestination.Focus()
    End Sub

    ''' <summary>
    ''' Sets CenterPoint and PaintRect on each row's Column of the given grid. Rows scrolled above
    ''' the view are pinned at the middle of the header, and rows past the view are pinned just
    ''' below the grid's bottom. Visible rows are stacked from below the header by their actual
    ''' heights.
    ''' </summary>
    Private Sub ResizeRedrawHandler(ByVal sender As DataGridView)
        Dim dgSource As DataGridView = sender
        Dim x As Integer = dgSource.ColumnHeadersHeight + dgSource.Top
        Dim firstDisplayedScrollingRowIndex As Integer = 0
        Dim lastDisplayedScrollingRowIndex As Integer = 0

        firstDisplayedScrollingRowIndex = dgSource.FirstDisplayedScrollingRowIndex
        ' The visible range assumes 22-pixel rows. E.g. a 242-pixel grid with a 22-pixel header
        ' and first visible row 5 gives 220 / 22 = 10, so rows 5 to 14 are treated as visible.
        lastDisplayedScrollingRowIndex = firstDisplayedScrollingRowIndex + ((dgSource.Height - dgSource.ColumnHeadersHeight) / 22)
        'get the X value for the line
        Dim col As Integer = 0
        ' Destination markers sit mRectWid left of dgDestination and source markers start at
        ' dgExcelSource's right edge, so both lie in the gap the line panel covers.
        If sender Is dgDestination Then
            col = dgDestination.Left - mRectWid
        ElseIf sender Is dgExcelSource Then
            col = dgSource.Right
        End If
        For i As Integer = 0 To dgSource.Rows.Count - 1
            Dim tempDGVR As DataGridViewRow = dgSource.Rows(i)
            Dim iCol As Column = CType(tempDGVR.Tag, Column)
            If i < firstDisplayedScrollingRowIndex Then
                iCol.CenterPoint = New Point(col + mRectWid / 2, dgSource.Top + dgSource.ColumnHeadersHeight / 2)
                iCol.PaintRect = New Rectangle(iCol.CenterPoint.X - mRectWid / 2, iCol.CenterPoint.Y - mRectHt / 2, mRectWid, mRectHt)
            ElseIf i >= lastDisplayedScrollingRowIndex Then
                iCol.CenterPoint = New Point(col + mRectWid / 2, dgSource.Bottom + tempDGVR.Height / 2)
                iCol.PaintRect = New Rectangle(iCol.CenterPoint.X - mRectWid / 2, iCol.CenterPoint.Y - mRectHt / 2, mRectWid, mRectHt)
            Else
                iCol.CenterPoint = New Point(col + mRectWid / 2, x + tempDGVR.Height / 2)
                iCol.PaintRect = New Rectangle(iCol.CenterPoint.X - mRectWid / 2, iCol.CenterPoint.Y - mRectHt / 2, mRectWid, mRectHt)
                x += tempDGVR.Height
            End If
        Next
        ' Refreshing the form repaints pnlLines with the new anchors.
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' In single-use mode a new process is started at once and the form becomes a fixed-name,
    ''' continue-or-cancel dialog. In forced-select mode the user must first pick a process. An
    ''' ImportDefinitionID of -1 means start a new one; otherwise the process is loaded on demand
    ''' before LoadImportProcess fills the form.
    ''' </summary>
    Private Sub frmDataMapperStandard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mSingleUse Then
            bbiNew.PerformClick()
            txtProcessName.Text = "Single Use Process"
            txtProcessName.ReadOnly = True
            btnClose.Text = "Cancel"
            Button1.Text = "Continue"
            Button1.Width = 64
            Button1.Location = New System.Drawing.Point(Button1.Location.X - 2, Button1.Location.Y)
        ElseIf mbForceSelect Then
            Dim selectPanel As New frmSelectProcess(mArImportDefinitions)
            Dim erMsg As String = ""
            If selectPanel.ShowDialog = Windows.Forms.DialogResult.OK Then
                If selectPanel.SelectedProcess IsNot Nothing Then
                    EnableForm(True)
                    If selectPanel.SelectedProcess.ImportDefinitionID = -1 Then
                        bbiNew.PerformClick()
                    Else
                        mImportProcess = selectPanel.SelectedProcess
                        If Not mImportProcess.Loaded Then
                            ' On a load failure the message is shown and the handler exits, so
                            ' LoadImportProcess does not run.
                            If Not mImportProcess.LoadProcess(erMsg) Then
                                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                                Exit Sub
                            End If
                        End If
                        LoadImportProcess()
                    End If
                Else
                    ' No selection, or a cancelled picker, sets DialogResult to Cancel, which
                    ' closes the form when it was shown with ShowDialog.
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                    Exit Sub
                End If
            Else
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If
        End If
    End Sub

    Private Sub frmDataMapperMCBBillingRecord_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Both grids can move when the form resizes, so both sets of anchors are recomputed before the
    ''' panel repaints.
    ''' </summary>
    Private Sub frmDataMapper_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ResizeRedrawHandler(Me.dgExcelSource)
        ResizeRedrawHandler(Me.dgDestination)
        pnlLines.Refresh()
    End Sub

    ''' <summary>
    ''' Dropping a dragged row onto a source row toggles the link. srcCol holds the dragged row's
    ''' Column and destCol holds the target source row's Column, and the dragged Column is added to
    ''' or removed from destCol.DestinationCols. mLinkCount follows each toggle because
    ''' pnlLines_Paint uses it for lane spacing. Any exception is shown in a message box.
    ''' </summary>
    Private Sub dgExcelSource_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgExcelSource.DragDrop
        Try
            If (e.Data.GetDataPresent(GetType(System.Windows.Forms.DataGridViewRow))) Then
                'locate the screen coords of the drop
                Dim cp As Point = dgExcelSource.PointToClient(New Point(e.X, e.Y))

                'go from the screen coords to the grid coords
                Dim hti As DataGridView.HitTestInfo = dgExcelSource.HitTest(cp.X, cp.Y)
                ' A drop outside any row changes no link but still marks the process changed.
                If hti.RowIndex >= 0 Then
                    Dim srcCol As Column = CType(CType(e.Data.GetData(GetType(System.Windows.Forms.DataGridViewRow)), DataGridViewRow).Tag, Column)
                    Dim destCol As Column = CType(dgExcelSource.Rows(hti.RowIndex).Tag, Column)
                    If Not destCol.DestinationCols.Contains(srcCol) Then
                        destCol.DestinationCols.Add(srcCol)
                        mLinkCount += 1
                    Else
                        destCol.DestinationCols.Remove(srcCol)
                        mLinkCount -= 1
                    End If
                    destCol.SetColor()
                    Me.pnlLines.Refresh()
                    mImportProcess.Changed = True
                End If
            End If
            mImportProcess.Changed = True
            Me.Refresh()
        Catch gex As Exception
            MsgBox(gex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Only DataGridViewRow data from another grid is accepted. Rows of dgExcelSource itself get no
    ''' drop effect, and neither does a grid with no displayed rows, where
    ''' FirstDisplayedScrollingRowIndex is negative.
    ''' </summary>
    Private Sub dgExcelSource_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgExcelSource.DragOver
        ' Determine whether row data exists in the drop data. If not, then
        ' the drop effect reflects that the drop cannot occur.
        If (e.Data.GetDataPresent(GetType(System.Windows.Forms.DataGridViewRow))) Then

            'get the DGVR that it's dragging over
            Dim draggedDGVR As DataGridViewRow = CType(e.Data.GetData(GetType(System.Windows.Forms.DataGridViewRow)), DataGridViewRow)
            If dgExcelSource.Rows.Contains(draggedDGVR) Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            'locate the screen coords of the drop
            Dim cp As Point = dgExcelSource.PointToClient(New Point(e.X, e.Y))

            'go from the screen coords to the grid coords
            Dim hti As DataGridView.HitTestInfo = dgExcelSource.HitTest(cp.X, cp.Y)

            If dgExcelSource.FirstDisplayedScrollingRowIndex < 0 Then
                e.Effect = DragDropEffects.None
                Exit Sub
            End If
            Dim topDGVR As DataGridViewRow = dgExcelSource.Rows(dgExcelSource.FirstDisplayedScrollingRowIndex)

            If hti.RowIndex = dgExcelSource.FirstDisplayedScrollingRowIndex Then
                'scroll up one
                topDGVR.Cells(0).Selected = True
            ElseIf hti.RowIndex < 0 Then
                ' When the pointer is over the header area and rows lie above the view, the row
                ' just above the top one is selected and the hit test is repeated.
                If cp.Y <= dgExcelSource.ColumnHeadersHeight Then
                    If dgExcelSource.FirstDisplayedScrollingRowIndex > 0 Then
                        topDGVR = dgExcelSource.Rows(dgExcelSource.FirstDisplayedScrollingRowIndex - 1)
                        topDGVR.Cells(0).Selected = True
                        hti = dgExcelSource.HitTest(cp.X, cp.Y)
                    End If
                End If

            End If
            ' The row under the pointer is selected to mark the drop target; if the pointer is
            ' over no row, e.Effect is left as it was.
            If hti.RowIndex >= 0 Then
                dgExcelSource.Rows(hti.RowIndex).Cells(0).Selected = True
                If dgExcelSource.SelectedRows.Count > 0 Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors dgDestination_MouseDown for source rows; dgExcelSource_DragOver refuses these rows,
    ''' so they can't be dropped back onto this grid.
    ''' </summary>
    Private Sub dgExcelSource_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgExcelSource.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim hti As DataGridView.HitTestInfo = dgExcelSource.HitTest(e.X, e.Y)
            If hti.RowIndex >= 0 Then
                dgExcelSource.Rows(hti.RowIndex).Cells(0).Selected = True
                If dgExcelSource.SelectedRows.Count > 0 Then
                    dgExcelSource.DoDragDrop(dgExcelSource.SelectedRows(0), DragDropEffects.All)
                End If
            End If
        End If
    End Sub

#End Region
End Class
