' Lets a user pick units from a client's groups. Constructing the form applies permissions and
' column settings. Loading lists the client's groups with unit counts, and showing the form
' selects the first group. Each group selection fills the grid with that group's units, or with
' one rental account row, and draws the group's plat image with selected units shaded. Clicks on
' the plat or on the grid checkbox flip the same Selected flag, update the other view and repaint.
' The choice is kept only in those Selected flags and in DialogResult. On close, the units this
' form loaded are cleared again for each group.
Imports Common_Objects
Imports AlmeVo.Enums
Imports CaliberData
Imports System.Diagnostics
Imports System.Runtime.CompilerServices

Public Class frmUnitSelection

    ''' <summary>
    ''' Group chosen in dgGroups. It stays Nothing until the first selection, which is why the
    ''' drawing and sizing methods test it before use.
    ''' </summary>
    Private curGroup As Group
    ''' <summary>
    ''' Current zoom mode, read by SizePlatImage and GetFactorFromZoomSetting. ReloadPlatImage sets
    ''' it back to FitToScreen each time a new plat is shown.
    ''' </summary>
    Private zs As ZoomStates
    ''' <summary>
    ''' Last bitmap handed to pbPlat by ReloadPlatImage or DrawRegion.
    ''' </summary>
    Private platBMP As Bitmap
    ''' <summary>
    ''' DrawRegion shades custom-field units only when this is Views.Custom; with Normal it draws
    ''' just the given polygon.
    ''' </summary>
    Private mCurView As Views = Views.Normal
    ''' <summary>
    ''' Unit under the pointer, found by the hit test in pbPlat_MouseMove; Nothing when the pointer
    ''' is over no mapped area.
    ''' </summary>
    Private MouseOverUnit As Unit = Nothing
    ''' <summary>
    ''' Position in arUnits of MouseOverUnit, or -1 when no unit is under the pointer.
    ''' </summary>
    Private MouseOverIndex As Integer = -1
    ''' <summary>
    ''' Scanned by pbPlat_MouseMove and DrawRegion; entries that are not Unit objects are skipped by
    ''' a type check in both loops.
    ''' </summary>
    Private arUnits As New ArrayList
    ''' <summary>
    ''' Alpha value (0 to 255) forced onto the custom field colour in DrawRegion; 180 of 255 is
    ''' about 70 percent opaque, so the plat still shows through the shading.
    ''' </summary>
    Private TransVal As Integer = 180
    ''' <summary>
    ''' Custom field whose units DrawRegion shades in custom view; Nothing skips that shading and
    ''' the highlight polygon.
    ''' </summary>
    Private mCurCF As CustomField = Nothing
    ''' <summary>
    ''' Passed to curGroup.LoadCFUnits when the custom field's units are first needed.
    ''' </summary>
    Private uDS As DataSet
    Public Enum Views
        Custom
        Normal
    End Enum
    Public Enum ToggleStates
        None
        Monitored
        Open
        PastDue
        All
    End Enum

    ''' <summary>
    ''' FitToScreen scales the plat to pnlBack; every other state is a fixed factor from
    ''' GetFactorFromZoomSetting, with ActualSize and pct100 both meaning 1.
    ''' </summary>
    Private Enum ZoomStates
        FitToScreen
        ActualSize
        pct800
        pct400
        pct200
        pct100
        pct75
        pct50
        pct25
    End Enum
    Private mToggleState As ToggleStates = ToggleStates.None
    ''' <summary>
    ''' Last pointer position over pbPlat; pbPlat_MouseMove exits early when an event repeats this
    ''' point, so the hit test runs only after real movement.
    ''' </summary>
    Private curMousePoint As Point = New Point(0, 0)
    ''' <summary>
    ''' Client whose groups LoadGroups lists.
    ''' </summary>
    Private mClientID As Integer
    ''' <summary>
    ''' Unit IDs chosen before the form opened. The first time a group is filled, each unit's
    ''' Selected flag is reset to whether its UnitID is in this list.
    ''' </summary>
    Private mPrevSelected As New ArrayList
    ''' <summary>
    ''' Set during Select All and Clear All so that DrawPlat exits at once; each of those loops then
    ''' draws once after clearing it.
    ''' </summary>
    Private bSuppressDraw As Boolean = False
    ''' <summary>
    ''' Set by LoadPermissions. The click handlers ignore input while it is set, unless the user
    ''' holds the add-assignments role.
    ''' </summary>
    Private bReadonly As Boolean = False
    ''' <summary>
    ''' IDs of groups whose grid has been filled at least once. A group's first appearance here
    ''' triggers the reset of Selected flags from mPrevSelected; LoadedGroups exposes the list.
    ''' </summary>
    Private mARLoadedGroups As New ArrayList
    Private mLoadFirstGroup As Boolean = False
    ''' <summary>
    ''' Object type the units are being picked for; it selects the permission rules and decides
    ''' whether the multi-unit owner check runs (Property only).
    ''' </summary>
    Private mOT As ObjectTypes
    ''' <summary>
    ''' True while the group selection handler moves the splitter itself, so that SplitterMoved does
    ''' not save those positions as the user's choice.
    ''' </summary>
    Private mbProgramaticallyMoving As Boolean = False
    ''' <summary>
    ''' User's preferred splitter position, restored whenever a group with a plat is shown; 264
    ''' applies until the user drags the splitter.
    ''' </summary>
    Private mSplitterDistance As Integer = 264
    ''' <summary>
    ''' Together with mRentalGroups it switches the form to rental mode. Group counts then come from
    ''' the Groups table and the grid shows a single account row per group.
    ''' </summary>
    Private mRentalClient As Boolean = False
    Private mRentalGroups As Boolean = False


    ''' <summary>
    ''' Order matters. LoadPermissions needs the controls built by InitializeComponent. SetColumns
    ''' reads UnitSelSettings, which loads or creates the settings file from the designer columns.
    ''' SetColumnVisibility runs last, so the rental column rules override any saved visibility.
    ''' clntID and pSel are only read.
    ''' </summary>
    Public Sub New(ByRef clntID As Integer, ByRef pSel As ArrayList, ByVal ot As ObjectTypes,
                   ByVal LoadFirstGroup As Boolean, ByVal bRentalClient As Boolean, ByVal bRentalGroups As Boolean)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        ' Gear image is taken from ImageList1 by its key.
        pnlSettings.BackgroundImage = ImageList1.Images("gear_3.bmp")

        ' Add any initialization after the InitializeComponent() call.
        mClientID = clntID
        mRentalClient = bRentalClient
        mRentalGroups = bRentalGroups
        mPrevSelected = pSel
        mLoadFirstGroup = LoadFirstGroup
        mOT = ot
        ' Runs before the form loads, so frmUnitSelection_Load can still change bbiClearAll
        ' afterwards.
        LoadPermissions()

        SetColumns()
        SetColumnVisibility(bRentalClient, bRentalGroups)
    End Sub
    ''' <summary>
    ''' Writes UnitSelSettings with BinaryFormatter to unitsel.ini in the user settings folder,
    ''' replacing any earlier file. When called from LoadSettings the backing field is already set,
    ''' so reading the property does not re-enter LoadSettings. Any exception ends the save
    ''' silently.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            Dim filepath As String = Globals.gUserSettingsPath & "\unitsel.ini"
            ' The old file is removed first and then created anew, so no bytes from a longer
            ' earlier file remain after the new data.
            If IO.File.Exists(filepath) Then IO.File.Delete(filepath)
            Dim fs As New IO.FileStream(filepath, IO.FileMode.Create, IO.FileAccess.ReadWrite)
            Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter

            bf.Serialize(fs, UnitSelSettings)
            fs.Flush()
            fs.Close()
            fs.Dispose()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Root object of the settings file: the saved column list (DisplayCol entries) and the address
    ''' sort mode. It is marked Serializable so BinaryFormatter can write and read it.
    ''' </summary>
    <Serializable()> _
Private Class ColumnSettings
        Private mARColumns As ArrayList
        Private mSortAddressesByStreetNumber As Boolean = False
        Public Property ARColumns() As ArrayList
            Get
                ' Created on first read so callers can Add without a null check; this also covers
                ' a deserialized object whose list came back empty of reference.
                If mARColumns Is Nothing Then mARColumns = New ArrayList
                Return mARColumns
            End Get
            Set(ByVal value As ArrayList)
                mARColumns = value
            End Set
        End Property

        Public Property SortAddressesByStreetNumber() As Boolean
            Get
                Return mSortAddressesByStreetNumber
            End Get
            Set(ByVal value As Boolean)
                mSortAddressesByStreetNumber = value
            End Set
        End Property

    End Class

    ' Only lets the settings file bring back the types it was saved with.
    Private Class SettingsBinder
        Inherits Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Only the type name is compared, against the full names of four types; the assembly name
        ''' is not looked at. Any other name throws, and the catch in LoadSettings then falls back
        ''' to empty settings.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            If typeName = GetType(ColumnSettings).FullName Then Return GetType(ColumnSettings)
            If typeName = GetType(DisplayCol).FullName Then Return GetType(DisplayCol)
            If typeName = GetType(ArrayList).FullName Then Return GetType(ArrayList)
            ' ArrayList keeps its items in an object array when serialized, so that array type
            ' must bind as well as the list itself.
            If typeName = GetType(Object()).FullName Then Return GetType(Object())
            Throw New Runtime.Serialization.SerializationException("Unexpected type in settings file: " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' Saved state of one grid column. ColumnName is matched against DataGridViewColumn.Name,
    ''' DisplayOrder becomes the column's DisplayIndex, and Visible becomes its visibility.
    ''' </summary>
    <Serializable()>
    Public Class DisplayCol
        Private mColName As String = ""
        Private mColDisplayName As String = ""
        ''' <summary>
        ''' Positions start at 1 because colSelect is pinned at display index 0 by SetColumns.
        ''' </summary>
        Private mDisplayOrder As Integer = 0
        Private mVisible As Boolean = False

        Public Property ColumnName() As String
            Get
                Return mColName
            End Get
            Set(ByVal value As String)
                mColName = value
            End Set
        End Property

        Public Property DisplayName() As String
            Get
                Return mColDisplayName
            End Get
            Set(ByVal value As String)
                mColDisplayName = value
            End Set
        End Property

        Public Property DisplayOrder() As Integer
            Get
                Return mDisplayOrder
            End Get
            Set(ByVal value As Integer)
                mDisplayOrder = value
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return mVisible
            End Get
            Set(ByVal value As Boolean)
                mVisible = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Fills mCSUnitSelSettings by one of two paths. If the file exists, it is deserialized and
    ''' every data column of the grid that the file lacks is appended. Otherwise a list is built
    ''' from the designer columns and saved at once. colSelect and colFill are never stored.
    ''' Example: columns Select, Lot, Unit, Address, Fill give Lot 1, Unit 2, Address 3 on first
    ''' run.
    ''' </summary>
    Private Sub LoadSettings()
        Try

            Dim filepath As String = Globals.gUserSettingsPath & "\unitsel.ini"
            If IO.File.Exists(filepath) Then
                Dim bf As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
                bf.Binder = New SettingsBinder

                ' Deserialize returns Object and is converted on assignment. A root of another
                ' allowed type, such as an ArrayList, fails the conversion, and the catch falls
                ' back to an empty ColumnSettings.
                Using fs As New IO.FileStream(filepath, IO.FileMode.Open, IO.FileAccess.ReadWrite)
                    mCSUnitSelSettings = bf.Deserialize(fs)
                End Using

                '     the col list might have changed - add to mCS if not added (since old mCS might not have)
                Dim ct As Integer = 1
                Dim bFound As Boolean = False
                For Each col As DataGridViewColumn In dgMain.Columns
                    ' The empty Then branch skips the checkbox and filler columns.
                    If col.Name = colSelect.Name Or col.Name = colFill.Name Then
                    Else
                        bFound = False
                        ' A plain linear scan by name; the first match is enough, and saved
                        ' entries are never removed or deduplicated here.
                        For Each dcol As DisplayCol In mCSUnitSelSettings.ARColumns
                            If dcol.ColumnName = col.Name Then
                                bFound = True
                            End If
                        Next
                        If Not bFound Then
                            Dim d As New DisplayCol
                            d.ColumnName = col.Name
                            d.DisplayName = col.HeaderText
                            d.DisplayOrder = ct
                            d.Visible = col.Visible
                            mCSUnitSelSettings.ARColumns.Add(d)
                        End If
                        ct += 1
                    End If
                Next

            Else
                ' No file yet: defaults are taken from the grid's current columns.
                mCSUnitSelSettings = New ColumnSettings
                ' load in the default column list and save it
                Dim ct As Integer = 1
                For Each col As DataGridViewColumn In dgMain.Columns
                    If col.Name = colSelect.Name Or col.Name = colFill.Name Then
                    Else
                        Dim d As New DisplayCol
                        d.ColumnName = col.Name
                        d.DisplayName = col.HeaderText
                        d.DisplayOrder = ct
                        d.Visible = col.Visible
                        mCSUnitSelSettings.ARColumns.Add(d)
                        ct += 1
                    End If
                Next
                ' The backing field is already set, so SaveSettings reads it through
                ' UnitSelSettings without calling back into this method.
                SaveSettings()
            End If
        Catch ex As Exception
            ' If deserialization failed, the field is still Nothing and becomes empty settings. If
            ' the failure came later, the settings loaded so far are kept.
            If mCSUnitSelSettings Is Nothing Then mCSUnitSelSettings = New ColumnSettings
        End Try
    End Sub

    ''' <summary>
    ''' Orders DisplayCol objects by DisplayOrder, lowest first. Nothing sorts before any column,
    ''' and two Nothings are equal. Example: orders 3 and 1 return 1, so the column with order 1
    ''' comes first. A non-DisplayCol item makes the cast throw, and the pair then counts as equal.
    ''' </summary>
    Public Class ColumnSorter
        Implements IComparer

        Sub New()


        End Sub

        Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
           Implements IComparer.Compare
            Try
                'testing for the vb.net Nothing (null) value
                If x Is Nothing And Not y Is Nothing Then
                    Return -1
                ElseIf Not x Is Nothing And y Is Nothing Then
                    Return 1
                ElseIf x Is Nothing And y Is Nothing Then
                    Return 0
                End If

                Dim colX As DisplayCol = CType(x, DisplayCol)
                Dim colY As DisplayCol = CType(y, DisplayCol)
                If colX.DisplayOrder > colY.DisplayOrder Then
                    Return 1
                ElseIf colX.DisplayOrder < colY.DisplayOrder Then
                    Return -1
                Else
                    Return 0
                End If
            Catch ex As Exception
                Return 0
            End Try
        End Function 'Compare

    End Class

    ''' <summary>
    ''' Backing field for UnitSelSettings. dgMain_SortCompare reads it directly and relies on
    ''' SetColumns in the constructor having loaded it already.
    ''' </summary>
    Private mCSUnitSelSettings As ColumnSettings = Nothing
    Private ReadOnly Property UnitSelSettings() As ColumnSettings
        Get
            ' The first access reads or creates unitsel.ini. If loading fails, an empty
            ' ColumnSettings is used instead.
            If mCSUnitSelSettings Is Nothing Then LoadSettings()
            Return mCSUnitSelSettings
        End Get
    End Property

    ''' <summary>
    ''' Runs after the constructor, so for every object type this role check is what finally enables
    ''' or disables Clear All.
    ''' </summary>
    Private Sub frmUnitSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        bbiClearAll.Enabled = SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Billing Record Unit Assignments")

        LoadGroups()

    End Sub

    ''' <summary>
    ''' Only BillingHistory and Violation change controls here; any other object type keeps the
    ''' designer states. Without the manage role the form becomes read-only: Save hidden, Clear All
    ''' off, checkbox column read-only and Cancel renamed Close.
    ''' </summary>
    Private Sub LoadPermissions()
        If mOT = ObjectTypes.BillingHistory Then
            If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Billing Records", True) Then
                btnSave.Visible = False
                bReadonly = True
                bbiClearAll.Enabled = False
                ' The add-only role brings Save and Select All back while bReadonly stays set; the
                ' click handlers check this same role so that add-only users can still tick units.
                If SharedObjects.Globals.gUsr.CheckRoleProperty("Add Billing Record Unit Assignments") Then
                    bbiSelectAll.Enabled = True
                    btnSave.Visible = True
                Else
                    bbiSelectAll.Enabled = False
                End If
                ' Column 0 holds the selection checkbox, which is the first value CreateDGRArray
                ' puts in each row.
                dgMain.Columns(0).ReadOnly = True
                btnCancel.Text = "Close"
            Else
                btnSave.Visible = True
                bbiClearAll.Enabled = True
                bbiSelectAll.Enabled = True
                bReadonly = False
                dgMain.Columns(0).ReadOnly = False
                btnCancel.Text = "Cancel"
            End If
        ElseIf mOT = ObjectTypes.Violation Then
            If Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Violations", False) Then
                btnSave.Visible = False
                bReadonly = True
                bbiClearAll.Enabled = False
                bbiSelectAll.Enabled = False
                dgMain.Columns(0).ReadOnly = True
                btnCancel.Text = "Close"
            Else
                btnSave.Visible = True
                bbiClearAll.Enabled = True
                bbiSelectAll.Enabled = True
                bReadonly = False
                dgMain.Columns(0).ReadOnly = False
                btnCancel.Text = "Cancel"
            End If
        End If

    End Sub

    ''' <summary>
    ''' Fills dgGroups with every top-level group of the client, each followed by its descendants,
    ''' and tags each row with its Group. The count shown is the loaded unit count when units exist.
    ''' Otherwise a SQL count of non-deleted, active units is used. In rental mode the group row
    ''' itself is counted instead, giving 1 for a live group, which matches the single account row
    ''' shown. initialLoading keeps SelectionChanged from loading units while rows are added.
    ''' </summary>
    Private Sub LoadGroups()
        Dim clnt As Common_Objects.Client = Globals.gCore.GetObjectFromID(DataCore.Core.MainObjectTypes.Client, mClientID)
        Dim cnt As String = ""
        Dim sSQL As String = ""
        initialLoading = True

        dgGroups.Rows.Clear()
        For Each g As Group In clnt.Groups
            Dim dgr As New DataGridViewRow
            Dim iCnt As Integer = 0
            Dim bUseSQL As Boolean = False

            If g.Units Is Nothing Then
                bUseSQL = True
            Else
                If g.Units.Count = 0 Then
                    bUseSQL = True
                End If
            End If

            If bUseSQL Then
                ' The group's ID is appended straight into the SQL text.
                sSQL = "SELECT COUNT(UnitID) FROM Units WHERE IsDeleted = 0 AND ISNULL(InActive, 0) = 0 AND GroupID = " & AlmeVo.xNullFunctions.iNull(g.ID, 1, True)

                If mRentalClient And mRentalGroups Then
                    ' In rental mode the grid later shows one account row per group, so the group
                    ' record is counted rather than its units.
                    sSQL = "SELECT COUNT(GroupID) FROM Groups WHERE IsDeleted = 0 AND ISNULL(InActive, 0) = 0 AND GroupID = " & AlmeVo.xNullFunctions.iNull(g.ID, 1, True)
                End If

                Globals.DT.SelectScalarInteger(sSQL, iCnt, cnt)
            Else
                iCnt = g.Units.Count
            End If

            dgr.Tag = g
            ' Two cells, name and count, matching the two columns of dgGroups.
            dgr.CreateCells(dgGroups, g.Name, iCnt)
            dgGroups.Rows.Add(dgr)

            'Do the same for Child Groups
            LoadChildGroups(g)
        Next g

        ' Row additions are finished; from here SelectionChanged loads units again.
        initialLoading = False
    End Sub

    ''' <summary>
    ''' Group IDs, not Group objects; a group is added the first time its grid is filled.
    ''' </summary>
    Public ReadOnly Property LoadedGroups() As ArrayList
        Get
            Return mARLoadedGroups
        End Get
    End Property

    ''' <summary>
    ''' Adds descendants depth-first, so each group's children follow it directly in dgGroups. Child
    ''' rows take their count from g.Units without the SQL fallback used for top-level groups, and
    ''' rows carry no nesting level.
    ''' </summary>
    Private Sub LoadChildGroups(ByVal grp As Group)
        For Each g As Group In grp.Groups
            Dim dgr As New DataGridViewRow
            dgr.Tag = g
            dgr.CreateCells(dgGroups, g.Name, g.Units.Count)
            dgGroups.Rows.Add(dgr)

            ' Get Child Groups - recursive
            If g.Groups.Count > 0 Then
                LoadChildGroups(g)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Loads the group's plat on first use and hides pbPlat when none exists. The displayed bitmap
    ''' is a clone, so later drawing on pbPlat.Image leaves the group's own image untouched. Each
    ''' reload returns zoom to FitToScreen.
    ''' </summary>
    Private Sub ReloadPlatImage()
        If curGroup.PlatImage Is Nothing Then curGroup.LoadPlatImage(False)
        pbPlat.Visible = (Not curGroup.PlatImage Is Nothing)

        If Not curGroup.PlatImage Is Nothing Then
            zs = ZoomStates.FitToScreen
            platBMP = CType(curGroup.PlatImage.Clone, Bitmap)
            pbPlat.Image = platBMP
            ' Lets pbPlat repaint before the slower grid fill that follows in the selection
            ' handler.
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' Computes a window size for bmp, adding 145 to the width and 58 to the height within the
    ''' screen's working area, and a location that centres it. With no bitmap, sz and pt are left as
    ''' passed. Example: bitmap 1000x800 on a 1920x1040 area: mh = 858, mw = 800 * 1.25 + 145 =
    ''' 1145, pt = (388, 91).
    ''' </summary>
    Private Sub GetPMSizeLocation(ByRef sz As Size, ByRef pt As Point, ByVal bmp As Bitmap)
        If Not bmp Is Nothing Then
            Dim iH As Integer = bmp.Height
            Dim iW As Integer = bmp.Width
            Dim mldRatio As Decimal = CDec(iW / iH)
            Dim screenRatio As Decimal = CDec(Screen.GetWorkingArea(Me.Location).Width / Screen.GetWorkingArea(Me.Location).Height)
            Dim mh, mw As Integer
            ' Height is the limiting side when the image is at least as tall as wide, or when the
            ' screen is proportionally wider than the image.
            If iH >= iW Or screenRatio > mldRatio Then
                mh = Math.Min(iH + 58, Screen.GetWorkingArea(Me.Location).Height)
                mw = CInt((((mh - 58) * mldRatio) + 145))
            Else
                mw = Math.Min(iW + 145, Screen.GetWorkingArea(Me.Location).Width)
                mh = CInt(((mw - 145) / mldRatio) + 58)
            End If
            sz = New Size(mw, mh)
            pt = New Point(CInt((Screen.GetWorkingArea(Me.Location).Width - mw) / 2), CInt((Screen.GetWorkingArea(Me.Location).Height - mh) / 2))
        End If

    End Sub

    ''' <summary>
    ''' FitToScreen fits the plat inside pnlBack, keeping its aspect ratio. Other zoom modes scale
    ''' the image's own width by the zoom factor. Example: image 2000x1000 (ratio 2) in an 800x600
    ''' panel: 800 / 2 = 400 fits in 600, so pbPlat becomes 800x400. At pct50 it becomes 1000x500.
    ''' </summary>
    Private Sub SizePlatImage()
        If Not curGroup Is Nothing AndAlso Not curGroup.PlatImage Is Nothing Then
            Dim ratio As Decimal = CDec(curGroup.PlatImage.Width / curGroup.PlatImage.Height)
            Select Case Me.zs
                Case ZoomStates.FitToScreen
                    ' If fitting to the panel's width would overflow its height, height becomes
                    ' the limiting side.
                    If CDec(pnlBack.Width / ratio) > pnlBack.Height Then
                        pbPlat.Height = pnlBack.Height
                        pbPlat.Width = CInt(pbPlat.Height * ratio)
                    Else
                        pbPlat.Width = pnlBack.Width
                        pbPlat.Height = CInt(pbPlat.Width / ratio)
                    End If
                Case Else
                    pbPlat.Width = CInt(curGroup.PlatImage.Width * GetFactorFromZoomSetting())
                    pbPlat.Height = CInt(pbPlat.Width / ratio)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' FitToScreen also maps to 1, though SizePlatImage only asks for a factor in the other modes.
    ''' </summary>
    Private Function GetFactorFromZoomSetting() As Decimal
        Select Case Me.zs
            Case ZoomStates.FitToScreen, ZoomStates.ActualSize, ZoomStates.pct100
                Return 1
            Case ZoomStates.pct800
                Return 8
            Case ZoomStates.pct400
                Return 4
            Case ZoomStates.pct200
                Return 2
            Case ZoomStates.pct75
                Return 0.75
            Case ZoomStates.pct50
                Return 0.5
            Case ZoomStates.pct25
                Return 0.25
            Case Else
                Return 1
        End Select
    End Function

    ''' <summary>
    ''' Converts the click to plat coordinates, then finds the first unit whose mapped region
    ''' contains that point. Two checks can refuse the change: an add-only user trying to deselect,
    ''' or, for Property, adding a unit that already belongs to another multi-unit owner grouping.
    ''' Otherwise the clicked polygon is highlighted and the unit's selection flips. A click outside
    ''' every region clears the highlight.
    ''' </summary>
    Private Sub pbPlat_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPlat.MouseClick
        If bReadonly And Not SharedObjects.Globals.gUsr.CheckRoleProperty("Add Billing Record Unit Assignments") Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim x, y As Integer
            ' The picture box may be zoomed, so pointer positions are scaled back to image pixels.
            ' Example: pbPlat 500 wide on a 2000-pixel image, click at X 100 gives x = 400.
            x = CInt(e.X * curGroup.PlatImage.Width / pbPlat.Width)
            y = CInt(e.Y * curGroup.PlatImage.Height / pbPlat.Height)

            Dim bChanged As Boolean = False

            For Each u As Common_Objects.Unit In curGroup.Units
                If Not u.MappedArea Is Nothing Then
                    If Not u.MappedArea.Region Is Nothing Then
                        If u.MappedArea.Region.IsVisible(x, y) Then
                            ' A selected unit clicked by a user with the add role but without the
                            ' manage role would be removed, so that case is refused.
                            If u.Selected And (SharedObjects.Globals.gUsr.CheckRoleProperty("Add Billing Record Unit Assignments")) And (Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Billing Record Unit Assignments", True)) Then
                                MsgBox("You are not authorized to remove a unit from a billing record.  You can only add units to an existing one.", MsgBoxStyle.Exclamation, "Unauthorized Action")
                                Exit Sub
                            End If

                            If Me.mOT = ObjectTypes.Property Then
                                ' Deselecting is always allowed; only adding a unit is checked
                                ' against multi-unit owner groupings.
                                If Not ValidUnitSelection(u) And Not u.Selected Then
                                    MsgBox("This is not a valid selection because the unit is already a member of another multi-unit owner grouping.", MsgBoxStyle.Exclamation, "Invalid Unit Selection")
                                    Exit Sub
                                End If
                            End If


                            ' The clicked polygon is highlighted first. ChangeUnitSelection then
                            ' repaints through DrawPlat, which sets pbPlat.Image again from a
                            ' fresh copy.
                            platBMP = DrawRegion(u.MappedArea.Poly)
                            pbPlat.Image = platBMP
                            mSelectedUnit = u
                            ChangeUnitSelection(u)
                            bChanged = True
                            ' With overlapping regions, the first matching unit in curGroup.Units
                            ' wins.
                            Exit For
                        End If
                    End If
                End If
            Next
            If Not bChanged Then
                platBMP = DrawRegion(Nothing)
                pbPlat.Image = platBMP
                mSelectedUnit = Nothing
                DrawPlat()
            End If
        End If
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Flips the unit's flag and mirrors it into the grid row whose tag has the same UnitID
    ''' (matched by ID, not by reference), then redraws all shading. Only the first matching row is
    ''' updated.
    ''' </summary>
    Private Sub ChangeUnitSelection(ByRef u As Unit)
        u.Selected = Not u.Selected

        For Each dgr As DataGridViewRow In dgMain.Rows
            If TypeOf dgr.Tag Is Common_Objects.Unit AndAlso CType(dgr.Tag, Common_Objects.Unit).UnitID = u.UnitID Then
                CType(dgr.Tag, Common_Objects.Unit).Selected = u.Selected
                dgr.Cells(0).Value = u.Selected
                Exit For
            End If
        Next
        DrawPlat()
    End Sub

    ''' <summary>
    ''' Redraws the plat from a clean copy, filling each selected unit's polygon in translucent blue
    ''' with a 4-pixel black outline. Because every call starts from the original image, deselected
    ''' units lose their shading. Nothing is drawn while bSuppressDraw is set or when the group has
    ''' no plat.
    ''' </summary>
    Private Sub DrawPlat()
        ' With no current group, any highlighted group row is cleared so that the list does not
        ' show a group that is not loaded.
        If curGroup Is Nothing AndAlso Me.dgGroups.Rows.Count > 0 Then Me.dgGroups.ClearSelection()
        If curGroup?.PlatImage Is Nothing Or bSuppressDraw Then Exit Sub

        Dim bmnew As Bitmap = New Bitmap(CType(curGroup.PlatImage.Clone(), Image), curGroup.PlatImage.Size)
        ' Alpha 50 of 255 is about 20 percent opaque, so plat detail stays readable under the
        ' fill.
        Dim colorBlue As Color = Color.FromArgb(50, 0, 60, 255)
        Dim g As Graphics

        Try
            g = Graphics.FromImage(bmnew)
        Catch ex As Exception
            Return
        End Try


        For Each un As Unit In curGroup.Units
            Dim p() As Point = un.MappedArea?.Poly
            If Not p Is Nothing Then
                ' Only polygons with at least two points are drawn; units without a mapped area
                ' are skipped by the null test above.
                If p.Length > 1 And un.Selected Then
                    Using br As New SolidBrush(colorBlue), pn As New Pen(Color.Black, 4)
                        g.FillPolygon(br, p)
                        g.DrawPolygon(pn, p)
                    End Using

                End If
            End If
        Next
        g.Dispose()

        pbPlat.Image = bmnew
    End Sub

    ''' <summary>
    ''' Returns a fresh copy of the plat with ply highlighted, or Nothing when there is no plat or
    ''' no Graphics can be made. In custom view the units of mCurCF found in arUnits are shaded
    ''' first in the field's colour, then the highlight is drawn on top. The highlight blue here
    ''' differs slightly from the one in DrawPlat.
    ''' </summary>
    Public Function DrawRegion(ByVal ply() As Point) As Bitmap
        If curGroup?.PlatImage Is Nothing Then Return Nothing

        Dim bmnew As Bitmap = New Bitmap(CType(curGroup.PlatImage.Clone(), Image), curGroup.PlatImage.Size)
        Dim colorBlue As Color = Color.FromArgb(50, 0, 0, 255)
        Dim g As Graphics

        Try
            g = Graphics.FromImage(bmnew)
        Catch ex As Exception
            Return Nothing
        End Try

        If mCurView = Views.Custom Then
            If Not mCurCF Is Nothing Then
                ' The custom field's units are loaded once, on demand, under a wait cursor.
                If Not mCurCF.UnitsLoaded Then
                    Cursor.Current = Cursors.WaitCursor
                    Application.DoEvents()
                    curGroup.LoadCFUnits(mCurCF, uDS)
                    Cursor.Current = Cursors.Default
                    Application.DoEvents()
                End If
                ' Keeps the field's RGB but forces alpha to TransVal, storing the result back on
                ' mCurCF so later calls use the same colour.
                mCurCF.DisplayColor = Color.FromArgb(TransVal, mCurCF.DisplayColor.R, mCurCF.DisplayColor.G, mCurCF.DisplayColor.B)
                Dim SB As New SolidBrush(mCurCF.DisplayColor)
                For i As Integer = 0 To arUnits.Count - 1
                    If TypeOf arUnits(i) Is Unit Then
                        Dim u As Unit = CType(arUnits(i), Unit)
                        If mCurCF.DisplayedUnitIDs.Contains(u.UnitID) AndAlso Not u.MappedArea.Poly Is Nothing Then
                            g.FillPolygon(SB, u.MappedArea.Poly)
                            Dim pn As New Pen(Color.Black, 2)
                            g.DrawPolygon(pn, u.MappedArea.Poly)
                        End If
                    End If
                Next

                ' Drawn after the custom shading, so the highlighted unit stays on top of it.
                If Not ply Is Nothing AndAlso ply.Length > 1 Then
                    g.FillPolygon(New SolidBrush(colorBlue), ply)
                    Dim pn As New Pen(Color.Black, 4)
                    g.DrawPolygon(pn, ply)
                End If
            End If
        Else

            If Not ply Is Nothing AndAlso ply.Length > 1 Then
                g.FillPolygon(New SolidBrush(colorBlue), ply)
                Dim pn As New Pen(Color.Black, 4)
                g.DrawPolygon(pn, ply)
            End If
        End If
        g.Dispose()
        Return bmnew
    End Function

    ''' <summary>
    ''' Widens a bounding box over the points: hw and hh grow from the caller's values, while lw and
    ''' lh take the next point's coordinate whenever they are still 0 instead of being compared.
    ''' Example: start all at 0, points (10,20) and (4,30) give lw 4, hw 10, lh 20, hh 30.
    ''' </summary>
    Private Sub GetMaxMinValues(ByRef lw As Integer, ByRef hw As Integer, ByRef lh As Integer, ByRef hh As Integer, ByVal ply() As Point)
        For i As Integer = 0 To ply.Length - 1
            If lw = 0 Then
                lw = ply(i).X
            Else
                lw = Math.Min(lw, ply(i).X)
            End If
            hw = Math.Max(hw, ply(i).X)
            If lh = 0 Then
                lh = ply(i).Y
            Else
                lh = Math.Min(lh, ply(i).Y)
            End If
            hh = Math.Max(hh, ply(i).Y)
        Next
    End Sub
    ''' <summary>
    ''' Unit last clicked on the plat; set back to Nothing by a click on an empty area.
    ''' </summary>
    Private mSelectedUnit As Unit
    ''' <summary>
    ''' Hit-tests the pointer against the units in arUnits, not curGroup.Units, recording the first
    ''' unit found and its index. When none matches, the tooltip is cleared and both trackers are
    ''' reset.
    ''' </summary>
    Private Sub pbPlat_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbPlat.MouseMove
        If curMousePoint.Equals(e.Location) Then Exit Sub
        curMousePoint = e.Location

        If curGroup Is Nothing Then Exit Sub
        If curGroup.PlatImage Is Nothing Then Exit Sub

        Dim x, y As Integer
        ' Same pointer-to-image scaling as in pbPlat_MouseClick.
        x = CInt(e.X * curGroup.PlatImage.Width / pbPlat.Width)
        y = CInt(e.Y * curGroup.PlatImage.Height / pbPlat.Height)
        Dim bFound As Boolean = False

        For i As Integer = 0 To arUnits.Count - 1
            If TypeOf arUnits(i) Is Unit Then
                Dim u As Unit = CType(arUnits(i), Unit)
                If Not u.MappedArea Is Nothing Then
                    If Not u.MappedArea.Region Is Nothing Then
                        If u.MappedArea.Region.IsVisible(x, y) Then
                            MouseOverUnit = u
                            MouseOverIndex = i
                            bFound = True
                            Exit For
                        End If
                    End If
                End If
            End If
        Next
        If Not bFound Then
            ToolTip1.SetToolTip(pbPlat, "")
            MouseOverUnit = Nothing
            MouseOverIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' Ignored while LoadGroups adds rows and while nothing is selected. Steps: set curGroup, show
    ''' or collapse the plat panel, reload and size the image, and load the group's units if none
    ''' are loaded yet. It then fills dgMain with one rental account row or one row per unit,
    ''' updates the count label, sorts by the leftmost data column and draws the selection shading.
    ''' </summary>
    Private Sub lstGroups_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles dgGroups.SelectionChanged
        If initialLoading Then Exit Sub
        If dgGroups.SelectedRows.Count = 0 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        curGroup = CType(dgGroups.SelectedRows(0).Tag, Common_Objects.Group)
        If curGroup.PlatImage Is Nothing Then
            curGroup.LoadPlatImage(False)
        End If

        If Not curGroup Is Nothing Then

            mbProgramaticallyMoving = True
            If curGroup.PlatImage Is Nothing Then
                pnlPlat.Visible = False
                SplitContainer1.Panel2MinSize = 0
                ' A group without a plat gives the whole width to the grid. Setting Panel2MinSize
                ' to 0 first allows the splitter to go to the far edge.
                SplitContainer1.SplitterDistance = Me.Width
            Else
                pnlPlat.Visible = True
                SplitContainer1.Panel2MinSize = 25
                ' Brings back the distance the user last chose.
                SplitContainer1.SplitterDistance = mSplitterDistance
            End If

            ' Pending splitter events run while the flag is still set, so they are not saved as
            ' the user's distance.
            Application.DoEvents()
            mbProgramaticallyMoving = False

            ReloadPlatImage()
            SizePlatImage()

            dgMain.Rows.Clear()

            Dim x As String = ""
            Dim bLoadedGroup As Boolean = False
            ' A group without units is loaded here and remembered in mLoadedGroups, so that
            ' frmUnitSelection_FormClosing clears those units again.
            If curGroup.Units.Count = 0 Then
                RunChrono(Sub() Globals.gCore.Units.LoadFull(curGroup, x), "gCore.Units.LoadFull")
                mLoadedGroups.Add(curGroup)
                bLoadedGroup = True
            End If

            ' First visit to this group: bLoadedGroup makes each unit's Selected flag restart from
            ' mPrevSelected. On later visits the user's choices in this form are kept. Example:
            ' mPrevSelected {12, 40} and units 12, 13, 40 start with 12 and 40 ticked.
            If Not mARLoadedGroups.Contains(curGroup.ID) Then
                mARLoadedGroups.Add(curGroup.ID)
                bLoadedGroup = True
            End If

            ' Rental mode shows only the group's rental account, loaded once per group. If loading
            ' fails, the message is shown and the grid is left empty, with the cursor restored
            ' first.
            If mRentalClient And mRentalGroups Then
                If curGroup.RentalGroupUnitAccount Is Nothing Then
                    Dim sRentalMsg As String = ""
                    If Not RunChrono(Function() curGroup.LoadRentalGroupUnit(sRentalMsg), "curGroup.LoadRentalGroupUnit") Then
                        MsgBox(sRentalMsg, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                End If
                Dim rg As RentalGroupUnitAccount = curGroup.RentalGroupUnitAccount
                Dim dgr As New DataGridViewRow
                dgr.Tag = rg
                dgr.CreateCells(Me.dgMain, CreateDGRArray(Nothing, rg))
                dgMain.Rows.Add(dgr)
            Else

                For Each u As Unit In curGroup.Units
                    ' If rental group then don't load units.
                    ' Instead, if this is the highest level of a rental account, show as a row and set as selected if selected
                    If bLoadedGroup Then
                        u.Selected = mPrevSelected.Contains(u.UnitID)
                    End If
                    ' Units not fully loaded are loaded one at a time, so the first showing of a
                    ' large group makes one load call per unit.
                    If Not u.FullyLoaded Then
                        RunChrono(Sub() u.LoadFull(""), "u.LoadFull")
                    End If

                    Dim dgr As New DataGridViewRow
                    dgr.Tag = u

                    Dim vals() As Object = RunChrono(Function() CreateDGRArray(u, Nothing), "CreateDGRArray (for loop)")

                    dgr.CreateCells(Me.dgMain, vals)
                    dgMain.Rows.Add(dgr)
                Next

            End If

            ' Singular or plural label, e.g. "1 unit" or "3 units"; it counts curGroup.Units even
            ' in rental mode.
            lblUnits.Text = CStr(curGroup.Units.Count) & " unit" & IIf(curGroup.Units.Count = 1, "", "s")
            ' Right-aligns the label with the grid's right edge.
            lblUnits.Left = dgMain.Right - lblUnits.Width

            ' The Integer is tested as a condition: any nonzero index sorts, and 0 leaves rows in
            ' load order.
            If mLeftDisplayedColumnIndex Then
                Dim oAddressColumn As DataGridViewColumn = dgMain.Columns(mLeftDisplayedColumnIndex)

                ' Address and Lot # use the custom order in dgMain_SortCompare; other columns use
                ' the grid's own comparison.
                dgMain.Sort(oAddressColumn, System.ComponentModel.ListSortDirection.Ascending)
            End If

            DrawPlat()

        End If
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Builds one row's cell values, with ten entries in the same positions for both row kinds.
    ''' Unit rows carry selection, lot, unit number, address, square feet, billing value, rental
    ''' amount and owner, then two blanks. Rental rows carry selection, six blanks, then display
    ''' name, group name and account number. Address1 and Address2 are joined with ", ", so an empty
    ''' Address2 leaves a trailing ", ".
    ''' </summary>
    Private Function CreateDGRArray(ByVal u As Unit, ByVal rg As RentalGroupUnitAccount) As Object()
        Dim alVals As New ArrayList
        If rg Is Nothing Then
            alVals.Add(u.Selected)
            alVals.Add(u.LotNumber)
            alVals.Add(u.UnitNumber)
            alVals.Add(String.Join(", ", New String() {u.Address1, u.Address2}))
            alVals.Add(u.SQFT)
            alVals.Add(u.BillingValue)
            alVals.Add(Functions.FormatCurrency(u.RentalAmount, -1, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault, "$"))
            alVals.Add(u.CurrentPrimaryOwnerDisplayName)
            alVals.Add("")
            alVals.Add("")
        Else
            alVals.Add(rg.Selected)
            alVals.Add("")
            alVals.Add("")
            alVals.Add("")
            alVals.Add("")
            alVals.Add("")
            alVals.Add("")
            alVals.Add(rg.DisplayName)
            alVals.Add(rg.GroupName)
            alVals.Add(rg.AccountNumber)
        End If
        Return alVals.ToArray(GetType(Object))
    End Function

    ''' <summary>
    ''' Ticks every row with drawing suppressed, then draws once. Rental rows are always ticked. In
    ''' Property mode a unit is skipped when ValidUnitSelection rejects it, which costs one query
    ''' per row. Rows already ticked stay ticked either way.
    ''' </summary>
    Private Sub bbiSelectAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiSelectAll.ItemClick
        bSuppressDraw = True

        For Each dgr As DataGridViewRow In dgMain.Rows
            If TypeOf dgr.Tag Is RentalGroupUnitAccount Then
                CType(dgr.Tag, RentalGroupUnitAccount).Selected = True
                dgr.Cells(0).Value = True
                Continue For
            End If
            Dim u As Unit = CType(dgr.Tag, Unit)
            Dim bSelectable As Boolean = True

            If mOT = ObjectTypes.Property Then
                If Not ValidUnitSelection(u) Then bSelectable = False
            End If

            If bSelectable Then
                u.Selected = True
                dgr.Cells(0).Value = True
            End If


        Next

        bSuppressDraw = False

        DrawPlat()
    End Sub

    ''' <summary>
    ''' Handles clicks on content in the checkbox column only; header clicks (row -1) and other
    ''' columns are ignored. The cell is toggled in code rather than by the grid's own edit, and the
    ''' new value is copied to the row's tagged Unit or rental account.
    ''' </summary>
    Private Sub dgMain_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgMain.CellContentClick
        If e.ColumnIndex <> 0 OrElse e.RowIndex < 0 Then Exit Sub
        If bReadonly And Not SharedObjects.Globals.gUsr.CheckRoleProperty("Add Billing Record Unit Assignments") Then Exit Sub

        ' A ticked row clicked by an add-only user would be removed, so the edit is cancelled and
        ' refused.
        If (dgMain.Rows(e.RowIndex).Cells(0).Value = True) And SharedObjects.Globals.gUsr.CheckRoleProperty("Add Billing Record Unit Assignments") And Not SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Billing Record Unit Assignments", True) Then
            dgMain.CancelEdit()
            MsgBox("You are not authorized to remove a unit from a billing record.  You can only add units to an existing one.", vbExclamation, "Unauthorized Action")
        Else

            If mRentalClient And mRentalGroups Then
                dgMain.CurrentCell.Value = Not dgMain.CurrentCell.Value
                If e.RowIndex > -1 Then
                    ' Rental rows have no plat, so no DrawPlat follows in this branch.
                    CType(dgMain.Rows(e.RowIndex).Tag, RentalGroupUnitAccount).Selected = dgMain.CurrentCell.Value
                    ' This is a hack but it selects one of the columns on the right side of the grid so that the row selection will render correctly
                    Dim bLooping As Boolean = True
                    ' Tries columns from index 1 upward; setting CurrentCell to a cell that cannot
                    ' become current (such as a hidden one) throws, so the loop moves on, giving
                    ' up after the last column.
                    Dim i As Integer = 1
                    While bLooping
                        Try
                            dgMain.CurrentCell = dgMain.Rows(e.RowIndex).Cells(i)
                            bLooping = False
                        Catch ex As Exception
                            i += 1
                            If i > dgMain.Columns.Count Then
                                bLooping = False
                            End If
                        End Try
                    End While
                End If
            Else

                dgMain.CurrentCell.Value = Not dgMain.CurrentCell.Value
                If e.RowIndex > -1 Then
                    Dim u As Unit = CType(dgMain.Rows(e.RowIndex).Tag, Unit)
                    If Me.mOT = ObjectTypes.Property Then

                        ' Only a unit that has just been ticked is checked. An invalid one is
                        ' unticked again, with the edit committed before and after the reset, and
                        ' the grid's edit state is refreshed.
                        If Not ValidUnitSelection(u) And dgMain.CurrentCell.Value Then
                            MsgBox("This is not a valid selection because the unit is already a member of another multi-unit owner grouping.", MsgBoxStyle.Exclamation, "Invalid Unit Selection")
                            dgMain.CommitEdit(DataGridViewDataErrorContexts.Commit)
                            dgMain.CurrentCell.Value = False
                            dgMain.CommitEdit(DataGridViewDataErrorContexts.Commit)
                            dgMain.RefreshEdit()
                            Exit Sub

                        End If
                    End If
                    ' The cell value, now final, is copied to the unit so that DrawPlat and the
                    ' caller see it.
                    u.Selected = dgMain.CurrentCell.Value

                    ' This is a hack but it selects one of the columns on the right side of the grid so that the row selection will render correctly
                    Dim bLooping As Boolean = True
                    Dim i As Integer = 1
                    While bLooping
                        Try
                            dgMain.CurrentCell = dgMain.Rows(e.RowIndex).Cells(i)
                            bLooping = False
                        Catch ex As Exception
                            i += 1
                            If i > dgMain.Columns.Count Then
                                bLooping = False
                            End If
                        End Try
                    End While
                End If
                DrawPlat()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Counts primary-owner contact links in the multi-unit owner grouping that holds the unit's
    ''' current account; two or more makes the unit invalid. A unit in no grouping makes the
    ''' subquery NULL, which matches no rows, so the count is 0 and the unit is valid. Example: a
    ''' grouping with three such owner links gives 3, so the method returns False.
    ''' </summary>
    Private Function ValidUnitSelection(ByVal u As Unit) As Boolean
        Dim sCnt As String = ""
        Dim iCnt As Integer = 0
        Dim sSQL As String = ""
        sSQL = "SELECT COUNT(*) FROM LinkMultiUnitOwnerToUnitAccount l " &
         "INNER JOIN LinkContactToUnitAccount lc ON l.UnitAccountID = lc.UnitAccountID " &
            "WHERE lc.IsDeleted = 0 AND lc.IsOwner = 1 AND lc.IsPrimary = 1 " &
            "AND l.MUOID = (SELECT lm.MUOID FROM LinkMultiUnitOwnerToUnitAccount lm INNER JOIN UnitAccounts ua ON lm.UnitAccountID = ua.UnitAccountID " &
            "WHERE ua.IsDeleted = 0 AND ua.IsCurrent = 1 AND ua.UnitID = " & AlmeVo.xNullFunctions.iNull(u.UnitID, 1, True) & ")"

        Globals.DT.SelectScalarInteger(sSQL, iCnt, sCnt)

        If iCnt >= 2 Then
            Return False
        End If
        Return True
    End Function


    ''' <summary>
    ''' Custom ordering for the columns whose headers read "Address" or "Lot #"; for any other
    ''' column Handled stays False and the grid compares by itself.
    ''' </summary>
    Private Sub dgMain_SortCompare(sender As Object, e As DataGridViewSortCompareEventArgs) Handles dgMain.SortCompare
        If e.Column.HeaderText = "Address" Then
            Dim i1Num1 As Integer
            Dim i1Name1 As String = ""
            Dim i1Name2 As String = ""
            Dim i2Num1 As Integer
            Dim i2Name1 As String = ""
            Dim i2Name2 As String = ""
            Dim iColCompare As Integer = 0

            ' The regex splits the street number, a word that may be a direction, and the rest of
            ' the name. "123 N Main St" gives 123, "N", "Main St". "45 Oak Ave" gives 45, "Oak",
            ' "Ave"; Oak is no direction, so below the name becomes "Oak Ave" and the direction
            ' blank.
            Dim m1 As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(e.CellValue1, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
            i1Num1 = AlmeVo.xNullFunctions.iNull(m1.Groups("StreetNum").Value, 0, True)
            i1Name2 = m1.Groups("Dir").Value
            i1Name1 = m1.Groups("StreetName").Value
            Select Case i1Name2.Trim.ToLower
                Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                    '  a direction - keep it apart so both directions sort first
                Case Else
                    '  not a direction - it belongs to the street name, so put it back there
                    i1Name1 = i1Name2 & " " & i1Name1
                    i1Name2 = ""
            End Select
            Dim m2 As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(e.CellValue2, "(?<StreetNum>\d+) *(?<Dir>.*?) (?<StreetName>.+)\b")
            i2Num1 = AlmeVo.xNullFunctions.iNull(m2.Groups("StreetNum").Value, 0, True)
            i2Name2 = m2.Groups("Dir").Value
            i2Name1 = m2.Groups("StreetName").Value
            Select Case i2Name2.Trim.ToLower
                Case "n", "s", "e", "w", "ne", "nw", "se", "sw", "north", "south", "east", "west", "n.", "s.", "e.", "w.", "ne.", "nw.", "se.", "sw."
                    '  a direction - keep it apart so both directions sort first
                Case Else
                    '  not a direction - it belongs to the street name, so put it back there
                    i2Name1 = i2Name2 & " " & i2Name1
                    i2Name2 = ""
            End Select


            ' By-number mode: number first, then street name. Example: "9 Elm" sorts before "10
            ' Ash" since 9 < 10.
            If mCSUnitSelSettings.SortAddressesByStreetNumber Then
                If i1Num1 > i2Num1 Then
                    iColCompare = 1
                ElseIf i1Num1 < i2Num1 Then
                    iColCompare = -1
                Else
                    If i1Name1 > i2Name1 Then
                        iColCompare = 1
                    ElseIf i1Name1 < i2Name1 Then
                        iColCompare = -1
                    Else
                        iColCompare = 0
                    End If
                End If
            Else
                ' Default mode compares the street name, then the direction, then the number, then
                ' the unit number. Example: "10 Ash" sorts before "9 Elm"; "100 N Main" comes
                ' before "100 S Main".
                iColCompare = String.Compare(i1Name1, i2Name1)
                If iColCompare = 0 Then
                    iColCompare = String.Compare(i1Name2, i2Name2)
                    If iColCompare = 0 Then
                        If i1Num1 > i2Num1 Then
                            iColCompare = 1
                        ElseIf i1Num1 < i2Num1 Then
                            iColCompare = -1
                        Else
                            ' Tie-break on the unit number column. If both parse as integers they
                            ' compare numerically, so "2" precedes "10". Otherwise they compare as
                            ' text, unless both are empty.
                            Dim bCanFindUnitNumbers As Boolean = True
                            Dim iUnitNumber1 As Integer
                            Dim iUnitNumber2 As Integer

                            Try
                                iUnitNumber1 = Integer.Parse(dgMain.Rows(e.RowIndex1).Cells(Me.colUnitNumber.Index).Value)
                            Catch
                                bCanFindUnitNumbers = False
                            End Try

                            Try
                                iUnitNumber2 = Integer.Parse(dgMain.Rows(e.RowIndex2).Cells(Me.colUnitNumber.Index).Value)
                            Catch
                                bCanFindUnitNumbers = False
                            End Try

                            If bCanFindUnitNumbers Then
                                If iUnitNumber1 > iUnitNumber2 Then
                                    iColCompare = 1
                                ElseIf iUnitNumber1 < iUnitNumber2 Then
                                    iColCompare = -1
                                Else
                                    iColCompare = 0
                                End If
                            Else
                                If dgMain.Rows(e.RowIndex1).Cells(Me.colUnitNumber.Index).Value <> "" Or dgMain.Rows(e.RowIndex2).Cells(Me.colUnitNumber.Index).Value <> "" Then
                                    iColCompare = String.Compare(dgMain.Rows(e.RowIndex1).Cells(Me.colUnitNumber.Index).Value, dgMain.Rows(e.RowIndex2).Cells(Me.colUnitNumber.Index).Value)
                                Else
                                    iColCompare = 0
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' Handled tells the grid to use SortResult instead of its own comparison.
            e.SortResult = iColCompare
            e.Handled = True
        ElseIf e.Column.HeaderText = "Lot #" Then

            Dim iColCompare As Integer = 0
            ' Nothing for a Decimal is 0, so a lot with no leading number compares as 0.
            Dim dLot1 As Decimal = Nothing
            Dim sLot1 As String = ""
            Dim dLot2 As Decimal = Nothing
            Dim sLot2 As String = ""
            Dim sCellValue1 As String = ""
            Dim sCellValue2 As String = ""

            ' Dashes are removed before parsing, so "12-3" is read as 123.
            sCellValue1 = e.CellValue1.ToString.Replace("-", "")
            sCellValue2 = e.CellValue2.ToString.Replace("-", "")

            ' A value is taken whole only if it is numeric and has no letters; forms that
            ' IsNumeric accepts but that contain letters, such as an exponent form, go to the
            ' prefix split below.
            If IsNumeric(sCellValue1) And Not (HasAlpha(sCellValue1.ToString())) Then
                Try
                    dLot1 = sCellValue1
                Catch ex As Exception

                End Try
            Else
                ' Grows the numeric prefix one character at a time; the first non-numeric prefix
                ' ends it, and the rest becomes the text part. Example: "12A" gives 12 and "A".
                For iChar As Integer = 1 To sCellValue1.Length
                    Dim sSub As String = sCellValue1.Substring(0, iChar)
                    If IsNumeric(sSub) Then
                        dLot1 = sSub
                    Else
                        sLot1 = sCellValue1.Substring(iChar - 1)
                        Exit For
                    End If
                Next
            End If

            If IsNumeric(sCellValue2) And Not (HasAlpha(sCellValue2.ToString())) Then
                Try
                    dLot2 = sCellValue2
                Catch ex As Exception

                End Try
            Else
                For iChar As Integer = 1 To sCellValue2.Length
                    Dim sSub As String = sCellValue2.Substring(0, iChar)
                    If IsNumeric(sSub) Then
                        dLot2 = sSub
                    Else
                        sLot2 = sCellValue2.Substring(iChar - 1)
                        Exit For
                    End If
                Next
            End If

            ' Number first, text second. Example: "12A" vs "12B" gives -1 on the text; "9" vs
            ' "12A" gives -1 on the number.
            If dLot1 > dLot2 Then
                iColCompare = 1
            ElseIf dLot1 < dLot2 Then
                iColCompare = -1
            Else
                If sLot1 > sLot2 Then
                    iColCompare = 1
                ElseIf sLot1 < sLot2 Then
                    iColCompare = -1
                Else
                    iColCompare = 0
                End If
            End If
            e.SortResult = iColCompare
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' True when any character is a letter in any script, as Char.IsLetter judges it.
    ''' </summary>
    Private Function HasAlpha(ByVal str As String) As Boolean
        Return str.Any(AddressOf Char.IsLetter)
    End Function


    ''' <summary>
    ''' For each saved entry, the data column with the same name takes its visibility and display
    ''' position, while colSelect is pinned first and colFill last. An entry without a matching
    ''' column changes nothing. After each pass, the data column at display index 1 is remembered as
    ''' the default sort column; because assigning DisplayIndex shifts other columns, the last pass
    ''' decides.
    ''' </summary>
    Private Sub SetColumns()
        For Each dcol As DisplayCol In UnitSelSettings.ARColumns
            For Each col As DataGridViewColumn In dgMain.Columns
                If col.Name = colSelect.Name Or col.Name = colFill.Name Then
                    If col.Name = colSelect.Name Then
                        colSelect.DisplayIndex = 0
                        colSelect.Visible = True
                    ElseIf col.Name = colFill.Name Then
                        ' The filler column takes the last display position.
                        colFill.DisplayIndex = dgMain.Columns.Count - 1
                        colFill.Visible = True
                    End If
                Else
                    If col.Name = dcol.ColumnName Then

                        col.Visible = dcol.Visible
                        col.DisplayIndex = dcol.DisplayOrder
                    End If
                    '    set left most displayed column's index, to be used for sorting when a group is selected
                    If col.DisplayIndex = 1 Then
                        mLeftDisplayedColumnIndex = col.Index
                    End If
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' Sets visibility by client kind, after SetColumns so it overrides saved settings. Rental
    ''' clients with rental groups see account, group and owner columns only. Rental clients without
    ''' them see the unit columns plus rental amount. Other clients see the unit columns without
    ''' rental amount; the account number column is left as it was.
    ''' </summary>
    Private Sub SetColumnVisibility(bRentalClient As Boolean, bRentalGroups As Boolean)
        If bRentalClient Then
            If bRentalGroups Then
                colAccountNumber.Visible = True
                colGroupName.Visible = True
                colAddress.Visible = False
                colBillingValue.Visible = False
                colLot.Visible = False
                colPrimaryOwner.Visible = True
                colRentalAmount.Visible = False
                colSQFT.Visible = False
            Else
                colAccountNumber.Visible = False
                colGroupName.Visible = False
                colAddress.Visible = True
                colBillingValue.Visible = True
                colLot.Visible = True
                colPrimaryOwner.Visible = True
                colRentalAmount.Visible = True
                colSQFT.Visible = True
            End If
        Else
            colGroupName.Visible = False
            colAddress.Visible = True
            colBillingValue.Visible = True
            colLot.Visible = True
            colPrimaryOwner.Visible = True
            colRentalAmount.Visible = False
            colSQFT.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Runs once the form is visible and initialLoading is false, so selecting row 0 fires
    ''' SelectionChanged and loads the first group. The ClearSelection call also fires it, but with
    ''' no selected row the handler exits.
    ''' </summary>
    Private Sub frmUnitSelection_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        If dgGroups.Rows.Count > 0 Then
            dgGroups.ClearSelection()
            dgGroups.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Refits the plat to the new panel size in FitToScreen mode, or reapplies the fixed zoom;
    ''' SizePlatImage does nothing before a group with a plat is shown.
    ''' </summary>
    Private Sub frmPlatMap_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        SizePlatImage()
    End Sub

    ''' <summary>
    ''' Paints the themed gradient over the whole client area.
    ''' </summary>
    Private Sub frmUnitSelection_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    ''' <summary>
    ''' Only sets DialogResult, which closes the modal form; the selection is already held in the
    ''' units' and accounts' Selected flags.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Unticks every row and clears the tagged Unit or rental account with drawing suppressed, then
    ''' draws once. No validation applies to removing units here.
    ''' </summary>
    Private Sub bbiClearAll_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles bbiClearAll.ItemClick
        bSuppressDraw = True

        For Each dgr As DataGridViewRow In dgMain.Rows
            If TypeOf dgr.Tag Is RentalGroupUnitAccount Then
                CType(dgr.Tag, RentalGroupUnitAccount).Selected = False
            Else
                CType(dgr.Tag, Unit).Selected = False
            End If
            dgr.Cells(0).Value = False
        Next

        bSuppressDraw = False

        DrawPlat()
    End Sub

    ''' <summary>
    ''' Toggles the square-feet column only for this session; the settings file is not updated.
    ''' </summary>
    Private Sub mniSQFootage_Click(sender As Object, e As EventArgs) Handles mniSQFootage.Click
        mniSQFootage.Checked = Not mniSQFootage.Checked
        dgMain.Columns(colSQFT.Index).Visible = mniSQFootage.Checked
    End Sub

    ''' <summary>
    ''' Keeps only the positions the user drags to, not those set during a group change.
    ''' </summary>
    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        If Not mbProgramaticallyMoving Then mSplitterDistance = SplitContainer1.SplitterDistance
    End Sub

    ''' <summary>
    ''' Opens the column dialog with the current list and sort mode. On OK it stores the returned
    ''' list and flag, reapplies the columns and writes the file. SetColumnVisibility is not run
    ''' again here. The dialog is disposed whether or not OK was chosen.
    ''' </summary>
    Private Sub pnlSettings_MouseClick(sender As Object, e As MouseEventArgs) Handles pnlSettings.MouseClick
        With New frmColumnConfig(UnitSelSettings.ARColumns, UnitSelSettings.SortAddressesByStreetNumber)
            If .ShowDialog() = DialogResult.OK Then
                UnitSelSettings.ARColumns = .ColumnArraylist
                ' The dialog exposes the checkbox control itself, so it is cast to read its
                ' Checked state.
                UnitSelSettings.SortAddressesByStreetNumber = CType(.chkSortAddressesByStreetNumber, DevExpress.XtraEditors.CheckEdit).Checked
                SetColumns()
                SaveSettings()
            End If
            .Dispose()
        End With
    End Sub

    ''' <summary>
    ''' One handler for all nine zoom items; ZoomChanged decides by the clicked item's name.
    ''' </summary>
    Private Sub FitToScreenToolStripMenuItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles FitToScreenToolStripMenuItem.ItemClick, ActualSizeToolStripMenuItem.ItemClick, mnu800.ItemClick, mnu400.ItemClick, mnu200.ItemClick, mnu100.ItemClick, mnu75.ItemClick, mnu50.ItemClick, mnu25.ItemClick
        ZoomChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Clears every zoom item's Down state, then sets the clicked one and its zoom mode. An unknown
    ''' item name leaves the mode unchanged with no item down. The plat is only resized, not
    ''' redrawn.
    ''' </summary>
    Private Sub ZoomChanged(ByVal sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
        Me.FitToScreenToolStripMenuItem.Down = False
        Me.ActualSizeToolStripMenuItem.Down = False
        Me.mnu800.Down = False
        Me.mnu400.Down = False
        Me.mnu200.Down = False
        Me.mnu100.Down = False
        Me.mnu75.Down = False
        Me.mnu50.Down = False
        Me.mnu25.Down = False

        Select Case e.Item.Name
            Case "FitToScreenToolStripMenuItem"
                Me.FitToScreenToolStripMenuItem.Down = True
                Me.zs = ZoomStates.FitToScreen
            Case "ActualSizeToolStripMenuItem"
                Me.ActualSizeToolStripMenuItem.Down = True
                Me.zs = ZoomStates.ActualSize
            Case "mnu800"
                Me.mnu800.Down = True
                Me.zs = ZoomStates.pct800
            Case "mnu400"
                Me.mnu400.Down = True
                Me.zs = ZoomStates.pct400
            Case "mnu200"
                Me.mnu200.Down = True
                Me.zs = ZoomStates.pct200
            Case "mnu100"
                Me.mnu100.Down = True
                Me.zs = ZoomStates.pct100
            Case "mnu75"
                Me.mnu75.Down = True
                Me.zs = ZoomStates.pct75
            Case "mnu50"
                Me.mnu50.Down = True
                Me.zs = ZoomStates.pct50
            Case "mnu25"
                Me.mnu25.Down = True
                Me.zs = ZoomStates.pct25
        End Select

        SizePlatImage()
    End Sub

    ''' <summary>
    ''' Each overload runs the delegate between Stopwatch start and stop and passes any result
    ''' straight back; an exception from the delegate propagates to the caller.
    ''' </summary>
    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Shared Sub RunChrono(action As Action)
        RunChrono(action, action.Method.Name)
    End Sub

    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Shared Sub RunChrono(action As Action, name As String)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        action.Invoke()
        sw.Stop()
    End Sub

    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Shared Function RunChrono(Of T)(action As Func(Of T)) As T
        Return RunChrono(action, action.Method.Name)
    End Function

    <MethodImpl(MethodImplOptions.AggressiveInlining)>
    Private Shared Function RunChrono(Of T)(action As Func(Of T), name As String) As T
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Dim result As T = action.Invoke()
        sw.Stop()
        Return result
    End Function

    ''' <summary>
    ''' Groups whose units this form loaded because none were loaded when selected;
    ''' frmUnitSelection_FormClosing clears their units again.
    ''' </summary>
    Private mLoadedGroups As New List(Of Common_Objects.Group)
    ''' <summary>
    ''' True while LoadGroups adds rows, so the selection handler does not load units during the
    ''' fill.
    ''' </summary>
    Private initialLoading As Boolean = False

    ''' <summary>
    ''' Index of the data column at display position 1, used as the default sort column; 0 means no
    ''' sort.
    ''' </summary>
    Private mLeftDisplayedColumnIndex As Integer = 0

    ''' <summary>
    ''' Calls ClearUnitsForGroupID for each group whose units this form loaded, leaving groups that
    ''' already had units when first selected as they were. It runs on every close, whether saved or
    ''' cancelled.
    ''' </summary>
    Private Sub frmUnitSelection_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        For Each g As Common_Objects.Group In mLoadedGroups
            Globals.gCore.Units.ClearUnitsForGroupID(g.ID)
        Next
    End Sub
End Class
