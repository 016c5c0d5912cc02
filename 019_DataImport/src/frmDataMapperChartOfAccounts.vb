' Lets the user map the columns of a spreadsheet or delimited file onto the destination columns of
' the chart-of-accounts import type, draws the links between the two grids, and tests, runs and
' saves the mapping as an import definition. The constructor loads the import type and the list of
' saved definitions. Load then asks for a definition to open or create, which fills the options,
' the destination grid and, when a path is stored, the source grid. Every grid row's Tag is a
' Column: drag and drop edits the source Columns' DestinationCols, and the destination Columns'
' SourceCols are rebuilt from those lists before testing, saving or editing a transform.
' ResizeRedrawHandler must place each Column's marker before pnlLines_Paint draws links, and
' painting records the hit rectangles that clicks on the lines panel use.
Imports System.Windows.Forms
Imports AlmeVo.Globals
Imports DataCore
Imports AlmeVo
Imports CommonObjects.Globals
Imports System.ComponentModel
Imports System.Collections.Generic
Public Class frmDataMapperChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Filled by btnEvaluate_Click from the chosen file. Only its first table supplies source
    ''' columns, test data and transform samples.
    ''' </summary>
    Private mExDS As DataSet 'Excel Data
    ''' <summary>
    ''' Built by LoadDestinationImportProperties. Tables(0) is an empty table named after the import
    ''' type's TableName, with one string column per import parameter, and it is cloned as the test
    ''' destination. The "ImportParameters" query result is stored in the same set.
    ''' </summary>
    Private mDS As DataSet 'Destination
    ''' <summary>
    ''' Holds the ImportTypes rows for the chart-of-accounts enum value, excluding soft-deleted
    ''' rows.
    ''' </summary>
    Private mDTType As DataTable

    ''' <summary>
    ''' Width and height in pixels of the small marker rectangles drawn at the inner edge of each
    ''' grid for every row. They are also the click targets for selecting a link.
    ''' </summary>
    Private mRectWid As Integer = 6
    Private mRectHt As Integer = 16
    ''' <summary>
    ''' X position of the vertical lane used by the link being drawn. pnlLines_Paint moves it by
    ''' mCenterIncrement after each link so every link gets its own lane.
    ''' </summary>
    Private mCenterX As Integer = 0
    Private mCenterIncrement As Integer = 0
    ''' <summary>
    ''' Number of source-to-destination links, used only to space the lanes. Drag-drop, delete and
    ''' clear-all keep it in step, and ReconcileSourcesAndDests recounts it from the definition.
    ''' </summary>
    Private mLinkCount As Integer = 0
    Private mLineRegion As Rectangle
    Private mLineRegions As ArrayList
    ''' <summary>
    ''' Pen used for every link of the selected source row, in place of the row's own colour.
    ''' </summary>
    Private mHighlightPen As New Pen(Color.Blue, 2)
    ''' <summary>
    ''' Source grid row whose links are highlighted, set by clicks on the lines panel and cleared by
    ''' a click on empty space. The context menu's delete item acts on this row.
    ''' </summary>
    Private mCurrentSelection As DataGridViewRow
    ''' <summary>
    ''' Lane of the first link drawn for the selected row during the current paint; 0 means none has
    ''' been drawn yet.
    ''' </summary>
    Private mSelCenterX As Integer = 0

    ''' <summary>
    ''' Created anew by every TestImport call and set to Nothing when that test fails. Its DTResults
    ''' and ErrorTable are read after a successful test or run.
    ''' </summary>
    Private mImport As Import
    ''' <summary>
    ''' Definition being edited: holds DestinationCols, the saved options and the Changed flag. It
    ''' is Nothing until a definition is opened or created.
    ''' </summary>
    Private mImportProcess As ImportDefinition
    ''' <summary>
    ''' Built in the constructor from the matching ImportTypes row. It supplies the table name and
    ''' IDs for loading destination columns and for saving.
    ''' </summary>
    Private mImportTypeObject As ImportTypeObject
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Reads through mImportProcess, so it raises a NullReferenceException if read before a
    ''' definition has been opened or created.
    ''' </summary>
    Public ReadOnly Property ImportDefinitionID As Integer
        Get
            Return mImportProcess.ImportDefinitionID
        End Get
    End Property

    ''' <summary>
    ''' ImportDefinition objects offered by frmSelectProcess. The constructor fills it with name and
    ''' ID only, and menuNew appends each new definition.
    ''' </summary>
    Private mArImportDefinitions As New ArrayList

    ''' <summary>
    ''' Loads the chart-of-accounts import type and the saved definitions of that type. Any failed
    ''' query shows a message and returns early, leaving the later fields unset.
    ''' </summary>
    Public Sub New(ByRef dc As Core, iClientID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        Dim strWhere As String = ""

        mClientID = iClientID

        Try
            ' Adds a 32x32 bitmap filled with magenta to the imgLocks image list. Any exception
            ' while building it is swallowed so construction carries on.
            Dim bm As Bitmap = New Bitmap(32, 32)
            Dim g As Graphics = Graphics.FromImage(bm)
            g.FillRectangle(Brushes.Magenta, 0, 0, bm.Width, bm.Height)
            g.Dispose()
            Me.imgLocks.Images.Add(bm)
        Catch ex As Exception

        End Try
        'Get Import Types
        Dim erMsg As String = ""

        ' Soft-deleted rows, where IsDeleted is 0 or NULL, are excluded. The enum is passed
        ' through iNull before concatenation, so the statement gets its integer value.
        strWhere = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum FROM ImportTypes WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(Globals.ImportTypes.ChartOfAccounts, 1, True)
        If Not DT.SelectFillTable(strWhere, mDTType, erMsg, "ImportTypes") Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        ' With no type row yet, InsertInitialImportData seeds the tables and the same query runs
        ' again. A failure at either step stops construction.
        If mDTType.Rows.Count = 0 Then
            If Not DT.InsertInitialImportData(erMsg, False) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            Else
                strWhere = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum FROM ImportTypes WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(Globals.ImportTypes.ChartOfAccounts, 1, True)
                If Not DT.SelectFillTable(strWhere, mDTType, erMsg, "ImportTypes") Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                    Exit Sub
                End If
            End If
        End If
        Dim drChart() As DataRow
        ' Each matching row replaces mImportTypeObject, so with several rows the last one wins;
        ' with none it stays Nothing.
        drChart = mDTType.Select("ImportTypeEnum = " & xNullFunctions.iNull(Globals.ImportTypes.ChartOfAccounts, 1, True))
        For Each drRow As DataRow In drChart
            'Add the import type parameters
            mImportTypeObject = New ImportTypeObject(xNullFunctions.sNull(drRow("ImportTypeName"), 0, True), xNullFunctions.iNull(drRow("ImportTypeID"), 0, True), xNullFunctions.sNull(drRow("TableName"), 0, True), xNullFunctions.sNull(drRow("IdentityField"), 0, True), xNullFunctions.iNull(drRow("ImportTypeEnum"), 0, True))
        Next
        Dim dtImportDef As New DataTable

        'Get All Imports of the type ChartOfAccounts
        strWhere = "SELECT ImportDefinitionID,DefinitionName FROM ImportDefinitions WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(Globals.ImportTypes.ChartOfAccounts, 1, True)
        ' Only the ID and name of each definition are read here. The rest is loaded by LoadProcess
        ' when the user picks that definition.
        If Not DT.SelectFillTable(strWhere, dtImportDef, erMsg, "ImportDefinitions") Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        For Each drDef As DataRow In dtImportDef.Rows
            Dim imp As New ImportDefinition
            imp.ImportDefinitionName = xNullFunctions.sNull(drDef("DefinitionName"), 0, True)
            imp.ImportDefinitionID = xNullFunctions.iNull(drDef("ImportDefinitionID"), 0, True)
            mArImportDefinitions.Add(imp)
        Next
    End Sub
    ''' <summary>
    ''' Shows frmSelectProcess before the form is used. An ImportDefinitionID of -1 means a new
    ''' definition and is routed to menuNew through bbiNew. Cancelling, or confirming without a
    ''' selection, sets DialogResult to Cancel, which closes the form when it was shown with
    ''' ShowDialog.
    ''' </summary>
    Private Sub frmDataMapper_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load


        Dim frm As New frmSelectProcess(mArImportDefinitions)
        Dim er As String = ""

        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            'What did they select
            If Not frm.SelectedProcess Is Nothing Then
                ' Inputs are enabled before loading so the loaded values land in enabled controls.
                EnableForm(True)
                If frm.SelectedProcess.ImportDefinitionID = -1 Then
                    'New
                    Me.bbiNew.PerformClick()
                Else
                    mImportProcess = frm.SelectedProcess
                    ' LoadProcess runs only the first time a definition is picked; later picks
                    ' reuse the state it already loaded.
                    If Not mImportProcess.Loaded Then
                        If Not mImportProcess.LoadProcess(er) Then
                            MsgBox(er, MsgBoxStyle.Exclamation, gBrandName)
                            Exit Sub
                        End If
                    End If
                    LoadImportProcess()
                End If
            Else
                DialogResult = Windows.Forms.DialogResult.Cancel
                Exit Sub
            End If
        Else
            DialogResult = Windows.Forms.DialogResult.Cancel
            Exit Sub
        End If

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' Five filter entries; the dialog starts on the first, .xlsx workbooks.
        ofd.Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls|Comma Delimited File (*.csv)|*.csv|Text File (*.txt)|*.txt|All Files *|*.*"
        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtExcelPath.Text = ofd.FileName
        End If
    End Sub


    ''' <summary>
    ''' Reads the file into mExDS, applies the row options to the first table, and adds one source
    ''' grid row per column of that table. Every source Column is typed as string, not required and
    ''' not unique, whatever the file holds. Existing links are then rebound to the new Column
    ''' objects and the markers are placed.
    ''' </summary>
    Private Sub btnEvaluate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvaluate.Click
        ' Reset here; ReconcileSourcesAndDests recounts it from the definition.
        mLinkCount = 0
        If txtExcelPath.Text.Trim = "" Then
            MsgBox("You have not entered a path to a file to evaluate.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        Dim exData As New Common_Objects.ExcelData(txtExcelPath.Text.Trim)
        Dim erMsg As String = ""
        ' Cleared before reading, so a failed read leaves an empty source grid.
        dgExcelSource.Rows.Clear()
        '2.    Read the columns in the file
        mExDS = New DataSet
        If Not exData.GetDataSet(mExDS, erMsg) Then
            MsgBox(erMsg)
            Exit Sub
        End If
        Dim dgv As DataGridView = dgExcelSource
        'Process the first table only
        For Each dtEx As DataTable In mExDS.Tables
            ' Passes the header, first-data-row, specific-range and ignore-last settings with the
            ' table to ConfigureTableBasedOnOptions. The row count is checked only after this
            ' call, so a table left with no rows adds no source columns.
            mImportProcess.ConfigureTableBasedOnOptions(chkIncludesHeader.Checked, ndHeaderRow.Value, ndFirstDataRow.Value, chkImportSpecific.Checked, ndStartingRow.Value, ndEndingRow.Value, chkIgnoreLastRows.Checked, ndIgnoreLast.Value, dtEx)
            ' With no rows nothing is added, but links are still reconciled below against the
            ' empty grid.
            If dtEx.Rows.Count <= 0 Then Exit For
            'Capture the columns
            For Each dc As DataColumn In dtEx.Columns
                Dim col As New Column
                col.DataType = DataTypes.dtString
                ' A column "Acct" in a table named "Data" is shown as "Data:Acct".
                col.DisplayColumnName = dtEx.TableName & ":" & dc.ColumnName
                col.IsRequired = False
                col.SystemColName = dc.ColumnName
                col.TableName = dtEx.TableName
                col.IsUnique = False
                Dim dgvr As New DataGridViewRow
                dgvr.Tag = col
                ' The Column's default indexed property, given the image list, supplies the cell
                ' values for the new row.
                dgvr.CreateCells(dgv, col(imgLocks, True))
                dgv.Rows.Add(dgvr)
            Next
            ' Leaves after the first table, so further sheets or tables in the file are never
            ' shown.
            Exit For
        Next
        ReconcileSourcesAndDests()
        ' A synthetic First scroll event recomputes the source markers, which the link drawing
        ' depends on.
        Me.dgExcelSource_Scroll(dgv, New System.Windows.Forms.ScrollEventArgs(ScrollEventType.First, 0))
    End Sub
    ''' <summary>
    ''' Binds the saved links to the Column objects in the grids. The first pass counts links and
    ''' swaps each stored source Column, and each transform's source, for the grid row's Column with
    ''' the same SystemColName, so later Contains checks find the grid's objects. The second pass
    ''' makes each link known on both sides.
    ''' </summary>
    Private Sub ReconcileSourcesAndDests()
        'Go through the destCols, reconcile them with the source cols
        mLinkCount = 0
        For Each destCol As Column In mImportProcess.DestinationCols
            ' Counts from the stored SourceCols, including ones with no matching file column. A
            ' destination with 2 sources plus one with 1 gives 3.
            mLinkCount += destCol.SourceCols.Count
            For Each dgvrSC As DataGridViewRow In dgExcelSource.Rows
                Dim srcClm As Column = dgvrSC.Tag
                For i As Integer = 0 To destCol.SourceCols.Count - 1
                    ' Matches by SystemColName only. A stored source with no matching file column
                    ' keeps its old object.
                    If DirectCast(destCol.SourceCols(i), Column).SystemColName = srcClm.SystemColName Then
                        destCol.SourceCols(i) = srcClm
                    End If
                Next
                'Check for Transforms
                For Each trnsfrm As Transform In destCol.DestinationTransforms
                    ' Each transform gets its destination back-reference and is bound to the grid
                    ' row's Column object whose name matches its SourceColName.
                    trnsfrm.DestCol = destCol
                    If trnsfrm.SourceColName = srcClm.SystemColName Then
                        trnsfrm.SourceCol = srcClm
                    End If
                Next
            Next
        Next
        'Redo SourceCols  - side effect of creating the cols
        For Each dgvrSC As DataGridViewRow In dgExcelSource.Rows
            Dim srcClm As Column = dgvrSC.Tag
            For Each dgvrD As DataGridViewRow In dgDestination.Rows
                Dim destClm As Column = dgvrD.Tag
                If srcClm.DestinationCols.Contains(destClm) Then
                    If Not destClm.SourceCols.Contains(srcClm) Then
                        destClm.SourceCols.Add(srcClm)
                    End If
                End If
                If destClm.SourceCols.Contains(srcClm) Then
                    If Not srcClm.DestinationCols.Contains(destClm) Then
                        srcClm.DestinationCols.Add(destClm)
                    End If
                End If
                ' A transform still unbound after the first pass is bound here to the first source
                ' row whose name matches.
                For Each trnsfrm As Transform In destClm.DestinationTransforms
                    If trnsfrm.SourceCol Is Nothing Then
                        If trnsfrm.SourceColName = srcClm.SystemColName Then
                            trnsfrm.SourceCol = srcClm
                        End If
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Maps a .NET column type to DataTypes. Any type other than String, Int32, Boolean and
    ''' DateTime, such as Double or Decimal, maps to dtString.
    ''' </summary>
    Private Function SetDataType(ByVal col As DataColumn) As DataTypes
        Select Case col.DataType.FullName
            Case "System.String"
                Return DataTypes.dtString
            Case "System.Int32"
                Return DataTypes.dtInt
            Case "System.Boolean"
                Return DataTypes.dtBool
            Case "System.DateTime"
                Return DataTypes.dtDate
            Case Else
                Return DataTypes.dtString
        End Select
    End Function

    ''' <summary>
    ''' Builds the destination schema from the ImportParameters rows of the given type. Each row
    ''' becomes a Column, and visible ones get a grid row. Saved links and transforms are carried
    ''' over from the definition's existing DestinationCols by SystemColName, and the definition's
    ''' list is then replaced by the new Columns. On any exception it returns False with the message
    ''' in erMsg.
    ''' </summary>
    Private Function LoadDestinationImportProperties(ByVal impType As ImportTypeObject, ByRef erMsg As String) As Boolean
        Try
            Dim al As New ArrayList
            dgDestination.Rows.Clear()
            Dim strWhere As String = ""
            mDS = New DataSet
            Dim dtDestination As New DataTable
            dtDestination.TableName = impType.TableName
            ' Added before the query so it stays Tables(0), which the loop and TestImport read by
            ' index.
            mDS.Tables.Add(dtDestination)


            'Define Destination
            strWhere = "SELECT * FROM ImportParameters WHERE ImportTypeID = " & impType.ImportTypeID
            'Load up the Destination table with columns defined in the ImportDefTable.  
            'First go against ImportParameters to get the list of columns for the table (schema)
            If Not DT.SelectFill(strWhere, "ImportParameters", mDS, erMsg) Then
                Return False
            End If
            'Add the columns to the destination table
            'Add the columns to the gridview
            'Go through the list of columns, add them to the destination table, then add to the grid
            For Each dr As DataRow In mDS.Tables("ImportParameters").Rows
                Dim col As New Column
                ' The stored integer is used as a DataTypes value.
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
                ' Assigned raw, so a DBNull from the database reaches the Column unchanged.
                col.DefaultNullValue = dr("DefaultNullValue")
                col.AllowComboAdd = xNullFunctions.bNull(dr("AllowComboAdd"), 0, True)
                col.ComboTableName = xNullFunctions.sNull(dr("ComboTable"), 0, True)
                col.IsLinkTable = xNullFunctions.bNull(dr("IsLinkField"), 0, True)
                col.LinkTableName = xNullFunctions.sNull(dr("LinkTableName"), 0, True)
                col.LinkTableMyKeyField = xNullFunctions.sNull(dr("LinkTableKeyName"), 0, True)
                col.LinkTableForeignKeyField = xNullFunctions.sNull(dr("LinkTableFKName"), 0, True)
                col.ComboTableIDField = xNullFunctions.sNull(dr("ComboTableIDField"), 0, True)
                col.ComboTableDataField = xNullFunctions.sNull(dr("ComboTableDataField"), 0, True)
                ' Hidden columns get no grid row, so they cannot be linked or checked as required
                ' here, but they are still in DestinationCols and in the destination table.
                If Not col.IsHidden Then
                    Dim dgvr As New DataGridViewRow
                    dgvr.Tag = col
                    dgvr.CreateCells(dgDestination, col(imgLocks, True))
                    dgDestination.Rows.Add(dgvr)
                    ' Cells 2, 3 and 4 carry the required, unique and transform markers; a left
                    ' click on cell 4 opens the transform editor in dgDestination_CellMouseDown.
                    dgvr.Cells(2).ToolTipText = IIf(col.IsRequired, "Required Field", "")
                    dgvr.Cells(3).ToolTipText = IIf(col.IsUnique, "Unique Field", "")
                    dgvr.Cells(4).ToolTipText = "Data Transform"
                End If
                al.Add(col)
                'We loaded the destination cols
                For Each existingCol As Column In mImportProcess.DestinationCols
                    If existingCol.SystemColName = col.SystemColName Then
                        'This is our existing col
                        For Each sourceCol As Column In existingCol.SourceCols
                            col.SourceCols.Add(sourceCol)
                        Next
                        col.DestinationTransforms = existingCol.DestinationTransforms
                        col.TransformCompleteOutput = existingCol.TransformCompleteOutput
                        Exit For
                    End If
                Next
                ' One string column per distinct SystemColName; a repeated name adds no second
                ' column.
                If Not dtDestination.Columns.Contains(col.SystemColName) Then
                    dtDestination.Columns.Add(col.SystemColName, GetType(String))
                End If
            Next
            ' From here on the grid row Tags and DestinationCols hold the same Column objects.
            mImportProcess.DestinationCols = al
            Me.dgExcelSource_Scroll(dgDestination, New System.Windows.Forms.ScrollEventArgs(ScrollEventType.First, 0))
            ' Runs after the markers are placed so the loaded links are bound to any rows already
            ' in the source grid.
            ReconcileSourcesAndDests()
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Left clicks pick the link to highlight. Source markers and source line segments are tested
    ''' first, then destination markers and segments. A destination hit selects the first source
    ''' row, in grid order, that links to that destination. A click on nothing clears the selection.
    ''' Each hit repaints the panel.
    ''' </summary>
    Private Sub pnlLines_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLines.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            For Each dgvr As DataGridViewRow In dgExcelSource.Rows
                'This handler will extend beyond clicking the circle, you can also click on the line.
                Dim col As Column = dgvr.Tag
                'Figure which link was clicked
                Dim r As Rectangle = col.PaintRect
                'clicked the circle
                If r.Contains(e.X, e.Y) Then
                    mCurrentSelection = dgvr
                    pnlLines.Refresh()
                    Exit Sub
                End If
                'Need to click the line now.
                For Each r1 As Rectangle In col.LineRects
                    If r1.Contains(e.X, e.Y) Then
                        mCurrentSelection = dgvr
                        pnlLines.Refresh()
                        Exit Sub
                    End If
                Next
            Next
            ' Destination Columns get LineRects only from the highlighted pass of pnlLines_Paint,
            ' so their segments can be hit only while a row is selected.
            For Each dgvrD As DataGridViewRow In dgDestination.Rows
                Dim col As Column = dgvrD.Tag
                Dim r As Rectangle = col.PaintRect
                If r.Contains(e.X, e.Y) Then
                    'Find the Right from
                    For Each dgvr As DataGridViewRow In dgExcelSource.Rows
                        Dim sCol As Column = dgvr.Tag
                        If sCol.DestinationCols.Contains(col) Then
                            mCurrentSelection = dgvr
                            pnlLines.Refresh()
                            Exit Sub
                        End If
                    Next
                Else
                    For Each r1 As Rectangle In col.LineRects
                        If r1.Contains(e.X, e.Y) Then
                            'Find the Right from
                            For Each dgvr As DataGridViewRow In dgExcelSource.Rows
                                Dim sCol As Column = dgvr.Tag
                                If sCol.DestinationCols.Contains(col) Then
                                    mCurrentSelection = dgvr
                                    pnlLines.Refresh()
                                    Exit Sub
                                End If
                            Next
                        End If
                    Next
                End If
            Next
            'End of the loop, he didn't click anything specific, unpick everything
            mCurrentSelection = Nothing
            pnlLines.Refresh()
        End If
    End Sub
    ''' <summary>
    ''' Draws every link as a three-segment path through its own vertical lane between the grids,
    ''' then draws the selected row's links again on top with the highlight pen. Hidden source rows
    ''' are skipped. Nothing is drawn when the source grid is empty.
    ''' </summary>
    Private Sub pnlLines_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLines.Paint
        If dgExcelSource.Rows.Count = 0 Then
            Return
        End If
        mLineRegion = New Rectangle(dgExcelSource.Right, dgExcelSource.Top, dgDestination.Left - dgExcelSource.Right, dgExcelSource.Height + mRectHt)
        ' The gap between the grids is split into linkCount + 1 lanes, at least 2. A gap of 100
        ' with 2 links gives 100 / 3, stored as 33. With no links the lane sits at half the gap.
        mCenterIncrement = (dgDestination.Left - dgExcelSource.Right) / Math.Max(mLinkCount + 1, 2)
        mCenterX = dgExcelSource.Right + mCenterIncrement + mRectWid
        ' Reset so DrawLink can record the first lane of the selected row during this pass.
        mSelCenterX = 0
        For Each sDgvr As DataGridViewRow In dgExcelSource.Rows
            If sDgvr.Visible = False Then
                Continue For
            End If
            For Each dDgvr As DataGridViewRow In dgDestination.Rows
                If CType(sDgvr.Tag, Column).DestinationCols.Contains(dDgvr.Tag) Then
                    Me.DrawLink(e.Graphics, sDgvr, dDgvr, sDgvr.Tag)
                    ' Each drawn link moves the next link one lane to the right.
                    mCenterX += mCenterIncrement
                End If
            Next
        Next
        'Draw the selected one 
        If Not mCurrentSelection Is Nothing Then
            ' Starts from the lane recorded in the first pass so the highlighted links lie over
            ' their normal paths. If the selected row was hidden, mSelCenterX stays 0 and DrawLink
            ' uses straight lines.
            mCenterX = mSelCenterX
            For Each dDgvr As DataGridViewRow In dgDestination.Rows
                If CType(mCurrentSelection.Tag, Column).DestinationCols.Contains(dDgvr.Tag) Then
                    ' Passes the destination Column, so its LineRects receive the highlighted
                    ' segments that pnlLines_MouseDown tests.
                    Me.DrawLink(e.Graphics, mCurrentSelection, dDgvr, dDgvr.Tag)
                    mCenterX += mCenterIncrement
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Draws one link from a source marker to a destination marker and records 4-pixel-wide hit
    ''' rectangles for its segments in col.LineRects, which is cleared first. With a lane set, the
    ''' path runs across to the lane, along it vertically, then across to the destination; with
    ''' mCenterX at 0 it is one straight line.
    ''' </summary>
    Private Sub DrawLink(ByVal g As Graphics, ByVal srcDGVR As DataGridViewRow, ByVal destDGVR As DataGridViewRow, ByRef col As Column)
        Dim srcCol As Column = srcDGVR.Tag
        Dim destCol As Column = destDGVR.Tag
        If srcCol.DrawPen Is Nothing Then
            ' The source Column's pen and brush are assigned once through GetNextColor and reused
            ' on later paints.
            GetNextColor(srcCol.DrawPen, srcCol.FillBrush)
        End If
        Dim p As Pen = srcCol.DrawPen
        Dim b As Brush = srcCol.FillBrush
        ' A link from the selected source row is drawn with the highlight pen. The first lane it
        ' uses is kept so the second pass in pnlLines_Paint starts there.
        If srcDGVR Is mCurrentSelection Then
            p = mHighlightPen
            If mSelCenterX = 0 Then mSelCenterX = mCenterX
        End If
        col.LineRects.Clear()
        'Strategy for routing
        'If there is a center X then draw 
        If mCenterX > 0 Then

            g.DrawLine(p, srcCol.CenterPoint, New Point(mCenterX, srcCol.CenterPoint.Y))
            ' With the source centre at (206, 50) and the lane at 240, this gives a rectangle at x
            ' 206, y 48, 34 wide and 4 high.
            col.LineRects.Add(New Rectangle(srcCol.CenterPoint.X, srcCol.CenterPoint.Y - 2, mCenterX - srcCol.CenterPoint.X, 4))
            g.DrawLine(p, New Point(mCenterX, srcCol.CenterPoint.Y), New Point(mCenterX, destCol.CenterPoint.Y))
            ' Spans from the higher to the lower centre. When both rows sit at the same height the
            ' rectangle has zero height.
            col.LineRects.Add(New Rectangle(mCenterX - 2, Math.Min(srcCol.CenterPoint.Y, destCol.CenterPoint.Y), 4, Math.Abs(destCol.CenterPoint.Y - srcCol.CenterPoint.Y)))
            g.DrawLine(p, New Point(mCenterX, destCol.CenterPoint.Y), destCol.CenterPoint)
            col.LineRects.Add(New Rectangle(mCenterX, destCol.CenterPoint.Y - 2, destCol.CenterPoint.X - mCenterX, 4))
        Else 'No center
            g.DrawLine(p, srcCol.CenterPoint, destCol.CenterPoint)
            col.LineRects.Add(New Rectangle(srcCol.CenterPoint.X, srcCol.CenterPoint.Y - 2, destCol.CenterPoint.X - srcCol.CenterPoint.X, 4))
        End If

        ' Markers are drawn after the lines so they sit on top; both ends use the source Column's
        ' brush.
        g.FillRectangle(b, srcCol.PaintRect)
        g.DrawRectangle(p, srcCol.PaintRect)
        g.FillRectangle(b, destCol.PaintRect)
        g.DrawRectangle(p, destCol.PaintRect)
    End Sub
    ''' <summary>
    ''' Pressing on a destination row selects its first cell and starts dragging that row. Dropping
    ''' it on a source row toggles the link in dgExcelSource_DragDrop.
    ''' </summary>
    Private Sub dgDestination_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDestination.MouseDown

        'Get the index of the item the mouse is below.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'Find the item that was clicked
            Dim hti As System.Windows.Forms.DataGridView.HitTestInfo = dgDestination.HitTest(e.X, e.Y)
            'Select the specific field of the selected row
            If hti.RowIndex >= 0 Then
                dgDestination.Rows(hti.RowIndex).Cells(0).Selected = True

                'Begin the DragDrop Operation with the selected rows.
                If dgDestination.SelectedRows.Count > 0 Then
                    ' DoDragDrop blocks until the drag ends.
                    dgDestination.DoDragDrop(dgDestination.SelectedRows(0), DragDropEffects.All)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles scrolling of both grids and is called directly after rows change. It recomputes the
    ''' markers of the sender's rows, then hides, shows and focuses the destination grid.
    ''' </summary>
    Private Sub dgExcelSource_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgExcelSource.Scroll, dgDestination.Scroll

        ResizeRedrawHandler(sender)
        dgDestination.Hide()
        dgDestination.Show()
        dgDestination.Focus()
    End Sub

    ''' <summary>
    ''' Places each row's marker beside its grid. Rows scrolled off above are pinned at the middle
    ''' of the header and rows below the estimated visible range at the bottom edge. Visible rows
    ''' are stacked downward from the header using each row's real height. The last visible row is
    ''' estimated from a row height of 22.
    ''' </summary>
    Private Sub ResizeRedrawHandler(ByVal sender As DataGridView)
        With sender
            Dim tp As Integer = .ColumnHeadersHeight + .Top 'Need to do this in iterations since the rowheight will change as resizing takes place.
            Dim rowStart, rowEnd As Integer
            rowStart = 0
            rowEnd = 0
            rowStart = .FirstDisplayedScrollingRowIndex
            ' A grid 300 high with a 24-pixel header gives 276 / 22 = 12.545. With rowStart 5 the
            ' sum 17.545 is stored as 18, so rows 5 to 17 are stacked.
            rowEnd = rowStart + (.Height - .ColumnHeadersHeight) / 22
            Dim leftX As Integer = 0
            ' Source markers sit just right of the source grid and destination markers just left
            ' of the destination grid; any other grid uses x 0.
            If sender Is dgDestination Then
                leftX = dgDestination.Left - mRectWid
            ElseIf sender Is dgExcelSource Then
                leftX = dgExcelSource.Right
            End If
            For iRow As Integer = 0 To .Rows.Count - 1
                Dim dgvr As DataGridViewRow = sender.Rows(iRow)
                Dim col As Column = dgvr.Tag
                If iRow < rowStart Then
                    ' With Top 10 and a 24-pixel header the centre is y 22.
                    col.CenterPoint = New Point(leftX + mRectWid / 2, .Top + .ColumnHeadersHeight / 2)
                    col.PaintRect = New Rectangle(col.CenterPoint.X - mRectWid / 2, col.CenterPoint.Y - mRectHt / 2, mRectWid, mRectHt)
                ElseIf iRow >= rowEnd Then
                    col.CenterPoint = New Point(leftX + mRectWid / 2, .Bottom + dgvr.Height / 2)
                    col.PaintRect = New Rectangle(col.CenterPoint.X - mRectWid / 2, col.CenterPoint.Y - mRectHt / 2, mRectWid, mRectHt)
                Else
                    col.CenterPoint = New Point(leftX + mRectWid / 2, tp + dgvr.Height / 2)
                    col.PaintRect = New Rectangle(col.CenterPoint.X - mRectWid / 2, col.CenterPoint.Y - mRectHt / 2, mRectWid, mRectHt)
                    ' Only rows in the visible range advance the running top.
                    tp += dgvr.Height 'Next Row
                End If
            Next
            'Redo the paint
            Me.Refresh()

        End With
    End Sub

    Private Sub frmDataMapperChartOfAccounts_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Fills the form background with a gradient.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Markers of both grids must be moved before the lines are repainted.
    ''' </summary>
    Private Sub frmDataMapper_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.ResizeRedrawHandler(dgExcelSource)
        Me.ResizeRedrawHandler(dgDestination)
        Me.pnlLines.Refresh()

    End Sub

    ''' <summary>
    ''' Dropping a destination row on a source row toggles that link: it is added when absent and
    ''' removed when present, with mLinkCount adjusted. Only the source's DestinationCols changes;
    ''' destination SourceCols are rebuilt from it later. The definition is marked changed even when
    ''' the drop misses every row.
    ''' </summary>
    Private Sub dgExcelSource_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgExcelSource.DragDrop
        Try
            If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then

                Dim mypoint As Point = dgExcelSource.PointToClient(New Point(e.X, e.Y))
                Dim indexColDrop As DataGridView.HitTestInfo = dgExcelSource.HitTest(mypoint.X, mypoint.Y)
                If indexColDrop.RowIndex >= 0 Then
                    ' The drag data is the destination grid row passed to DoDragDrop, and its Tag
                    ' is the destination Column.
                    Dim selCol As Column = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow).Tag
                    Dim drop As Column = CType(dgExcelSource.Rows(indexColDrop.RowIndex).Tag, Column)
                    If drop.DestinationCols.Contains(selCol) = False Then
                        drop.DestinationCols.Add(selCol)
                        mLinkCount += 1
                    Else
                        drop.DestinationCols.Remove(selCol)
                        mLinkCount -= 1
                    End If
                    drop.SetColor()
                    pnlLines.Refresh()
                    mImportProcess.Changed = True
                End If
            End If
            Me.mImportProcess.Changed = True
            Me.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Rows dragged from this same grid are refused, so a source cannot link to a source. Otherwise
    ''' the row under the cursor is selected and Move is allowed. When the cursor is over the header
    ''' band and rows are scrolled off above, the row above the first displayed one is selected and
    ''' the hit test is repeated.
    ''' </summary>
    Private Sub dgExcelSource_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgExcelSource.DragOver
        'Check to make sure the item dragged is the right type
        If e.Data.GetDataPresent(GetType(DataGridViewRow)) = True Then
            Dim sdr As DataGridViewRow = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
            If dgExcelSource.Rows.Contains(sdr) Then
                e.Effect = DragDropEffects.None
            Else
                Dim mypoint As Point = dgExcelSource.PointToClient(New Point(e.X, e.Y))
                Dim index As DataGridView.HitTestInfo = dgExcelSource.HitTest(mypoint.X, mypoint.Y)
                ' With no displayed rows there is nothing to select.
                If dgExcelSource.FirstDisplayedScrollingRowIndex < 0 Then Exit Sub
                Dim dgVrow1 As DataGridViewRow = dgExcelSource.Rows(dgExcelSource.FirstDisplayedScrollingRowIndex)
                If index.RowIndex = dgExcelSource.FirstDisplayedScrollingRowIndex Then
                    dgVrow1.Cells(0).Selected = True
                ElseIf index.RowIndex < 0 AndAlso mypoint.Y <= dgExcelSource.ColumnHeadersHeight Then
                    If dgExcelSource.FirstDisplayedScrollingRowIndex > 0 Then
                        dgVrow1 = dgExcelSource.Rows(dgExcelSource.FirstDisplayedScrollingRowIndex - 1)
                        dgVrow1.Cells(0).Selected = True
                        index = dgExcelSource.HitTest(mypoint.X, mypoint.Y)
                    End If
                End If
                If index.RowIndex >= 0 Then
                    dgExcelSource.Rows(index.RowIndex).Cells(0).Selected = True
                    'Make sure at least one row is selected
                    If dgExcelSource.SelectedRows.Count > 0 Then
                        e.Effect = DragDropEffects.Move
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Pressing on a source row selects its first cell and starts dragging the row to the
    ''' destination grid.
    ''' </summary>
    Private Sub dgExcelSource_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgExcelSource.MouseDown
        'Get the index of the item the mouse is below.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            'Find the item that was clicked
            Dim hti As System.Windows.Forms.DataGridView.HitTestInfo = dgExcelSource.HitTest(e.X, e.Y)
            'Select the specific field of the selected row
            If hti.RowIndex >= 0 Then
                dgExcelSource.Rows(hti.RowIndex).Cells(0).Selected = True

                'Begin the DragDrop Operation with the selected rows.
                If dgExcelSource.SelectedRows.Count > 0 Then
                    dgExcelSource.DoDragDrop(dgExcelSource.SelectedRows(0), DragDropEffects.All)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Dropping a source row links it to the destination grid's selected row, which
    ''' dgDestination_DragOver set to the row under the cursor. A link that already exists is left
    ''' in place; this direction only adds. The colour is refreshed and the definition marked
    ''' changed.
    ''' </summary>
    Private Sub dgDestination_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgDestination.DragDrop
        Try
            If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then

                Dim mypoint As Point = dgDestination.PointToClient(New Point(e.X, e.Y))
                Dim indexColDrop As DataGridView.HitTestInfo = dgDestination.HitTest(mypoint.X, mypoint.Y)
                If indexColDrop.RowIndex >= 0 Then
                    Dim selCol As Column = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow).Tag
                    If Not selCol.DestinationCols.Contains(dgDestination.SelectedRows(0).Tag) Then
                        selCol.DestinationCols.Add(dgDestination.SelectedRows(0).Tag)
                        mLinkCount += 1
                    End If
                    selCol.SetColor()
                End If
            End If

            mImportProcess.Changed = True
            Me.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Mirrors dgExcelSource_DragOver: rows from this grid are refused, and the row under the
    ''' cursor is selected so the drop handler can read it from SelectedRows.
    ''' </summary>
    Private Sub dgDestination_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgDestination.DragOver
        If e.Data.GetDataPresent(GetType(DataGridViewRow)) = True Then
            Dim dgvr As DataGridViewRow = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
            If dgDestination.Rows.Contains(dgvr) Then
                e.Effect = DragDropEffects.None
            Else
                Dim mypoint As Point = dgDestination.PointToClient(New Point(e.X, e.Y))
                Dim index As DataGridView.HitTestInfo = dgDestination.HitTest(mypoint.X, mypoint.Y)
                If dgDestination.FirstDisplayedScrollingRowIndex < 0 Then Exit Sub
                Dim dgVrow1 As DataGridViewRow = dgDestination.Rows(dgDestination.FirstDisplayedScrollingRowIndex)
                If index.RowIndex = dgDestination.FirstDisplayedScrollingRowIndex Then
                    dgVrow1.Cells(0).Selected = True
                ElseIf index.RowIndex < 0 AndAlso mypoint.Y <= dgDestination.ColumnHeadersHeight Then
                    If dgDestination.FirstDisplayedScrollingRowIndex > 0 Then
                        dgVrow1 = dgDestination.Rows(dgDestination.FirstDisplayedScrollingRowIndex - 1)
                        dgVrow1.Cells(0).Selected = True
                        index = dgDestination.HitTest(mypoint.X, mypoint.Y)
                    End If
                End If
                If index.RowIndex >= 0 Then
                    dgDestination.Rows(index.RowIndex).Cells(0).Selected = True
                    'Make sure at least one row is selected
                    If dgDestination.SelectedRows.Count > 0 Then
                        e.Effect = DragDropEffects.Link
                        ' The effect ends as Move; the assignment above it is replaced.
                        e.Effect = DragDropEffects.Move
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sorting moves rows, so the sender's markers are recomputed.
    ''' </summary>
    Private Sub dgExcelSource_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgDestination.Sorted, dgExcelSource.Sorted
        ResizeRedrawHandler(sender)

    End Sub

    ''' <summary>
    ''' Runs TestImport under a wait cursor. A failure with an empty erMsg, as from the
    ''' required-column check that shows its own message, shows nothing more. On success the user
    ''' may open the results view.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click

        Dim erMsg As String = ""
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        If Not TestImport(erMsg) Then
            Windows.Forms.Cursor.Current = Cursors.Default
            Application.DoEvents()
            If erMsg <> "" Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            End If
        Else
            Windows.Forms.Cursor.Current = Cursors.Default
            Application.DoEvents()
            'Gather the errors and show the errors if any
            Dim iAns As Integer = MsgBox("Test Succeeded, would you like to see the results?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Success")
            If iAns = MsgBoxResult.Yes Then
                'Show audit data
                ShowTestedData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs a dry import. It first requires every visible required destination column to have at
    ''' least one linked source; hidden required columns have no grid row and are not checked. It
    ''' then rebuilds each grid destination's SourceCols from the drag-drop links, clones the empty
    ''' destination schema, copies the evaluated source table and calls mImport.TestImport. It
    ''' returns False with erMsg set on failure or exception.
    ''' </summary>
    Private Function TestImport(ByRef erMsg As String) As Boolean
        Try
            mImport = New Import(gCore)

            'Make sure all required fields have had a connection made.
            For Each dgvrd As DataGridViewRow In dgDestination.Rows
                ' Advances the status-bar progress bar once per destination row.
                Me.StepPBMain()
                Dim iCol As Column = dgvrd.Tag
                If iCol.IsRequired = True Then
                    'Check to see if it has a link
                    Dim bHasLink As Boolean = False
                    For Each dgvrs As DataGridViewRow In dgExcelSource.Rows
                        Dim sCol As Column = dgvrs.Tag
                        If sCol.DestinationCols.Contains(iCol) Then
                            bHasLink = True
                            Exit For
                        End If
                    Next
                    If Not bHasLink Then
                        MsgBox("A source must be specified for all required columns." & vbNewLine & "The destination column '" & iCol.DisplayColumnName & "' has no source specified.", MsgBoxStyle.Information, gBrandName)
                        mImport = Nothing
                        Return False
                    End If
                End If
            Next
            'Configure all the sources for each field.
            For Each dgvrd As DataGridViewRow In dgDestination.Rows
                Me.StepPBMain()
                Dim iCol As Column = dgvrd.Tag
                ' Cleared and rebuilt so a link removed by drag-drop does not survive; sources are
                ' added in source grid order.
                iCol.SourceCols.Clear()
                For Each dgvrs As DataGridViewRow In dgExcelSource.Rows
                    Dim sCol As Column = dgvrs.Tag
                    If sCol.DestinationCols.Contains(iCol) Then
                        If Not iCol.SourceCols.Contains(sCol) Then
                            iCol.SourceCols.Add(sCol)
                        End If
                    End If
                Next
            Next
            'Configure the destination
            Dim dtDest As DataTable = mDS.Tables(0).Clone()
            'Populate the destination from the rows in the destination rows while doing any translations
            ' The table was sliced when the file was evaluated, so the copy is tested as it is.
            Dim dtSource As DataTable = mExDS.Tables(0).Copy()

            Me.StepPBMain()
            If Not mImport.TestImport(mClientID, mImportProcess.DestinationCols, dtDest, dtSource, erMsg) Then
                erMsg = "Test Failed: " & erMsg
                ' mImport is cleared when a required column has no source or mImport.TestImport
                ' fails. btnRunImport_Click clears it and runs a new test before every run.
                mImport = Nothing
                Return False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Passes the source Columns, the destination Columns, the test results, the evaluated table
    ''' and the current row-range options to the results viewer. It reads mImport, so it is only
    ''' reached right after a successful test.
    ''' </summary>
    Private Sub ShowTestedData()
        Dim l As New ArrayList
        For Each dgvr As DataGridViewRow In Me.dgExcelSource.Rows
            l.Add(dgvr.Tag)
        Next
        Dim frmTest As New frmShowTestData(mImportProcess.DestinationCols, l, mImport.DTResults, mExDS.Tables(0), chkImportSpecific.Checked, ndStartingRow.Value, ndEndingRow.Value, chkIgnoreLastRows.Checked, ndIgnoreLast.Value, mImport)
        frmTest.ShowDialog()
    End Sub
    ''' <summary>
    ''' A left click on the transform cell, column 4, of a destination row rebuilds that row's
    ''' SourceCols from the links and opens frmTransform with the Column and the evaluated table. A
    ''' row with no linked source gets a message instead.
    ''' </summary>
    Private Sub dgDestination_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgDestination.CellMouseDown
        If e.ColumnIndex = 4 And e.Button = Windows.Forms.MouseButtons.Left AndAlso e.RowIndex >= 0 Then
            Dim impCol As Column = dgDestination.Rows(e.RowIndex).Tag
            'Configure all the sources for each field.
            impCol.SourceCols.Clear()
            For Each dgvrs As DataGridViewRow In dgExcelSource.Rows
                Dim sCol As Column = dgvrs.Tag
                If sCol.DestinationCols.Contains(impCol) Then
                    If Not impCol.SourceCols.Contains(sCol) Then
                        impCol.SourceCols.Add(sCol)
                    End If
                End If
            Next
            If impCol.SourceCols.Count = 0 Then
                MsgBox("A source column must be specified before a data transform can be configured.", MsgBoxStyle.Information, gBrandName)
            Else
                Dim frmTrans As New frmTransform(impCol, mExDS.Tables(0))
                If frmTrans.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    impCol = frmTrans.Col
                    ' Only a confirmed transform edit marks the definition as needing a save.
                    mImportProcess.Changed = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' With a header the first data row is set one below it, so header row 3 gives first data row
    ''' 4. Without a header both values are the same.
    ''' </summary>
    Private Sub chkIncludesHeader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncludesHeader.CheckedChanged
        If Me.chkIncludesHeader.Checked Then
            ndHeaderRow.Enabled = True
            ndFirstDataRow.Value = ndHeaderRow.Value + 1
        Else
            ndHeaderRow.Enabled = False
            ndFirstDataRow.Value = ndHeaderRow.Value
        End If
    End Sub

    ''' <summary>
    ''' Keeps this box and chkImportAll opposite. Changing the other box fires its handler, which
    ''' finds the pair already consistent and stops, so the two handlers do not loop.
    ''' </summary>
    Private Sub chkImportSpecific_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkImportSpecific.CheckedChanged
        If Me.chkImportSpecific.Checked Then
            If Me.chkImportAll.Checked Then
                Me.chkImportAll.Checked = False
            End If
            ' The row range is editable only when importing specific rows.
            ndStartingRow.Enabled = True
            ndEndingRow.Enabled = True
        Else
            If Not Me.chkImportAll.Checked Then
                Me.chkImportAll.Checked = True
            End If
            ndStartingRow.Enabled = False
            ndEndingRow.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The other half of the pair; its change fires chkImportSpecific_CheckedChanged, which also
    ''' enables or disables the range boxes.
    ''' </summary>
    Private Sub chkImportAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkImportAll.CheckedChanged
        If Me.chkImportAll.Checked Then
            If Me.chkImportSpecific.Checked Then
                Me.chkImportSpecific.Checked = False
            End If
        Else
            If Not Me.chkImportSpecific.Checked Then
                Me.chkImportSpecific.Checked = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shows the status text and progress bar, repeats the test, then runs the import with the
    ''' update, insert and row-range options. The test's own message is replaced by a general one
    ''' when it fails. After a run, rows in ErrorTable mean a partial import and open the error
    ''' viewer.
    ''' </summary>
    Private Sub btnRunImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunImport.Click
        Dim erMsg As String = ""
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        Me.sbMain1.Text = "Importing COA..."
        Me.sbMain1.Visible = True
        Me.pbMain.Visible = True
        Me.StepPBMain()
        ' The import is tested again before every run, so the current links, options and data are used.
        If Not TestImport(erMsg) Then
            Windows.Forms.Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox("The import process cannot continue, please run the test operation first to check for issues.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        If Not mImport.RunImport(mClientID, Me.rdoAllowUpdate.Checked, Me.rdoInsertOnly.Checked, chkImportSpecific.Checked, ndStartingRow.Value, ndEndingRow.Value, chkIgnoreLastRows.Checked, ndIgnoreLast.Value, erMsg) Then
            Windows.Forms.Cursor.Current = Cursors.Default
            Application.DoEvents()
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        Else
            Windows.Forms.Cursor.Current = Cursors.Default
            Application.DoEvents()
            ' A run can succeed overall while individual rows fail; those rows are listed in
            ' ErrorTable.
            If mImport.ErrorTable.Rows.Count > 0 Then
                'Show a message then open the error viewer
                MsgBox("The import has completed, but some data failed to import.", MsgBoxStyle.Information, gBrandName)
                Dim ev As New frmErrorView(mImport.ErrorTable)
                ev.ShowDialog()

            Else
                MsgBox("The import process has completed successfully.", MsgBoxStyle.Information, gBrandName)
            End If

        End If
        Me.pbMain.Visible = False
        Me.sbMain1.Visible = False
        Windows.Forms.Cursor.Current = Cursors.Default
        Application.DoEvents()

    End Sub
    ''' <summary>
    ''' Returns True when the caller may go on: no definition, nothing changed, the user chose No,
    ''' or the save succeeded. It returns False on Cancel, a missing process name or a failed save.
    ''' When Changed is False no question is asked and No is assumed.
    ''' </summary>
    Private Function CheckForChanges() As Boolean
        If Not mImportProcess Is Nothing Then
            Dim iAns As MsgBoxResult = MsgBoxResult.No
            If mImportProcess.Changed Then
                iAns = MsgBox("Do you wish to save your changes to this process.", MsgBoxStyle.YesNoCancel, "Save")
            End If
            Select Case iAns
                Case MsgBoxResult.Yes
                    If txtProcessName.Text = "" Then
                        MsgBox("A process name must be specified before saving.", MsgBoxStyle.Information, gBrandName)
                        txtProcessName.Focus()
                        Return False
                    Else
                        'Save the current definition
                        SetImportProcessProperties()
                        Dim erMsg As String = ""
                        If Not mImportProcess.SaveProcess(erMsg) Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                            Return False
                        Else
                            Return True
                        End If
                    End If
                Case MsgBoxResult.No
                    Return True
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        End If
        Return True
    End Function
    ''' <summary>
    ''' Copies the form's options and the import type into the definition; it must run before
    ''' SaveProcess so the saved copy matches the form.
    ''' </summary>
    Private Sub SetImportProcessProperties()
        mImportProcess.ChkImportAll = Me.chkImportAll.Checked
        mImportProcess.ChkImportSpecific = Me.chkImportSpecific.Checked
        mImportProcess.ChkIncludesHeader = Me.chkIncludesHeader.Checked
        mImportProcess.CHKIgnoreLastRows = Me.chkIgnoreLastRows.Checked
        mImportProcess.ImportDefinitionName = txtProcessName.Text
        mImportProcess.ExcelPath = txtExcelPath.Text
        ' Reads mImportTypeObject, which the constructor sets from the ImportTypes row.
        mImportProcess.ImportTypeID = mImportTypeObject.ImportTypeID
        mImportProcess.ImportTypeEnum = mImportTypeObject.ImportTypeEnum
        mImportProcess.NDEndingRow = ndEndingRow.Value
        mImportProcess.NDFirstDataRow = ndFirstDataRow.Value
        mImportProcess.NDHeaderRow = ndHeaderRow.Value
        mImportProcess.NDStartingRow = ndStartingRow.Value
        mImportProcess.NDIgnoreLastRowCount = ndIgnoreLast.Value
        mImportProcess.RDOAllowUpdate = Me.rdoAllowUpdate.Checked
        mImportProcess.RDOInsertOnly = Me.rdoInsertOnly.Checked
        mImportProcess.RDOInsertAny = Me.rdoInsertAny.Checked
    End Sub
    ''' <summary>
    ''' Rebuilds every grid destination's SourceCols from the drag-drop links before anything else,
    ''' so this happens even when the save stops for a missing name. The definition is saved only
    ''' when it is marked changed.
    ''' </summary>
    Private Sub menuSave()
        For Each dgvrd As DataGridViewRow In dgDestination.Rows
            Dim iCol As Column = dgvrd.Tag
            iCol.SourceCols.Clear()
            For Each dgvrs As DataGridViewRow In dgExcelSource.Rows
                Dim sCol As Column = dgvrs.Tag
                If sCol.DestinationCols.Contains(iCol) Then
                    If Not iCol.SourceCols.Contains(sCol) Then
                        iCol.SourceCols.Add(sCol)
                    End If
                End If
            Next
        Next
        If txtProcessName.Text = "" Then
            MsgBox("A process name must be specified before saving.", MsgBoxStyle.Information, gBrandName)
            txtProcessName.Focus()
            Exit Sub
        End If
        If Not mImportProcess Is Nothing Then
            If mImportProcess.Changed Then
                SetImportProcessProperties()
                Dim erMsg As String = ""
                If Not mImportProcess.SaveProcess(erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets Enabled on input controls placed directly on the form; Me.Controls holds only top-level
    ''' controls. The name box and both grids are also set by name, which reaches them wherever they
    ''' sit.
    ''' </summary>
    Private Sub EnableForm(ByVal bEnable As Boolean)

        For Each ctl As Control In Me.Controls
            If TypeOf ctl Is RadioButton _
                    Or TypeOf ctl Is CheckBox _
                    Or TypeOf ctl Is ControlsLib.DJButton _
                    Or TypeOf ctl Is Button _
                    Or TypeOf ctl Is TextBox _
                    Or TypeOf ctl Is ComboBox _
                    Or TypeOf ctl Is NumericUpDown _
                    Or TypeOf ctl Is DataGridView _
                    Or TypeOf ctl Is ControlsLib.DJTextBox _
                    Or TypeOf ctl Is ControlsLib.DJNumericUpDown _
                    Or TypeOf ctl Is ControlsLib.TGCheckBox _
                    Or TypeOf ctl Is ControlsLib.BMComboBox _
                    Or TypeOf ctl Is ControlsLib.DJWindowsDataGridView _
                    Or TypeOf ctl Is ControlsLib.DJDataGridView Then
                ctl.Enabled = bEnable
            Else
            End If
        Next
        txtProcessName.ReadOnly = Not bEnable
        dgExcelSource.Enabled = bEnable
        dgDestination.Enabled = bEnable
    End Sub
    ''' <summary>
    ''' Resets the form to defaults: import all rows, header on row 1, data from row 2, range 1 to
    ''' 1, empty grids and no links. The ignore-last count and the update radio buttons keep their
    ''' values.
    ''' </summary>
    Private Sub ClearForm()
        Me.txtProcessName.Text = ""
        txtExcelPath.Text = ""
        Me.chkImportAll.Checked = True
        Me.chkImportSpecific.Checked = False
        Me.chkIncludesHeader.Checked = True
        Me.ndEndingRow.Value = 1
        Me.ndFirstDataRow.Value = 2
        Me.ndHeaderRow.Value = 1
        Me.ndStartingRow.Value = 1
        Me.dgExcelSource.Rows.Clear()
        Me.dgDestination.Rows.Clear()
        Me.mLinkCount = 0
        Me.pnlLines.Refresh()


    End Sub
    ''' <summary>
    ''' Fills the form from mImportProcess. Destination columns are loaded first, so the saved links
    ''' exist before the file is evaluated, and the row options are set before evaluation, so the
    ''' file is sliced with the saved values. Changed is reset at the end because setting these
    ''' controls fires TextBox1_TextChanged.
    ''' </summary>
    Private Sub LoadImportProcess()
        'Load the properties
        Me.txtProcessName.Text = mImportProcess.ImportDefinitionName
        Me.txtExcelPath.Text = mImportProcess.ExcelPath
        Me.chkImportAll.Checked = mImportProcess.ChkImportAll
        Me.chkImportSpecific.Checked = mImportProcess.ChkImportSpecific
        Me.chkIncludesHeader.Checked = mImportProcess.ChkIncludesHeader
        Me.chkIgnoreLastRows.Checked = mImportProcess.CHKIgnoreLastRows
        Me.mLinkCount = 0
        Dim erMsg As String = ""
        ' A failure here leaves the remaining options unset and skips file evaluation.
        If Not LoadDestinationImportProperties(Me.mImportTypeObject, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        Me.ndEndingRow.Value = mImportProcess.NDEndingRow
        Me.ndFirstDataRow.Value = mImportProcess.NDFirstDataRow
        Me.ndHeaderRow.Value = mImportProcess.NDHeaderRow
        Me.ndStartingRow.Value = mImportProcess.NDStartingRow
        ' The saved ignore-last count is restored.
        Me.ndIgnoreLast.Value = mImportProcess.NDIgnoreLastRowCount
        Me.rdoAllowUpdate.Checked = mImportProcess.RDOAllowUpdate
        Me.rdoInsertOnly.Checked = mImportProcess.RDOInsertOnly
        Me.rdoInsertAny.Checked = mImportProcess.RDOInsertAny

        Application.DoEvents()
        'Evaluate if there's data I can use
        If Me.txtExcelPath.Text <> "" Then
            Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Me.btnEvaluate_Click(Me, System.EventArgs.Empty)
            Windows.Forms.Cursor.Current = Cursors.Default
            Application.DoEvents()
        End If
        ' The control changes above set Changed through TextBox1_TextChanged, so it is cleared to
        ' mean freshly loaded.
        mImportProcess.Changed = False
    End Sub

    ''' <summary>
    ''' Any edit of the listed inputs marks the definition as needing a save; before a definition
    ''' exists the edit is ignored.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtProcessName.TextChanged, txtExcelPath.TextChanged, ndStartingRow.ValueChanged, ndHeaderRow.ValueChanged, ndFirstDataRow.ValueChanged, ndEndingRow.ValueChanged, chkIncludesHeader.CheckedChanged, chkImportAll.CheckedChanged, chkImportSpecific.CheckedChanged, ndIgnoreLast.ValueChanged, chkIgnoreLastRows.CheckedChanged, rdoInsertOnly.CheckedChanged, rdoInsertAny.CheckedChanged, rdoAllowUpdate.CheckedChanged
        If Not mImportProcess Is Nothing Then
            mImportProcess.Changed = True
        End If


    End Sub

    ''' <summary>
    ''' CheckForChanges returning False, on Cancel, a missing name or a failed save, keeps the form
    ''' open.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Saving goes through menuSave. If changes are still unsaved, the user is asked before the
        ' form closes with OK.
        bbiSave.PerformClick()
        If Not CheckForChanges() Then Exit Sub
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Delete is offered only when a source row is selected on the lines panel.
    ''' </summary>
    Private Sub cmLines_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmLines.Opening
        If mCurrentSelection Is Nothing Then
            Me.mniDeleteSelected.Enabled = False
        Else
            Me.mniDeleteSelected.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Removes every link of the selected source row: its count comes off mLinkCount, its
    ''' DestinationCols is emptied and it is removed from each grid destination's SourceCols. The
    ''' row stays selected.
    ''' </summary>
    Private Sub mniDeleteSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniDeleteSelected.Click
        If Not Me.mImportProcess Is Nothing Then
            mLinkCount -= CType(mCurrentSelection.Tag, Column).DestinationCols.Count
            CType(mCurrentSelection.Tag, Column).DestinationCols.Clear()
            'Destination Columns don't know about the source cols
            For Each dgvr As DataGridViewRow In dgDestination.Rows
                Dim col As Column = dgvr.Tag
                If col.SourceCols.Contains(CType(mCurrentSelection.Tag, Column)) Then
                    col.SourceCols.Remove(CType(mCurrentSelection.Tag, Column))
                End If
            Next
            pnlLines.Refresh()
            Me.mImportProcess.Changed = True
        End If
    End Sub

    ''' <summary>
    ''' Removes all links on both sides and sets the link count to zero, so the next paint spaces
    ''' lanes for no links.
    ''' </summary>
    Private Sub mniClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniClearAll.Click
        If Not Me.mImportProcess Is Nothing Then
            For Each dgvr As DataGridViewRow In dgExcelSource.Rows
                CType(dgvr.Tag, Column).DestinationCols.Clear()
            Next
            mLinkCount = 0
            'Destination Columns don't know about the source cols
            For Each dgvr As DataGridViewRow In dgDestination.Rows
                Dim col As Column = dgvr.Tag
                col.SourceCols.Clear()
            Next
            mImportProcess.Changed = True
            pnlLines.Refresh()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Setting DialogResult closes the form when it was shown with ShowDialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Works like the form's Load handler, but first asks to save pending changes. Cancelling there
    ''' or in the picker leaves the current definition loaded.
    ''' </summary>
    Private Sub menuOpen()
        If CheckForChanges() Then
            'Not Changed, continue to open
            Dim frm As New frmSelectProcess(mArImportDefinitions)
            Dim er As String = ""

            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                'What did they select
                If Not frm.SelectedProcess Is Nothing Then
                    EnableForm(True)
                    If frm.SelectedProcess.ImportDefinitionID = -1 Then
                        'New
                        Me.bbiNew.PerformClick()
                    Else
                        mImportProcess = frm.SelectedProcess
                        If Not mImportProcess.Loaded Then
                            If Not mImportProcess.LoadProcess(er) Then
                                MsgBox(er, MsgBoxStyle.Exclamation, gBrandName)
                                Exit Sub
                            End If
                        End If
                        LoadImportProcess()
                    End If
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If

        End If
    End Sub
    ''' <summary>
    ''' Starts a new chart-of-accounts definition after CheckForChanges allows it. It is appended to
    ''' mArImportDefinitions so later Open dialogs list it. ClearForm and LoadImportProcess then
    ''' load the destination columns with no links; with no path, no file is evaluated. Changed is
    ''' cleared last because the control resets set it.
    ''' </summary>
    Private Sub menuNew()
        If CheckForChanges() Then

            mImportProcess = New ImportDefinition
            mImportProcess.ImportTypeEnum = Globals.ImportTypes.ChartOfAccounts
            mImportProcess.Changed = True
            mArImportDefinitions.Add(mImportProcess)
            ClearForm()
            EnableForm(True)
            LoadImportProcess()
            mImportProcess.Changed = False
        End If
    End Sub
    Private Sub bbiNew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiNew.ItemClick
        Me.menuNew()
    End Sub

    Private Sub bbiOpen_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiOpen.ItemClick
        menuOpen()
    End Sub

    Private Sub bbiSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSave.ItemClick
        menuSave()
    End Sub

    Private Sub bbiExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiExit.ItemClick

        Me.btnClose.PerformClick()

    End Sub
    ''' <summary>
    ''' Steps the progress bar through 0 to 50 and wraps: a value of 50 goes back to 0 on the next
    ''' step, so long work cycles the bar.
    ''' </summary>
    Private Sub StepPBMain()
        RepositoryItemProgressBar1.Minimum = 0
        RepositoryItemProgressBar1.Maximum = 50
        RepositoryItemProgressBar1.Step = 1
        ' EditValue is read and incremented as a number, so the bar must hold a numeric value
        ' before the first step.
        If pbMain.EditValue < RepositoryItemProgressBar1.Maximum Then
            pbMain.EditValue += 1
        Else
            pbMain.EditValue = RepositoryItemProgressBar1.Minimum
        End If
    End Sub

    Private Sub SbMainTextChanged(ByVal str As String)
        sbMain1.Text = str
    End Sub

End Class
