' Lets the user assign a drive order to each unit in one of a client's groups, then saves it per
' unit. The client's groups are flattened into a combo box. Choosing one starts a background
' worker that fills the grid with one row per unit, while a modal status dialog stays open until
' the worker completes. Drive order values live in the first grid column: clicking a row holding 0
' gives it the next value of a running counter, editing a value shifts the others, and a reset
' button zeroes them all. Saving copies column 0 back to each row's Unit and writes it with one
' stored procedure call per row, and the grid's custom sort orders addresses by street number, lot
' numbers by numeric prefix then suffix, and other columns as integers.
Imports System.Text.RegularExpressions
Imports Common_Objects

Public Class frmSetDriveOrder
    ''' <summary>
    ''' Group whose units are shown. It is set from the combo's selected item before the worker
    ''' starts and is read by the worker, so it must be assigned first.
    ''' </summary>
    Private curGroup As Common_Objects.Group
    Private MouseOverUnit As Unit = Nothing
    Private MouseOverIndex As Integer = -1
    Private arUnits As New ArrayList
    Private mSelectedUnit As Unit
    Private TransVal As Integer = 180
    Private mCurCF As CustomField = Nothing
    Private uDS As DataSet
    Private curMousePoint As Point = New Point(0, 0)
    ''' <summary>
    ''' Client whose groups fill the combo; received by the constructor.
    ''' </summary>
    Private mClientID As Integer
    ''' <summary>
    ''' UnitIDs whose Selected flag is set to True when a group's units are re-marked in
    ''' LoadUnitsThreaded; every other unit is marked False.
    ''' </summary>
    Private mPrevSelected As New ArrayList
    Private bSuppressDraw As Boolean = False
    Private bReadonly As Boolean = False
    ''' <summary>
    ''' IDs of groups whose units this form has already listed; the first listing of a group resets
    ''' its units' Selected flags.
    ''' </summary>
    Private mARLoadedGroups As New ArrayList
    Private mLoadFirstGroup As Boolean = False
    Private mOT As AlmeVo.Enums.ObjectTypes
    Private mbProgramaticallyMoving As Boolean = False
    Private mSplitterDistance As Integer = 264
    ''' <summary>
    ''' Together with mRentalGroups, switches the grid to a single rental account row instead of one
    ''' row per unit.
    ''' </summary>
    Private mRentalClient As Boolean = False
    Private mRentalGroups As Boolean = False
    Private mCSUnitSelSettings As ColumnSettings = Nothing
    ''' <summary>
    ''' Status dialog shown modally while units load; LoadUnitsComplete closes and releases it.
    ''' </summary>
    Private fStatus As frmStatus
    ''' <summary>
    ''' True while LoadGroups fills and selects the combo, so the selection change that causes does
    ''' not start a second load.
    ''' </summary>
    Private bLoading As Boolean = False
    ''' <summary>
    ''' Only stores the client ID; groups and units are loaded when the form's Load event fires.
    ''' </summary>
    Public Sub New(ByRef clntID As Integer)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mClientID = clntID
        mLoadFirstGroup = True
    End Sub
    Private Sub SaveSettings()
    End Sub
    Private Sub LoadSettings()

    End Sub
    ''' <summary>
    ''' Groups are loaded with bLoading set, so the change handler ignores the selection LoadGroups
    ''' makes. The single explicit StartUnitThread call then loads the units of whichever group
    ''' ended up selected.
    ''' </summary>
    Private Sub frmUnitSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bLoading = True
        LoadGroups()
        bLoading = False
        StartUnitThread()
    End Sub
    ''' <summary>
    ''' Fills the combo with the client's groups depth first, each top group followed by all its
    ''' descendants, keeping the Group in each item's Tag. It selects the item whose ID matches the
    ''' application's current group; if none matches, nothing is selected and no units load. With no
    ''' current group, the first item is chosen.
    ''' </summary>
    Private Sub LoadGroups()

        Dim Cl As Client = gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, mClientID)

        Me.cmbGroups.Items.Clear()

        For Each gr As Common_Objects.Group In Cl.Groups

            Dim cmbo As New SharedObjects.ComboObj(gr.ID, gr.Name)
            cmbo.Tag = gr

            Me.cmbGroups.Items.Add(cmbo)
            LoadChildGroups(gr)

        Next

        If Not gCore.CurrentGroup Is Nothing Then

            For Each cmbo As SharedObjects.ComboObj In Me.cmbGroups.Items

                If cmbo.ID = gCore.CurrentGroup.ID Then

                    Me.cmbGroups.SelectedItem = cmbo

                    Exit For

                End If

            Next

        Else

            Me.cmbGroups.SelectedIndex = 0

        End If

    End Sub
    ''' <summary>
    ''' IDs of the groups whose units have been listed during this form's life.
    ''' </summary>
    Public ReadOnly Property LoadedGroups() As ArrayList
        Get
            Return mARLoadedGroups
        End Get
    End Property
    ''' <summary>
    ''' Adds every descendant of grp in pre-order, so a child appears right after its parent and
    ''' before the parent's next sibling, e.g. A, A1, A1a, A2.
    ''' </summary>
    Private Sub LoadChildGroups(ByVal grp As Common_Objects.Group)

        For Each gr As Common_Objects.Group In grp.Groups

            Dim cmbo As New SharedObjects.ComboObj(gr.ID, gr.Name)
            cmbo.Tag = gr

            Me.cmbGroups.Items.Add(cmbo)

            If gr.Groups.Count > 0 Then

                LoadChildGroups(gr)

            End If

        Next

    End Sub
    Private Sub frmUnitSelection_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        PaintGradient(Me.ClientRectangle, e)
    End Sub
    Private Sub frmUnitSelection_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
    End Sub
    ''' <summary>
    ''' Ignored during LoadGroups; afterwards each new selection reloads the grid for that group.
    ''' </summary>
    Private Sub lstGroups_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGroups.SelectedIndexChanged

        If bLoading Then Exit Sub

        StartUnitThread()

    End Sub
    ''' <summary>
    ''' Does nothing when no group is selected. The worker is started before ShowDialog because
    ''' ShowDialog blocks this method until the dialog closes. While the dialog is open, its message
    ''' loop keeps processing the worker's Invoke calls and the completion event.
    ''' </summary>
    Private Sub StartUnitThread()

        If Not Me.cmbGroups.SelectedItem Is Nothing Then

            curGroup = Me.cmbGroups.SelectedItem.tag

            Dim bgw As New System.ComponentModel.BackgroundWorker

            AddHandler bgw.DoWork, AddressOf LoadUnitsThreaded
            AddHandler bgw.RunWorkerCompleted, AddressOf LoadUnitsComplete

            bgw.RunWorkerAsync()

            'Waiting Frame
            fStatus = New frmStatus("Loading Units...", True, False, False)
            fStatus.ShowDialog()

        End If

    End Sub
    ''' <summary>
    ''' Raised on the UI thread after LoadUnitsThreaded returns, including after it has shown an
    ''' error. Closing the status dialog is what lets StartUnitThread's ShowDialog return; any
    ''' failure while closing is ignored.
    ''' </summary>
    Private Sub LoadUnitsComplete(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)

        Try
            fStatus.Close()
            fStatus.Dispose()
            fStatus = Nothing

        Catch ex As Exception

        End Try


    End Sub
    Public Delegate Sub DEL_ClearDGRows(ByVal dg As DataGridView)
    ''' <summary>
    ''' Invoke blocks the calling worker until the UI thread has run the call, so clearing, adding
    ''' and deselecting happen in the order the worker issues them.
    ''' </summary>
    Private Sub ClearDGRows_ThreadSafe(ByVal dg As DataGridView)

        If dg.InvokeRequired Then

            Dim de As New DEL_ClearDGRows(AddressOf ClearDGRows_ThreadSafe)
            Me.Invoke(de, New Object() {dg})

        Else

            dg.Rows.Clear()

        End If

    End Sub
    Public Delegate Sub DEL_AddDGRow(ByVal dg As DataGridView, ByVal dgr As DataGridViewRow)
    Private Sub AddDGRow_THREADSAFE(ByVal dg As DataGridView, ByVal dgr As DataGridViewRow)

        If dg.InvokeRequired Then

            Dim de As New DEL_AddDGRow(AddressOf AddDGRow_THREADSAFE)
            Me.Invoke(de, New Object() {dg, dgr})

        Else

            dg.Rows.Add(dgr)

        End If

    End Sub
    Public Delegate Function DEL_GetDG(ByVal dg As DataGridView) As DataGridView
    ''' <summary>
    ''' Returns the same grid, reached through the UI thread when called from the worker;
    ''' CreateCells uses it to build cells matching the grid's columns.
    ''' </summary>
    Private Function GetDG_ThreadSafe(ByVal dg As DataGridView) As DataGridView

        If dg.InvokeRequired Then

            Dim de As New DEL_GetDG(AddressOf GetDG_ThreadSafe)
            Return Me.Invoke(de, New Object() {dg})

        Else

            Return dg

        End If

    End Function
    Public Delegate Sub DEL_ClearDGSelection(ByVal dg As DataGridView)
    Private Sub ClearDGSelection_THREADSAFE(ByVal dg As DataGridView)

        If dg.InvokeRequired Then

            Dim de As New DEL_ClearDGSelection(AddressOf ClearDGSelection_THREADSAFE)
            Me.Invoke(de, New Object() {dg})

        Else

            dg.ClearSelection()

        End If

    End Sub
    ''' <summary>
    ''' Runs on the worker thread. Every grid access goes through the *_ThreadSafe helpers, which
    ''' Invoke onto the UI thread. Any exception ends the load with a message and clears the
    ''' grid.
    ''' </summary>
    Private Sub LoadUnitsThreaded()

        Try

            If Not curGroup Is Nothing Then

                ClearDGRows_ThreadSafe(dgMain)

                Dim strErr As String = ""
                Dim bCollapseView As Boolean = False

                ' A group with no units is first loaded fully from the data core. On a load error
                ' the message is shown and the grid, already cleared, stays empty.
                If curGroup.Units.Count = 0 Then

                    gCore.Units.LoadFull(curGroup, strErr)
                    If strErr <> "" Then MsgBox(strErr, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : Exit Sub
                    bCollapseView = True

                End If
                ' This is the first time this group is listed on this form, which also triggers
                ' the Selected reset below.
                If Not mARLoadedGroups.Contains(curGroup.ID) Then

                    mARLoadedGroups.Add(curGroup.ID)
                    bCollapseView = True

                End If

                ' The rental account is loaded on demand and shown as the only row.
                If mRentalClient And mRentalGroups Then

                    If curGroup.RentalGroupUnitAccount Is Nothing Then

                        Dim strError6 As String = ""

                        If Not curGroup.LoadRentalGroupUnit(strError6) Then MsgBox(strError6, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : Exit Sub

                    End If

                    Dim dgr As New DataGridViewRow()
                    Dim rgua As RentalGroupUnitAccount = curGroup.RentalGroupUnitAccount
                    dgr.Tag = rgua
                    dgr.CreateCells(GetDG_ThreadSafe(dgMain), Me.CreateDGRArray(Nothing, rgua))
                    AddDGRow_THREADSAFE(dgMain, dgr)

                Else

                    For Each u As Unit In curGroup.Units

                        ' On a first listing, each unit's Selected flag is rebuilt from
                        ' mPrevSelected, so a unit is selected only if its UnitID is in that list.
                        If bCollapseView Then

                            If mPrevSelected.Contains(u.UnitID) Then

                                u.Selected = True

                            Else

                                u.Selected = False

                            End If

                        End If

                        ' Units not yet fully loaded are completed before their row is built, so
                        ' the row's fields are filled.
                        If Not u.FullyLoaded Then u.LoadFull("")

                        Dim dgr As New DataGridViewRow()

                        ' The Tag keeps the Unit so btnSave_Click can write the edited drive order
                        ' back to it.
                        dgr.Tag = u

                        dgr.CreateCells(GetDG_ThreadSafe(dgMain), Me.CreateDGRArray(u, Nothing))

                        AddDGRow_THREADSAFE(dgMain, dgr)

                    Next
                End If
            End If
            ' Leaves no row selected, so the first CellClick acts only on the row the user picks.
            ClearDGSelection_THREADSAFE(dgMain)

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            ClearDGRows_ThreadSafe(dgMain)

        End Try

    End Sub
    ''' <summary>
    ''' Builds the cell values in column order: drive order, lot number, unit number, address, and
    ''' an empty last cell. Address2 is appended after a comma only when it is not empty, e.g. "12
    ''' Elm St" and "Apt 4" give "12 Elm St, Apt 4", while an empty Address2 gives "12 Elm St".
    ''' </summary>
    Private Function CreateDGRArray(ByVal u As Unit, ByVal rg As RentalGroupUnitAccount) As Object()
        Return New ArrayList({u.DriveOrder, u.LotNumber, u.UnitNumber, u.Address1 & IIf(u.Address2 <> "", ", " & u.Address2, ""), ""}).ToArray(GetType(Object))
    End Function
    ''' <summary>
    ''' Copies each row's first cell into its Unit's DriveOrder and queues one SetDriveOrder call
    ''' with the unit ID, that order and the current user's RefID, each passed through iNull. The
    ''' batch runs in one ExecuteMultiple call. On failure the cursor is restored, the error shown
    ''' and the form stays open; success or an empty grid closes the dialog with OK.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Dim ar As New ArrayList

        If Me.dgMain.Rows.Count > 0 Then

            For Each dgr As DataGridViewRow In Me.dgMain.Rows

                Dim dgUnit As Unit = dgr.Tag
                dgUnit.DriveOrder = CInt(dgr.Cells(0).Value)
                ar.Add("EXEC [SetDriveOrder] " & AlmeVo.xNullFunctions.iNull(dgUnit.UnitID, 1, True) & "," & AlmeVo.xNullFunctions.iNull(dgUnit.DriveOrder, 1, True) & "," & AlmeVo.xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True))

            Next

        End If

        Dim strError As String = ""

        If ar.Count > 0 Then If Not DT.ExecuteMultiple(ar, strError) Then Me.Cursor = Cursors.Default : MsgBox(strError, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName) : Exit Sub

        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Header clicks (RowIndex below 0) are ignored. A selected row still holding 0 takes the next
    ''' counter value, so after a reset, clicking rows one after another numbers them 1, 2, 3 in
    ''' click order; rows that already have a value keep it.
    ''' </summary>
    Private Sub dgMain_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellClick

        If e.RowIndex < 0 Then Return

        If CInt(Me.dgMain.SelectedRows(0).Cells(0).Value) = 0 Then

            Me.dgMain.SelectedRows(0).Cells(0).Value = mCurrDriveOrder
            mCurrDriveOrder += 1

        End If

    End Sub
    ''' <summary>
    ''' Each branch sets Handled so the grid uses SortResult instead of its default comparison.
    ''' </summary>
    Private Sub dgMain_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare

        If e.Column.HeaderText = "Address" Then

            Dim strStreet1 As String = ""
            Dim strPrefix1 As String = ""
            Dim strStreet2 As String = ""
            Dim strPrefix2 As String = ""
            Dim iRes As Integer = 0

            ' Splits an address into number, optional direction and street name. "123 N Main St"
            ' gives 123, "N" and "Main St". For "45 Oak Ave" the word after the number is taken as
            ' Dir ("Oak"), with "Ave" as the name. When the pattern does not match, all three
            ' groups are empty strings.
            Dim m As Match = Regex.Match(e.CellValue1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")

            Dim iStreetNumber1 As Integer = AlmeVo.xNullFunctions.iNull(m.Groups("StreetNum").Value, 0, True)
            strPrefix1 = m.Groups("Dir").Value
            strStreet1 = m.Groups("StreetName").Value

            ' A Dir value that is not a compass direction belongs to the street name, so "Oak" and
            ' "Ave" are joined back into "Oak Ave" and the prefix is cleared.
            Select Case strPrefix1.Trim.ToLower

                'direction check 1
                Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."

                Case Else

                    strStreet1 = strPrefix1 & " " & strStreet1
                    strPrefix1 = ""

            End Select

            m = Regex.Match(e.CellValue2, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
            Dim iStreetNumber2 As Integer = AlmeVo.xNullFunctions.iNull(m.Groups("StreetNum").Value, 0, True)
            strPrefix2 = m.Groups("Dir").Value
            strStreet2 = m.Groups("StreetName").Value

            Select Case strPrefix2.Trim.ToLower

                'direction check 1
                Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."

                Case Else

                    strStreet2 = strPrefix2 & " " & strStreet2
                    strPrefix2 = ""

            End Select

            ' Street number decides first: "45 Oak Ave" sorts before "123 N Main St" since 45 <
            ' 123. Equal numbers fall back to comparing street names without their direction, so
            ' "123 N Main St" and "123 S Main St" compare equal.
            If True Then 'Use strict numeric ordering for street number

                If iStreetNumber1 > iStreetNumber2 Then

                    iRes = 1

                ElseIf iStreetNumber1 < iStreetNumber2 Then

                    iRes = -1

                Else

                    If strStreet1 > strStreet2 Then

                        iRes = 1

                    ElseIf strStreet1 < strStreet2 Then

                        iRes = -1

                    Else

                        iRes = 0

                    End If

                End If

            Else 'Use String-based ordering for street number


                iRes = String.Compare(strStreet1, strStreet2)
                If iRes = 0 Then
                    '2nd Sort: Direction Prefix
                    iRes = String.Compare(strPrefix1, strPrefix2)
                    If iRes = 0 Then
                        '3rd Sort: Street ##
                        If iStreetNumber1 > iStreetNumber2 Then

                            iRes = 1

                        ElseIf iStreetNumber1 < iStreetNumber2 Then

                            iRes = -1

                        Else

                            '4th sort: Unit ##

                            Dim b1 As Boolean = True
                            Dim i1, i2 As Integer
                            Try
                                i1 = Integer.Parse(Me.dgMain.Rows(e.RowIndex1).Cells(Me.colUnitNumber.Index).Value)
                            Catch ex As Exception
                                b1 = False
                            End Try
                            Try
                                i2 = Integer.Parse(Me.dgMain.Rows(e.RowIndex2).Cells(Me.colUnitNumber.Index).Value)
                            Catch ex As Exception
                                b1 = False
                            End Try
                            If b1 Then

                                If i1 > i2 Then

                                    iRes = 1

                                ElseIf i1 < i2 Then

                                    iRes = -1

                                Else

                                    iRes = 0

                                End If
                            Else

                                If Me.dgMain.Rows(e.RowIndex1).Cells(Me.colUnitNumber.Index).Value <> "" Or Me.dgMain.Rows(e.RowIndex2).Cells(Me.colUnitNumber.Index).Value <> "" Then

                                    iRes = String.Compare(Me.dgMain.Rows(e.RowIndex1).Cells(Me.colUnitNumber.Index).Value, Me.dgMain.Rows(e.RowIndex2).Cells(Me.colUnitNumber.Index).Value)

                                Else

                                    iRes = 0

                                End If

                            End If
                        End If
                    End If
                End If

            End If

            e.SortResult = iRes
            e.Handled = True

        ElseIf e.Column.HeaderText = "Lot #" Then

            'Sort Lot column both numerically and alphabetically
            Dim iRes As Integer = 0
            Dim iNumericalPart1 As Decimal = 0
            Dim strAlphabeticalPart1 As String = ""
            Dim iNumericalPart2 As Decimal = 0
            Dim strAlphabeticalPart2 As String = ""
            Dim strTemp1 As String = ""
            Dim strTemp2 As String = ""
            ' Dashes are dropped before splitting, so "12-A" is treated as "12A".
            strTemp1 = e.CellValue1.ToString().Replace("-", "")
            strTemp2 = e.CellValue2.ToString().Replace("-", "")
            If (IsNumeric(strTemp1) = True) Then
                iNumericalPart1 = strTemp1
            Else
                ' Grows a prefix one character at a time while it stays numeric; the first
                ' character that breaks it starts the alphabetical part. For "12A" the numeric
                ' part becomes 12 and the alphabetical part "A". For "A12" the numeric part stays
                ' 0 and the alphabetical part is the whole "A12".
                For i As Integer = 1 To strTemp1.Length
                    Dim strCurrent As String = strTemp1.Substring(0, i)
                    If (IsNumeric(strCurrent) = True) Then
                        iNumericalPart1 = strCurrent
                    Else
                        strAlphabeticalPart1 = strTemp1.Substring(i - 1)
                        Exit For
                    End If
                Next
            End If
            If (IsNumeric(strTemp2) = True) Then
                iNumericalPart2 = strTemp2
            Else
                For i As Integer = 1 To strTemp2.Length
                    Dim strCurrent As String = strTemp2.Substring(0, i)
                    If (IsNumeric(strCurrent) = True) Then
                        iNumericalPart2 = strCurrent
                    Else
                        strAlphabeticalPart2 = strTemp2.Substring(i - 1)
                        Exit For
                    End If
                Next
            End If
            ' Numeric parts decide first, so "9B" sorts before "12A". Equal numbers, such as "12A"
            ' and "12B", are ordered by their alphabetical parts.
            If (iNumericalPart1 > iNumericalPart2) Then
                iRes = 1
            ElseIf (iNumericalPart1 < iNumericalPart2) Then
                iRes = -1
            Else
                If (strAlphabeticalPart1 > strAlphabeticalPart2) Then
                    iRes = 1
                ElseIf (strAlphabeticalPart1 < strAlphabeticalPart2) Then
                    iRes = -1
                Else
                    iRes = 0
                End If
            End If
            e.SortResult = iRes
            e.Handled = True
        Else
            Dim iRes As Integer = 0
            Try

                ' Other columns compare as integers after iNull; any conversion failure leaves the
                ' two rows equal rather than stopping the sort.
                Dim i1 As Integer = AlmeVo.xNullFunctions.iNull(e.CellValue1, 0, True)
                Dim i2 As Integer = AlmeVo.xNullFunctions.iNull(e.CellValue2, 0, True)

                If i1 > i2 Then

                    iRes = 1

                ElseIf i1 < i2 Then

                    iRes = -1

                Else

                    iRes = 0

                End If

                e.SortResult = iRes
                e.Handled = True

            Catch

                e.SortResult = 0
                e.Handled = True

            End Try

        End If

    End Sub
    ''' <summary>
    ''' Next value handed out by dgMain_CellClick; starts at 1 and is reset to 1 by Button2_Click.
    ''' </summary>
    Private mCurrDriveOrder As Integer = 1
    ''' <summary>
    ''' Typing a number N into a row's drive order shifts every other row holding N or more up by
    ''' one to make room. For example, with rows 1, 2, 3, typing 2 into the third row gives 1, 3, 2.
    ''' mCurrDriveOrder is raised to one past the highest shifted value.
    ''' </summary>
    Private Sub dgMain_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellEndEdit

        If e.RowIndex >= 0 Then

            Dim NewDriveOrder As Integer = CInt(Me.dgMain.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)

            For Each dgr As DataGridViewRow In Me.dgMain.Rows

                If CInt(dgr.Cells(0).Value) >= NewDriveOrder And dgr IsNot Me.dgMain.Rows(e.RowIndex) Then

                    dgr.Cells(0).Value = CInt(dgr.Cells(0).Value) + 1
                    If CInt(dgr.Cells(0).Value) >= mCurrDriveOrder Then mCurrDriveOrder = CInt(dgr.Cells(0).Value) + 1

                End If

            Next

        End If

    End Sub
    Private Sub dgMain_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellValueChanged

    End Sub
    ''' <summary>
    ''' Clears every row's drive order to 0 and restarts the counter, so the rows can be numbered
    ''' again by clicking.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        For Each dgr As DataGridViewRow In Me.dgMain.Rows

            dgr.Cells(0).Value = 0

        Next

        mCurrDriveOrder = 1

    End Sub

End Class
