' Lets the user link columns of a spreadsheet source grid to the destination columns of a chosen
' import type, and draws each link as a colored connector on a panel between the two grids.
' Choosing an import type rebuilds the destination columns from the ImportParameters table and
' carries over links and transforms from the current import process. ReconcileSourcesAndDests then
' makes the source and destination lists agree and binds transforms to their source columns. Each
' grid row's Tag holds its Column object, which all the methods share. ResizeRedrawHandler stores
' marker positions on those objects, pnlLines_Paint and DrawLink draw from them and record hit
' rectangles, and pnlLines_MouseDown uses those rectangles to pick the highlighted source.
Imports AlmeVo

Partial Public Class frmDataMapperBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reset at the start of each paint and set by DrawLink when the selected source's first link
    ''' is drawn, so mSelCenterX keeps the x of that first vertical segment for the highlight pass.
    ''' </summary>
    Private mSelCenterSet As Boolean

    ''' <summary>
    ''' Brings the links into line with the grids in two passes: first from the import process's
    ''' destination columns outward, then across every pair of source and destination grid rows, so
    ''' that later Contains checks and transform lookups work on the Column objects the grid rows
    ''' carry.
    ''' </summary>
    Private Sub ReconcileSourcesAndDests()
        Dim Col As Column, SourceCol As Column, intSourceIdx As Integer, SourceIdx As Integer
        Dim Trans As Transform

        ' mLinkCount is summed from the destination columns' source lists before the second pass
        ' adds any missing links; pnlLines_Paint uses it to space the connectors.
        mLinkCount = 0
        'take all mapped destination cols and check sources
        If Not mImportProcess Is Nothing Then
            For Each Col In mImportProcess.DestinationCols
                mLinkCount += Col.SourceCols.Count
                For Each SourceRow As DataGridViewRow In dgExcelSource.Rows
                    SourceCol = SourceRow.Tag
                    For intSourceIdx = 0 To Col.SourceCols.Count - 1
                        ' On a name match, the stored source entry is replaced by the grid row's
                        ' own Column object, so the destination refers to the same object as the
                        ' source grid row.
                        If CType(Col.SourceCols(intSourceIdx), Column).SystemColName = SourceCol.SystemColName Then
                            'this is the source - associate the dgr with the col
                            Col.SourceCols(intSourceIdx) = SourceCol
                        End If
                    Next
                    For Each Trans In Col.DestinationTransforms
                        ' Every transform of the column is pointed back at its owning destination
                        ' column, whether or not a source matches.
                        Trans.DestCol = Col
                        ' Every transform is bound to the grid row's Column object whose
                        ' SystemColName matches its SourceColName.
                        If Trans.SourceColName = SourceCol.SystemColName Then
                            Trans.SourceCol = SourceCol

                        End If
                    Next

                Next

            Next
        End If


        'take all sources and check dests
        For Each SourceRow As DataGridViewRow In dgExcelSource.Rows
            SourceCol = SourceRow.Tag

            ' Links are made symmetric: if either side lists the other, the missing side is added,
            ' and the Contains checks keep duplicates out.
            For Each DestRow As DataGridViewRow In dgDestination.Rows
                Dim DestCol As Column = DestRow.Tag

                'check every source dgr for the current source dgr
                If SourceCol.DestinationCols.Contains(DestCol) Then
                    If Not DestCol.SourceCols.Contains(SourceCol) Then
                        DestCol.SourceCols.Add(SourceCol)
                    End If
                End If
                If DestCol.SourceCols.Contains(SourceCol) Then
                    If Not SourceCol.DestinationCols.Contains(DestCol) Then
                        SourceCol.DestinationCols.Add(DestCol)
                    End If

                End If

                'match up all transforms that needed to be linked to their source cols.
                For Each Trans In DestCol.DestinationTransforms
                    ' Transforms already bound in the first pass are left alone; only unbound ones
                    ' are matched by name here.
                    If Not Trans.SourceCol Is Nothing Then
                        Continue For
                    End If
                    If Trans.SourceColName = SourceCol.SystemColName Then
                        Trans.SourceCol = SourceCol
                    End If
                Next

            Next
        Next

    End Sub
    ''' <summary>
    ''' Maps a DataColumn's .NET type to the application's data type enum; any type other than
    ''' String, Int32, Boolean or DateTime falls back to dtString, so a System.Decimal or
    ''' System.Int64 column is treated as a string.
    ''' </summary>
    Private Function SetDataType(ByVal col As DataColumn) As Globals.DataTypes
        Select Case col.DataType.FullName
            Case "System.String"
                Return Globals.DataTypes.dtString
            Case "System.Int32"
                Return Globals.DataTypes.dtInt
            Case "System.Boolean"
                Return Globals.DataTypes.dtBool
            Case "System.DateTime"
                Return Globals.DataTypes.dtDate
            Case Else
                Return Globals.DataTypes.dtString
        End Select
    End Function

    Private Sub cmbImporttype_SelectedIndexChanged(ByVal sender As Object, _
                                                    ByVal e As System.EventArgs) _
                                                    Handles cmbImporttype.SelectedIndexChanged
        ' A cleared selection does nothing; otherwise the link count is reset and the destination
        ' side is rebuilt for the new import type.
        If Not cmbImporttype.SelectedItem Is Nothing Then
            mLinkCount = 0
            Dim impType As ImportTypeObject = cmbImporttype.SelectedItem
            Dim erMsg As String = ""
            If Not LoadDestinationImportProperties(impType, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the destination grid and mDS for an import type and returns False with erMsg set on
    ''' a failed query or any exception. mImportProcess must already be set, because its
    ''' DestinationCols are read and then replaced.
    ''' </summary>
    Private Function LoadDestinationImportProperties(ByVal impType As ImportTypeObject, ByRef erMsg As String) As Boolean
        Try
            Dim SortedSysCols As New ArrayList
            dgDestination.Rows.Clear()
            Dim sSql As String = ""
            mDS = New DataSet
            Dim dtImport As New DataTable
            'rename table to be importObject tablename
            dtImport.TableName = impType.TableName
            ' dtImport is added first, so mDS.Tables(0) below is always this table, and every
            ' Column gets the import type's table name.
            mDS.Tables.Add(dtImport)
            'get list of columns for import
            sSql = "SELECT * FROM ImportParameters WHERE ImportTypeID = " & impType.ImportTypeID
            ' When several billing imports are allowed, the parameters stored under the negated
            ' type id are loaded too; for example, id 7 also pulls rows with ImportTypeID -7.
            If mMultipleImportBilling = True Then
                sSql &= " OR ImportTypeID = " & impType.ImportTypeID * -1
            End If

            If Not DT.SelectFill(sSql, "ImportParameters", mDS, erMsg) Then
                Return False

            End If

            ' Parameter rows are processed in DisplayOrder, so both the grid rows and the new
            ' DestinationCols list follow that order.
            For Each dr As DataRow In mDS.Tables("ImportParameters").Select("", "DisplayOrder")
                Dim dcl As New Column

                dcl.DataType = iNull(dr("DataType"), 0, True)

                dcl.TableName = mDS.Tables(0).TableName
                dcl.SystemColName = sNull(dr("ImportColumnName"), 0, True)
                dcl.DisplayColumnName = sNull(dr("ImportColDisplayName"), 0, True)
                dcl.DisplayOrder = iNull(dr("DisplayOrder"), 0, True)
                dcl.IsRequired = bNull(dr("IsRequired"), 0, True)
                dcl.IsUnique = bNull(dr("IsUnique"), 0, True)
                dcl.IsHidden = bNull(dr("IsHidden"), 0, True)
                dcl.IsCombo = bNull(dr("IsCombo"), 0, True)
                dcl.IsIdentity = bNull(dr("IsIdentity"), 0, True)
                dcl.IsSecondaryKey = bNull(dr("IsSecondaryKey"), 0, True)
                dcl.DefaultNullValue = dr("DefaultNullValue")
                dcl.AllowComboAdd = bNull(dr("AllowComboAdd"), 0, True)
                dcl.ComboTableName = sNull(dr("ComboTable"), 0, True)
                dcl.IsLinkTable = bNull(dr("IsLinkField"), 0, True)
                dcl.LinkTableName = sNull(dr("LinkTableName"), 0, True)
                dcl.LinkTableMyKeyField = sNull(dr("LinkTableKeyName"), 0, True)
                dcl.LinkTableForeignKeyField = sNull(dr("LinkTableFKName"), 0, True)
                dcl.ComboTableIDField = sNull(dr("ComboTableIDField"), 0, True)
                dcl.ComboTableDataField = sNull(dr("ComboTableDataField"), 0, True)

                ' Hidden columns get no grid row, but they are still kept in SortedSysCols and in
                ' the import table.
                If Not dcl.IsHidden Then
                    Dim drow As New DataGridViewRow
                    drow.Tag = dcl
                    drow.CreateCells(dgDestination, dcl(imgLocks, True))
                    dgDestination.Rows.Add(drow)
                    drow.Cells(2).ToolTipText = IIf(dcl.IsRequired, "Required Field", "")
                    drow.Cells(3).ToolTipText = IIf(dcl.IsUnique, "Unique Field", "")
                    drow.Cells(4).ToolTipText = "Data Transform"
                End If
                SortedSysCols.Add(dcl)

                'add cols if they are in import definitions.
                For Each col As Column In mImportProcess.DestinationCols
                    If col.SystemColName = dcl.SystemColName Then
                        For Each srccol As Column In col.SourceCols
                            dcl.SourceCols.Add(srccol)
                        Next
                        dcl.DestinationTransforms = col.DestinationTransforms
                        dcl.TransformCompleteOutput = col.TransformCompleteOutput
                        Exit For
                    End If

                Next
                'add the table to the mDS for transform types
                If Not dtImport.Columns.Contains(dcl.SystemColName) Then
                    dtImport.Columns.Add(dcl.SystemColName, GetType(String))
                End If



            Next
            ' The old destination Column objects are dropped here, so links held by source columns
            ' refer to the new objects only after reconciliation.
            mImportProcess.DestinationCols = SortedSysCols
            ' Called directly to compute marker positions for the new destination rows before
            ' links are reconciled and drawn.
            dgExcelSource_Scroll(dgDestination, New ScrollEventArgs(ScrollEventType.First, 0))
            ReconcileSourcesAndDests()
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    Private Sub pnlLines_MouseDown(ByVal sender As Object, _
                                   ByVal e As System.Windows.Forms.MouseEventArgs) _
                                   Handles pnlLines.MouseDown
        ' Sources are tested before destinations, so a click where a source marker or line
        ' overlaps a destination one selects via the source.
        If e.Button = MouseButtons.Left Then
            For Each dgvr As DataGridViewRow In dgExcelSource.Rows
                Dim col As Column = dgvr.Tag
                'try centerpoint
                Dim r As Rectangle = col.PaintRect
                If r.Contains(e.X, e.Y) Then
                    mCurrentSelection = dgvr
                    pnlLines.Refresh()
                    Exit Sub
                End If
                ' LineRects are rebuilt on every paint by DrawLink, so hits test against the last
                ' drawn geometry.
                For Each rct As Rectangle In col.LineRects
                    If rct.Contains(e.X, e.Y) Then
                        mCurrentSelection = dgvr
                        pnlLines.Refresh()
                        Exit Sub
                    End If

                Next
            Next

            For Each dgvr As DataGridViewRow In dgDestination.Rows
                Dim col As Column = dgvr.Tag
                Dim r As Rectangle = col.PaintRect
                ' A hit on a destination marker selects the first source row linked to it. If no
                ' source links to it, its line rectangles are skipped and the search moves to the
                ' next destination row.
                If r.Contains(e.X, e.Y) Then
                    'find related source
                    For Each dgvrSource As DataGridViewRow In dgExcelSource.Rows
                        Dim srccol As Column = dgvrSource.Tag
                        If srccol.DestinationCols.Contains(col) Then
                            mCurrentSelection = dgvrSource
                            pnlLines.Refresh()
                            Exit Sub
                        End If
                    Next
                    Continue For
                End If
                For Each rct As Rectangle In col.LineRects
                    If rct.Contains(e.X, e.Y) Then
                        'find related source
                        For Each dgvrSource As DataGridViewRow In dgExcelSource.Rows
                            Dim srccol As Column = dgvrSource.Tag
                            If srccol.DestinationCols.Contains(col) Then
                                mCurrentSelection = dgvrSource
                                pnlLines.Refresh()
                                Exit Sub
                            End If
                        Next
                    End If

                Next
            Next
            ' A click on empty space clears the highlight.
            mCurrentSelection = Nothing
            pnlLines.Refresh()
        End If
    End Sub

    Private Sub pnlLines_Paint(ByVal sender As Object, _
                               ByVal e As System.Windows.Forms.PaintEventArgs) _
                               Handles pnlLines.Paint
        ' Hit rectangles are cleared and rebuilt by every DrawLink call during this paint.
        For Each dgr As DataGridViewRow In dgExcelSource.Rows
            CType(dgr.Tag, Column).LineRects.Clear()
        Next
        For Each dgr As DataGridViewRow In dgDestination.Rows
            CType(dgr.Tag, Column).LineRects.Clear()
        Next
        mSelCenterSet = False
        If dgExcelSource.Rows.Count = 0 Then Return
        mLineRegion = New Rectangle(dgExcelSource.Right, dgExcelSource.Top, dgDestination.Left - dgExcelSource.Right, dgExcelSource.Height + mRectHt)

        ' The gap between the grids is split into one slot per link plus one, with at least two
        ' slots; for example, a 300-pixel gap with 4 links gives 60 pixels, and with 0 links it
        ' gives 150.
        mCenterIncrement = (dgDestination.Left - dgExcelSource.Right) / Math.Max(mLinkCount + 1, 2)
        mCenterX = dgExcelSource.Right + mCenterIncrement + mRectWid 'center of rectangles
        For Each dgrSource As DataGridViewRow In dgExcelSource.Rows
            If Not dgrSource.Visible Then Continue For
            For Each dgrDest As DataGridViewRow In dgDestination.Rows

                If CType(dgrSource.Tag, Column).DestinationCols.Contains(dgrDest.Tag) Then
                    DrawLink(e.Graphics, dgrSource, dgrDest, dgrSource.Tag)
                    ' Each drawn link moves the next vertical segment one slot right, so the
                    ' connectors do not overlap.
                    mCenterX += mCenterIncrement
                End If


            Next
        Next

        ' The selected source's links are drawn again on top with the highlight pen. They start at
        ' the x recorded for its first link and visit destinations in the same order, so they fall
        ' on the same slots.
        If Not mCurrentSelection Is Nothing Then 'find all associated items
            mCenterX = mSelCenterX
            For Each dgrDest As DataGridViewRow In dgDestination.Rows

                If CType(mCurrentSelection.Tag, Column).DestinationCols.Contains(dgrDest.Tag) Then

                    DrawLink(e.Graphics, mCurrentSelection, dgrDest, dgrDest.Tag)
                    mCenterX += mCenterIncrement
                End If


            Next


        End If

    End Sub
    ''' <summary>
    ''' Draws one source-to-destination connector and its two end markers, and adds 4-pixel-thick
    ''' hit rectangles to col.LineRects. In the main paint pass col is the source column; in the
    ''' highlight pass it is the destination column.
    ''' </summary>
    Private Sub DrawLink(ByVal g As Graphics, ByVal srcDGVR As DataGridViewRow, ByVal destDGVR As DataGridViewRow, ByRef col As Column)
        Dim src As Column = srcDGVR.Tag
        Dim dest As Column = destDGVR.Tag
        ' A source gets its pen and brush once and keeps them, so its color stays stable across
        ' repaints.
        If src.DrawPen Is Nothing Then
            GetNextColor(src.DrawPen, src.FillBrush)
        End If
        Dim p As Pen = src.DrawPen
        Dim b As Brush = src.FillBrush

        ' Only the pen changes for the selected source; its fill brush keeps the source's own
        ' color.
        If srcDGVR Is mCurrentSelection Then
            p = mHighlightPen
            If Not mSelCenterSet Then
                mSelCenterX = mCenterX
                mSelCenterSet = True
            End If
        End If

        ' With a positive slot x the link is drawn as three segments: across to the slot,
        ' vertically to the destination's height, and across to the destination. Otherwise it is
        ' one straight line.
        If mCenterX > 0 Then
            g.DrawLine(p, src.CenterPoint, New Point(mCenterX, src.CenterPoint.Y))
            col.LineRects.Add(New Rectangle(src.CenterPoint.X, src.CenterPoint.Y - 2, mCenterX - src.CenterPoint.X, 4))
            g.DrawLine(p, New Point(mCenterX, src.CenterPoint.Y), New Point(mCenterX, dest.CenterPoint.Y))
            ' Min and Abs let the vertical hit rectangle work whether the destination is above or
            ' below the source.
            col.LineRects.Add(New Rectangle(mCenterX - 2, Math.Min(src.CenterPoint.Y, dest.CenterPoint.Y), 4, Math.Abs(dest.CenterPoint.Y - src.CenterPoint.Y)))
            g.DrawLine(p, New Point(mCenterX, dest.CenterPoint.Y), dest.CenterPoint)
            col.LineRects.Add(New Rectangle(mCenterX, dest.CenterPoint.Y - 2, dest.CenterPoint.X - mCenterX, 4))
        Else
            g.DrawLine(p, src.CenterPoint, dest.CenterPoint)
            col.LineRects.Add(New Rectangle(src.CenterPoint.X, src.CenterPoint.Y - 2, dest.CenterPoint.X - src.CenterPoint.X, 4))
        End If

        g.FillRectangle(b, src.PaintRect)
        g.DrawRectangle(p, src.PaintRect)
        g.FillRectangle(b, dest.PaintRect)
        g.DrawRectangle(p, dest.PaintRect)


    End Sub

    Private Sub dgDestination_MouseDown(ByVal sender As Object, _
                                        ByVal e As System.Windows.Forms.MouseEventArgs) _
                                        Handles dgDestination.MouseDown
        If e.Button = MouseButtons.Left Then
            Dim hti As DataGridView.HitTestInfo = dgDestination.HitTest(e.X, e.Y)
            ' Clicks on the header give a negative row index and are ignored; otherwise the
            ' clicked row becomes the drag data.
            If hti.RowIndex >= 0 Then
                dgDestination.Rows(hti.RowIndex).Cells(0).Selected = True 'select the row
                If dgDestination.SelectedRows.Count > 0 Then
                    dgDestination.DoDragDrop(dgDestination.SelectedRows(0), DragDropEffects.All) 'start the drag with all effects allowed
                End If


            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles scrolling of both grids and recomputes marker positions for the grid that scrolled;
    ''' hiding and showing the destination grid forces a repaint before focus returns to it.
    ''' </summary>
    Private Sub dgExcelSource_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgExcelSource.Scroll, dgDestination.Scroll
        ResizeRedrawHandler(CType(sender, DataGridView))
        dgDestination.Hide()
        dgDestination.Show()
        dgDestination.Focus()

    End Sub
    ''' <summary>
    ''' Stores a marker centre and rectangle on each row's Column, then refreshes the form so the
    ''' lines are redrawn from the new positions.
    ''' </summary>
    Private Sub ResizeRedrawHandler(ByVal sender As DataGridView)
        With sender
            Dim ht As Integer = .ColumnHeadersHeight + .Top
            Dim i As Integer = 0
            Dim firstRow As Integer = 0
            Dim lastRow As Integer = 0

            firstRow = .FirstDisplayedScrollingRowIndex
            ' Assumes 22-pixel rows; for example, a grid 240 high with a 20-pixel header scrolled
            ' to row 3 gives lastRow 13, so rows 3 to 12 get positions inside the grid.
            lastRow = firstRow + (.Height - .ColumnHeadersHeight) / 22 '22 = the fixed size of the rows in both datagrids.

            Dim colLeft As Integer = 0
            ' Destination markers sit one marker width left of the destination grid, and source
            ' markers start at the source grid's right edge.
            If sender Is dgDestination Then
                colLeft = dgDestination.Left - mRectWid
            ElseIf sender Is dgExcelSource Then
                colLeft = .Right
            End If

            For i = 0 To .Rows.Count - 1
                Dim dgr As DataGridViewRow = .Rows(i)
                Dim col As Column = dgr.Tag
                ' Rows scrolled above the view are pinned at the header's vertical middle.
                If i < firstRow Then
                    col.CenterPoint = New Point(colLeft + mRectWid / 2, .Top + .ColumnHeadersHeight / 2)
                    col.PaintRect = New Rectangle(col.CenterPoint.X - mRectWid / 2, col.CenterPoint.Y - mRectHt / 2, _
                                                        mRectWid, mRectHt)
                ElseIf i >= lastRow Then
                    col.CenterPoint = New Point(colLeft + mRectWid / 2, .Bottom + dgr.Height / 2)
                    col.PaintRect = New Rectangle(col.CenterPoint.X - mRectWid / 2, col.CenterPoint.Y - mRectHt / 2, _
                                                        mRectWid, mRectHt)
                Else
                    col.CenterPoint = New Point(colLeft + mRectWid / 2, ht + dgr.Height / 2)
                    col.PaintRect = New Rectangle(col.CenterPoint.X - mRectWid / 2, col.CenterPoint.Y - mRectHt / 2, _
                                                        mRectWid, mRectHt)

                    ' Visible rows are stacked downward from the bottom of the header by their
                    ' actual heights.
                    ht += dgr.Height

                End If

            Next
        End With
        Refresh()

    End Sub


    Private Sub frmDataMapperStandard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' In single-use mode a new process is started at once, the name is locked, and the buttons
        ' are relabelled.
        If mSingleUse Then
            bbiNew.PerformClick()


            txtProcessName.Text = "Single Use Process"
            txtProcessName.ReadOnly = True
            btnClose.Text = "Cancel"
            Button1.Text = "Continue"
            Button1.Width = 64
            Button1.Location = New Point(Button1.Location.X - 2, Button1.Location.Y)
        ElseIf mbForceSelect Then
            Using dlg As New frmSelectProcess(mArImportDefinitions)
                Dim erMsg As String = ""


                If dlg.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    If Not dlg.SelectedProcess Is Nothing Then
                        EnableForm(True)
                        ' An id of -1 from the selection dialog starts a new process instead of
                        ' loading one.
                        If dlg.SelectedProcess.ImportDefinitionID = -1 Then
                            bbiNew.PerformClick()
                        Else
                            mImportProcess = dlg.SelectedProcess
                            If Not mImportProcess.Loaded Then
                                ' If loading fails, the form stays enabled but the process is not
                                ' shown in the controls.
                                If Not mImportProcess.LoadProcess(erMsg) Then
                                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                                    Return
                                End If

                            End If

                            LoadImportProcess()
                        End If
                    Else 'user clicked cancel
                        ' Both an OK with no selection and a cancelled dialog set Cancel as the
                        ' form's result.
                        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                    End If

                Else
                    Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
                End If
            End Using
        End If

    End Sub


    Private Sub frmDataMapperBillingRecord_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Fills the whole client area with the theme gradient on every paint.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub frmDataMapper_Resize(sender As Object, e As System.EventArgs) Handles Me.Resize
        ' Both grids' markers are recomputed before the lines panel is repainted, because painting
        ' reads the stored positions.
        ResizeRedrawHandler(dgExcelSource)
        ResizeRedrawHandler(dgDestination)
        pnlLines.Refresh()
    End Sub
End Class
