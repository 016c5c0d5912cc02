' Lets the user map the columns of a spreadsheet or delimited file onto the fixed destination
' columns of the Lockbox import type. The user drags rows between two grids, and a panel between
' them draws a coloured connector for each link. The constructor finds the Lockbox row in
' ImportTypes and loads or creates an ImportDefinition. It fills the destination grid from
' ImportParameters, and Evaluate fills the source grid from the chosen file. Every grid row's Tag
' holds a Column, and links live in each source Column's DestinationCols. Before a test,
' transform, save or export, that list is mirrored into the destination SourceCols.
' ResizeRedrawHandler must set each row's CenterPoint and PaintRect before painting, because
' painting and the panel's mouse hit tests both read those values.
Imports Common_Objects
Imports System.IO

Public Class frmDataMapperLockbox

    ''' <summary>
    ''' Filled from the chosen file by Evaluate. The evaluate loop stops after the first table, and
    ''' tests, transforms and the results view all read Tables(0).
    ''' </summary>
    Private mExDS As DataSet
    ''' <summary>
    ''' Tables(0) is an empty table named after the import type's table, with one string column per
    ''' import parameter. Tables("ImportParameters") holds the parameter rows. TestImport clones
    ''' Tables(0) to get the destination schema.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' ImportTypes rows limited to the Lockbox enum value; the loop in the constructor turns the
    ''' last matching row into mImportTypeObject.
    ''' </summary>
    Private mDTType As DataTable
    ''' <summary>
    ''' Width and height in pixels of the marker box drawn at the grid edge beside each row.
    ''' ResizeRedrawHandler centres the box on the row, and DrawLink fills and outlines it.
    ''' </summary>
    Private mRectWid As Integer = 6
    Private mRectHt As Integer = 16
    ''' <summary>
    ''' X position of the vertical segment of the link being drawn. Paint advances it by
    ''' mCenterIncrement after each link so that parallel links do not overlap.
    ''' </summary>
    Private mCenterX As Integer = 0
    Private mCenterIncrement As Integer = 0
    ''' <summary>
    ''' Number of links, counted by ReconcileSourcesAndDests and adjusted by the drop handlers.
    ''' Paint divides the gap between the grids by this count plus one to space the vertical
    ''' segments.
    ''' </summary>
    Private mLinkCount As Integer = 0
    Private mLineRegion As Rectangle
    Private mLineRegions As ArrayList
    ''' <summary>
    ''' Pen used for every link of the selected source row, so those links stand out over the
    ''' per-column colours.
    ''' </summary>
    Private mHighlightPen As New Pen(Drawing.Color.Blue, 2.0)
    ''' <summary>
    ''' Source grid row whose links are highlighted. Clicks in pnlLines set it, and Nothing means no
    ''' selection; the context menu enables Delete Selected only when it is set.
    ''' </summary>
    Private mCurrentSelection As DataGridViewRow
    ''' <summary>
    ''' X of the selected row's first link during the current paint. It is reset to -1 at the start
    ''' of each paint so the highlighted second pass can reuse the same positions.
    ''' </summary>
    Private mSelCenterX As Integer = 0
    ''' <summary>
    ''' Import object kept only after a successful TestImport and set to Nothing on failure.
    ''' ShowTestedData reads its DTResults, and Run Import repeats the test only while it is
    ''' Nothing.
    ''' </summary>
    Private mImport As Import
    ''' <summary>
    ''' Definition being edited. It holds DestinationCols, the row options, the name, the file path
    ''' and the Changed flag that CheckForChanges reads.
    ''' </summary>
    Private mImportProcess As ImportDefinition
    Private mImportTypeObject As ImportTypeObject
    ''' <summary>
    ''' A positive ImportProcID loads that saved definition; any other value starts a new Lockbox
    ''' definition. In both cases the process name is built from BankName. Each failed step shows
    ''' its message and returns at once, so none of the later steps run.
    ''' </summary>
    Public Sub New(ByRef dc As DataCore.Core, ImportProcID As Integer, BankName As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon

        Dim sql As String = ""


        Try

            ' Adds a 32 by 32 magenta bitmap to imgLocks, which ColArray receives when grid cells
            ' are built. Any failure here is swallowed so the form still opens.
            Dim bm As Bitmap = New Bitmap(32, 32)
            Dim g As Graphics = Graphics.FromImage(bm)

            g.FillRectangle(Brushes.Magenta, 0, 0, bm.Width, bm.Height)
            g.Dispose()

            imgLocks.Images.Add(bm)

        Catch ex As Exception

        End Try

        Dim erMsg As String = ""

        ' Selects only rows not marked deleted (IsDeleted 0 or NULL) whose ImportTypeEnum is the
        ' Lockbox value.
        sql = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum " & _
           "FROM ImportTypes " & _
           "WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & AlmeVo.xNullFunctions.iNull(Globals.ImportTypes.Lockbox, 1)
        If Not Globals.DT.SelectFillTable(sql, mDTType, erMsg, "ImportTypes") Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        ' With no Lockbox row, InsertInitialImportData runs and the same query is repeated once.
        ' If it still returns nothing, the loop below builds no ImportTypeObject.
        If mDTType.Rows.Count = 0 Then
            If Not Globals.DT.InsertInitialImportData(erMsg, False) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            sql = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum " & _
               "FROM ImportTypes " & _
               "WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & AlmeVo.xNullFunctions.iNull(Globals.ImportTypes.Lockbox, 1)
            If Not Globals.DT.SelectFillTable(sql, mDTType, erMsg, "ImportTypes") Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        End If


        ' With more than one matching row, each pass overwrites mImportTypeObject, so the last row
        ' wins.
        For Each dr As DataRow In mDTType.Select("ImportTypeEnum = " & _
                                                 AlmeVo.xNullFunctions.iNull(Globals.ImportTypes.Lockbox, 1))

            mImportTypeObject = New ImportTypeObject( _
                AlmeVo.xNullFunctions.sNull(dr("ImportTypeName"), 0), _
                AlmeVo.xNullFunctions.iNull(dr("ImportTypeID"), 0), _
                AlmeVo.xNullFunctions.sNull(dr("TableName"), 0), _
                AlmeVo.xNullFunctions.sNull(dr("IdentityField"), 0), _
                AlmeVo.xNullFunctions.iNull(dr("ImportTypeEnum"), 0))
        Next


        If ImportProcID > 0 Then
            mImportProcess = New ImportDefinition()
            mImportProcess.ImportDefinitionID = ImportProcID
            ' LoadProcess runs only when the definition does not already report itself as Loaded.
            If Not mImportProcess.Loaded AndAlso Not mImportProcess.LoadProcess(erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            mLinkCount = 0

            ' Reads the definition's DestinationCols to carry its saved links and transforms onto
            ' the freshly built destination columns.
            If Not LoadDestinationImportProperties(mImportTypeObject, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            EnableForm(True)

            ' LoadImportProcess fills the controls from the definition, loads the destination
            ' columns again and evaluates the stored file path, if any, so the saved links are
            ' drawn.
            LoadImportProcess()

            ' Set after LoadImportProcess, so it replaces the name that the definition stored.
            txtProcessName.Text = BankName & " Lockbox Import"

        Else


            ' At construction mImportProcess is still Nothing, so CheckForChanges returns True
            ' without prompting.
            If Not CheckForChanges() Then
                Exit Sub
            End If

            mImportProcess = New ImportDefinition()
            mImportProcess.ImportTypeEnum = Globals.ImportTypes.Lockbox
            ' ClearForm and the lines after it change controls whose change handlers set Changed
            ' to True. Changed is therefore reset at the end so a new, untouched definition is not
            ' treated as edited.
            ClearForm()
            mLinkCount = 0

            If Not LoadDestinationImportProperties(mImportTypeObject, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            EnableForm(True)

            txtProcessName.Text = BankName & " Lockbox Import"
            mImportProcess.Changed = False

        End If
        ' Keeps the dialog result at None until a close or cancel button sets it.
        Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub


    ''' <summary>
    ''' Reads the ID from whatever definition mImportProcess holds at the time. The import menu can
    ''' replace that object with a definition loaded from XML.
    ''' </summary>
    Public Overloads ReadOnly Property ImportDefinitionID() As Integer
        Get

            Return mImportProcess.ImportDefinitionID

        End Get
    End Property
    ''' <summary>
    ''' Hides btnPelnolixButton unless the current Windows user name, lowercased, is found in
    ''' authUsers.
    ''' </summary>
    Private Sub frmDataMapper_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        btnPelnolixButton.Visible = False

        If Common_Objects.Globals.authUsers.Contains(My.User.Name.ToLower()) Then
            btnPelnolixButton.Visible = True
        End If

    End Sub
    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' The filter order puts .xlsx first, so it is the type the dialog offers by default. Only
        ' the chosen path is copied; Evaluate reads the file.
        ofd.Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls|Comma Delimited File (*.csv)|*.csv|Text File (*.txt)|*.txt|All Files *|*.*"
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtExcelPath.Text = ofd.FileName
        End If
    End Sub
    ''' <summary>
    ''' Reads the file into a new mExDS and applies the row options to the first table. It then adds
    ''' one source row per column of that table, typed as string, not required and not unique.
    ''' Afterwards it rebinds saved links to the new rows and recomputes the marker positions.
    ''' </summary>
    Private Sub btnEvaluate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvaluate.Click

        mLinkCount = 0

        If txtExcelPath.Text.Trim = "" Then
            MsgBox("You have not entered a path to a file to evaluate.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Dim ed As Common_Objects.ExcelData = New Common_Objects.ExcelData(txtExcelPath.Text.Trim)
        Dim erMsg As String = ""

        ' Rows are cleared before the read, so a failed read leaves the source grid empty.
        dgExcelSource.Rows.Clear()

        mExDS = New DataSet()

        ' On failure the message is shown and evaluation stops.
        If Not ed.GetDataSet(mExDS, erMsg) Then
            MsgBox(erMsg)
            Return
        End If

        With dgExcelSource
            For Each tbl As DataTable In mExDS.Tables

                ' Hands the current option values and the table to the definition, which reshapes
                ' the table to match those options before its columns are listed.
                mImportProcess.ConfigureTableBasedOnOptions( _
                    chkIncludesHeader.Checked, _
                    Convert.ToInt32(ndHeaderRow.Value), _
                    Convert.ToInt32(ndFirstDataRow.Value), _
                    chkImportSpecific.Checked, _
                    Convert.ToInt32(ndStartingRow.Value), _
                    Convert.ToInt32(ndEndingRow.Value), _
                    chkIgnoreLastRows.Checked, _
                    Convert.ToInt32(ndIgnoreLast.Value), tbl)

                ' A table left with no rows by the options adds no source rows, even though it
                ' still has columns.
                If tbl.Rows.Count > 0 Then


                    For Each col As DataColumn In tbl.Columns
                        Dim gcol As New Column()

                        gcol.DataType = Globals.DataTypes.dtString
                        gcol.DisplayColumnName = tbl.TableName & ":" & col.ColumnName
                        gcol.IsRequired = False
                        ' SystemColName is the raw column name. ReconcileSourcesAndDests matches
                        ' saved links by this name, so a file whose header text changed will not
                        ' pick up the saved links.
                        gcol.SystemColName = col.ColumnName
                        gcol.TableName = tbl.TableName
                        gcol.IsUnique = False

                        Dim dgvr As DataGridViewRow = New DataGridViewRow()

                        ' Every handler in this form casts the row's Tag back to a Column, so each
                        ' grid row must carry one.
                        dgvr.Tag = gcol

                        dgvr.CreateCells(Me.dgExcelSource, gcol.ColArray(Me.imgLocks, True))

                        .Rows.Add(dgvr)
                    Next

                End If

                ' Leaves after the first table, so any further sheets or tables are ignored.
                Exit For
            Next
        End With

        ReconcileSourcesAndDests()
        ' A synthetic scroll event recomputes the source markers and repaints, so the reconciled
        ' links appear at once.
        dgExcelSource_Scroll(dgExcelSource, New System.Windows.Forms.ScrollEventArgs(ScrollEventType.First, 0))

    End Sub
    ''' <summary>
    ''' Saved SourceCols may hold Column objects from the loaded definition rather than the live
    ''' grid rows. This swaps them for the grid objects, matching by SystemColName, so identity
    ''' checks elsewhere succeed. It then makes the links agree in both directions. mLinkCount is
    ''' the total of all destination SourceCols counts; for example, sources of 1 and 2 give 3.
    ''' </summary>
    Private Sub ReconcileSourcesAndDests()

        mLinkCount = 0

        For Each col As Column In mImportProcess.DestinationCols
            mLinkCount += col.SourceCols.Count

            For Each dgvr As DataGridViewRow In dgExcelSource.Rows
                Dim scol As Column = dgvr.Tag

                For j As Integer = 0 To col.SourceCols.Count - 1
                    If DirectCast(col.SourceCols(j), Column).SystemColName = scol.SystemColName Then
                        ' Replaces the stored entry with the grid's own object and records the
                        ' reverse link, without duplicates.
                        col.SourceCols(j) = scol
                        If Not scol.DestinationCols.Contains(col) Then
                            scol.DestinationCols.Add(col)
                        End If

                    End If
                Next

                ' Every transform is bound to the grid row's Column object whose SystemColName
                ' matches its SourceColName.
                For Each trans As Transform In col.DestinationTransforms
                    trans.DestCol = col

                    If trans.SourceColName = scol.SystemColName Then
                        trans.SourceCol = scol

                    End If
                Next
            Next
        Next

        ' Second pass over the grid rows only: a link present on either side is added to the other
        ' side. For example, if source A lists destination X but X.SourceCols lacks A, then A is
        ' added to X.
        For Each dgvr As DataGridViewRow In dgExcelSource.Rows
            Dim scol As Column = dgvr.Tag

            For Each dgvr2 As DataGridViewRow In dgDestination.Rows
                Dim dcol As Column = dgvr2.Tag
                If scol.DestinationCols.Contains(dcol) AndAlso _
                    Not dcol.SourceCols.Contains(scol) Then
                    dcol.SourceCols.Add(scol)
                End If
                If dcol.SourceCols.Contains(scol) AndAlso _
                    Not scol.DestinationCols.Contains(dcol) Then
                    scol.DestinationCols.Add(dcol)
                End If

                ' Fills any transform that still has no SourceCol, using a source row whose name
                ' matches its SourceColName.
                For Each trans As Transform In dcol.DestinationTransforms
                    If trans.SourceCol Is Nothing AndAlso _
                        trans.SourceColName = scol.SystemColName Then
                        trans.SourceCol = scol
                    End If
                Next
            Next
        Next
    End Sub
    ''' <summary>
    ''' Maps a DataColumn's .NET type to the app's data types. String, Int32, Boolean and DateTime
    ''' map directly, and any other type, such as Double, becomes dtString.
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

    ''' <summary>
    ''' Turns any exception from the Lockbox loader into an error message and a False result, so
    ''' callers only test the return value.
    ''' </summary>
    Private Function LoadDestinationImportProperties(ByVal impType As ImportTypeObject, ByRef erMsg As String) As Boolean
        Try
            Return LoadLockboxDestinationImportProperties(impType, erMsg)
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds mDS and the destination grid from the ImportParameters rows of the import type,
    ''' making one Column per row. Links and transforms are carried over from the current
    ''' definition's column with the same SystemColName. DestinationCols is then replaced with the
    ''' new list, which also holds hidden columns. Returns False with erMsg set on any failure.
    ''' </summary>
    Private Function LoadLockboxDestinationImportProperties(ByVal impType As ImportTypeObject, ByRef erMsg As String) As Boolean


        Try
            Dim DestCols As ArrayList = New ArrayList()

            dgDestination.Rows.Clear()

            Dim sql As String = ""

            mDS = New DataSet()
            Dim dt As New DataTable()

            ' This empty table is added first so it is Tables(0), and SelectFill then adds
            ' ImportParameters as a separate table.
            dt.TableName = impType.TableName
            mDS.Tables.Add(dt)

            sql = "SELECT * FROM ImportParameters WHERE ImportTypeID = " & impType.ImportTypeID

            If Not Globals.DT.SelectFill(sql, "ImportParameters", mDS, erMsg) Then
                Return False
            End If

            For Each dr As DataRow In mDS.Tables("ImportParameters").Rows

                Dim col As Column = New Column()

                col.DataType = AlmeVo.xNullFunctions.iNull(dr("DataType"), 0)
                col.TableName = mDS.Tables(0).TableName
                col.SystemColName = AlmeVo.xNullFunctions.sNull(dr("ImportColumnName"), 0)
                col.DisplayColumnName = AlmeVo.xNullFunctions.sNull(dr("ImportColDisplayName"), 0)
                col.DisplayOrder = AlmeVo.xNullFunctions.iNull(dr("DisplayOrder"), 0)
                col.IsRequired = AlmeVo.xNullFunctions.bNull(dr("IsRequired"), 0)
                col.IsUnique = AlmeVo.xNullFunctions.bNull(dr("IsUnique"), 0)
                col.IsHidden = AlmeVo.xNullFunctions.bNull(dr("IsHidden"), 0)
                col.IsCombo = AlmeVo.xNullFunctions.bNull(dr("IsCombo"), 0)
                col.IsIdentity = AlmeVo.xNullFunctions.bNull(dr("IsIdentity"), 0)
                col.IsSecondaryKey = AlmeVo.xNullFunctions.bNull(dr("IsSecondaryKey"), 0)
                ' Assigned as read, so a database NULL reaches the Column unchanged.
                col.DefaultNullValue = dr("DefaultNullValue")
                col.AllowComboAdd = AlmeVo.xNullFunctions.bNull(dr("AllowComboAdd"), 0)
                col.ComboTableName = AlmeVo.xNullFunctions.sNull(dr("ComboTable"), 0)
                col.IsLinkTable = AlmeVo.xNullFunctions.bNull(dr("IsLinkField"), 0)
                col.LinkTableName = AlmeVo.xNullFunctions.sNull(dr("LinkTableName"), 0)
                col.LinkTableMyKeyField = AlmeVo.xNullFunctions.sNull(dr("LinkTableKeyName"), 0)
                col.LinkTableForeignKeyField = AlmeVo.xNullFunctions.sNull(dr("LinkTableFKName"), 0)
                col.ComboTableIDField = AlmeVo.xNullFunctions.sNull(dr("ComboTableIDField"), 0)
                col.ComboTableDataField = AlmeVo.xNullFunctions.sNull(dr("ComboTableDataField"), 0)

                ' Hidden parameters get no grid row and so can never be linked, but they still go
                ' into DestCols and get a column in the schema table.
                If Not col.IsHidden Then
                    Dim dgvr As DataGridViewRow = New DataGridViewRow()

                    dgvr.Tag = col

                    dgvr.CreateCells(dgDestination, col.ColArray(imgLocks, True))

                    dgDestination.Rows.Add(dgvr)

                    ' Cells 2, 3 and 4 follow the layout ColArray builds. Cell 4 is the one
                    ' dgDestination_CellMouseDown treats as the transform button.
                    dgvr.Cells(2).ToolTipText = IIf(col.IsRequired, "Required Field", "")
                    dgvr.Cells(3).ToolTipText = IIf(col.IsUnique, "Unique Field", "")
                    dgvr.Cells(4).ToolTipText = "Data Transform"
                End If

                DestCols.Add(col)
                ' Reads the old DestinationCols, because the list is replaced only after this loop
                ' ends. Only the first column with a matching name is used.
                For Each coli As Column In mImportProcess.DestinationCols
                    If coli.SystemColName = col.SystemColName Then
                        For Each scol As Column In coli.SourceCols
                            col.SourceCols.Add(scol)
                        Next

                        ' The new column takes the existing transform collection and output
                        ' setting, so transforms configured earlier survive a reload.
                        col.DestinationTransforms = coli.DestinationTransforms
                        col.TransformCompleteOutput = coli.TransformCompleteOutput
                        Exit For

                    End If
                Next

                ' Two parameters with the same column name produce only one schema column.
                If Not dt.Columns.Contains(col.SystemColName) Then
                    dt.Columns.Add(col.SystemColName, GetType(System.String))
                End If

            Next

            mImportProcess.DestinationCols = DestCols

            ' Marker positions for the destination rows are computed before reconciling, so any
            ' redraw already has coordinates.
            dgExcelSource_Scroll(dgDestination, New System.Windows.Forms.ScrollEventArgs(ScrollEventType.First, 0))

            ReconcileSourcesAndDests()

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True

    End Function

#Region "Line Drawing"
    ''' <summary>
    ''' A left click first checks each source row's marker box and its line hit boxes, then each
    ''' destination row's. A hit on the destination side selects the first source row linked to that
    ''' column. A click on nothing clears the selection. The hit boxes come from the last paint, so
    ''' the test always matches the lines on screen.
    ''' </summary>
    Private Sub pnlLines_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlLines.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            For Each dgvr As DataGridViewRow In dgExcelSource.Rows
                Dim col As Column = dgvr.Tag
                Dim aRect As Rectangle = col.PaintRect
                If aRect.Contains(e.X, e.Y) Then
                    mCurrentSelection = dgvr
                    pnlLines.Refresh()
                    Return
                Else
                    For Each cRect As Rectangle In col.LineRects
                        If cRect.Contains(e.X, e.Y) Then
                            mCurrentSelection = dgvr
                            pnlLines.Refresh()
                            Return
                        End If
                    Next
                End If
            Next
            For Each dgvr As DataGridViewRow In dgDestination.Rows
                Dim col As Column = dgvr.Tag
                Dim aRect As Rectangle = col.PaintRect
                If aRect.Contains(e.X, e.Y) Then
                    For Each srcDgvr As DataGridViewRow In dgExcelSource.Rows
                        If DirectCast(srcDgvr.Tag, Column).DestinationCols.Contains(col) Then
                            mCurrentSelection = srcDgvr
                            pnlLines.Refresh()
                            Return

                        End If
                    Next
                Else
                    For Each cRect As Rectangle In col.LineRects
                        If cRect.Contains(e.X, e.Y) Then
                            For Each srcDgvr As DataGridViewRow In dgExcelSource.Rows
                                If DirectCast(srcDgvr.Tag, Column).DestinationCols.Contains(col) Then
                                    mCurrentSelection = srcDgvr
                                    pnlLines.Refresh()
                                    Return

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
    ''' <summary>
    ''' Clears every hit box and computes the spacing. It then draws each link of every visible
    ''' source row, and finally redraws the selected row's links on top with the highlight pen.
    ''' </summary>
    Private Sub pnlLines_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlLines.Paint

        For Each dgvrClr As DataGridViewRow In dgExcelSource.Rows
            DirectCast(dgvrClr.Tag, Column).LineRects.Clear()
        Next
        For Each dgvrClr As DataGridViewRow In dgDestination.Rows
            DirectCast(dgvrClr.Tag, Column).LineRects.Clear()
        Next
        If dgExcelSource.Rows.Count = 0 Then Return
        mLineRegion = New Rectangle(dgExcelSource.Right, dgExcelSource.Top, dgDestination.Left - dgExcelSource.Right, dgExcelSource.Height + mRectHt)
        ' For example, a 200 pixel gap with 3 links gives 200 / 4 = 50 pixels per step. With no
        ' links, Max makes the divisor 2, so one link would sit halfway across.
        mCenterIncrement = (dgDestination.Left - dgExcelSource.Right) / Math.Max(mLinkCount + 1, 2)
        ' The first vertical segment sits one step plus one marker width to the right of the
        ' source grid.
        mCenterX = dgExcelSource.Right + mCenterIncrement + mRectWid
        ' -1 tells DrawLink that the selected row's first link has not yet been drawn in this
        ' paint.
        mSelCenterX = -1

        For Each dgvr As DataGridViewRow In dgExcelSource.Rows
            ' Hidden rows draw nothing, so their hit boxes stay empty and clicks cannot select
            ' them.
            If Not dgvr.Visible Then Continue For
            For Each dgvr2 As DataGridViewRow In dgDestination.Rows
                If Not DirectCast(dgvr.Tag, Column).DestinationCols.Contains(dgvr2.Tag) Then Continue For
                DrawLink(e.Graphics, dgvr, dgvr2, dgvr.Tag)
                mCenterX += mCenterIncrement
            Next
        Next


        If Not mCurrentSelection Is Nothing Then
            ' In the first pass the selected row's links were drawn one after another in
            ' destination-row order, and this pass uses the same order. Starting from mSelCenterX
            ' therefore puts each highlighted line exactly over its plain one. If the selected row
            ' was hidden, mSelCenterX is still -1, so DrawLink draws straight lines instead.
            mCenterX = mSelCenterX
            For Each dgvr2 As DataGridViewRow In dgDestination.Rows
                If Not DirectCast(mCurrentSelection.Tag, Column).DestinationCols.Contains(dgvr2.Tag) Then Continue For
                DrawLink(e.Graphics, mCurrentSelection, dgvr2, dgvr2.Tag)
                mCenterX += mCenterIncrement
            Next
        End If

    End Sub


    ''' <summary>
    ''' Draws one link as an elbow: horizontal from the source marker to mCenterX, vertical to the
    ''' destination row's height, then horizontal into the destination marker. Each segment also
    ''' goes into col.LineRects as a 4 pixel thick hit box. When mCenterX is not positive, a single
    ''' straight line is drawn. Both marker boxes are filled and outlined last so they sit above the
    ''' lines.
    ''' </summary>
    Private Sub DrawLink(ByVal g As Graphics, _
                         ByVal srcDGVR As DataGridViewRow, _
                         ByVal destDGVR As DataGridViewRow, _
                         ByRef col As Column)

        Dim srcCol As Column = srcDGVR.Tag
        Dim destCol As Column = destDGVR.Tag
        ' A source column gets its pen and brush from GetNextColor on its first draw and keeps
        ' them, so its colour stays the same across repaints.
        If srcCol.DrawPen Is Nothing Then Globals.GetNextColor(srcCol.DrawPen, srcCol.FillBrush)
        Dim pen As Pen = srcCol.DrawPen

        Dim b As Brush = srcCol.FillBrush

        If srcDGVR Is mCurrentSelection Then
            pen = mHighlightPen
            ' Records the x of only the first highlighted link drawn in this paint; later links of
            ' the same row leave it unchanged.
            If mSelCenterX < 0 Then mSelCenterX = mCenterX
        End If

        If mCenterX > 0 Then
            g.DrawLine(pen, srcCol.CenterPoint, New Point(mCenterX, srcCol.CenterPoint.Y))
            ' For example, a source centre at (100, 50) with mCenterX 160 gives a hit box at x
            ' 100, y 48, 60 wide and 4 high.
            col.LineRects.Add(New Rectangle(srcCol.CenterPoint.X, srcCol.CenterPoint.Y - 2, mCenterX - srcCol.CenterPoint.X, 4))
            g.DrawLine(pen, New Point(mCenterX, srcCol.CenterPoint.Y), New Point(mCenterX, destCol.CenterPoint.Y))
            ' Min and Abs let the box cover the vertical segment whether the destination sits
            ' above or below the source.
            col.LineRects.Add(New Rectangle(mCenterX - 2, Math.Min(srcCol.CenterPoint.Y, destCol.CenterPoint.Y), 4, Math.Abs(destCol.CenterPoint.Y - srcCol.CenterPoint.Y)))
            g.DrawLine(pen, New Point(mCenterX, destCol.CenterPoint.Y), destCol.CenterPoint)
            col.LineRects.Add(New Rectangle(mCenterX, destCol.CenterPoint.Y - 2, destCol.CenterPoint.X - mCenterX, 4))
        Else
            g.DrawLine(pen, srcCol.CenterPoint, destCol.CenterPoint)
            col.LineRects.Add(New Rectangle(srcCol.CenterPoint.X, srcCol.CenterPoint.Y - 2, destCol.CenterPoint.X - srcCol.CenterPoint.X, 4))
        End If

        g.FillRectangle(b, srcCol.PaintRect)
        g.DrawRectangle(pen, srcCol.PaintRect)
        g.FillRectangle(b, destCol.PaintRect)
        g.DrawRectangle(pen, destCol.PaintRect)

    End Sub
    ''' <summary>
    ''' A left press on a destination row selects its first cell and starts a drag that carries that
    ''' row. dgExcelSource_DragDrop receives it.
    ''' </summary>
    Private Sub dgDestination_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgDestination.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim ht As DataGridView.HitTestInfo = dgDestination.HitTest(e.X, e.Y)

            If ht.RowIndex >= 0 Then
                dgDestination.Rows(ht.RowIndex).Cells(0).Selected = True
                If dgDestination.SelectedRows.Count > 0 Then
                    dgDestination.DoDragDrop(dgDestination.SelectedRows(0), DragDropEffects.All)
                End If
            End If
        End If

    End Sub


#End Region


    ''' <summary>
    ''' Shared by both grids and also called directly with a synthetic event after loading. It
    ''' recomputes marker positions for the grid that scrolled. Hiding and showing the destination
    ''' grid forces it to redraw, and focus returns to it.
    ''' </summary>
    Private Sub dgExcelSource_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgExcelSource.Scroll, dgDestination.Scroll
        ResizeRedrawHandler(sender)

        dgDestination.Hide()
        dgDestination.Show()
        dgDestination.Focus()
    End Sub
    ''' <summary>
    ''' Sets CenterPoint and PaintRect for every row of the given grid. Rows scrolled off the top
    ''' are pinned to the header band, and rows past the visible area are pinned just below the
    ''' grid's bottom edge. The rows in between are stacked downward from the header by their own
    ''' heights.
    ''' </summary>
    Private Sub ResizeRedrawHandler(ByVal sender As DataGridView)
        With sender
            Dim yOrigin As Integer = .ColumnHeadersHeight + .Top
            Dim firstNonHdrRowIndex As Integer = 0
            Dim firstBlankRowIndex As Integer = 0
            firstNonHdrRowIndex = .FirstDisplayedScrollingRowIndex
            ' Assumes 22 pixel rows. For example, Height 300, header 24 and first displayed row 5
            ' give 5 + 276 / 22 = 17.55, which CInt rounds to 18; rows 5 to 17 are then stacked.
            firstBlankRowIndex = CInt(firstNonHdrRowIndex + (.Height - .ColumnHeadersHeight) / 22)


            Dim xAxis As Integer = 0
            ' Destination markers sit one marker width left of the destination grid; source
            ' markers start at the source grid's right edge. Any other grid leaves xAxis at 0.
            If sender Is dgDestination Then
                xAxis = dgDestination.Left - mRectWid
            ElseIf sender Is dgExcelSource Then
                xAxis = .Right
            End If

            For i As Integer = 0 To .Rows.Count - 1
                Dim dgvr As DataGridViewRow = .Rows(i)
                Dim col As Column = dgvr.Tag

                If i < firstNonHdrRowIndex Then
                    ' With mRectWid 6 the centre is xAxis + 3 and the box starts back at xAxis, 6
                    ' wide and 16 tall, centred on the row's y.
                    col.CenterPoint = New Point((xAxis + mRectWid / 2), (.Top + .ColumnHeadersHeight / 2))
                    col.PaintRect = New Rectangle((col.CenterPoint.X - mRectWid / 2), (col.CenterPoint.Y - mRectHt / 2), mRectWid, mRectHt)
                ElseIf i >= firstBlankRowIndex Then
                    col.CenterPoint = New Point((xAxis + mRectWid / 2), (.Bottom + dgvr.Height / 2))
                    col.PaintRect = New Rectangle((col.CenterPoint.X - mRectWid / 2), (col.CenterPoint.Y - mRectHt / 2), mRectWid, mRectHt)
                Else
                    col.CenterPoint = New Point((xAxis + mRectWid / 2), (yOrigin + (dgvr.Height / 2)))
                    col.PaintRect = New Rectangle((col.CenterPoint.X - mRectWid / 2), (col.CenterPoint.Y - mRectHt / 2), mRectWid, mRectHt)
                    ' Only the displayed rows advance the stacking origin, so pinned rows do not
                    ' push the visible ones down.
                    yOrigin += dgvr.Height
                End If
            Next
        End With
        ' Repaints the whole form, including the line panel, with the new positions.
        Me.Refresh()
    End Sub
    Private Sub frmDataMapperLockbox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

    End Sub

    ''' <summary>
    ''' Both grids can move or resize with the form, so both sets of positions are recomputed before
    ''' the panel repaints.
    ''' </summary>
    Private Sub frmDataMapper_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ResizeRedrawHandler(dgExcelSource)
        ResizeRedrawHandler(dgDestination)
        pnlLines.Refresh()
    End Sub

    ''' <summary>
    ''' Receives a destination row dragged from dgDestination, since DragOver rejects this grid's
    ''' own rows. In this handler destCol holds the source row's Column and srcCol holds the dragged
    ''' destination Column. A drop toggles the link: it adds the link if absent and removes it if
    ''' present, and mLinkCount follows.
    ''' </summary>
    Private Sub dgExcelSource_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgExcelSource.DragDrop
        Try
            If e.Data.GetDataPresent(GetType(System.Windows.Forms.DataGridViewRow)) Then
                Dim clientPoint As Point = dgExcelSource.PointToClient(New Point(e.X, e.Y))
                Dim ht As DataGridView.HitTestInfo = dgExcelSource.HitTest(clientPoint.X, clientPoint.Y)
                Dim dgvr As DataGridViewRow = Nothing

                If ht.RowIndex >= 0 Then
                    Dim dgvrSrc As DataGridViewRow = DirectCast(e.Data.GetData(GetType(System.Windows.Forms.DataGridViewRow)), DataGridViewRow)
                    Dim srcCol As Column = dgvrSrc.Tag

                    dgvr = dgExcelSource.Rows(ht.RowIndex)

                    Dim destCol As Column = dgvr.Tag
                    If Not destCol.DestinationCols.Contains(srcCol) Then
                        destCol.DestinationCols.Add(srcCol)
                        mLinkCount += 1
                    Else
                        destCol.DestinationCols.Remove(srcCol)
                        mLinkCount -= 1
                    End If
                    destCol.SetColor()
                    pnlLines.Refresh()
                    mImportProcess.Changed = True
                End If

            End If
            ' Changed is set even when the drop misses every row.
            mImportProcess.Changed = True
            Me.Refresh()
        Catch ee As Exception
            MsgBox(ee.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Refuses rows from this same grid and refuses drops when no row is displayed. When the
    ''' pointer is over the header of a scrolled grid, it selects the row just above the first
    ''' displayed one before hit testing again. Move is offered only over a row with a selection;
    ''' elsewhere Effect is not set here.
    ''' </summary>
    Private Sub dgExcelSource_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgExcelSource.DragOver

        If e.Data.GetDataPresent(GetType(System.Windows.Forms.DataGridViewRow)) Then
            Dim dgvril As DataGridViewRow = DirectCast(e.Data.GetData(GetType(System.Windows.Forms.DataGridViewRow)), DataGridViewRow)
            If dgExcelSource.Rows.Contains(dgvril) Then
                e.Effect = DragDropEffects.None
                Return

            End If
            Dim clientPoint As Point = dgExcelSource.PointToClient(New Point(e.X, e.Y))
            Dim ht As DataGridView.HitTestInfo = dgExcelSource.HitTest(clientPoint.X, clientPoint.Y)

            If dgExcelSource.FirstDisplayedScrollingRowIndex < 0 Then
                e.Effect = DragDropEffects.None
                Return
            End If
            Dim currentDgvr As DataGridViewRow = dgExcelSource.Rows(dgExcelSource.FirstDisplayedScrollingRowIndex)

            If ht.RowIndex = dgExcelSource.FirstDisplayedScrollingRowIndex Then
                currentDgvr.Cells(0).Selected = True
            ElseIf ht.RowIndex < 0 AndAlso clientPoint.Y <= dgExcelSource.ColumnHeadersHeight AndAlso dgExcelSource.FirstDisplayedScrollingRowIndex > 0 Then

                currentDgvr = dgExcelSource.Rows(dgExcelSource.FirstDisplayedScrollingRowIndex - 1)
                currentDgvr.Cells(0).Selected = True
                ht = dgExcelSource.HitTest(clientPoint.X, clientPoint.Y)
            End If

            If ht.RowIndex >= 0 Then
                dgExcelSource.Rows(ht.RowIndex).Cells(0).Selected = True
                If dgExcelSource.SelectedRows.Count > 0 Then
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' A left press on a source row selects it and starts a drag carrying that row;
    ''' dgDestination_DragDrop receives it.
    ''' </summary>
    Private Sub dgExcelSource_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgExcelSource.MouseDown

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim ht As DataGridView.HitTestInfo = dgExcelSource.HitTest(e.X, e.Y)

            If ht.RowIndex >= 0 Then
                Dim dgvr As DataGridViewRow = dgExcelSource.Rows(ht.RowIndex)
                dgvr.Cells(0).Selected = True
                If dgExcelSource.SelectedRows.Count > 0 Then
                    dgExcelSource.DoDragDrop(dgExcelSource.SelectedRows(0), DragDropEffects.All)

                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Links the dragged source column to the destination row currently selected, which DragOver
    ''' selected under the pointer. This drop only adds a link, and an existing link is left alone.
    ''' </summary>
    Private Sub dgDestination_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgDestination.DragDrop
        Try
            If e.Data.GetDataPresent(GetType(System.Windows.Forms.DataGridViewRow)) Then
                Dim clientPoint As Point = dgDestination.PointToClient(New Point(e.X, e.Y))
                Dim ht As DataGridView.HitTestInfo = dgDestination.HitTest(clientPoint.X, clientPoint.Y)

                If ht.RowIndex >= 0 Then
                    Dim dgvrSrc As DataGridViewRow = DirectCast(e.Data.GetData(GetType(System.Windows.Forms.DataGridViewRow)), DataGridViewRow)
                    Dim srcCol As Column = dgvrSrc.Tag

                    If Not srcCol.DestinationCols.Contains(dgDestination.SelectedRows(0).Tag) Then
                        srcCol.DestinationCols.Add(dgDestination.SelectedRows(0).Tag)
                        mLinkCount += 1
                    End If
                    srcCol.SetColor()
                End If
            End If
            mImportProcess.Changed = True
            Me.Refresh()
        Catch ee As Exception
            MsgBox(ee.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Same checks as the source grid's DragOver. The effect finally offered over a selected row is
    ''' Move.
    ''' </summary>
    Private Sub dgDestination_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgDestination.DragOver

        If e.Data.GetDataPresent(GetType(System.Windows.Forms.DataGridViewRow)) Then
            Dim dgvril As DataGridViewRow = DirectCast(e.Data.GetData(GetType(System.Windows.Forms.DataGridViewRow)), DataGridViewRow)
            If dgDestination.Rows.Contains(dgvril) Then
                e.Effect = DragDropEffects.None
                Return

            End If
            Dim clientPoint As Point = dgDestination.PointToClient(New Point(e.X, e.Y))
            Dim ht As DataGridView.HitTestInfo = dgDestination.HitTest(clientPoint.X, clientPoint.Y)

            If dgDestination.FirstDisplayedScrollingRowIndex < 0 Then
                e.Effect = DragDropEffects.None
                Return
            End If
            Dim currentDgvr As DataGridViewRow = dgDestination.Rows(dgDestination.FirstDisplayedScrollingRowIndex)

            If ht.RowIndex = dgDestination.FirstDisplayedScrollingRowIndex Then
                currentDgvr.Cells(0).Selected = True
            ElseIf ht.RowIndex < 0 AndAlso clientPoint.Y <= dgDestination.ColumnHeadersHeight AndAlso dgDestination.FirstDisplayedScrollingRowIndex > 0 Then

                currentDgvr = dgDestination.Rows(dgDestination.FirstDisplayedScrollingRowIndex - 1)
                currentDgvr.Cells(0).Selected = True
                ht = dgDestination.HitTest(clientPoint.X, clientPoint.Y)
            End If

            If ht.RowIndex >= 0 Then
                dgDestination.Rows(ht.RowIndex).Cells(0).Selected = True
                If dgDestination.SelectedRows.Count > 0 Then
                    e.Effect = DragDropEffects.Link
                    e.Effect = DragDropEffects.Move
                Else
                    e.Effect = DragDropEffects.None
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Sorting changes the row order, so marker positions must be recomputed for that grid.
    ''' </summary>
    Private Sub dgExcelSource_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgExcelSource.Sorted, dgDestination.Sorted
        ResizeRedrawHandler(sender)
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Dim erMsg As String = ""
        ' DoEvents lets the wait cursor appear before the test blocks the UI thread.
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Application.DoEvents()
        If Not TestImport(erMsg) Then
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Application.DoEvents()
            ' An empty message means TestImport has already shown its own message, as the
            ' required-column check does.
            If erMsg = "" Then Return
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Application.DoEvents()
            If MsgBox("Test Succeeded, would you like to see the results?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Success") = MsgBoxResult.Yes Then
                ShowTestedData()
            End If
            Return
        End If
    End Sub

#Region "Test"
    ''' <summary>
    ''' Checks that every required destination row has at least one linked source and stops at the
    ''' first that does not. It rebuilds each destination's SourceCols from the source-side links,
    ''' copies the source table and runs the import as a test. mImport is kept only when the test
    ''' succeeds.
    ''' </summary>
    Private Function TestImport(ByRef erMsg As String) As Boolean
        Try
            mImport = New Import(Globals.gCore)
            mImport.ImportProc = mImportProcess
            For Each dgvr As DataGridViewRow In dgDestination.Rows
                Dim destCol As Column = dgvr.Tag
                ' Only grid rows are checked, so required parameters that are hidden are not part
                ' of this check.
                If destCol.IsRequired Then
                    Dim destColDefined As Boolean = False


                    For Each srcDgvr As DataGridViewRow In dgExcelSource.Rows
                        If DirectCast(srcDgvr.Tag, Column).DestinationCols.Contains(destCol) Then
                            destColDefined = True
                            Exit For
                        End If
                    Next
                    If Not destColDefined Then
                        MsgBox("A source must be specified for all required columns." & vbNewLine & _
                            "The destination column '" & destCol.DisplayColumnName & "' has no source specified.", _
                            MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        mImport = Nothing
                        Return False
                    End If
                End If
            Next

            For Each dgvr As DataGridViewRow In dgDestination.Rows
                Dim destCol As Column = dgvr.Tag

                ' SourceCols is rebuilt from scratch in source-grid order, with DestinationCols as
                ' the authority, so stale entries from loading or deletions are dropped.
                destCol.SourceCols.Clear()
                For Each srcDgvr As DataGridViewRow In dgExcelSource.Rows
                    Dim srcCol As Column = srcDgvr.Tag
                    If srcCol.DestinationCols.Contains(destCol) AndAlso _
                        Not destCol.SourceCols.Contains(srcCol) Then
                        destCol.SourceCols.Add(srcCol)
                    End If

                Next
            Next

            ' The clone keeps the destination schema built from ImportParameters but contains no
            ' rows.
            Dim dtDest As DataTable = mDS.Tables(0).Clone()
            ' Evaluating already named the columns from the header row and dropped the rows above
            ' the first data row in mExDS.Tables(0), so only the row range and the ignore-last-rows
            ' options are applied here, to a copy. Clone gives the destination schema with no rows.
            Dim dtSource As DataTable = mExDS.Tables(0).Copy()
            mImportProcess.ConfigureTableBasedOnOptions( _
                False, _
                Convert.ToInt32(ndHeaderRow.Value), _
                1, _
                chkImportSpecific.Checked, _
                Convert.ToInt32(ndStartingRow.Value), _
                Convert.ToInt32(ndEndingRow.Value), _
                chkIgnoreLastRows.Checked, _
                Convert.ToInt32(ndIgnoreLast.Value), dtSource)

            ' Only a True result keeps mImport, whose DTResults ShowTestedData then displays.
            If Not mImport.TestImport(mImportProcess.DestinationCols, dtDest, dtSource, erMsg, mImportProcess, False, 0) Then
                erMsg = "Test Failed: " & erMsg
                mImport = Nothing
                Return False
            Else
                Return True
            End If

        Catch ex As Exception
            erMsg = ex.Message
            mImport = Nothing
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Passes the destination columns, all source Columns in grid order, the test results and the
    ''' row option values. It passes mExDS.Tables(0) itself rather than the filtered copy the test
    ''' used. It is called only after TestImport succeeds, so mImport is set.
    ''' </summary>
    Private Sub ShowTestedData()
        Dim importedCols As ArrayList = New ArrayList()

        For Each dgvri As DataGridViewRow In dgExcelSource.Rows
            importedCols.Add(dgvri.Tag)
        Next

        Dim frmSTD As frmShowTestData = New frmShowTestData( _
            mImportProcess.DestinationCols, importedCols, mImport.DTResults, mExDS.Tables(0), chkImportSpecific.Checked, _
            Convert.ToInt32(ndStartingRow.Value), Convert.ToInt32(ndEndingRow.Value), chkIgnoreLastRows.Checked, _
            Convert.ToInt32(ndIgnoreLast.Value), mImport)

        frmSTD.ShowDialog()
    End Sub

#End Region

    Private Sub dgDestination_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgDestination.CellMouseDown

        ' Only a left press on column 4 of a real row opens the transform dialog.
        If e.ColumnIndex = 4 And e.Button = Windows.Forms.MouseButtons.Left AndAlso e.RowIndex >= 0 Then

            Dim col As Column = dgDestination.Rows(e.RowIndex).Tag
            ' SourceCols is rebuilt from the source-side links so the dialog sees the current
            ' links. With none, no transform can be configured.
            col.SourceCols.Clear()
            For Each dgvri As DataGridViewRow In dgExcelSource.Rows
                Dim scol As Column = dgvri.Tag
                If scol.DestinationCols.Contains(col) AndAlso _
                    Not col.SourceCols.Contains(scol) Then
                    col.SourceCols.Add(scol)
                End If
            Next

            If col.SourceCols.Count = 0 Then
                MsgBox("A source column must be specified before a data transform can be configured.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            ' The dialog gets the column and the evaluated source table, which must already exist
            ' from Evaluate.
            Dim f As frmTransform = New frmTransform(col, mExDS.Tables(0))
            If f.ShowDialog = Windows.Forms.DialogResult.OK Then
                col = f.Col
                mImportProcess.Changed = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' With a header, the first data row follows it; for example, header row 3 gives first data row
    ''' 4. Without a header, data starts at the header row's number, so 3 stays 3.
    ''' </summary>
    Private Sub chkIncludesHeader_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIncludesHeader.CheckedChanged

        If chkIncludesHeader.Checked Then
            ndHeaderRow.Enabled = True
            ndFirstDataRow.Value = ndHeaderRow.Value + 1
        Else
            ndHeaderRow.Enabled = False
            ndFirstDataRow.Value = ndHeaderRow.Value
        End If

    End Sub

    ''' <summary>
    ''' Keeps exactly one of the two range options checked. Setting the other box raises its
    ''' handler, which finds the pair consistent and changes nothing, so the calls do not loop.
    ''' </summary>
    Private Sub chkImportSpecific_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkImportSpecific.CheckedChanged

        If chkImportSpecific.Checked Then
            If chkImportAll.Checked Then chkImportAll.Checked = False
            ndStartingRow.Enabled = True
            ndEndingRow.Enabled = True
        Else
            If Not chkImportAll.Checked Then
                chkImportAll.Checked = True
            End If

            ndStartingRow.Enabled = False
            ndEndingRow.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' Mirror of chkImportSpecific_CheckedChanged: checking Import All clears Specific, and
    ''' unchecking it turns Specific back on.
    ''' </summary>
    Private Sub chkImportAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImportAll.CheckedChanged

        If chkImportAll.Checked Then
            If chkImportSpecific.Checked Then
                chkImportSpecific.Checked = False
            End If
        ElseIf Not chkImportSpecific.Checked Then
            chkImportSpecific.Checked = True
        End If
    End Sub

    Private Sub btnRunImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunImport.Click
        Dim erMsg As String = ""

        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        Application.DoEvents()
        ' The test is repeated only when no earlier successful test is held in mImport.
        If mImport Is Nothing Then
            If Not TestImport(erMsg) Then
                System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                Application.DoEvents()
                MsgBox("The import process cannot continue, please run the test operation first to check for issues.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
        End If


        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Returns True when the caller may go on and False when it should stop. With no definition or
    ''' no unsaved changes, the result stays No and no prompt appears. Yes needs a process name,
    ''' then copies the control values and saves; a failed save returns False. Cancel returns False.
    ''' </summary>
    Private Function CheckForChanges() As Boolean


        If Not mImportProcess Is Nothing Then
            Dim result As MsgBoxResult = MsgBoxResult.No

            If mImportProcess.Changed Then
                result = MsgBox("Do you wish to save your changes to this process.", MsgBoxStyle.YesNoCancel, "Save")
            End If
            Select Case result
                Case MsgBoxResult.Yes
                    If txtProcessName.Text = "" Then
                        MsgBox("A process name must be specified before saving.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        txtProcessName.Focus()
                        Return False
                    End If
                    SetImportProcessProperties()


                    Dim erMsg As String = ""

                    If Not mImportProcess.SaveProcess(erMsg) Then
                        MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Return False
                    Else
                        Return True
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
    ''' Copies every option control, the name, the path and the import type into the definition. It
    ''' must run before any save or export, or the stored values would be stale.
    ''' </summary>
    Private Sub SetImportProcessProperties()
        mImportProcess.ChkImportAll = chkImportAll.Checked
        mImportProcess.ChkImportSpecific = chkImportSpecific.Checked
        mImportProcess.ChkIncludesHeader = chkIncludesHeader.Checked
        mImportProcess.CHKIgnoreLastRows = chkIgnoreLastRows.Checked
        mImportProcess.ImportDefinitionName = txtProcessName.Text
        mImportProcess.ExcelPath = txtExcelPath.Text

        mImportProcess.ImportTypeID = mImportTypeObject.ImportTypeID
        mImportProcess.ImportTypeEnum = mImportTypeObject.ImportTypeEnum

        mImportProcess.NDEndingRow = Convert.ToInt32(ndEndingRow.Value)
        mImportProcess.NDFirstDataRow = Convert.ToInt32(ndFirstDataRow.Value)
        mImportProcess.NDHeaderRow = Convert.ToInt32(ndHeaderRow.Value)
        mImportProcess.NDStartingRow = Convert.ToInt32(ndStartingRow.Value)
        mImportProcess.NDIgnoreLastRowCount = Convert.ToInt32(ndIgnoreLast.Value)

    End Sub
    ''' <summary>
    ''' Rebuilds each destination's SourceCols from the source-side links, so the saved definition
    ''' matches the lines on screen. It then requires a process name before saving.
    ''' </summary>
    Private Sub menuSave()
        For Each dgvr As DataGridViewRow In dgDestination.Rows
            Dim col As Column = dgvr.Tag
            col.SourceCols.Clear()
            For Each srcDgvr As DataGridViewRow In dgExcelSource.Rows
                Dim srcCol As Column = srcDgvr.Tag
                If srcCol.DestinationCols.Contains(col) AndAlso _
                    Not col.SourceCols.Contains(srcCol) Then
                    col.SourceCols.Add(srcCol)
                End If
            Next
        Next
        If txtProcessName.Text = "" Then
            MsgBox("A process name must be specified before saving.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            txtProcessName.Focus()
            Exit Sub
        End If

        If Not mImportProcess Is Nothing Then
            SaveImportProcess()


        End If

    End Sub
    Private Sub SaveImportProcess()
        SetImportProcessProperties()


        Dim erMsg As String = ""

        If Not mImportProcess.SaveProcess(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    ''' <summary>
    ''' Visits only the form's direct child controls, so controls nested in containers are not
    ''' reached by the loop. The two grids are therefore set explicitly afterwards.
    ''' </summary>
    Private Sub EnableForm(ByVal bEnable As Boolean)
        For Each c As Control In Me.Controls
            If TypeOf c Is RadioButton Or _
                    TypeOf c Is CheckBox Or _
                    TypeOf c Is ControlsLib.DJButton Or _
                    TypeOf c Is Button Or _
                    TypeOf c Is TextBox Or _
                    TypeOf c Is ComboBox Or _
                    TypeOf c Is NumericUpDown Or _
                    TypeOf c Is DataGridView Or _
                    TypeOf c Is ControlsLib.DJTextBox Or _
                    TypeOf c Is ControlsLib.DJNumericUpDown Or _
                    TypeOf c Is ControlsLib.TGCheckBox Or _
                    TypeOf c Is ControlsLib.BMComboBox Or _
                    TypeOf c Is ControlsLib.DJWindowsDataGridView Or _
                    TypeOf c Is ControlsLib.DJDataGridView Then
                c.Enabled = bEnable
            End If
        Next
        dgExcelSource.Enabled = bEnable
        dgDestination.Enabled = bEnable
    End Sub
    ''' <summary>
    ''' Resets the name, path, range options and header settings to their defaults and empties both
    ''' grids. These changes raise the change handlers, which mark the definition as changed.
    ''' </summary>
    Private Sub ClearForm()

        txtProcessName.Text = ""
        txtExcelPath.Text = ""
        chkImportAll.Checked = True
        chkImportSpecific.Checked = False
        chkIncludesHeader.Checked = True
        ndEndingRow.Value = 1
        ndFirstDataRow.Value = 2
        ndHeaderRow.Value = 1
        ndStartingRow.Value = 1
        dgExcelSource.Rows.Clear()
        dgDestination.Rows.Clear()
        mLinkCount = 0
        pnlLines.Refresh()
    End Sub

    ''' <summary>
    ''' Fills the controls from the definition and reloads the destination columns with its links.
    ''' If a file path was stored, it re-evaluates that file. Changed is cleared at the end because
    ''' filling the controls raised change events.
    ''' </summary>
    Private Sub LoadImportProcess()

        txtProcessName.Text = mImportProcess.ImportDefinitionName
        txtExcelPath.Text = mImportProcess.ExcelPath
        chkImportAll.Checked = mImportProcess.ChkImportAll
        chkImportSpecific.Checked = mImportProcess.ChkImportSpecific
        chkIncludesHeader.Checked = mImportProcess.ChkIncludesHeader
        chkIgnoreLastRows.Checked = mImportProcess.CHKIgnoreLastRows
        mLinkCount = 0
        Dim erMsg As String = ""
        If Not LoadDestinationImportProperties(mImportTypeObject, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        ' The numeric values are set after the check boxes. This way the stored first data row
        ' replaces the value chkIncludesHeader's handler computed from the old header row.
        ndEndingRow.Value = mImportProcess.NDEndingRow
        ndFirstDataRow.Value = mImportProcess.NDFirstDataRow
        ndHeaderRow.Value = mImportProcess.NDHeaderRow
        ndStartingRow.Value = mImportProcess.NDStartingRow
        ' The stored count is loaded as it was saved.
        ndIgnoreLast.Value = mImportProcess.NDIgnoreLastRowCount
        ' Processes pending UI messages so the form updates before the file is evaluated.
        Application.DoEvents()

        If txtExcelPath.Text <> "" Then
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            ' Fills the source grid from the stored path and rebinds the saved links to it. If the
            ' read fails, its message is shown and the source grid stays empty.
            btnEvaluate_Click(Me, EventArgs.Empty)
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            Application.DoEvents()
        End If

        mImportProcess.Changed = False
    End Sub

    ''' <summary>
    ''' One handler for every editable option. The guard matters because controls can raise change
    ''' events before mImportProcess exists.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtExcelPath.TextChanged, txtProcessName.TextChanged, ndIgnoreLast.ValueChanged, _
    chkIncludesHeader.CheckedChanged, chkImportAll.CheckedChanged, chkImportSpecific.CheckedChanged, chkIgnoreLastRows.CheckedChanged, ndHeaderRow.ValueChanged, ndStartingRow.ValueChanged, ndEndingRow.ValueChanged, _
    ndFirstDataRow.ValueChanged
        If mImportProcess IsNot Nothing Then
            mImportProcess.Changed = True
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' menuSave reports its own errors. If changes are still unsaved, the user is asked before
        ' the form closes with OK.
        bbiSave.PerformClick()
        If Not CheckForChanges() Then Return
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    ''' <summary>
    ''' Delete Selected is enabled only while a source row is selected, which
    ''' mniDeleteSelected_Click relies on when it reads mCurrentSelection.
    ''' </summary>
    Private Sub cmLines_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmLines.Opening

        If mCurrentSelection Is Nothing Then
            mniDeleteSelected.Enabled = False
        Else
            mniDeleteSelected.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Removes every link of the selected source row, on the source side and from each
    ''' destination's SourceCols, then repaints.
    ''' </summary>
    Private Sub mniDeleteSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniDeleteSelected.Click

        If Not mImportProcess Is Nothing Then
            DirectCast(mCurrentSelection.Tag, Column).DestinationCols.Clear()

            For Each destDgvr As DataGridViewRow In dgDestination.Rows

                Dim destCol As Column = destDgvr.Tag
                If destCol.SourceCols.Contains(DirectCast(mCurrentSelection.Tag, Column)) Then
                    destCol.SourceCols.Remove(DirectCast(mCurrentSelection.Tag, Column))
                End If
            Next


            pnlLines.Refresh()
            mImportProcess.Changed = True
        End If
    End Sub

    ''' <summary>
    ''' Empties the links on both sides for every row in both grids.
    ''' </summary>
    Private Sub mniClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mniClearAll.Click

        If Not mImportProcess Is Nothing Then
            For Each srcDgvr As DataGridViewRow In dgExcelSource.Rows
                DirectCast(srcDgvr.Tag, Column).DestinationCols.Clear()
            Next

            For Each destDgvr As DataGridViewRow In dgDestination.Rows
                DirectCast(destDgvr.Tag, Column).SourceCols.Clear()
            Next

            mImportProcess.Changed = True
            pnlLines.Refresh()
        End If
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Setting DialogResult on a modal form closes it, and the caller sees Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub bbiSave_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSave.ItemClick
        menuSave()
    End Sub

    Private Sub bbiExit_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiExit.ItemClick
        ' Routes through the close button so Exit gets the same save and prompt path.
        btnClose.PerformClick()
    End Sub

    ''' <summary>
    ''' Rebuilds SourceCols from the source-side links and copies the control values. It then writes
    ''' the definition to an XML file the user chooses. Any exception here ends the export without a
    ''' message.
    ''' </summary>
    Private Sub mniExport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mniExport.ItemClick

        Try
            If Not mImportProcess Is Nothing Then
                For Each dgvr As DataGridViewRow In dgDestination.Rows
                    Dim col As Column = dgvr.Tag
                    col.SourceCols.Clear()
                    For Each srcDgvr As DataGridViewRow In dgExcelSource.Rows
                        Dim srcCol As Column = srcDgvr.Tag
                        If srcCol.DestinationCols.Contains(col) AndAlso _
                            Not col.SourceCols.Contains(srcCol) Then
                            col.SourceCols.Add(srcCol)
                        End If
                    Next
                Next

                If Not mImportProcess Is Nothing Then
                    SetImportProcessProperties()


                    Dim erMsg As String = ""

                    Dim sfd As SaveFileDialog = New SaveFileDialog()
                    sfd.AddExtension = True
                    sfd.DefaultExt = ".xml"
                    sfd.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*"

                    If sfd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        If Not mImportProcess.SaveProcessToFile(sfd.FileName, erMsg) Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub mniImport_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles mniImport.ItemClick
        Try
            ' The Lockbox enum value is passed as @ImportTypeID to fetch the stored default
            ' definitions.
            Dim params As OleDb.OleDbParameter() = {
            AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, Globals.ImportTypes.Lockbox, "@ImportTypeID", ParameterDirection.Input, 0)}
            Dim ds As New DataSet()
            Dim erMsg As String = ""

            If Not Globals.DT.ExecuteSPFill("[GetDefaultImportDefinitions]", params, "ImportDefs", ds, erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            Dim response As MsgBoxResult = MsgBoxResult.Yes

            ' The choice is offered only when defaults exist; with none, the response stays Yes
            ' and a file is requested.
            If ds.Tables("ImportDefs").Rows.Count > 0 Then
                response = MsgBox("Do you want to import from a file or from system defaults?  Choose yes for file, no for system default.",
                            MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, "Source")
                If response = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
            End If

            Dim xDoc As Xml.XmlDocument = Nothing

            If response = MsgBoxResult.Yes Then
                Dim fdlg As New System.Windows.Forms.OpenFileDialog()
                fdlg.Filter = "xml files (*.xml)|*.xml|All files (*.*)|*.*"

                If fdlg.ShowDialog = DialogResult.OK Then
                    xDoc = New Xml.XmlDocument()
                    ' With no resolver, the document loads without fetching external DTDs or
                    ' entities.
                    xDoc.XmlResolver = Nothing
                    xDoc.Load(fdlg.FileName)
                End If
            Else
                Dim defs As New ArrayList()

                For Each dr As DataRow In ds.Tables("ImportDefs").Rows
                    Dim cboObj As SharedObjects.ComboObj = New SharedObjects.ComboObj(
                        AlmeVo.xNullFunctions.iNull(dr("ImportDefinitionID"), 0),
                        AlmeVo.xNullFunctions.sNull(dr("DefinitionName"), 0))

                    defs.Add(cboObj)
                Next

                Dim sfdlg As New SharedObjects.FrmSelectFromDropDown1(defs, "Select Import", "Select Import")

                If sfdlg.ShowDialog = DialogResult.OK Then
                    Dim result As Integer = sfdlg.SelectedID
                    ' Only a positive ID is fetched; otherwise xDoc stays Nothing and nothing
                    ' loads.
                    If result > 0 Then

                        If Not DownloadXMLDoc(result, xDoc, erMsg) Then
                            MsgBox(erMsg, MsgBoxStyle.Information, Nothing)
                            Exit Sub
                        End If

                    End If

                End If

            End If
            ' A new definition replaces the current one, with no check for unsaved changes. The
            ' destination columns are rebuilt from it before LoadImportProcess fills the controls
            ' and evaluates its file.
            If Not xDoc Is Nothing Then
                mImportProcess = New ImportDefinition()

                If Not mImportProcess.LoadProcess(xDoc, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If
                mLinkCount = 0

                If Not LoadDestinationImportProperties(mImportTypeObject, erMsg) Then
                    MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    Exit Sub
                End If

                EnableForm(True)

                LoadImportProcess()


            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
        End Try
    End Sub
    ''' <summary>
    ''' Reads the DefinitionBlob bytes for the given ImportDefinitionID from
    ''' DefaultImportDefinitions and parses them as XML into xDoc. Returns False with erMsg set when
    ''' the download or the parse fails.
    ''' </summary>
    Public Function DownloadXMLDoc(ByVal id As Integer, ByRef xDoc As Xml.XmlDocument, ByRef erMsg As String) As Boolean
        Try
            xDoc = New Xml.XmlDocument()
            xDoc.XmlResolver = Nothing
            Dim b() As Byte = Nothing

            If Not Globals.DT.DownloadObject(b, "DefaultImportDefinitions", "ImportDefinitionID", "DefinitionBlob", id, erMsg) Then
                Return False

            End If

            Dim ms As New System.IO.MemoryStream()

            For i As Integer = 0 To b.Length - 1
                ms.WriteByte(b(i))
            Next

            ' The stream must be rewound after writing, or Load would start reading at the end and
            ' find no XML.
            ms.Position = 0
            xDoc.Load(ms)
            ms.Close()
            ms = Nothing
            Return True
        Catch ex As Exception
            erMsg = ex.Message

            Return False
        End Try

    End Function
    ''' <summary>
    ''' Opens frmDefaultImports modally. The button is visible only for the users allowed in the
    ''' form's Load handler.
    ''' </summary>
    Private Sub btnPelnolixButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPelnolixButton.Click
        Try

            Dim frm As frmDefaultImports = New frmDefaultImports()

            frm.ShowDialog()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
End Class
