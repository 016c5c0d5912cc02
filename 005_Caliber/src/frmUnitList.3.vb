' Builds the dashboard toolbox grid that lists the current group's units, optionally preceded by
' units drawn from its sub-groups. The constructor subscribes to violation, maintenance and
' unit-detail notifications from the event factory and stores the owner and renter flags. LoadForm
' is the entry point: it clears the grid, inverts the sort direction, calls SortUnits for the
' current column and then applies role-based permissions. LoadUnits reads the group's list
' settings, builds one row per unit, passes each row to PaintThisRow and puts the total count in
' the window title. Every method uses the same timing-logger pattern: log entry, time the body,
' log and rethrow any fault, and log elapsed milliseconds in Finally.
Imports System.Threading
Imports Common_Objects
Imports DataCore
Imports SharedObjects
Imports iso = AlmeVo.xNullFunctions
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraBars

Partial Public Class frmUnitList
    Inherits Common_Objects.ToolboxBase

#Region "Private Members"

    ''' <summary>
    ''' Current sort direction and column. The sub-group rows in LoadUnits are ordered by these, and
    ''' LoadForm passes sortCol to SortUnits.
    ''' </summary>
    Dim sortASC As Units.Sorter.SortDirections = Units.Sorter.SortDirections.Ascending
    Dim sortCol As Units.Sorter.SortColumns = Units.Sorter.SortColumns.Lot
    Dim mLocked As Boolean = False
    ''' <summary>
    ''' Set True while LoadUnits builds rows and reset once it finishes successfully.
    ''' </summary>
    Dim bSuppressEvents As Boolean = False
    ''' <summary>
    ''' Stays True throughout LoadForm's call to SortUnits, and LoadUnits forces an ascending sort
    ''' while it is True.
    ''' </summary>
    Public IsLoading As Boolean = True
    Dim mMouseIsDown As Boolean = False
    Dim TransVal As Integer = 180
    ''' <summary>
    ''' Its numeric value is used as an index into ImageList1 for the toggle button glyph, so each
    ''' enum value must have a matching image.
    ''' </summary>
    Dim mToggleState As AlmeVo.Enums.ToggleStates = AlmeVo.Enums.ToggleStates.All
    ''' <summary>
    ''' Set from the "Manage Unit List" role in LoadPermissions.
    ''' </summary>
    Dim bReadOnly As Boolean = False

#End Region

#Region "Public Events"

#End Region

#Region "Public Members"

    Public bLoadingUnits As Boolean = False

#End Region

#Region "Properties"

    ''' <summary>
    ''' Copied from the group's ShowInactiveUnits setting each time LoadUnits runs.
    ''' </summary>
    Dim mbShowInactive As Boolean = False
    Private mRentalOwner As Boolean = False
    Private mRenter As Boolean = False
    Private mDontSelectUnit As Boolean = False

    Public Property DontSelectUnit() As Boolean
        Get
            Return mDontSelectUnit
        End Get
        Set(ByVal Value As Boolean)
            mDontSelectUnit = Value
        End Set
    End Property

    ReadOnly Property ToggleState As AlmeVo.Enums.ToggleStates
        Get
            Return Me.mToggleState
        End Get
    End Property

    ''' <summary>
    ''' Declared without an As clause, so callers receive mMode as Object.
    ''' </summary>
    ReadOnly Property Mode
        Get
            Return Me.mMode
        End Get
    End Property

#End Region

#Region "Initialization"

    Public Sub New(ByVal bRentalOwner As Boolean, ByVal bRenter As Boolean, dboardlevel As AlmeVo.Enums.Dashboards)
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        bbiMode.Glyph = ImageList2.Images(0)

        'This event is needed to refresh the Unit List if the violation is saved that pertains to it
        AddHandler EventFactory.Factory.ViolationSaved, AddressOf ViolationOrMaintenanceSaved
        AddHandler EventFactory.Factory.MaintenanceSaved, AddressOf ViolationOrMaintenanceSaved
        AddHandler EventFactory.Factory.UnitDetailChanged, AddressOf fCus_UnitUpdated

        mRentalOwner = bRentalOwner
        mRenter = bRenter
        ' On the Tasks dashboard the view button is hidden entirely rather than disabled.
        If dboardlevel = AlmeVo.Enums.Dashboards.Tasks Then
            bbiView.Visibility = BarItemVisibility.Never
        End If
    End Sub

    Public Sub LoadForm()

        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Dashboard Toolboxes.Unit List")
        Dim s = Stopwatch.StartNew

        Try

            IsLoading = True
            dgMain.ClearDG()
            Try
                ' Any exception while reading the current group's ID is swallowed, so the grid
                ' keeps whatever settings string it already had.
                dgMain.ExtraViewSettingsString = Globals.gCore.CurrentGroup.ID.ToString
            Catch
            End Try

            ' The direction is inverted before SortUnits is called with the unchanged column.
            ' LoadUnits still forces Ascending during this call because IsLoading is True.
            If sortASC = Units.Sorter.SortDirections.Ascending Then
                sortASC = Units.Sorter.SortDirections.Descending
            Else
                sortASC = Units.Sorter.SortDirections.Ascending
            End If

            Me.SortUnits(sortCol, True)
            ' Cleared only after the initial sort has run, so later sorts keep their chosen
            ' direction.
            IsLoading = False

            LoadPermissions()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, s.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Dashboard Toolboxes.Unit List")
        Dim s = Stopwatch.StartNew

        Try
            ' Opening a violation or viewing its history needs either the view or the manage role,
            ' while creating items needs the matching manage role.
            NewViolationToolStripMenuItem.Enabled = Globals.gUsr.CheckRoleProperty("Manage Violations")
            mniArcRequest.Enabled = Globals.gUsr.CheckRoleProperty("Manage Architectural Items")
            NewMaintenanceIssueToolStripMenuItem.Enabled = Globals.gUsr.CheckRoleProperty("Manage Maintenance Problems")
            OpenViolationToolStripMenuItem.Enabled = Globals.gUsr.CheckRoleProperty("View Violations") OrElse Globals.gUsr.CheckRoleProperty("Manage Violations")
            ViewViolationHistoryToolStripMenuItem.Enabled = Globals.gUsr.CheckRoleProperty("View Violations") OrElse Globals.gUsr.CheckRoleProperty("Manage Violations")
            If Not Globals.gUsr.CheckRoleProperty("Manage Unit List") Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If
            ' Without the manage role all four edit buttons are disabled. With it, only New and
            ' Import are enabled here, and Edit and Delete keep their current state.
            If bReadOnly Then
                bbiNew.Enabled = False
                bbiImport.Enabled = False
                bbiEdit.Enabled = False
                bbiDelete.Enabled = False
            Else
                bbiNew.Enabled = True
                bbiImport.Enabled = True
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, s.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

#End Region

#Region "Unit List"

    Private Sub LoadUnits()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Dashboard Toolboxes.Unit List")
        Dim s = Stopwatch.StartNew

        Try

            dgMain.CustomDraw = True
            Dim iSGC As Integer = 0
            ' Clearing with auto-select off leaves no row selected after the rebuild.
            dgMain.AutoSelectFirstRow = False
            dgMain.ClearDG()

            bSuppressEvents = True

            ' When the group has no stored setting, a fresh one is made that carries only the
            ' group ID, and its other values take the class defaults.
            Dim oGroupSetting As GroupUnitListSetting = Globals.gGroupUnitListSettings.GetSettingFromGroupID(gCore.CurrentGroup.ID)
            If IsNothing(oGroupSetting) Then
                oGroupSetting = New GroupUnitListSetting With {.GroupID = gCore.CurrentGroup.ID}
            End If

            If IsLoading Then
                sortASC = Units.Sorter.SortDirections.Ascending
            End If

            bbiToggle.Glyph = ImageList1.Images(mToggleState)

            ' Sub-group rows are built only when the setting asks for them and the current group
            ' actually has child groups. Inactive sub-group units are not filtered out.
            If oGroupSetting.ShowSubGroups And gCore.CurrentGroup.Groups.Count > 0 Then
                Dim oSubGroupUnits As ArrayList = Nothing
                oSubGroupUnits = gCore.SubGroupUnits(gCore.CurrentGroup)
                oSubGroupUnits.Sort(New Units.Sorter(sortCol, sortASC, False))
                mARSG = New ArrayList
                mSubGroupBC = oGroupSetting.BGColor
                ' A near-white background is darkened and any other colour is lightened by 10 per
                ' channel, clamped to 0..255. For example, (250,250,250) becomes (240,240,240),
                ' while (100,200,250) becomes (110,210,255).
                If mSubGroupBC.R > 245 And mSubGroupBC.G > 245 And mSubGroupBC.B > 245 Then
                    mSubGroupBCAlt = Drawing.Color.FromArgb(Math.Max(0, mSubGroupBC.R - 10), Math.Max(0, mSubGroupBC.G - 10), Math.Max(0, mSubGroupBC.B - 10))
                Else
                    mSubGroupBCAlt = Drawing.Color.FromArgb(Math.Min(255, mSubGroupBC.R + 10), Math.Min(255, mSubGroupBC.G + 10), Math.Min(255, mSubGroupBC.B + 10))
                End If
                For Each oSGunit As Unit In oSubGroupUnits
                    mARSG.Add(oSGunit)
                    Dim oSGRow As New ControlsLib.DJDataGridViewRow
                    Dim sAddr As String = oSGunit.Address1.Trim
                    oSGRow.Tag = oSGunit
                    ' The unit number is appended to the address only when the grid has no
                    ' separate unit number column. For example, "12 Oak St " with unit "4B" and a
                    ' blank Address2 gives "12 Oak St, 4B".
                    If oSGunit.UnitNumber.Trim <> "" And Not dgMain.Columns.Contains(colUnitNumber) Then
                        sAddr &= ", " & oSGunit.UnitNumber
                    End If
                    If iso.sNull(oSGunit.Address2, 0, True).Trim <> "" Then
                        sAddr &= ", " & iso.sNull(oSGunit.Address2, 0, True).Trim
                    End If
                    oSGRow.CreateCells(dgMain, oSGunit.LotNumber, sAddr, oSGunit.UnitNumber.Trim, oSGunit.Block, oSGunit.FilingNumber)
                    PaintThisRow(oSGRow)
                Next
                iSGC = oSubGroupUnits.Count
            End If

            ' The group's own units always sort by lot, then address, then unit number, all
            ' ascending, whatever sortCol and sortASC hold. Only the street-number option comes
            ' from the group setting.
            Dim oSortCols As New List(Of (Units.Sorter.SortColumns, Units.Sorter.SortDirections)) From {
                (Units.Sorter.SortColumns.Lot, Units.Sorter.SortDirections.Ascending),
                (Units.Sorter.SortColumns.Address, Units.Sorter.SortDirections.Ascending),
                (Units.Sorter.SortColumns.UnitNumber, Units.Sorter.SortDirections.Ascending)
            }

            gCore.CurrentGroup.AllUnits.Sort(New Units.Sorter(oSortCols, oGroupSetting.SortAddressesByStreetNumber))

            ShowGlyph()
            mbShowInactive = oGroupSetting.ShowInactiveUnits
            Dim iUnitCount As Integer = 0
            For Each oUnit As Unit In gCore.CurrentGroup.AllUnits

                ' Inactive units appear only when the group setting allows it, and they are then
                ' drawn in DarkSalmon.
                If Not oUnit.Inactive Or oGroupSetting.ShowInactiveUnits Then

                    Dim oRow As New ControlsLib.DJDataGridViewRow
                    Dim sAddr As String = oUnit.Address1.Trim
                    oRow.Tag = oUnit
                    If oUnit.UnitNumber.Trim <> "" And Not dgMain.Columns.Contains(colUnitNumber) Then
                        sAddr &= ", " & oUnit.UnitNumber
                    End If
                    If iso.sNull(oUnit.Address2, 0, True).Trim <> "" Then
                        sAddr &= ", " & iso.sNull(oUnit.Address2, 0, True).Trim
                    End If
                    oRow.CreateCells(dgMain, oUnit.LotNumber, sAddr, oUnit.UnitNumber.Trim, oUnit.Block, oUnit.FilingNumber)
                    iUnitCount += 1
                    If oUnit.Inactive Then
                        oRow.DefaultCellStyle.ForeColor = Drawing.Color.DarkSalmon
                    End If
                    PaintThisRow(oRow)
                End If
            Next

            ' The address column header tag records whether addresses were sorted by street
            ' number.
            dgMain.SetColHeaderTag(colAddress.Index, oGroupSetting.SortAddressesByStreetNumber)
            dgMain.ClearSelection()
            dgMain.AutoResizeColumns()

            ' Custom sorting is switched on only after all rows have been built.
            dgMain.CustomSort = True
            ' The count adds sub-group and own units, with + binding before &. For example, 3
            ' sub-group units and 5 own units give "Unit List (8 units)", and a total of 1 gives
            ' "Unit List (1 unit)".
            Me.Text = "Unit List (" & iUnitCount + iSGC & " unit" & IIf((iUnitCount + iSGC) = 1, "", "s") & ")"

            dgMain.SetProperties()
            bSuppressEvents = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, s.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try

    End Sub

    ''' <summary>
    ''' Its Try block contains no statements, so a call only records entry and elapsed time through
    ''' the method logger.
    ''' </summary>
    Private Sub ShowGlyph()
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Dashboard Toolboxes.Unit List")
        Dim s = Stopwatch.StartNew

        Try

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            s.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, s.ElapsedMilliseconds, "Dashboard Toolboxes.Unit List")
        End Try
    End Sub

#End Region

End Class
