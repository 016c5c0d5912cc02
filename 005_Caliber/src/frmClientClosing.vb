' Lets the user choose per-client closing dates for Accounts Receivable, Accounts Payable and
' General Ledger, then validates and saves them. The grid gets one row per client from the
' LoadClientClosingSettings procedure. Each row holds a ClientClosingDetail in its Tag, which
' every later step reads and writes, plus a check cell followed by a date combo for each ledger.
' Group headers are painted above the grid from pixel extents computed on column resize, and the
' painted areas double as right-click targets for setting one date on all rows. Saving validates,
' saves each client, then reloads the grid and cached settings.
Imports System.Reflection
Imports APClasses.API.CCs
Imports APClasses.API.LKAPIVendor
Imports APClasses.APVendor
Imports Common_Objects
Imports ControlsLib
Imports DevExpress
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.Utils

Public Class frmClientClosing
    ''' <summary>
    ''' Holds the ClientClosings table filled by LoadClosingData. It is replaced on each reload and
    ''' read only while the grid rows are built.
    ''' </summary>
    Private mDS As DataSet
    ''' <summary>
    ''' Column indexes of the AR, AP and GL check columns, taken once in the constructor. Code
    ''' throughout finds each ledger's date combo at the next index (index + 1), so the date column
    ''' must stay directly after its check column.
    ''' </summary>
    Private closeARChkIndex As Integer = 0
    Private closeAPChkIndex As Integer = 0
    Private closeGLChkIndex As Integer = 0
    ''' <summary>
    ''' This pen and the brushes below start with fixed colours. The Load handler replaces them with
    ''' the current grid skin's colours before Paint first draws the headers.
    ''' </summary>
    Private mPen As New Pen(Color.DarkBlue)
    ''' <summary>
    ''' Top of the painted header band in client pixels. Each group box runs from here down to
    ''' dgCC.Top, and the hint line is drawn above it at y = 1.
    ''' </summary>
    Private mLineTop As Integer = 16
    ''' <summary>
    ''' Horizontal pixel extents of the painted header groups. PR spans the last-closing columns,
    ''' and AR, AP and GL each span a check column plus its date combo. dgCC_ColumnWidthChanged sets
    ''' them, Paint draws from them, and the select/deselect buttons are placed from the Left
    ''' values. Only visible columns set them, so AR and AP stay 0 when their columns are hidden
    ''' from the start.
    ''' </summary>
    Private mARLeft As Integer = 0
    Private mARRight As Integer = 0
    Private mAPLeft As Integer = 0
    Private mAPRight As Integer = 0
    Private mGLLeft As Integer = 0
    Private mGLRight As Integer = 0
    Private mPRLeft As Integer = 0
    Private mPRRight As Integer = 0
    Private smallFont As New Font("Tahoma", 7.25, FontStyle.Regular)
    Private lblBrush As New SolidBrush(Color.Black)
    Private mFillBrush As New SolidBrush(Color.White)
    Private mHeaderBrush As New SolidBrush(Color.DarkBlue)
    ''' <summary>
    ''' Height of the filled title strip at the top of each group. Titles are drawn inside it
    ''' starting 2 pixels below mLineTop, with the second line one measured text height lower.
    ''' </summary>
    Private mHeaderHeight As Integer = 36
    Private mHeaderFont As New Font("Tahoma", 9.25, FontStyle.Bold)
    Private mHeaderTextBrush As New SolidBrush(Color.White)
    ''' <summary>
    ''' Colour of the hint text, taken in Load from the foreground of the skin's empty-grid-area
    ''' element.
    ''' </summary>
    Private mPaintColor As Color = Color.Black
    ''' <summary>
    ''' True while the form loads or the grid is rebuilt. While it is set, Paint draws only the
    ''' gradient and ColumnWidthChanged skips its recalculation. The extents are then computed once,
    ''' by the explicit call at the end of LoadClosingData.
    ''' </summary>
    Private bLoading As Boolean = False
    ''' <summary>
    ''' Areas of the AR, AP and GL header groups, rebuilt on each non-loading paint and hit-tested
    ''' by the right-click handler. Before the first such paint they are empty, so no click matches.
    ''' </summary>
    Private arrf As RectangleF
    Private apRF As RectangleF
    Private glRF As RectangleF

    ''' <summary>
    ''' Captures the check-column indexes after InitializeComponent has created the columns. It also
    ''' ticks the application-of-payments option, so saving AR closings runs payment application
    ''' unless the user clears it.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        closeARChkIndex = dgCC.Columns.IndexOf(colChkAR)
        closeAPChkIndex = dgCC.Columns.IndexOf(colCHKCloseAP)
        closeGLChkIndex = dgCC.Columns.IndexOf(colCHKCloseGL)
        chkProcessApplicationofPayments.Checked = True
    End Sub

    Private Sub frmClientClosing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Order matters here. Skin colours are read first, then the form is shown and pumped so it
    ''' appears before the data load. Next the columns are adapted to the closing mode, and only
    ''' then is the grid filled.
    ''' </summary>
    Private Sub frmClientClosing_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every method here follows this pattern: Enter is logged with the arguments, a stopwatch
        ' times the body, faults are logged and rethrown, and the elapsed time is logged in
        ' Finally whether the body succeeded or not.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Set before the form is shown so the early paints triggered by Show and DoEvents draw
            ' only the background.
            bLoading = True
            Dim baseNameR As String
            Dim skinGridRow As SkinElement
            Dim baseNameO As String
            Dim skinGridOdddRow As SkinElement
            Dim skinGridEmptyArea As SkinElement
            Dim baseNameEM As String

            ' Colours come from the active DevExpress grid skin. The row element gives the header
            ' fill, the pen and the text colours, the odd-row element gives the group fill, and
            ' the empty-area element gives the hint colour.
            Dim currSkin As Skin = GridSkins.GetSkin(UserLookAndFeel.Default)

            baseNameR = GridSkins.SkinGridRow
            skinGridRow = currSkin(baseNameR)
            mHeaderBrush = New SolidBrush(skinGridRow.Color.GetBackColor())
            mPen = New Pen(skinGridRow.Color.GetForeColor())
            mHeaderTextBrush = New SolidBrush(skinGridRow.Color.GetForeColor())

            baseNameO = GridSkins.SkinGridOddRow
            skinGridOdddRow = currSkin(baseNameO)
            mFillBrush = New SolidBrush(skinGridOdddRow.Color.GetBackColor())
            ' The small "Check All"/"Uncheck All" captions use the same row foreground colour as
            ' the header text.
            lblBrush = New SolidBrush(skinGridRow.Color.GetForeColor())

            baseNameEM = GridSkins.SkinGridEmptyArea
            skinGridEmptyArea = currSkin(baseNameEM)
            mPaintColor = skinGridEmptyArea.Color.GetForeColor


            ' Show plus DoEvents paints the form before LoadClosingData runs. Paint still draws
            ' only the background because bLoading is True.
            Me.Show()
            Application.DoEvents()

            ' Month-end mode hides the AR and AP check/date pairs (each + 1 column is the date
            ' combo) and their last-closing columns. It renames the GL columns as period-closing
            ' columns and hides the AR and AP buttons. The GL buttons stay visible.
            If Globals.gMgmtCO.PeriodClosingType = AlmeVo.Enums.PeriodClosingTypes.MonthEndClosing Then
                dgCC.Columns(colChkAR.Index).Visible = False
                dgCC.Columns(colChkAR.Index + 1).Visible = False
                dgCC.Columns(colCHKCloseAP.Index).Visible = False
                dgCC.Columns(colCHKCloseAP.Index + 1).Visible = False
                dgCC.Columns(colLastARClosing.Index).Visible = False
                dgCC.Columns(colLastAPClosing.Index).Visible = False
                dgCC.Columns(colLastGLClosing.Index).HeaderText = "Last Period Closing"
                dgCC.Columns(colCloseGLDate.Index).HeaderText = "Period Closing Date"
                dgCC.Columns(colCHKCloseGL.Index).HeaderText = "Close Period"
                btnARSelectAll.Visible = False
                btnARDeselectAll.Visible = False
                btnAPSelectAll.Visible = False
                btnAPDeselectAll.Visible = False
            End If
            ' LoadClosingData clears bLoading and computes the header extents when it finishes, so
            ' nothing after this call has to.
            LoadClosingData()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    Public Sub dropdown()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from the database for the current user, then recomputes header extents and
    ''' repaints. It runs on load, after a save and after periods are reopened, so unsaved ticks and
    ''' date choices are discarded each time.
    ''' </summary>
    Private Sub LoadClosingData()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Try
                bLoading = True
                Me.Cursor = Cursors.WaitCursor
                Application.DoEvents()
                ' Rows are cleared before layout is suspended. The ClientClosingDetail objects in
                ' their Tags go with them, and fresh ones are built from the new data.
                dgCC.Rows.Clear()
                dgCC.SuspendLayout()
                mDS = New DataSet()
                Dim errorMessage As String = ""
                ' The procedure is called with the current user's RefID passed through iNull. On
                ' failure SelectFill returns False with its message in errorMessage.
                If Not Globals.DT.SelectFill("EXEC [LoadClientClosingSettings] " & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True), "ClientClosings", mDS, errorMessage) Then
                    MsgBox(errorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    ' The empty grid then ends its load as a filled one does.
                    dgCC.ResumeLayout()
                    Exit Try
                End If

                ' Each data row becomes a ClientClosingDetail. LoadParams supplies the values of
                ' the first four cells, and the three date combos get their lists from
                ' GetMonthArray with 0, 1 and 2 for AR, AP and GL.
                For Each row As DataRow In mDS.Tables("ClientClosings").Rows
                    Dim rowVal As New DataGridViewRow
                    Dim ccd As New ClientClosingDetail(row)
                    rowVal.CreateCells(dgCC, LoadParams(ccd))
                    'Set up closeing date combobox drop down values
                    Dim dgcb As DataGridViewComboBoxCell = rowVal.Cells(closeARChkIndex + 1)
                    dgcb.DataSource = ccd.GetMonthArray(0)
                    dgcb.ValueMember = "Value"
                    dgcb.DisplayMember = "Text"
                    dgcb = rowVal.Cells(closeAPChkIndex + 1)
                    dgcb.DataSource = ccd.GetMonthArray(1)
                    dgcb.ValueMember = "Value"
                    dgcb.DisplayMember = "Text"
                    dgcb = rowVal.Cells(closeGLChkIndex + 1)
                    dgcb.DataSource = ccd.GetMonthArray(2)
                    dgcb.ValueMember = "Value"
                    dgcb.DisplayMember = "Text"
                    ' The Tag is the only link from a grid row to its client data. The click,
                    ' save, reopen and editing handlers all cast it back to ClientClosingDetail.
                    rowVal.Tag = ccd
                    dgCC.Rows.Add(rowVal)

                    ' Defaults are chosen once the row is in the grid. Each combo gets the first
                    ' item whose Value equals the matching calculated next closing date, and stays
                    ' without a value when none matches or the list is empty.
                    dgcb = rowVal.Cells(closeARChkIndex + 1)
                    For i As Integer = 0 To dgcb.Items.Count - 1
                        If dgcb.Items(i).value = ccd.NextCalcARClosingDate Then
                            dgcb.Value = dgcb.Items(i).Value
                            Exit For
                        End If
                    Next
                    dgcb = rowVal.Cells(closeAPChkIndex + 1)
                    For i As Integer = 0 To dgcb.Items.Count - 1
                        If dgcb.Items(i).value = ccd.NextCalcAPClosingDate Then
                            dgcb.Value = dgcb.Items(i).Value
                            Exit For
                        End If
                    Next
                    dgcb = rowVal.Cells(closeGLChkIndex + 1)
                    For i As Integer = 0 To dgcb.Items.Count - 1
                        If dgcb.Items(i).value = ccd.NextCalcGLClosingDate Then
                            dgcb.Value = dgcb.Items(i).Value
                            Exit For
                        End If
                    Next
                Next
                dgCC.ResumeLayout()
            Catch ex As Exception
                ' A failure while building rows shows the message and leaves by Exit Sub. This
                ' skips the extent recalculation, repaint and cursor reset below, though the outer
                ' Finally still logs the timing.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                bLoading = False
                Exit Sub
            End Try
            ' With bLoading cleared, calling the width handler directly computes all header
            ' extents and moves the select buttons as if a column had been resized. The invalidate
            ' and refresh then draw the headers with those values.
            bLoading = False
            dgCC_ColumnWidthChanged(Me, New DataGridViewColumnEventArgs(dgCC.Columns(0)))
            Me.Invalidate(Me.ClientRectangle)
            Me.Refresh()
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first cell values, in column order, for CreateCells: client name, then last AR,
    ''' AP and GL closing dates. Cells past these four start empty, and the combos are filled by the
    ''' caller.
    ''' </summary>
    Private Function LoadParams(ByVal ccd As ClientClosingDetail) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {ccd}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim aobj As New ArrayList
            With aobj
                .Add(ccd.ClientName)
                .Add(ccd.LastARClosingDate)
                .Add(ccd.LastAPClosingDate)
                .Add(ccd.LastGLClosingDate)
            End With
            ' ToArray with Object as the element type yields the Object array that CreateCells
            ' takes as its value list.
            Return aobj.ToArray(GetType(Object))
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Function

    Private Sub dgCC_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCC.CellClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' When the user ticks a ledger's check cell, this preselects that ledger's default date in the
    ''' combo beside it. A check cell's new value is committed after CellContentClick, so a stored
    ''' False here means the click is turning the box on. Unticking leaves the chosen date
    ''' untouched.
    ''' </summary>
    Private Sub dgCC_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCC.CellContentClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Clicks on the column header arrive with RowIndex -1 and are ignored.
            If e.RowIndex <> -1 Then
                If e.ColumnIndex = closeAPChkIndex Or e.ColumnIndex = closeARChkIndex Or e.ColumnIndex = closeGLChkIndex Then
                    Dim dgr As DataGridViewRow = dgCC.Rows(e.RowIndex)
                    Dim ccd As ClientClosingDetail = CType(dgr.Tag, ClientClosingDetail)
                    If Not dgr.Cells(e.ColumnIndex).Value Then
                        ' For a ledger never closed ("<NA>") with ManualSetNext…Date False, the
                        ' loop stops on its first pass and picks item 0. Otherwise it picks the
                        ' first item equal to the calculated next date. An empty list leaves the
                        ' value as it was. AR and AP leave through Exit Sub and GL through Exit
                        ' For, and both reach the Finally.
                        If e.ColumnIndex = closeARChkIndex Then
                            For i As Integer = 0 To CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items.Count - 1
                                If ccd.LastARClosingDate = "<NA>" And Not ccd.ManualSetNextARDate Then
                                    dgr.Cells(e.ColumnIndex + 1).Value = CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items(i).Value
                                    Exit Sub
                                ElseIf CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items(i).value = ccd.NextCalcARClosingDate Then
                                    dgr.Cells(e.ColumnIndex + 1).Value = CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items(i).Value
                                    Exit Sub
                                End If
                            Next
                        ElseIf e.ColumnIndex = closeAPChkIndex Then
                            For i As Integer = 0 To CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items.Count - 1
                                If ccd.LastAPClosingDate = "<NA>" And Not ccd.ManualSetNextAPDate Then
                                    dgr.Cells(e.ColumnIndex + 1).Value = CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items(i).Value
                                    Exit Sub
                                ElseIf CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items(i).value = ccd.NextCalcAPClosingDate Then
                                    dgr.Cells(e.ColumnIndex + 1).Value = CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items(i).Value
                                    Exit Sub
                                End If
                            Next
                        ElseIf e.ColumnIndex = closeGLChkIndex Then
                            For i As Integer = 0 To CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items.Count - 1
                                If ccd.LastGLClosingDate = "<NA>" And Not ccd.ManualSetNextGLDate Then
                                    dgr.Cells(e.ColumnIndex + 1).Value = CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items(i).Value
                                    Exit For
                                ElseIf CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items(i).value = ccd.NextCalcGLClosingDate Then
                                    dgr.Cells(e.ColumnIndex + 1).Value = CType(dgr.Cells(e.ColumnIndex + 1), DataGridViewComboBoxCell).Items(i).Value
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Right-clicking a painted AR, AP or GL header area asks for one date and applies it to every
    ''' row of that ledger, ticked or not. It stores the date as the row's manual next date and
    ''' makes it the combo's value, adding it to the combo's list first when the list lacks it.
    ''' </summary>
    Private Sub frmClientClosing_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Only right clicks count, and the hit areas are those stored by the last paint. In
            ' month-end mode the AR and AP areas have zero width and never contain a point, so
            ' only GL responds.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If arrf.Contains(e.X, e.Y) Then
                    Using frmSelectDate As New SharedObjects.frmSelectDate("Select a date for ALL AR closings.")
                    If frmSelectDate.ShowDialog() = DialogResult.OK Then
                        Dim newDate As Date = frmSelectDate.SelectedDate
                        For Each row As DataGridViewRow In dgCC.Rows
                            CType(row.Tag, ClientClosingDetail).ManualNextARDate = newDate
                            Dim al As New ArrayList
                            ' The date cell is found by its column object here, rather than by
                            ' closeARChkIndex + 1 as elsewhere, so the two must name the same
                            ' column.
                            Dim dgcb As DataGridViewComboBoxCell = row.Cells(colARCloseDate.Index)
                            Dim found As Boolean = False
                            Dim foundItem As ListItem = Nothing
                            Dim isFoundItem As Boolean = False
                            ' The scan copies every item except the one equal to newDate. Example:
                            ' items A, B, C with B equal to newDate give al = A, C and foundItem =
                            ' B. With none equal, al = A, B, C and found stays False.
                            For i As Integer = 0 To dgcb.Items.Count - 1
                                isFoundItem = False
                                If dgcb.Items(i).value = newDate Then
                                    found = True
                                    foundItem = CType(dgcb.Items(i), ListItem)
                                End If
                                If foundItem IsNot Nothing AndAlso foundItem Is dgcb.Items(i) Then
                                    isFoundItem = True
                                End If
                                If Not isFoundItem Then
                                    al.Add(dgcb.Items(i))
                                End If
                            Next
                            ' Only a missing date changes the list: a new item with the short-date
                            ' text goes first and becomes the cell's DataSource. When the date was
                            ' found, al gets foundItem at its front, but the cell keeps its
                            ' existing list, which already contains the date.
                            If Not found Then
                                al.Insert(0, New ListItem(newDate.ToShortDateString, newDate))
                                dgcb.DataSource = al
                                dgcb.ValueMember = "Value"
                                dgcb.DisplayMember = "Text"
                            Else
                                al.Insert(0, foundItem)
                            End If
                            ' Every row gets the value, including rows whose ledger is unticked.
                            ' Save reads the date only for ticked rows.
                            row.Cells(colARCloseDate.Index).Value = newDate
                        Next
                    End If
                    End Using
                ElseIf apRF.Contains(e.X, e.Y) Then
                    ' Same steps as the AR branch, applied to the AP date column and
                    ' ManualNextAPDate.
                    Using frmSelectDate As New SharedObjects.frmSelectDate("Select a date for ALL AP closings.")
                    If frmSelectDate.ShowDialog() = DialogResult.OK Then
                        Dim newDate As Date = frmSelectDate.SelectedDate
                        For Each row As DataGridViewRow In dgCC.Rows
                            CType(row.Tag, ClientClosingDetail).ManualNextAPDate = newDate
                            Dim al As New ArrayList
                            Dim dgcb As DataGridViewComboBoxCell = row.Cells(colCloseAPDate.Index)
                            Dim found As Boolean = False
                            Dim foundItem As ListItem = Nothing
                            Dim isFoundItem As Boolean = False
                            For i As Integer = 0 To dgcb.Items.Count - 1
                                isFoundItem = False
                                If dgcb.Items(i).value = newDate Then
                                    found = True
                                    foundItem = CType(dgcb.Items(i), ListItem)
                                End If
                                If foundItem IsNot Nothing AndAlso foundItem Is dgcb.Items(i) Then
                                    isFoundItem = True
                                End If
                                If Not isFoundItem Then
                                    al.Add(dgcb.Items(i))
                                End If
                            Next
                            If Not found Then
                                al.Insert(0, New ListItem(newDate.ToShortDateString, newDate))
                                dgcb.DataSource = al
                                dgcb.ValueMember = "Value"
                                dgcb.DisplayMember = "Text"
                            Else
                                al.Insert(0, foundItem)
                            End If
                            row.Cells(colCloseAPDate.Index).Value = newDate
                        Next
                    End If
                    End Using
                ElseIf glRF.Contains(e.X, e.Y) Then
                    ' Same steps again for the GL date column and ManualNextGLDate. This branch is
                    ' the one reached in month-end mode.
                    Using frmSelectDate As New SharedObjects.frmSelectDate("Select a date for ALL GL closings.")
                    If frmSelectDate.ShowDialog() = DialogResult.OK Then
                        Dim newDate As Date = frmSelectDate.SelectedDate
                        For Each row As DataGridViewRow In dgCC.Rows
                            CType(row.Tag, ClientClosingDetail).ManualNextGLDate = newDate
                            Dim al As New ArrayList
                            Dim dgcb As DataGridViewComboBoxCell = row.Cells(colCloseGLDate.Index)
                            Dim found As Boolean = False
                            Dim foundItem As ListItem = Nothing
                            Dim isFoundItem As Boolean = False
                            For i As Integer = 0 To dgcb.Items.Count - 1
                                isFoundItem = False
                                If dgcb.Items(i).value = newDate Then
                                    found = True
                                    foundItem = CType(dgcb.Items(i), ListItem)
                                End If
                                If foundItem IsNot Nothing AndAlso foundItem Is dgcb.Items(i) Then
                                    isFoundItem = True
                                End If
                                If Not isFoundItem Then
                                    al.Add(dgcb.Items(i))
                                End If
                            Next
                            If Not found Then
                                al.Insert(0, New ListItem(newDate.ToShortDateString, newDate))
                                dgcb.DataSource = al
                                dgcb.ValueMember = "Value"
                                dgcb.DisplayMember = "Text"
                            Else
                                al.Insert(0, foundItem)
                            End If
                            row.Cells(colCloseGLDate.Index).Value = newDate
                        Next
                    End If
                    End Using
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Always draws the gradient background. While not loading it also draws the hint line, the
    ''' grouped header boxes and the "Check All"/"Uncheck All" captions beside the buttons. It
    ''' refreshes the three hit rectangles on each such paint, so right-click targets follow the
    ''' latest column extents.
    ''' </summary>
    Private Sub frmClientClosing_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
            If Not bLoading Then
                Using hintBrush As New SolidBrush(mPaintColor)
                    e.Graphics.DrawString("Right click for date options after selecting your clients.", Me.Font, hintBrush, New Point(mARLeft, 1))
                End Using

                ' Each group box runs from mLineTop down to the grid top. For example, with
                ' mLineTop 16 and dgCC.Top 80 the boxes are 64 pixels tall, the top 36 of them the
                ' filled title strip.
                Dim prRect As Rectangle = New Rectangle(mPRLeft, mLineTop, mPRRight - mPRLeft, dgCC.Top - mLineTop)

                arrf = New Rectangle(mARLeft, mLineTop, mARRight - mARLeft, dgCC.Top - mLineTop)
                apRF = New Rectangle(mAPLeft, mLineTop, mAPRight - mAPLeft, dgCC.Top - mLineTop)
                glRF = New Rectangle(mGLLeft, mLineTop, mGLRight - mGLLeft, dgCC.Top - mLineTop)

                ' Any-date mode draws a "Last Closing Dates" group plus separate AR, AP and GL
                ' groups. The other mode draws a two-line "Last Closing" group and a "Period
                ' Closing" group, matching the columns that Load hides.
                If Globals.gMgmtCO.PeriodClosingType = AlmeVo.Enums.PeriodClosingTypes.AnyDateClosing Then
                    e.Graphics.FillRectangle(mFillBrush, prRect)
                    e.Graphics.FillRectangle(mHeaderBrush, New Rectangle(mPRLeft, mLineTop, mPRRight - mPRLeft, mHeaderHeight))
                    ' Titles are centred by offsetting half the spare width. A 240-pixel group and
                    ' a 100-pixel title start at left + 120 - 50 = left + 70.
                    e.Graphics.DrawString("Last Closing Dates", mHeaderFont, mHeaderTextBrush, mPRLeft + ((prRect.Width / 2) - e.Graphics.MeasureString("Last Closing Dates", mHeaderFont).Width / 2), mLineTop + 2)

                    e.Graphics.DrawLine(mPen, mPRLeft, mLineTop, mPRLeft, dgCC.Top)
                    e.Graphics.DrawLine(mPen, mPRLeft, mLineTop, mPRRight, mLineTop)
                    e.Graphics.DrawLine(mPen, mPRRight, mLineTop, mPRRight, dgCC.Top)

                    e.Graphics.FillRectangle(mFillBrush, arrf)
                    e.Graphics.FillRectangle(mHeaderBrush, New Rectangle(mARLeft, mLineTop, mARRight - mARLeft, mHeaderHeight))
                    e.Graphics.DrawString("Accounts", mHeaderFont, mHeaderTextBrush, mARLeft + ((arrf.Width / 2) - e.Graphics.MeasureString("Accounts", mHeaderFont).Width / 2), mLineTop + 2)
                    ' The second title line drops by the measured height of the first line, so
                    ' both lines fit inside the 36-pixel strip for this font.
                    e.Graphics.DrawString("Receivable", mHeaderFont, mHeaderTextBrush, mARLeft + ((arrf.Width / 2) - e.Graphics.MeasureString("Receivable", mHeaderFont).Width / 2), (mLineTop + 2) + e.Graphics.MeasureString("Accounts", mHeaderFont).Height)
                    e.Graphics.DrawLine(mPen, mARLeft, mLineTop, mARLeft, dgCC.Top)
                    e.Graphics.DrawLine(mPen, mARLeft, mLineTop, mARRight, mLineTop)
                    e.Graphics.DrawLine(mPen, mARRight, mLineTop, mARRight, dgCC.Top)
                    ' The captions go one pixel right of their buttons, whose Left the width
                    ' handler set from the group extents.
                    e.Graphics.DrawString("Check All", smallFont, lblBrush, btnARSelectAll.Right + 1, btnARSelectAll.Top)
                    e.Graphics.DrawString("Uncheck All", smallFont, lblBrush, btnARDeselectAll.Right + 1, btnARDeselectAll.Top)

                    e.Graphics.FillRectangle(mFillBrush, apRF)
                    e.Graphics.FillRectangle(mHeaderBrush, New Rectangle(mAPLeft, mLineTop, mAPRight - mAPLeft, mHeaderHeight))
                    e.Graphics.DrawString("Accounts", mHeaderFont, mHeaderTextBrush, mAPLeft + ((apRF.Width / 2) - e.Graphics.MeasureString("Accounts", mHeaderFont).Width / 2), mLineTop + 2)
                    e.Graphics.DrawString("Payable", mHeaderFont, mHeaderTextBrush, mAPLeft + ((apRF.Width / 2) - e.Graphics.MeasureString("Payable", mHeaderFont).Width / 2), (mLineTop + 2) + e.Graphics.MeasureString("Accounts", mHeaderFont).Height)
                    e.Graphics.DrawLine(mPen, mAPLeft, mLineTop, mAPLeft, dgCC.Top)
                    e.Graphics.DrawLine(mPen, mAPLeft, mLineTop, mAPRight, mLineTop)
                    e.Graphics.DrawLine(mPen, mAPRight, mLineTop, mAPRight, dgCC.Top)
                    e.Graphics.DrawString("Check All", smallFont, lblBrush, btnAPSelectAll.Right + 1, btnAPSelectAll.Top)
                    e.Graphics.DrawString("Uncheck All", smallFont, lblBrush, btnAPDeselectAll.Right + 1, btnAPDeselectAll.Top)

                    e.Graphics.FillRectangle(mFillBrush, glRF)
                    e.Graphics.FillRectangle(mHeaderBrush, New Rectangle(mGLLeft, mLineTop, mGLRight - mGLLeft, mHeaderHeight))
                    e.Graphics.DrawString("General", mHeaderFont, mHeaderTextBrush, mGLLeft + ((glRF.Width / 2) - e.Graphics.MeasureString("General", mHeaderFont).Width / 2), mLineTop + 2)
                    e.Graphics.DrawString("Ledger", mHeaderFont, mHeaderTextBrush, mGLLeft + ((glRF.Width / 2) - e.Graphics.MeasureString("Ledger", mHeaderFont).Width / 2), (mLineTop + 2) + e.Graphics.MeasureString("General", mHeaderFont).Height)
                Else
                    e.Graphics.FillRectangle(mFillBrush, prRect)
                    e.Graphics.FillRectangle(mHeaderBrush, New Rectangle(mPRLeft, mLineTop, mPRRight - mPRLeft, mHeaderHeight))
                    e.Graphics.DrawString("Last", mHeaderFont, mHeaderTextBrush, mPRLeft + ((prRect.Width / 2) - e.Graphics.MeasureString("Last", mHeaderFont).Width / 2), mLineTop + 2)
                    e.Graphics.DrawString("Closing", mHeaderFont, mHeaderTextBrush, mPRLeft + ((prRect.Width / 2) - e.Graphics.MeasureString("Closing", mHeaderFont).Width / 2), (mLineTop + 2) + e.Graphics.MeasureString("Last", mHeaderFont).Height)

                    e.Graphics.DrawLine(mPen, mPRLeft, mLineTop, mPRLeft, dgCC.Top)
                    e.Graphics.DrawLine(mPen, mPRLeft, mLineTop, mPRRight, mLineTop)
                    e.Graphics.DrawLine(mPen, mPRRight, mLineTop, mPRRight, dgCC.Top)

                    e.Graphics.FillRectangle(mFillBrush, glRF)
                    e.Graphics.FillRectangle(mHeaderBrush, New Rectangle(mGLLeft, mLineTop, mGLRight - mGLLeft, mHeaderHeight))
                    e.Graphics.DrawString("Period", mHeaderFont, mHeaderTextBrush, mGLLeft + ((glRF.Width / 2) - e.Graphics.MeasureString("Period", mHeaderFont).Width / 2), mLineTop + 2)
                    e.Graphics.DrawString("Closing", mHeaderFont, mHeaderTextBrush, mGLLeft + ((glRF.Width / 2) - e.Graphics.MeasureString("Closing", mHeaderFont).Width / 2), (mLineTop + 2) + e.Graphics.MeasureString("Period", mHeaderFont).Height)
                End If

                ' The GL border and captions are drawn in both modes, so they come after the mode
                ' branch.
                e.Graphics.DrawLine(mPen, mGLLeft, mLineTop, mGLLeft, dgCC.Top)
                e.Graphics.DrawLine(mPen, mGLLeft, mLineTop, mGLRight, mLineTop)
                e.Graphics.DrawLine(mPen, mGLRight, mLineTop, mGLRight, dgCC.Top)
                e.Graphics.DrawString("Check All", smallFont, lblBrush, btnGLSelectAll.Right + 1, btnGLSelectAll.Top)
                e.Graphics.DrawString("Uncheck All", smallFont, lblBrush, btnGLDeselectAll.Right + 1, btnGLDeselectAll.Top)

            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Last cell entered in the grid, set by dgCC_CellEnter. dgCC_EditingControlShowing reads it to
    ''' tell which date combo is being edited. It is Nothing until a cell has been entered.
    ''' </summary>
    Private mCurrCell As DataGridViewCell

    Private Sub dgCC_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCC.CellEnter
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Every cell entered is recorded, including name and check cells. The editing handler
            ' filters by column.
            mCurrCell = dgCC.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    Private Sub dgCC_CellErrorTextNeeded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellErrorTextNeededEventArgs) Handles dgCC.CellErrorTextNeeded
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    Private Sub dgCC_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCC.CellValueChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Walks the visible columns by index, adding their widths from dgCC.Left, and records each
    ''' header group's span. A group opens at its first column's left + 2 and then extends over its
    ''' date column minus 3. Example: dgCC.Left 10 with 400 pixels of visible columns before
    ''' colChkAR gives mARLeft 412. A 60-pixel check column and a 100-pixel date column then make
    ''' mARRight 412 + 60 + 97 = 569.
    ''' </summary>
    Private Sub dgCC_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgCC.ColumnWidthChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If Not bLoading Then
                Dim colLeft As Integer = dgCC.Left
                ' Positions match the screen only while display order follows column index order.
                ' A group's first column must come before its others, because it resets the right
                ' edge.
                For i As Integer = 0 To dgCC.Columns.Count - 1
                    With dgCC.Columns(i)
                        If .Visible Then
                            If .Equals(colLastARClosing) Then
                                mPRLeft = colLeft + 2
                                mPRRight = mPRLeft + .Width
                            ElseIf .Equals(colLastAPClosing) Then
                                mPRRight += .Width
                            ElseIf .Equals(colLastGLClosing) Then
                                mPRRight += (.Width - 3)
                            ElseIf .Equals(colChkAR) Then
                                mARLeft = colLeft + 2
                                mARRight = mARLeft + .Width
                            ElseIf .Equals(colARCloseDate) Then
                                mARRight += (.Width - 3)
                            ElseIf .Equals(colCHKCloseAP) Then
                                mAPLeft = colLeft + 2
                                mAPRight = mAPLeft + .Width
                            ElseIf .Equals(colCloseAPDate) Then
                                mAPRight += (.Width - 3)
                            ElseIf .Equals(colCHKCloseGL) Then
                                mGLLeft = colLeft + 2
                                mGLRight = mGLLeft + .Width
                            ElseIf .Equals(colCloseGLDate) Then
                                mGLRight += (.Width - 3)
                            End If
                            colLeft += dgCC.Columns(i).Width
                        End If
                    End With
                Next
                ' In this mode colLastARClosing is hidden, so the loop never opens the
                ' last-closing group. The group is set here to run from just past column 0 to 2
                ' pixels short of the GL group.
                If Globals.gMgmtCO.PeriodClosingType = AlmeVo.Enums.PeriodClosingTypes.MonthEndClosing Then
                    mPRRight = mGLLeft - 2
                    mPRLeft = dgCC.Columns(0).Width + dgCC.Left + 2
                End If
                ' Each group's select and deselect buttons share a Left, 2 pixels inside the
                ' group's left edge. Paint then places the captions from the buttons' right edge.
                btnARSelectAll.Left = mARLeft + 2
                btnARDeselectAll.Left = mARLeft + 2
                btnAPSelectAll.Left = mAPLeft + 2
                btnAPDeselectAll.Left = mAPLeft + 2
                btnGLSelectAll.Left = mGLLeft + 2
                btnGLDeselectAll.Left = mGLLeft + 2
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Sets every row's AR check value directly. This raises no CellContentClick, so the date
    ''' combos keep whatever value they hold instead of being reset to the default.
    ''' </summary>
    Private Sub btnARSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnARSelectAll.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            For i As Integer = 0 To dgCC.Rows.Count - 1
                dgCC.Rows(i).Cells(closeARChkIndex).Value = True
            Next
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Clears every row's AR tick. The chosen dates stay in the combos and are ignored at save
    ''' because the ledger is unticked.
    ''' </summary>
    Private Sub btnARDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnARDeselectAll.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            For i As Integer = 0 To dgCC.Rows.Count - 1
                dgCC.Rows(i).Cells(closeARChkIndex).Value = False
            Next
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Ticks AP on every row. As with AR, the date combos are not reset by this.
    ''' </summary>
    Private Sub btnAPSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPSelectAll.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            For i As Integer = 0 To dgCC.Rows.Count - 1
                dgCC.Rows(i).Cells(closeAPChkIndex).Value = True
            Next
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Clears every row's AP tick, leaving the dates in place.
    ''' </summary>
    Private Sub btnAPDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAPDeselectAll.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            For i As Integer = 0 To dgCC.Rows.Count - 1
                dgCC.Rows(i).Cells(closeAPChkIndex).Value = False
            Next
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Ticks GL on every row, leaving the date combos as they are.
    ''' </summary>
    Private Sub btnGLSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGLSelectAll.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            For i As Integer = 0 To dgCC.Rows.Count - 1
                dgCC.Rows(i).Cells(closeGLChkIndex).Value = True
            Next
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Clears every row's GL tick, leaving the dates in place.
    ''' </summary>
    Private Sub btnGLDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGLDeselectAll.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            For i As Integer = 0 To dgCC.Rows.Count - 1
                dgCC.Rows(i).Cells(closeGLChkIndex).Value = False
            Next
            Me.Cursor = Cursors.Default
            Application.DoEvents()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the ticked ledgers and their dates into each row's ClientClosingDetail and runs the
    ''' optional payment application for AR. It then asks about future dates, rejects ordering
    ''' problems, saves client by client and reloads. A client joins coll when at least one ticked
    ''' ledger yields a date.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods.Save", New Object() {sender, e}, True)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim coll As New ArrayList
            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()
            ' One ARAutomation instance, built for the current user, serves all rows.
            Dim arAuto As New BelteLin.ARAutomation(SharedObjects.Globals.gUsr)
            Dim errorMessage As String = ""
            For i As Integer = 0 To dgCC.Rows.Count - 1
                Dim save As Boolean = False
                Dim row As DataGridViewRow = dgCC.Rows(i)
                Dim ccd As ClientClosingDetail = CType(row.Tag, ClientClosingDetail)
                If CBool(row.Cells(closeARChkIndex).Value) Then
                    ' An exception while reading the date or applying payments is shown, and this
                    ' ledger then adds nothing to the save for the row.
                    Try
                        ccd.NewARCloseDate = CDate(AlmeVo.xNullFunctions.dNull(row.Cells(closeARChkIndex + 1).Value, 0, True))
                        If chkProcessApplicationofPayments.Checked Then
                            ' Payment application runs here, per ticked AR row and before any
                            ' validation. It has therefore already run for those clients even if
                            ' the user declines the future-date prompt or validation stops the
                            ' save. A failure is only reported, and the AR close stays marked.
                            If Not arAuto.RunAutoApplicationOfPaymentsBatched(ccd.ClientID, SharedObjects.Globals.CCSettings.GetLastClosingDate(ccd.ClientID, AlmeVo.Enums.ClosingTypes.AR), 0, SharedObjects.Globals.CCSettings.AppliedPaymentSortType(ccd.ClientID), False, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(ccd.ClientID), errorMessage) Then
                                MsgBox("Application of Payments failed for " & ccd.ClientName & vbCrLf & errorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            End If
                        End If
                        ccd.NewARClose = True
                        save = True
                    Catch ex As Exception
                        ccd.NewARClose = False
                        MsgBox(ccd.ClientName & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End Try
                Else
                    ccd.NewARClose = False
                End If
                ' An exception while reading the AP date is caught without a message, and this
                ' ledger then adds nothing to the save. GL below is handled the same way.
                If CBool(row.Cells(closeAPChkIndex).Value) Then
                    Try
                        ccd.NewAPCloseDate = CDate(AlmeVo.xNullFunctions.dNull(row.Cells(closeAPChkIndex + 1).Value, 0, True))
                        ccd.NewAPClose = True
                        save = True
                    Catch ex As Exception
                    End Try
                Else
                    ccd.NewAPClose = False
                End If
                If CBool(row.Cells(closeGLChkIndex).Value) Then
                    Try
                        ccd.NewGLCloseDate = CDate(AlmeVo.xNullFunctions.dNull(row.Cells(closeGLChkIndex + 1).Value, 0, True))
                        ccd.NewGLClose = True
                        save = True
                    Catch ex As Exception
                    End Try
                Else
                    ccd.NewGLClose = False
                End If
                If save Then
                    coll.Add(ccd)
                End If
            Next
            ' ErrorText is cleared first because the checks record only the first problem per
            ' client, detected through ErrorText or membership in arErrors.
            If coll.Count > 0 Then
                For Each ccd As ClientClosingDetail In coll
                    ccd.ErrorText = ""
                Next
                Dim arErrors As New ArrayList
                ' Future dates only warn: the joined messages come with a Yes/No prompt, and No
                ' abandons the save with nothing written. The cursor is reset first so the prompt
                ' is usable.
                If Not ValidateInputAgainstFutureClosings(coll, arErrors) Then
                    Dim msg As String = ""
                    For Each ccd As ClientClosingDetail In arErrors
                        ' IIf builds a newline-separated list with one "Name : message" line per
                        ' client in arErrors.
                        msg = IIf(msg = "", "", msg & vbCrLf) & ccd.ClientName & " : " & ccd.ErrorText
                    Next
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    If MsgBox("Some accounting closing dates have been specified as a future date." & vbCrLf & "Do you wish to continue with this operation?" & vbCrLf & msg, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Confirm") = MsgBoxResult.No Then
                        Exit Sub
                    End If
                End If
                ' The list is renewed and ErrorText set by the future-date check is cleared, so
                ' the any-date checks in ValidateInput test every client.
                arErrors = New ArrayList
                For Each ccd As ClientClosingDetail In coll
                    ccd.ErrorText = ""
                Next
                ' In month-end mode ValidateInput also adds the AP and AR closes implied by a GL
                ' close. It must therefore run before the saves below, and any error it reports
                ' stops the whole save.
                If Not ValidateInput(coll, arErrors) Then
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    Dim errMsg As String = ""
                    For Each ccd As ClientClosingDetail In arErrors
                        errMsg = IIf(errMsg = "", "", errMsg & vbCrLf) & ccd.ClientName & " : " & ccd.ErrorText
                    Next
                    Me.Cursor = Cursors.Default
                    Application.DoEvents()
                    MsgBox("Closing date settings have not been saved, some items had issues that need resolved." & vbCrLf & errMsg, MsgBoxStyle.OkOnly)
                    Exit Sub
                End If
                ' Each client is saved on its own. A failure is shown and the loop continues, so
                ' other clients in coll are still saved. errorMessage is one variable shared with
                ' the payment step and across calls.
                For Each ccd As ClientClosingDetail In coll
                    If Not ccd.SaveNewClosingDates(errorMessage) Then
                        Me.Cursor = Cursors.Default
                        Application.DoEvents()
                        MsgBox(errorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    End If
                Next
            End If
            Me.Cursor = Cursors.Default
            Application.DoEvents()
            ' The grid is reloaded and the cached closing settings refreshed whenever the method
            ' gets here, including when nothing was ticked.
            LoadClosingData()
            Dim settingsError As String = ""
            Common_Objects.MgmtCo.LoadCCSettings(settingsError)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods.Save")
        End Try
    End Sub

    ''' <summary>
    ''' Adds to arErrors each client whose new closing date is after today, with ErrorText naming
    ''' the ledger and date. It returns True only when arErrors is empty, so entries passed in also
    ''' make it False. AR and AP are checked only in any-date mode, GL in both.
    ''' </summary>
    Public Function ValidateInputAgainstFutureClosings(ByVal arCCDS As ArrayList, ByRef arErrors As ArrayList) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {arCCDS, arErrors}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            For Each ccd As ClientClosingDetail In arCCDS
                If Globals.gMgmtCO.PeriodClosingType = AlmeVo.Enums.PeriodClosingTypes.AnyDateClosing Then
                    If ccd.NewARClose Then
                        ' The limit is today at midnight plus one day less a minute, which is
                        ' 23:59 today. A date today passes and one tomorrow is flagged. The
                        ' Contains test keeps only the first future ledger per client, so AR and
                        ' GL both in the future report AR only.
                        If ccd.NewARCloseDate > Date.Today.AddDays(1).AddMinutes(-1) AndAlso Not arErrors.Contains(ccd) Then
                            ccd.ErrorText = "This Accounts Receivable closing date is for a future date, " & ccd.NewARCloseDate.ToShortDateString
                            arErrors.Add(ccd)
                        End If
                    End If
                    If ccd.NewAPClose Then
                        If ccd.NewAPCloseDate > Date.Today.AddDays(1).AddMinutes(-1) AndAlso Not arErrors.Contains(ccd) Then
                            ccd.ErrorText = "This Accounts Payable closing date is for a future date, " & ccd.NewAPCloseDate.ToShortDateString
                            arErrors.Add(ccd)
                        End If
                    End If
                End If
                If ccd.NewGLClose Then
                    If ccd.NewGLCloseDate > Date.Today.AddDays(1).AddMinutes(-1) AndAlso Not arErrors.Contains(ccd) Then
                        ccd.ErrorText = "This General Ledger closing date is for a future date, " & ccd.NewGLCloseDate.ToShortDateString
                        arErrors.Add(ccd)
                    End If
                End If
            Next
            If arErrors.Count = 0 Then Return True Else Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Function

    ''' <summary>
    ''' Checks ledger ordering for each client in arCCDS and returns True when arErrors is empty.
    ''' Any-date mode only reports errors. Month-end mode reports AP-before-AR problems and also
    ''' switches on AP and AR closes that a GL close implies, changing the objects that are then
    ''' saved.
    ''' </summary>
    Public Function ValidateInput(arCCDS As ArrayList, ByRef arErrors As ArrayList) As Boolean
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {arCCDS, arErrors}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If Globals.gMgmtCO.PeriodClosingType = AlmeVo.Enums.PeriodClosingTypes.AnyDateClosing Then
                For Each ccd As ClientClosingDetail In arCCDS
                    ' A GL close must not pass AP. When AP is closing too, it is compared with the
                    ' new AP date; otherwise AP must have closed before and the GL date must not
                    ' pass that last AP closing. The ErrorText = "" tests keep only the first
                    ' problem per client, so each client is added once.
                    If ccd.NewGLClose Then
                        If ccd.NewAPClose Then
                            If ccd.NewGLCloseDate > ccd.NewAPCloseDate AndAlso ccd.ErrorText = "" Then
                                ccd.ErrorText = "This General Ledger closing date is invalid, it must be prior to or equal the Accounts Payable closing date."
                                arErrors.Add(ccd)
                            End If
                        ElseIf ccd.LastAPClosingDate = "<NA>" Then
                            If ccd.ErrorText = "" Then
                                ccd.ErrorText = "This General Ledger closing date is invalid, Accounts Payable must be closed for this client first."
                                arErrors.Add(ccd)
                            End If
                        ElseIf ccd.NewGLCloseDate > ccd.DateOFLastAPClosingDate Then
                            If ccd.ErrorText = "" Then
                                ccd.ErrorText = "This General Ledger closing date is invalid, Accounts Payable must be closed for this client first."
                                arErrors.Add(ccd)
                            End If
                        End If

                        ' The same rule against AR. Example: a new GL date on the 31st with AR
                        ' closing to the 30th fails, while AR not closing and last closed on the
                        ' 31st passes.
                        If ccd.NewARClose Then
                            If ccd.NewGLCloseDate > ccd.NewARCloseDate AndAlso ccd.ErrorText = "" Then
                                ccd.ErrorText = "This General Ledger closing date is invalid, it must be prior to or equal the Accounts Receivable closing date."
                                arErrors.Add(ccd)
                            End If
                        ElseIf ccd.LastARClosingDate = "<NA>" Then
                            If ccd.ErrorText = "" Then
                                ccd.ErrorText = "This General Ledger closing date is invalid, Accounts Receivable must be closed for this client first."
                                arErrors.Add(ccd)
                            End If
                        ElseIf ccd.NewGLCloseDate > ccd.DateOFLastARClosingDate Then
                            If ccd.ErrorText = "" Then
                                ccd.ErrorText = "This General Ledger closing date is invalid, Accounts Receivable must be closed for this client first."
                                arErrors.Add(ccd)
                            End If
                        End If
                    End If
                Next
            Else
                For Each ccd As ClientClosingDetail In arCCDS
                    ' Month-end: an AP close without an AR close is refused when AR has never
                    ' closed or the AP date passes the last AR closing. This test sees NewARClose
                    ' before the GL rule below may turn it on.
                    If ccd.NewAPClose AndAlso Not ccd.NewARClose Then
                        If ccd.LastARClosingDate = "<NA>" Then
                            ccd.ErrorText = "This Accounts Payable closing date is invalid, Accounts Receivable must be closed for this client first."
                            arErrors.Add(ccd)
                        ElseIf ccd.NewAPCloseDate > ccd.DateOFLastARClosingDate Then
                            ccd.ErrorText = "This Accounts Payable closing date is invalid, Accounts Receivable must be closed for this client first."
                            arErrors.Add(ccd)
                        End If
                    End If
                    ' A GL close without an AP close turns AP on at the GL date when AP has never
                    ' closed. The nested <> and < tests reduce to the last AP closing being
                    ' earlier than the GL date. Example: last AP one month before the GL date
                    ' gives NewAPClose True and NewAPCloseDate equal to the GL date, while a later
                    ' last AP closing leaves AP off.
                    If ccd.NewGLClose AndAlso Not ccd.NewAPClose Then
                        If ccd.LastAPClosingDate = "<NA>" Then
                            ccd.NewAPClose = True
                            ccd.NewAPCloseDate = ccd.NewGLCloseDate
                        ElseIf ccd.NewGLCloseDate <> ccd.DateOFLastAPClosingDate Then
                            If ccd.DateOFLastAPClosingDate < ccd.NewGLCloseDate Then
                                ccd.NewAPClose = True
                                ccd.NewAPCloseDate = ccd.NewGLCloseDate
                            End If
                        End If
                    End If
                    ' Same for AR: the outer > and inner < test the same condition, so AR is
                    ' turned on at the GL date exactly when it has never closed or last closed
                    ' earlier.
                    If ccd.NewGLClose AndAlso Not ccd.NewARClose Then
                        If ccd.LastARClosingDate = "<NA>" Then
                            ccd.NewARClose = True
                            ccd.NewARCloseDate = ccd.NewGLCloseDate
                        ElseIf ccd.NewGLCloseDate > ccd.DateOFLastARClosingDate Then
                            If ccd.DateOFLastARClosingDate < ccd.NewGLCloseDate Then
                                ccd.NewARClose = True
                                ccd.NewARCloseDate = ccd.NewGLCloseDate
                            End If
                        End If
                    End If
                Next
            End If
            If arErrors.Count = 0 Then Return True Else Return False
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Function

    ''' <summary>
    ''' Setting DialogResult closes a modally shown form and reports OK to the caller. Nothing is
    ''' saved here.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' Passes the Tag objects of all rows, in grid order, to frmReopenPeriods. The grid is rebuilt
    ''' from the database only when that form returns OK; other results leave the grid, including
    ''' unsaved ticks, as it was.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Dim arClosings As New ArrayList

            For Each row As DataGridViewRow In dgCC.Rows
                arClosings.Add(row.Tag)
            Next
            Dim frmReopen As New frmReopenPeriods(arClosings)
            If frmReopen.ShowDialog() = DialogResult.OK Then
                LoadClosingData()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub

    ''' <summary>
    ''' When the user opens a date combo for a ledger that has never closed ("&lt;NA&gt;"), this
    ''' first asks for an initial date. It puts that date at the top of the ledger's list, selects
    ''' it and ends the edit. Ledgers that have closed before get the normal drop-down, and nothing
    ''' happens before any cell has been entered.
    ''' </summary>
    Private Sub dgCC_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgCC.EditingControlShowing
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            If mCurrCell Is Nothing Then
            ElseIf TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
                ' The row comes from the grid's first selected row, not from mCurrCell, so a row
                ' must be selected when editing starts.
                Dim row As DataGridViewRow = CType(dgCC.SelectedRows(0), DataGridViewRow)
                Dim ccd As ClientClosingDetail = CType(row.Tag, ClientClosingDetail)
                If row.Cells.IndexOf(mCurrCell) = colARCloseDate.Index Then
                    If ccd.LastARClosingDate = "<NA>" Then
                        Using frmSelectDate As New SharedObjects.frmSelectDate("Enter an initial closing date.")
                        ' Any result other than Cancel is accepted. The list is a fresh one from
                        ' GetMonthArray with the picked date inserted at index 0, as both text and
                        ' value, and it becomes the cell's DataSource.
                        If frmSelectDate.ShowDialog <> DialogResult.Cancel Then
                            Dim al As ArrayList = CType(ccd.GetMonthArray(AlmeVo.Enums.ClosingTypes.AR), ArrayList)
                            al.Insert(0, New ListItem(frmSelectDate.SelectedDate, frmSelectDate.SelectedDate))
                            CType(mCurrCell, DataGridViewComboBoxCell).DataSource = al
                            ' The open editing combo takes the same list (its first item, the date picked, selected), so
                            ' the edit ended below commits that date rather than the one the combo showed before.
                            CType(e.Control, ComboBox).DataSource = al
                            Dim newDate As Date = frmSelectDate.SelectedDate
                            ' The cell is read-only only while the date is selected and the edit
                            ' committed and ended, then editable again.
                            mCurrCell.ReadOnly = True
                            Dim dgcell As DataGridViewComboBoxCell = row.Cells(closeARChkIndex + 1)
                            ' The scan starts at index 0, so it selects the item just inserted for
                            ' the picked date.
                            For lp As Integer = 0 To dgcell.Items.Count - 1
                                If dgcell.Items(lp).value = newDate Then
                                    dgcell.Value = dgcell.Items(lp).Value
                                    Exit For
                                End If
                            Next
                            dgCC.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
                            dgCC.EndEdit()
                            mCurrCell.ReadOnly = False
                        End If
                        End Using
                    End If
                ElseIf row.Cells.IndexOf(mCurrCell) = colCloseAPDate.Index Then
                    ' Same steps for the AP date combo, with the list from GetMonthArray for AP
                    ' and the value set on the cell after closeAPChkIndex.
                    If ccd.LastAPClosingDate = "<NA>" Then
                        Using frmSelectDate As New SharedObjects.frmSelectDate("Enter an initial closing date.")
                        If frmSelectDate.ShowDialog <> DialogResult.Cancel Then
                            Dim al As ArrayList = CType(ccd.GetMonthArray(AlmeVo.Enums.ClosingTypes.AP), ArrayList)
                            al.Insert(0, New ListItem(frmSelectDate.SelectedDate, frmSelectDate.SelectedDate))
                            CType(mCurrCell, DataGridViewComboBoxCell).DataSource = al
                            CType(e.Control, ComboBox).DataSource = al
                            Dim newDate As Date = frmSelectDate.SelectedDate
                            mCurrCell.ReadOnly = True
                            Dim dgcell As DataGridViewComboBoxCell = row.Cells(closeAPChkIndex + 1)
                            For lp As Integer = 0 To dgcell.Items.Count - 1
                                If dgcell.Items(lp).value = newDate Then
                                    dgcell.Value = dgcell.Items(lp).Value
                                    Exit For
                                End If
                            Next
                            dgCC.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
                            dgCC.EndEdit()
                            mCurrCell.ReadOnly = False
                        End If
                        End Using
                    End If
                ElseIf row.Cells.IndexOf(mCurrCell) = colCloseGLDate.Index Then
                    ' Same steps for the GL date combo, with the list from GetMonthArray for GL
                    ' and the value set on the cell after closeGLChkIndex.
                    If ccd.LastGLClosingDate = "<NA>" Then
                        Using frmSelectDate As New SharedObjects.frmSelectDate("Enter an initial closing date.")
                        If frmSelectDate.ShowDialog <> DialogResult.Cancel Then
                            Dim al As ArrayList = CType(ccd.GetMonthArray(AlmeVo.Enums.ClosingTypes.GL), ArrayList)
                            al.Insert(0, New ListItem(frmSelectDate.SelectedDate, frmSelectDate.SelectedDate))
                            CType(mCurrCell, DataGridViewComboBoxCell).DataSource = al
                            CType(e.Control, ComboBox).DataSource = al
                            Dim newDate As Date = frmSelectDate.SelectedDate
                            mCurrCell.ReadOnly = True
                            Dim dgcell As DataGridViewComboBoxCell = row.Cells(closeGLChkIndex + 1)
                            For lp As Integer = 0 To dgcell.Items.Count - 1
                                If dgcell.Items(lp).value = newDate Then
                                    dgcell.Value = dgcell.Items(lp).Value
                                    Exit For
                                End If
                            Next
                            dgCC.CommitEdit(DataGridViewDataErrorContexts.CurrentCellChange)
                            dgCC.EndEdit()
                            mCurrCell.ReadOnly = False
                        End If
                        End Using
                    End If
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), sw.ElapsedMilliseconds, "GL.Closing Periods")
        End Try
    End Sub


End Class
