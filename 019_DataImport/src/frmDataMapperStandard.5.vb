' Loads the destination column definitions for an import type into dgDestination and draws
' connector lines between mapped source and destination rows on pnlLines. Each grid row's Tag
' holds a Column that carries its mapping lists and its drawing geometry. ResizeRedrawHandler must
' run first: it sets each Column's CenterPoint and PaintRect. pnlLines_Paint then uses those
' through DrawLink, which records hit-test rectangles in LineRects. pnlLines_MouseDown reads
' PaintRect and LineRects to set mCurrentSelection and forces a repaint. The loaders replace mDS
' and mImportProcess.DestinationCols, keeping mappings from the previous list.
Imports AlmeVo

Partial Public Class frmDataMapperStandard
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Form "

    ''' <summary>
    ''' Builds a new destination list from ImportParameters rows, in DisplayOrder order. It returns
    ''' False with erMsg set if the query fails or any exception is thrown. Earlier contents of mDS
    ''' and of the grid are discarded first.
    ''' </summary>
    Private Function LoadTableIndependentBasicDestinationImportProperties(ByVal impType As ImportTypeObject, ByRef erMsg As String) As Boolean
        'Loads the table independent basic types and properites for the table to use
        Try
            Dim strSQl As String = ""
            Dim newdestCols As New ArrayList
            Dim maxExpOrdr As Integer = 0
            dgDestination.Rows.Clear()
            ' mDS is recreated with the destination table added first, so mDS.Tables(0) below is
            ' always that table.
            mDS = New DataSet
            Dim destTable As New DataTable
            destTable.TableName = impType.TableName
            mDS.Tables.Add(destTable)

            strSQl = "SELECT * FROM ImportParameters WHERE ImportTypeID = " & impType.ImportTypeID & " ORDER BY DisplayOrder"

            ' SelectFill is expected to add an ImportParameters table to mDS; the loop reads it by
            ' that name.
            If Not Globals.DT.SelectFill(strSQl, "ImportParameters", mDS, erMsg) Then Return False

            For Each dr As DataRow In mDS.Tables("ImportParameters").Rows
                Dim col As New Column
                col.DataType = xNullFunctions.iNull(dr("DataType"), 0, True)
                col.TableName = mDS.Tables(0).TableName
                col.SystemColName = xNullFunctions.sNull(dr("ImportColumnName"), 0, True)
                col.DisplayColumnName = xNullFunctions.sNull(dr("ImportColDisplayName"), 0, True)
                col.DisplayOrder = xNullFunctions.iNull(dr("DisplayOrder"), 0, True)
                col.IsRequired = xNullFunctions.bNull(dr("IsRequired"), 0, True)
                col.IsUnique = xNullFunctions.bNull(dr("IsUnique"), 0, True)
                col.IsHidden = xNullFunctions.bNull(dr("IsHidden"), 0, True)
                col.IsCombo = xNullFunctions.bNull(dr("IsCombo"), 0, True)
                col.IsIdentity = xNullFunctions.bNull(dr("IsIdentity"), 0, True)
                col.IsSecondaryKey = xNullFunctions.bNull(dr("IsSecondaryKey"), 0, True)
                ' This is the only field not passed through an xNullFunctions helper, so a null
                ' database value arrives here as DBNull.
                col.DefaultNullValue = dr("DefaultNullValue")
                col.AllowComboAdd = xNullFunctions.bNull(dr("AllowComboAdd"), 0, True)
                col.ComboTableName = xNullFunctions.sNull(dr("ComboTable"), 0, True)
                col.IsLinkTable = xNullFunctions.bNull(dr("IsLinkField"), 0, True)
                col.LinkTableName = xNullFunctions.sNull(dr("LinkTableName"), 0, True)
                col.LinkTableMyKeyField = xNullFunctions.sNull(dr("LinkTableKeyName"), 0, True)
                col.LinkTableForeignKeyField = xNullFunctions.sNull(dr("LinkTableFKName"), 0, True)
                col.ComboTableIDField = xNullFunctions.sNull(dr("ComboTableIDField"), 0, True)
                col.ComboTableDataField = xNullFunctions.sNull(dr("ComboTableDataField"), 0, True)

                ' maxExpOrdr ends one above the largest DisplayOrder seen; for example, orders 1,
                ' 4 and 2 give 5.
                maxExpOrdr = Math.Max(col.DisplayOrder + 1, maxExpOrdr)

                ' Hidden columns get no grid row, but they are still added to the new list and to
                ' destTable.
                If col.IsHidden = False Then
                    Dim row As New DataGridViewRow
                    row.Tag = col
                    ' The Column's default member, given imgLocks and True, supplies the cell
                    ' values for the row.
                    row.CreateCells(dgDestination, col(imgLocks, True))
                    dgDestination.Rows.Add(row)
                    ' Cell positions 2 to 4 are taken to be the required, unique and transform
                    ' columns of dgDestination.
                    row.Cells(2).ToolTipText = IIf(col.IsRequired, "Required Field", "")
                    row.Cells(3).ToolTipText = IIf(col.IsUnique, "Unique Field", "")
                    row.Cells(4).ToolTipText = "Data Transform"
                End If

                newdestCols.Add(col)

                'If this column appears somewhere in the existing destination list, Load the transforms, link table name,
                ' and link key field names 
                For Each eCol As Column In mImportProcess.DestinationCols
                    ' and Source columns
                    If eCol.SystemColName = col.SystemColName Then
                        ' Mapping is carried over by matching SystemColName. Because of the Exit
                        ' For, only the first matching old column contributes its source columns
                        ' and transforms.
                        For Each ecSrcCol As Column In eCol.SourceCols
                            col.SourceCols.Add(ecSrcCol)
                        Next
                        col.DestinationTransforms = eCol.DestinationTransforms
                        col.TransformCompleteOutput = eCol.TransformCompleteOutput
                        Exit For
                    End If
                Next

                ' If SystemColName is duplicated, destTable gets only one column, though both
                ' Column objects stay in the list; every column is typed as String.
                If Not destTable.Columns.Contains(col.SystemColName) Then
                    destTable.Columns.Add(col.SystemColName, GetType(String))
                End If
            Next

            ' The swap happens only after the loop, because the loop reads the old list to carry
            ' mappings forward; assigning earlier would lose them.
            mImportProcess.DestinationCols = newdestCols

            ' Calls the scroll handler directly so the new rows get centre points and boxes before
            ' reconciling and repainting.
            dgExcelSource_Scroll(dgDestination, New ScrollEventArgs(ScrollEventType.First, 0))
            ReconcileSourcesAndDests()


        Catch ex As Exception
            ' On failure the grid and mDS may be left partly filled.
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function 'LoadTableIndependentBasicDestinationImportProperties

    ''' <summary>
    ''' Same as the basic loader, except the query has no ORDER BY, so rows follow the order the
    ''' database returns, and no maximum display order is tracked.
    ''' </summary>
    Private Function LoadBillingRecordDestinationImportProperties(ByVal impType As ImportTypeObject, ByRef erMsg As String) As Boolean
        'Loads the table independent basic types and properites for the table to use
        Try
            Dim newdestCols As New ArrayList
            dgDestination.Rows.Clear()
            Dim strSQL As String = ""
            mDS = New DataSet
            Dim destTable As New DataTable
            destTable.TableName = impType.TableName
            mDS.Tables.Add(destTable)

            strSQL = "SELECT * FROM ImportParameters WHERE ImportTypeID = " & impType.ImportTypeID

            If Not Globals.DT.SelectFill(strSQL, "ImportParameters", mDS, erMsg) Then Return False

            For Each dr As DataRow In mDS.Tables("ImportParameters").Rows
                Dim col As New Column
                col.DataType = xNullFunctions.iNull(dr("DataType"), 0, True)
                ' mDS was recreated above with destTable added first, so Tables(0) is the
                ' destination table.
                col.TableName = mDS.Tables(0).TableName
                col.SystemColName = xNullFunctions.sNull(dr("ImportColumnName"), 0, True)
                col.DisplayColumnName = xNullFunctions.sNull(dr("ImportColDisplayName"), 0, True)
                col.DisplayOrder = xNullFunctions.iNull(dr("DisplayOrder"), 0, True)
                col.IsRequired = xNullFunctions.bNull(dr("IsRequired"), 0, True)
                col.IsUnique = xNullFunctions.bNull(dr("IsUnique"), 0, True)
                col.IsHidden = xNullFunctions.bNull(dr("IsHidden"), 0, True)
                col.IsCombo = xNullFunctions.bNull(dr("IsCombo"), 0, True)
                col.IsIdentity = xNullFunctions.bNull(dr("IsIdentity"), 0, True)
                col.IsSecondaryKey = xNullFunctions.bNull(dr("IsSecondaryKey"), 0, True)
                col.DefaultNullValue = dr("DefaultNullValue")
                col.AllowComboAdd = xNullFunctions.bNull(dr("AllowComboAdd"), 0, True)
                col.ComboTableName = xNullFunctions.sNull(dr("ComboTable"), 0, True)
                col.IsLinkTable = xNullFunctions.bNull(dr("IsLinkField"), 0, True)
                col.LinkTableName = xNullFunctions.sNull(dr("LinkTableName"), 0, True)
                col.LinkTableMyKeyField = xNullFunctions.sNull(dr("LinkTableKeyName"), 0, True)
                col.LinkTableForeignKeyField = xNullFunctions.sNull(dr("LinkTableFKName"), 0, True)
                col.ComboTableIDField = xNullFunctions.sNull(dr("ComboTableIDField"), 0, True)
                col.ComboTableDataField = xNullFunctions.sNull(dr("ComboTableDataField"), 0, True)

                ' Hidden columns are kept in the list and in destTable but get no grid row.
                If col.IsHidden = False Then
                    Dim row As New DataGridViewRow
                    row.Tag = col
                    row.CreateCells(dgDestination, col(imgLocks, True))
                    dgDestination.Rows.Add(row)
                    row.Cells(2).ToolTipText = IIf(col.IsRequired, "Required Field", "")
                    row.Cells(3).ToolTipText = IIf(col.IsUnique, "Unique Field", "")
                    row.Cells(4).ToolTipText = "Data Transform"
                End If

                newdestCols.Add(col)

                'If this column appears somewhere in the existing destination list, Load the transforms, link table name,
                ' and link key field names 
                For Each eCol As Column In mImportProcess.DestinationCols
                    ' and Source columns
                    If eCol.SystemColName = col.SystemColName Then
                        ' Old mappings are matched by SystemColName; only the first match is used.
                        For Each ecSrcCol As Column In eCol.SourceCols
                            col.SourceCols.Add(ecSrcCol)
                        Next
                        col.DestinationTransforms = eCol.DestinationTransforms
                        col.TransformCompleteOutput = eCol.TransformCompleteOutput
                        Exit For
                    End If
                Next

                If Not destTable.Columns.Contains(col.SystemColName) Then
                    destTable.Columns.Add(col.SystemColName, GetType(String))
                End If
            Next

            ' Assigned after the loop so the carry-over above could still read the previous list.
            mImportProcess.DestinationCols = newdestCols

            dgExcelSource_Scroll(dgDestination, New ScrollEventArgs(ScrollEventType.First, 0))
            ReconcileSourcesAndDests()

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function 'LoadBillingRecordDestinationImportProperties

#End Region

#Region " Line Drawing "

    ''' <summary>
    ''' Hit-tests in this order: source boxes and line segments, then destination boxes and
    ''' segments. A destination hit selects the first source row whose DestinationCols holds that
    ''' column. A click on nothing clears the selection; every path repaints.
    ''' </summary>
    Private Sub pnlLines_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLines.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'See if any part of the line has been clicked
            For Each row As DataGridViewRow In dgExcelSource.Rows
                Dim srcCol As Column = row.Tag
                If srcCol.PaintRect.Contains(e.X, e.Y) Then
                    mCurrentSelection = row
                    pnlLines.Refresh()
                    Return
                End If
                For Each lineRect As Rectangle In srcCol.LineRects
                    If lineRect.Contains(e.X, e.Y) Then
                        mCurrentSelection = row
                        pnlLines.Refresh()
                        Return
                    End If
                Next
            Next
            For Each row As DataGridViewRow In dgDestination.Rows
                Dim destCol As Column = row.Tag
                If destCol.PaintRect.Contains(e.X, e.Y) Then
                    For Each sRow As DataGridViewRow In dgExcelSource.Rows
                        If DirectCast(sRow.Tag, Column).DestinationCols.Contains(destCol) Then
                            mCurrentSelection = sRow
                            pnlLines.Refresh()
                            Return
                        End If
                    Next
                    ' A destination box with no mapped source skips its line rectangles and moves
                    ' on to the next destination row.
                    Continue For
                End If
                ' Destination LineRects are filled only while redrawing the selected source's
                ' links, so only those lines can be hit here.
                For Each lineRect As Rectangle In destCol.LineRects
                    If lineRect.Contains(e.X, e.Y) Then
                        For Each sRow As DataGridViewRow In dgExcelSource.Rows
                            If DirectCast(sRow.Tag, Column).DestinationCols.Contains(destCol) Then
                                'Highlight these lines
                                mCurrentSelection = sRow
                                pnlLines.Refresh()
                                Return
                            End If
                        Next
                    End If
                Next
            Next
            mCurrentSelection = Nothing
            pnlLines.Refresh()
        End If
    End Sub

    Private Sub pnlLines_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLines.Paint
        'This routine draws the lines connecting source columns to their corresponding
        ' destination columns on the form
        If dgExcelSource.Rows.Count = 0 Then Return
        Dim linkCount As Integer = 0
        ' mLineRegion spans the gap between the two grids, from the source grid's top, and is one
        ' box height taller than that grid.
        mLineRegion = New Rectangle(dgExcelSource.Right, dgExcelSource.Top, dgDestination.Left - dgExcelSource.Right, dgExcelSource.Height + mRectHt)
        ' Each link gets its own vertical lane. With a 200-pixel gap and mLinkCount 3, lanes are
        ' 50 pixels apart; Math.Max keeps the divisor at 2 or more.
        mCenterIncrement = (dgDestination.Left - dgExcelSource.Right) / Math.Max(mLinkCount + 1, 2)
        ' The first lane sits one increment plus a box width right of the source grid; for
        ' example, Right 300, increment 50 and width 10 give 360.
        mCenterX = dgExcelSource.Right + mCenterIncrement + mRectWid
        ' Zero tells DrawLink to record the lane of the first link drawn for the selected source
        ' in this pass.
        mSelCenterX = 0
        ' Old hit rectangles are cleared so mouse tests see only the lines drawn in this paint.
        For Each cRow As DataGridViewRow In dgExcelSource.Rows
            DirectCast(cRow.Tag, Column).LineRects.Clear()
        Next
        For Each cRow As DataGridViewRow In dgDestination.Rows
            DirectCast(cRow.Tag, Column).LineRects.Clear()
        Next

        For Each Srow As DataGridViewRow In dgExcelSource.Rows
            ' Hidden source rows draw no links and use up no lanes.
            If Not Srow.Visible Then Continue For
            For Each Drow As DataGridViewRow In dgDestination.Rows
                Dim scol As Column = Srow.Tag
                If scol.DestinationCols.Contains(Drow.Tag) Then
                    'This line should be drawn
                    linkCount += 1
                    ' In this pass the hit rectangles are stored on the source column.
                    DrawLink(e.Graphics, Srow, Drow, scol)
                    Srow.Tag = scol
                    mCenterX += mCenterIncrement
                End If
            Next 'Destination
        Next 'Source

        'Redraw the selected line last so that it is "front-most"
        If Not mCurrentSelection Is Nothing Then
            ' The selected links are redrawn on the same lanes they took in the first pass, so the
            ' highlight covers them exactly. Their rectangles are stored on the destination
            ' columns.
            mCenterX = mSelCenterX
            For Each Drow As DataGridViewRow In dgDestination.Rows
                Dim scol As Column = mCurrentSelection.Tag
                If scol.DestinationCols.Contains(Drow.Tag) Then
                    'This line should be drawn
                    Dim dcol As Column = Drow.Tag
                    DrawLink(e.Graphics, mCurrentSelection, Drow, dcol)
                    Drow.Tag = dcol
                    mCenterX += mCenterIncrement
                End If
            Next 'Destination
        End If
    End Sub

    ''' <summary>
    ''' Draws a three-segment elbow from the source centre to lane mCenterX, then vertically, then
    ''' to the destination centre. It adds a 4-pixel-thick rectangle around each segment to
    ''' col.LineRects for hit-testing, then fills and outlines the boxes at both ends.
    ''' </summary>
    Private Sub DrawLink(ByVal g As Graphics, ByVal srcDGVR As DataGridViewRow, ByVal destDGVR As DataGridViewRow, ByRef col As Column)
        Dim srcCol As Column = srcDGVR.Tag
        Dim destCol As Column = destDGVR.Tag
        ' Each source column gets its pen and brush once, from Globals.GetNextColor, and keeps
        ' them on later paints.
        If srcCol.DrawPen Is Nothing Then Globals.GetNextColor(srcCol.DrawPen, srcCol.FillBrush)
        Dim drawpen As Pen = srcCol.DrawPen
        Dim fillbrush As Brush = srcCol.FillBrush

        If srcDGVR Is mCurrentSelection Then
            drawpen = mHighlightPen
            ' Only the first selected link sets mSelCenterX, marking where the redraw pass starts.
            If mSelCenterX = 0 Then mSelCenterX = mCenterX
        End If

        ' A lane of zero or less falls back to a single straight line with one hit rectangle.
        If mCenterX > 0 Then
            g.DrawLine(drawpen, srcCol.CenterPoint, New Point(mCenterX, srcCol.CenterPoint.Y))
            col.LineRects.Add(New Rectangle(srcCol.CenterPoint.X, srcCol.CenterPoint.Y - 2, mCenterX - srcCol.CenterPoint.X, 4))
            g.DrawLine(drawpen, New Point(mCenterX, srcCol.CenterPoint.Y), New Point(mCenterX, destCol.CenterPoint.Y))
            ' Math.Min and Math.Abs keep the rectangle's height non-negative whether the
            ' destination lies above or below the source.
            col.LineRects.Add(New Rectangle(mCenterX - 2, Math.Min(srcCol.CenterPoint.Y, destCol.CenterPoint.Y), 4, Math.Abs(destCol.CenterPoint.Y - srcCol.CenterPoint.Y)))
            g.DrawLine(drawpen, New Point(mCenterX, destCol.CenterPoint.Y), destCol.CenterPoint)
            col.LineRects.Add(New Rectangle(mCenterX, destCol.CenterPoint.Y - 2, destCol.CenterPoint.X - mCenterX, 4))
        Else
            g.DrawLine(drawpen, srcCol.CenterPoint, destCol.CenterPoint)
            col.LineRects.Add(New Rectangle(srcCol.CenterPoint.X, srcCol.CenterPoint.Y - 2, destCol.CenterPoint.X - srcCol.CenterPoint.X, 4))
        End If

        g.FillRectangle(fillbrush, srcCol.PaintRect)
        g.DrawRectangle(drawpen, srcCol.PaintRect)
        g.FillRectangle(fillbrush, destCol.PaintRect)
        g.DrawRectangle(drawpen, destCol.PaintRect)

    End Sub

#End Region

    Private Sub dgDestination_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDestination.MouseDown
        If e.Button = MouseButtons.Left Then
            ' On a left click on a data row, that row's first cell is selected and the first
            ' selected row is passed as drag data.
            Dim ht As DataGridView.HitTestInfo = dgDestination.HitTest(e.X, e.Y)
            If ht.RowIndex >= 0 Then
                dgDestination.Rows(ht.RowIndex).Cells(0).Selected = True
                If dgDestination.SelectedRows.Count > 0 Then
                    dgDestination.DoDragDrop(dgDestination.SelectedRows(0), DragDropEffects.All)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles scrolling of both grids. It is also called directly by the loaders with
    ''' dgDestination as sender.
    ''' </summary>
    Private Sub dgExcelSource_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgExcelSource.Scroll, dgDestination.Scroll
        ResizeRedrawHandler(sender)
        dgDestination.ResumeLayout()
        dgExcelSource.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Sets CenterPoint and PaintRect for every row of the given grid. Rows above the first
    ''' displayed row are pinned to the middle of the header. Rows from lastVisibleRow on are pinned
    ''' just below the grid's bottom edge. The rest are stacked from the header's bottom.
    ''' </summary>
    Private Sub ResizeRedrawHandler(ByVal sender As System.Windows.Forms.DataGridView)
        Dim dg As System.Windows.Forms.DataGridView = CType(sender, System.Windows.Forms.DataGridView)

        Dim r As DataGridViewRow
        Dim col As Column
        Dim colRowTop As Integer = dg.ColumnHeadersHeight + dg.Top
        Dim firstVisibleRow As Integer = 0
        Dim lastVisibleRow As Integer = 0
        Dim ix As Integer

        firstVisibleRow = dg.FirstDisplayedScrollingRowIndex
        ' This assumes rows 22 pixels high. Height 250, header 30 and first row 5 give 5 + 220 /
        ' 22 = 15.
        lastVisibleRow = CType(firstVisibleRow + (dg.Height - dg.ColumnHeadersHeight) / 22, Integer)

        Dim ixColCtr As Integer = 0
        ' Destination boxes sit just left of their grid; source boxes start at the source grid's
        ' right edge.
        If sender Is dgDestination Then ixColCtr = dgDestination.Left - mRectWid
        If sender Is dgExcelSource Then ixColCtr = dg.Right

        For ix = 0 To dg.Rows.Count - 1
            r = dg.Rows(ix)
            col = CType(r.Tag, Column)
            If ix < firstVisibleRow Then
                col.CenterPoint = New Point(ixColCtr + mRectWid / 2, dg.Top + dg.ColumnHeadersHeight / 2)
            ElseIf ix >= lastVisibleRow Then
                col.CenterPoint = New Point(ixColCtr + mRectWid / 2, dg.Bottom + r.Height / 2)
            Else
                col.CenterPoint = New Point(ixColCtr + mRectWid / 2, colRowTop + r.Height / 2)
                ' colRowTop advances only for on-screen rows, so each takes its actual height.
                colRowTop += r.Height
            End If
            ' The box is centred on CenterPoint, mRectWid by mRectHt.
            col.PaintRect = New Rectangle(col.CenterPoint.X - mRectWid / 2, col.CenterPoint.Y - mRectHt / 2, mRectWid, mRectHt)
        Next

        ' Repainting the whole form redraws pnlLines so the lines follow the new positions.
        Me.Refresh()
    End Sub

End Class
