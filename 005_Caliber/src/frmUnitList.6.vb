' Helpers and event handlers for the unit list grid `dgMain`. They derive group codes from lot
' numbers and turn them into SQL `GroupID` filters. They look up units and unit accounts, either
' in lists passed in or through a stored procedure, and handle sorting, selection, toggle and mode
' buttons and the loading message. Sort state in `sortCol` and `sortASC` is set here and used by
' `LoadUnits`; toggle and mode changes store their state, swap the button image and then call
' `RepaintUnitList`. `bSelectingUnit` and `bSuppressEvents` coordinate nested `SelectUnit` calls.
' Each method logs entry, logs and rethrows any fault, and logs its elapsed time in `Finally`.
Imports System.Reflection
Imports Common_Objects
Imports DataCore.Core
Imports DataCore.Users
Imports AlmeVo
Imports DataCore.Units
Imports Caliber.Base

Partial Public Class frmUnitList
    Inherits ToolboxBase

    ''' <summary>
    ''' Picks a group code prefix from a lot number and returns it only if `ar` holds a `ListItem`
    ''' whose `Text` equals it exactly; otherwise returns "". Example: lot "AB105", `lnMin` 3,
    ''' `gcMax` 4 gives `sGroupCode` "AB1" and `sFinal` "AB1", so "AB1" is returned if listed. The
    ''' trimmed lot must not be Nothing, and `lnMin` must lie between 1 and its length plus one, or
    ''' `Substring` throws.
    ''' </summary>
    Private Function GetGroupCode(ByVal strLotNumber As String, ByVal ar As ArrayList, ByVal lnMin As Integer, ByVal gcMax As Integer) As String
        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod, "Dashboard Toolboxes.Unit List", New Object() {strLotNumber, ar, lnMin, gcMax}, False)

        Dim s As New Stopwatch
        s.Start()

        Try
            Dim sGroupCode As String
            Dim sFinal As String
            Dim sFirst As String
            Dim li As ListItem
            Dim sLot As String
            Dim lenLot As Integer
            Dim Len As Integer
            sLot = strLotNumber.Trim
            lenLot = sLot.Length

            ' `Len` is the trimmed length minus `lnMin`, so the fixed-length group code keeps `Len
            ' + 1` leading characters.
            Len = lenLot - lnMin

            sGroupCode = sLot.Substring(0, 1 + Len)
            ' Takes the prefix before the first "0", or the whole lot if it has none, capped at
            ' `gcMax` characters.
            sFinal = sLot.Substring(0, System.Math.Min(IIf(sLot.IndexOf("0") = -1, lenLot, sLot.IndexOf("0")), gcMax))
            sFirst = ""

            ' Both candidates are prefixes of the same lot, so the longer one contains the shorter
            ' one; at equal length they are identical.
            If sFinal.Length > sGroupCode.Length Then
                sFirst = sFinal
            Else
                sFirst = sGroupCode
            End If

            For Each li In ar
                If li.Text = sFirst Then Return sFirst
            Next

            Return ""
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), s.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try

    End Function
    ''' <summary>
    ''' Builds a SQL filter fragment that starts with " AND", for appending to a WHERE clause. Each
    ''' list item whose `Text` equals `GroupCode` adds its `Value` as an OR alternative. Example:
    ''' items ("AB1", 7) and ("AB1", 9) give " AND (GroupID = 7 OR GroupID = 9)". The list itself is
    ''' only read, even though it is passed ByRef.
    ''' </summary>
    Private Function GetGroupIDFromGroupCode(ByRef arGroupCodes As ArrayList, ByVal GroupCode As String, ByVal GroupID As Int32) As String

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {arGroupCodes, GroupCode, GroupID},
                                              False)

        Dim s As New Stopwatch
        s.Start()

        Try
            Dim sCodes As String
            sCodes = ""
            If arGroupCodes.Count = 0 Then
                ' With no codes to search, the filter falls back to the single `GroupID` argument,
                ' formatted through `iNull`.
                Return " AND GroupID = " & iNull(GroupID, 1, True)
            Else
                Dim li As ListItem
                For Each li In arGroupCodes
                    If GroupCode = li.Text Then
                        If sCodes = "" Then
                            sCodes = " AND (GroupID = " & iNull(li.Value, 1, True)
                        Else
                            sCodes = sCodes & " OR GroupID = " & iNull(li.Value, 1, True)
                        End If
                    End If
                Next
                ' When no item matched, the same single-ID fallback is used, so the result is
                ' never an empty filter.
                If sCodes = "" Then
                    Return " AND GroupID = " & iNull(GroupID, 1, True)
                Else
                    ' The parenthesis opened by the first match is closed only here, so the OR
                    ' chain stays grouped under one AND.
                    Return sCodes & ")"
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try

    End Function

    ''' <summary>
    ''' Returns the `UnitAccount` stored in the `Value` of the first matching item, or Nothing.
    ''' Items with an empty `Tag` match on `ExternalID` alone; others must also match `SeqNo`. Each
    ''' side is converted through `iNull` with 0 as the default before comparing.
    ''' </summary>
    Private Function GetUnitAccount(ByVal ExternalID As Integer, ByVal SeqNo As String, ByVal ar As ArrayList) As UnitAccount

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {ExternalID, SeqNo, ar},
                                              False)

        Dim s As New Stopwatch
        s.Start()
        Dim li As ListItem
        Try
            For Each li In ar
                If li.Tag = "" Then
                    If iNull(li.Text, 0, True) = ExternalID Then Return CType(li.Value, UnitAccount)
                Else
                    ' VB `And` does not short-circuit, so the `Tag` and `SeqNo` conversions run
                    ' even when the `ExternalID` test already fails.
                    If iNull(li.Text, 0, True) = ExternalID And iNull(li.Tag, 0, True) = iNull(SeqNo, 0, True) Then Return CType(li.Value, UnitAccount)
                End If
            Next

            Return Nothing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Function

    ''' <summary>
    ''' Linear scan for the first `Unit` whose `ExternalID` equals `RecID` converted through `iNull`
    ''' (default 0). `ar` must hold only `Unit` objects, because the `For Each` cast throws on
    ''' anything else.
    ''' </summary>
    Private Function GetUnit(ByVal RecID As String, ByVal ar As ArrayList) As Unit

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {RecID, ar},
                                              False)

        Dim s As New Stopwatch
        s.Start()
        Dim u As Unit
        Try

            For Each u In ar
                If u.ExternalID = iNull(RecID, 0, True) Then
                    Return u
                End If
            Next

            Return Nothing

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the list through `RepaintUnitList`, then makes `dgMain` redraw at once so the saved
    ''' change shows immediately.
    ''' </summary>
    Private Sub ViolationOrMaintenanceSaved(ByVal ar As ArrayList)

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {ar},
                                              False)

        Dim s As New Stopwatch
        s.Start()

        Try
            RepaintUnitList()
            dgMain.Refresh()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' The state value doubles as an index into `ImageList1`, so every toggle state needs a
    ''' matching image at that position. The list is repainted after the glyph changes.
    ''' </summary>
    Public Sub ChangeToggleState(ts As Enums.ToggleStates)
        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {ts},
                                              False)
        Dim s As New Stopwatch
        s.Start()
        Try
            mToggleState = ts
            bbiToggle.Glyph = ImageList1.Images(mToggleState)
            RepaintUnitList()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(sMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as the toggle: the mode value indexes `ImageList2` for the button image before
    ''' the list is repainted.
    ''' </summary>
    Public Sub ChangeToggleMode(tm As Enums.PlatMapModes)

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {tm},
                                              False)

        Dim s As New Stopwatch
        s.Start()
        Try
            mMode = tm
            bbiMode.Glyph = ImageList2.Images(mMode)
            RepaintUnitList()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(sMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' Loads one unit account from the database for a unit ID, independent of any in-memory list.
    ''' </summary>
    Private Function GetUnitAccountFromUnitID(ByVal unitID As Integer) As UnitAccount

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {unitID},
                                              False)

        Dim s As New Stopwatch
        s.Start()

        Try
            Dim ua As UnitAccount = Nothing
            Dim ds As DataSet = New DataSet
            Dim sErrorMessage As String = ""

            Dim sSQL As String = ""
            ' The ID is passed through `iNull` and concatenated into the EXEC text.
            sSQL = "EXEC GetUnitAccountFromUnitID " & iNull(unitID, 1, True)

            ' A reported error message is raised as an exception. Only the first row of "UA" becomes
            ' the result, and an empty result returns Nothing.
            DT.SelectFill(sSQL, "UA", ds, sErrorMessage)
            If Not String.IsNullOrEmpty(sErrorMessage) Then Throw New Exception(sErrorMessage)

            Dim r As DataRow
            For Each r In ds.Tables("UA").Rows
                ua = New UnitAccount(r, False)
                Exit For
            Next
            Return ua
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Function

    ''' <summary>
    ''' All four recognised columns follow the same rule. Choosing the current sort column flips the
    ''' direction, and choosing another column switches to it in ascending order. Example: sorted by
    ''' LotNumber ascending, choosing LotNumber gives descending, then choosing Address gives
    ''' Address ascending. An unrecognised column leaves the sort state unchanged. With `bLoadUnits`
    ''' False, only the state is updated and the grid is not reloaded.
    ''' </summary>
    Private Sub SortUnits(ByVal sCol As Sorter.SortColumns, ByVal bLoadUnits As Boolean)

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {sCol, bLoadUnits},
                                              False)

        Dim s As New Stopwatch
        s.Start()

        Try
            ' Custom sorting is enabled on the grid before the sort state changes, so the reload
            ' in `LoadUnits` uses `sortCol` and `sortASC`.
            dgMain.CustomSort = True
            Globals.fMain.StatusText = "Resorting Unit List.  Please wait..."
            Select Case sCol
                Case Sorter.SortColumns.ExternalID
                    If sortCol = sCol Then
                        If sortASC = Sorter.SortDirections.Ascending Then
                            sortASC = Sorter.SortDirections.Descending
                        Else
                            sortASC = Sorter.SortDirections.Ascending
                        End If
                    Else
                        sortASC = Sorter.SortDirections.Ascending
                    End If
                    sortCol = sCol
                Case Sorter.SortColumns.LotNumber
                    If sortCol = sCol Then
                        If sortASC = Sorter.SortDirections.Ascending Then
                            sortASC = Sorter.SortDirections.Descending
                        Else
                            sortASC = Sorter.SortDirections.Ascending
                        End If
                    Else
                        sortASC = Sorter.SortDirections.Ascending
                    End If
                    sortCol = sCol
                Case Sorter.SortColumns.Address
                    If sortCol = sCol Then
                        If sortASC = Sorter.SortDirections.Ascending Then
                            sortASC = Sorter.SortDirections.Descending
                        Else
                            sortASC = Sorter.SortDirections.Ascending
                        End If
                    Else
                        sortASC = Sorter.SortDirections.Ascending
                    End If
                    sortCol = sCol
                Case Sorter.SortColumns.SeqNo
                    If sortCol = sCol Then
                        If sortASC = Sorter.SortDirections.Ascending Then
                            sortASC = Sorter.SortDirections.Descending
                        Else
                            sortASC = Sorter.SortDirections.Ascending
                        End If
                    Else
                        sortASC = Sorter.SortDirections.Ascending
                    End If
                    sortCol = sCol
            End Select

            If bLoadUnits Then
                LoadUnits()
            End If
            Globals.fMain.StatusText = ""

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' True only while an outermost `SelectUnit` call is running, so calls made during it can tell
    ''' they are nested.
    ''' </summary>
    Private bSelectingUnit As Boolean = False

    ''' <summary>
    ''' Selects the grid row whose `Unit` has the same `UnitID` as `gCore.CurrentUnit`. When there
    ''' is no current unit, the selection is cleared.
    ''' </summary>
    Public Overloads Sub SelectUnit(Optional ByVal bSuppressEvts As Boolean = True)

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {bSuppressEvts},
                                              False)

        Dim s As New Stopwatch
        s.Start()
        ' Taken before the flag is set: this call is outermost only if no selection is already in
        ' progress.
        Dim bOuter As Boolean = Not bSelectingUnit
        Dim bPrevSuppress As Boolean = False
        Try

            ' Waits for any selection already in progress, pumping messages so it can finish. A
            ' nested call made during a selection does not wait. The
            ' flag is then held at the caller's value until this selection completes.
            Do While bSuppressEvents AndAlso bOuter
                Application.DoEvents()
            Loop
            ' The previous suppression value is saved so a nested call can restore it in
            ' `Finally`.
            bPrevSuppress = bSuppressEvents
            bSelectingUnit = True
            bSuppressEvents = bSuppressEvts

            If Not gCore.CurrentUnit Is Nothing Then

                dgMain.ClearSelection()
                Dim row As DataGridViewRow
                For Each row In dgMain.AllRows
                    ' Rows whose `Tag` is not a `Unit` throw on the cast and are skipped by the
                    ' empty `Catch`, so the search continues.
                    Try
                        If CType(row.Tag, Unit).UnitID = gCore.CurrentUnit.UnitID Then
                            DontSelectUnit = False
                            dgMain.SelectRow(row)
                            Exit For
                        End If
                    Catch ex As Exception
                    End Try
                Next

            Else
                dgMain.ClearSelection()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(sMethod, ex)
            Throw
        Finally
            ' Only the outermost call clears both flags; a nested call restores just its caller's
            ' suppression value and leaves `bSelectingUnit` set.
            If bOuter Then
                bSuppressEvents = False
                bSelectingUnit = False
            Else
                bSuppressEvents = bPrevSuppress
            End If
            s.Stop()
            LoggingService.MethodTimeLogger.Log(sMethod, s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' Acts only when a row is selected and a current unit exists. If the current unit's group
    ''' differs from the current group, the hierarchy is reset from the double-clicked row's unit.
    ''' `UnitDoubleClicked` is raised in either case.
    ''' </summary>
    Private Sub dgMain_DoubleClick(sender As Object, e As EventArgs) Handles dgMain.DoubleClick

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {sender, e},
                                              False)

        Dim s As New Stopwatch
        s.Start()

        Try
            If dgMain.SelectedRows.Count > 0 Then
                Dim u As Unit = CType(dgMain.SelectedRows(0).Tag, Unit)
                If Not gCore.CurrentUnit Is Nothing Then
                    If gCore.CurrentUnit.GroupID <> gCore.CurrentGroup.ID Then
                        gCore.SetCurrentDataHierarchyObjects(u)
                    End If
                    RaiseEvent UnitDoubleClicked()
                End If
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(sMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(sMethod, s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' Each column's `Tag` must hold a `Sorter.SortColumns` value; the click sorts on that column
    ''' and reloads the units while showing the wait cursor.
    ''' </summary>
    Private Sub dgMain_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {sender, e},
                                              False)

        Dim s As New Stopwatch
        s.Start()

        Try

            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()

            SortUnits(CType(dgMain.Columns(e.ColumnIndex).Tag, Sorter.SortColumns), True)

            Me.Cursor = Cursors.Default
            Cursor.Show()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(sMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(sMethod, s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    ''' <summary>
    ''' Runs after the grid has drawn itself, so while `IsLoading` is set the message is written
    ''' over the grid at (4, 25). The font is created and disposed on each paint.
    ''' </summary>
    Private Sub dgMain_Paint(sender As Object, e As PaintEventArgs) Handles dgMain.Paint

        Dim sMethod As System.Reflection.MethodBase = System.Reflection.MethodInfo.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(sMethod,
                                              "Dashboard Toolboxes.Unit List",
                                              New Object() {sender, e},
                                              False)

        Dim s As New Stopwatch
        s.Start()

        Try
            If IsLoading Then
                Using f As New Font("Microsoft Sans Serif", 9.0F, FontStyle.Regular)
                    e.Graphics.DrawString("Loading Unit List.  Please wait...", f, Brushes.DarkBlue, 4, 25)
                End Using
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(sMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(sMethod, s.ElapsedMilliseconds,
                                                "Dashboard Toolboxes.Unit List")
        End Try
    End Sub
End Class
