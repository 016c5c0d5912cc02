' Shows the current group's plat image and lets the user pick units, common areas or sub groups
' from a grid so their mapped polygons can be drawn on it. On load the form clones the group's
' plat image, reads mappings not tied to any object from the database, works out whether anything
' is mapped, draws the map and fills the grid. Menu handlers set mMappingType and mSortBy, then
' rebuild the grid through LoadSelection. Focusing a grid row sets curMappedArea and curAR and
' redraws. bClearing lets FindListItem reset the grid without the row-focus handler reacting to
' that reset.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing.Drawing2D
Imports Common_Objects
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Base
Imports Hydra.Shared.Forms
Imports AlmeVo

Imports AlmeVo.Common_Data_Structures
Imports AlmeVo.Enums

Partial Public Class frmDXPlatMapper
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables And Initialization"

    ''' <summary>
    ''' Read-only access to mNeedToReloadGroup for code outside the form.
    ''' </summary>
    Public ReadOnly Property NeedToReloadGroup As Boolean
        Get
            Return mNeedToReloadGroup
        End Get
    End Property

#End Region

#Region "Form Open/Close Events"


    ''' <summary>
    ''' Steps run in this order: set the title and curAR, copy the image, load unbound mappings,
    ''' settle bHasMappings, enable the image menus, draw, then fill the grid. With no current
    ''' group, curAR and mBaseImage keep whatever values they already had.
    ''' </summary>
    Private Sub frmDXPlatMapper_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        If gCore.CurrentGroup IsNot Nothing Then
            Me.Text = "Plat Mapper - Mapping UNITS for " & gCore.CurrentGroup.Name
            curAR = gCore.CurrentGroup.Units
        Else
            Me.Text = "Plat Mapper"
        End If

        If gCore.CurrentGroup IsNot Nothing AndAlso gCore.CurrentGroup.PlatImage IsNot Nothing Then
            ' Drawing works on a clone so the group's own PlatImage stays unchanged. If cloning
            ' throws, the image is reloaded with LoadPlatImage(False) and cloned again; a second
            ' failure is not caught here and leaves Load.
            Try
                mBaseImage = CType(gCore.CurrentGroup.PlatImage.Clone, Bitmap)
            Catch ex As Exception
                gCore.CurrentGroup.LoadPlatImage(False)
                mBaseImage = CType(gCore.CurrentGroup.PlatImage.Clone, Bitmap)
            End Try
        End If

        LoadUnboundMappings()
        ' LoadUnboundMappings sets bHasMappings when it returns any rows, so the object scan in
        ' HasMappings only runs when there were none. HasMappings already stores True itself.
        If bHasMappings = False Then
            If HasMappings Then
                bHasMappings = True
            End If
        End If
        ' Resize and Remove Plat Image only make sense when there is a base image to act on.
        mnuImageResize.Enabled = mBaseImage IsNot Nothing
        mnuImageRemovePlatImage.Enabled = mBaseImage IsNot Nothing

        DrawPlatMap()

        LoadSelection()
    End Sub

    ''' <summary>
    ''' Runs the LoadUnboundMappings procedure for the current group and sorts each returned polygon
    ''' into one of four lists by its ItemType. RefID is 0 because these areas belong to no object;
    ''' they are kept only for highlighting.
    ''' </summary>
    Private Sub LoadUnboundMappings()
        'Existing mapped areas not attached to the Object for highlighting
        Dim dsMA As New DataSet()
        Dim ErrorMessage As String = ""

        ' The group ID is joined straight into the command text, so the call depends on
        ' gCore.CurrentGroup being set.
        Dim sSQL As String = "EXEC LoadUnboundMappings " & xNullFunctions.iNull(gCore.CurrentGroup.ID, , 1)
        Globals.DT.SelectFill(sSQL, "UM", dsMA, ErrorMessage)

        ' The lists are emptied first so a repeated call does not duplicate areas.
        arUnboundUnits.Clear()
        arUnboundCommonAreas.Clear()
        arUnboundAssets.Clear()
        arUnboundSubGroups.Clear()

        For Each dr As DataRow In dsMA.Tables("UM").Rows
            Dim tMA As New MappedArea
            ' A null ItemType becomes 0. A row whose type matches none of the four cases is
            ' dropped but still sets bHasMappings below.
            tMA.MappingType = xNullFunctions.iNull(dr("ItemType"), 0, True)
            tMA.State = ObjectStates.Unchanged
            tMA.SetPoly(xNullFunctions.sNull(dr("PolyData")))
            tMA.RefID = 0
            tMA.PolyID = xNullFunctions.iNull(dr("PolyID"), 0, True)

            Select Case tMA.MappingType
                Case MappingTypes.Unit
                    arUnboundUnits.Add(tMA)
                Case MappingTypes.CommonArea
                    arUnboundCommonAreas.Add(tMA)
                Case MappingTypes.Asset
                    arUnboundAssets.Add(tMA)
                Case MappingTypes.SubGroup
                    arUnboundSubGroups.Add(tMA)
            End Select
            bHasMappings = True
        Next
    End Sub

    ''' <summary>
    ''' Checks Units, then CommonAreas, then Groups, and stops at the first MappedArea with a
    ''' non-null Poly. A True result is cached in bHasMappings and never rechecked here, while a
    ''' False result causes a fresh scan on every read. Assets are not scanned.
    ''' </summary>
    Public ReadOnly Property HasMappings() As Boolean
        Get
            If bHasMappings = False Then

                'Units
                For Each tUnit As Unit In gCore.CurrentGroup.Units
                    If tUnit.MappedArea IsNot Nothing Then
                        If tUnit.MappedArea.Poly IsNot Nothing Then
                            bHasMappings = True
                            Exit For
                        End If
                    End If
                Next

                'Common Areas
                If bHasMappings = False Then
                    For Each tCA As CommonArea In gCore.CurrentGroup.CommonAreas
                        If tCA.MappedArea IsNot Nothing Then
                            If tCA.MappedArea.Poly IsNot Nothing Then
                                bHasMappings = True
                                Exit For
                            End If
                        End If
                    Next
                End If

                'Sub Groups
                If bHasMappings = False Then
                    For Each tE As Group In gCore.CurrentGroup.Groups
                        If tE.MappedArea IsNot Nothing Then
                            If tE.MappedArea.Poly IsNot Nothing Then
                                bHasMappings = True
                                Exit For
                            End If
                        End If
                    Next
                End If
            End If
            Return bHasMappings
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Rebuilds the grid for mMappingType. The data source is detached and the columns are cleared
    ''' so the new list's fields replace the old ones. Only one column stays visible: Address1 for
    ''' units, Name for common areas and groups.
    ''' </summary>
    Public Sub LoadSelection()
        Const fieldNameAddress As String = "Address1"
        Const fieldNameCommonAreaName As String = "Name"
        Const fieldNameGroupName As String = "Name"
        Dim strHiddenField As String = ""

        gcMain.DataSource = Nothing
        gvMain.RefreshData
        gvMain.Columns.Clear

        Dim tUnitMapperSorter As PMUnitSorter
        Select Case mMappingType
        Case MappingTypes.Unit
            tUnitMapperSorter = New PMUnitSorter(mSortBy)
            ' Sorting reorders gCore.CurrentGroup.Units itself, not a copy, so other users of that
            ' list see the new order. Only units are sorted; the other lists keep their stored
            ' order.
            gCore.CurrentGroup.Units.Sort(tUnitMapperSorter)
            gcMain.DataSource = gCore.CurrentGroup.Units
            strHiddenField = fieldNameAddress

        Case MappingTypes.CommonArea
            gcMain.DataSource = gCore.CurrentGroup.CommonAreas
            strHiddenField = fieldNameCommonAreaName

        Case MappingTypes.SubGroup
            gcMain.DataSource = gCore.CurrentGroup.Groups
            strHiddenField = fieldNameGroupName
        End Select

        ' Despite its name, strHiddenField holds the one column left visible. When no case above
        ' matched, it is empty and every column is hidden.
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gvMain.Columns
            If col.FieldName = strHiddenField Then
                col.Visible = True
            Else
                col.Visible = False
            End If
        Next col

        gvMain.BestFitColumns()

    End Sub

    ''' <summary>
    ''' Returns a new list holding each Unit's PlatMapperCopy. Items of any other type are skipped,
    ''' so an empty or unit-free input gives an empty list.
    ''' </summary>
    Private Function CreateShallowCopies(ar As ArrayList) As ArrayList
        Dim tempAR As New ArrayList
        For Each m As Object In ar
            If TypeOf m Is Unit Then
                tempAR.Add(CType(m, Unit).PlatMapperCopy)
            End If
        Next
        Return tempAR
    End Function


#Region "Grid Options Methods"

    ''' <summary>
    ''' Each mapping-type handler checks its own item and unchecks the rest. It then calls
    ''' MappingTypeChanged before LoadSelection, so the grid is rebuilt for the new type.
    ''' </summary>
    Private Sub mnuSelectorMappingTypeUnit_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSelectorMappingTypeUnit.ItemClick
        mnuSelectorMappingTypeUnit.Checked = True
        mnuSelectorMappingTypeCommonArea.Checked = False
        mnuSelectorMappingTypeAsset.Checked = False
        mnuSelectorMappingTypeSubGroup.Checked = False
        mMappingType = MappingTypes.Unit
        MappingTypeChanged(mMappingType)
        LoadSelection()
    End Sub

    Private Sub mnuSelectorMappingTypeCommonArea_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSelectorMappingTypeCommonArea.ItemClick
        mnuSelectorMappingTypeUnit.Checked = False
        mnuSelectorMappingTypeCommonArea.Checked = True
        mnuSelectorMappingTypeAsset.Checked = False
        mnuSelectorMappingTypeSubGroup.Checked = False
        mMappingType = MappingTypes.CommonArea
        MappingTypeChanged(mMappingType)
        LoadSelection()
    End Sub

    ''' <summary>
    ''' This handler only changes the check marks; mMappingType and the grid stay as they were.
    ''' </summary>
    Private Sub mnuSelectorMappingTypeAsset_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSelectorMappingTypeAsset.ItemClick
        mnuSelectorMappingTypeUnit.Checked = False
        mnuSelectorMappingTypeCommonArea.Checked = False
        mnuSelectorMappingTypeAsset.Checked = True
        mnuSelectorMappingTypeSubGroup.Checked = False
    End Sub

    Private Sub mnuSelectorMappingTypeSubGroup_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSelectorMappingTypeSubGroup.ItemClick
        mnuSelectorMappingTypeUnit.Checked = False
        mnuSelectorMappingTypeCommonArea.Checked = False
        mnuSelectorMappingTypeAsset.Checked = False
        mnuSelectorMappingTypeSubGroup.Checked = True
        mMappingType = MappingTypes.SubGroup
        MappingTypeChanged(mMappingType)
        LoadSelection()
    End Sub

    ''' <summary>
    ''' The sort handlers store mSortBy and reload the grid, but the sort order only affects the
    ''' unit list.
    ''' </summary>
    Private Sub mnuSelectorSortByLotNumber_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSelectorSortByLotNumber.ItemClick
        mnuSelectorSortByLotNumber.Checked = True
        mnuSelectorSortByAddress.Checked = False
        mnuSelectorSortByAddressShowUnitNumberFirst.Checked = False
        mnuSelectorSortByUnitNumber.Checked = False
        mSortBy = SortTypes.LotNumber
        LoadSelection()
    End Sub

    Private Sub mnuSelectorSortByAddress_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSelectorSortByAddress.ItemClick
        mnuSelectorSortByLotNumber.Checked = False
        mnuSelectorSortByAddress.Checked = True
        mnuSelectorSortByAddressShowUnitNumberFirst.Checked = False
        mnuSelectorSortByUnitNumber.Checked = False
        mSortBy = SortTypes.Address
        LoadSelection()
    End Sub

    Private Sub mnuSelectorSortByAddressShowUnitNumberFirst_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSelectorSortByAddressShowUnitNumberFirst.ItemClick
        mnuSelectorSortByLotNumber.Checked = False
        mnuSelectorSortByAddress.Checked = False
        mnuSelectorSortByAddressShowUnitNumberFirst.Checked = True
        mnuSelectorSortByUnitNumber.Checked = False
        mSortBy = SortTypes.AddressUnitNumberFirst
        LoadSelection()
    End Sub

    Private Sub mnuSelectorSortByUnitNumber_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles mnuSelectorSortByUnitNumber.ItemClick
        mnuSelectorSortByLotNumber.Checked = False
        mnuSelectorSortByAddress.Checked = False
        mnuSelectorSortByAddressShowUnitNumberFirst.Checked = False
        mnuSelectorSortByUnitNumber.Checked = True
        mSortBy = SortTypes.UnitNumber
        LoadSelection()
    End Sub

    ''' <summary>
    ''' Focuses the grid row whose ID matches obj, comparing the ID field that belongs to
    ''' mMappingType. obj must be of the type mMappingType implies, or the CType cast throws. The
    ''' scan stops at the first match; with three rows, cnt is 2 and rows 0 to 2 are checked. The
    ''' final focus change does fire FocusedRowChanged, which redraws the map.
    ''' </summary>
    Public Sub FindListItem(obj As Object)
        bClearing = True
        gvMain.ClearSelection()
        ' Data rows have handles of 0 and up, so -1 leaves no data row focused. bClearing keeps
        ' this reset from clearing curMappedArea in the handler.
        gvMain.FocusedRowHandle = -1
        bClearing = False
        ' With Nothing, the grid is left with no focused row.
        If obj Is Nothing Then Return ' there's nothing to search for

        Dim cnt As Integer = gvMain.RowCount - 1
        For this As Integer = 0 To cnt
            Select Case mMappingType
                Case MappingTypes.Unit
                    If CType(gvMain.GetRow(this), Unit).UnitID = CType(obj, Unit).UnitID Then
                        gvMain.FocusedRowHandle = this
                        Exit For
                    End If
                Case MappingTypes.CommonArea
                    If CType(gvMain.GetRow(this), CommonArea).CommonAreaID = CType(obj, CommonArea).CommonAreaID Then
                        gvMain.FocusedRowHandle = this
                        Exit For
                    End If
                Case MappingTypes.SubGroup
                    If CType(gvMain.GetRow(this), Group).ID = CType(obj, Group).ID Then
                        gvMain.FocusedRowHandle = this
                        Exit For
                    End If
            End Select
        Next
    End Sub


#End Region

#Region "ListControl Events"


    ''' <summary>
    ''' Skipped while FindListItem is resetting the grid. For a data row, this picks that object's
    ''' MappedArea and the list it belongs to, then redraws. For a negative handle, it only clears
    ''' curMappedArea without redrawing, so the previous drawing stays on screen.
    ''' </summary>
    Private Sub gvMain_FocusedRowChanged(sender As System.Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvMain.FocusedRowChanged
        If bClearing Then Exit Sub
        If e.FocusedRowHandle >= 0 Then
            Select Case mMappingType
                Case MappingTypes.Unit
                    curMappedArea = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Unit).MappedArea
                    curAR = gCore.CurrentGroup.Units
                Case MappingTypes.CommonArea
                    curMappedArea = CType(gvMain.GetRow(gvMain.FocusedRowHandle), CommonArea).MappedArea
                    curAR = gCore.CurrentGroup.CommonAreas
                Case MappingTypes.SubGroup
                    curMappedArea = CType(gvMain.GetRow(gvMain.FocusedRowHandle), Group).MappedArea
                    curAR = gCore.CurrentGroup.Groups
            End Select
            DrawPlatMap()
        Else
            curMappedArea = Nothing
        End If
    End Sub

    Private Sub frmDXPlatMapper_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        ' The form's click point is moved into the grid's coordinates by shifting only Y by
        ' gcMain.Top; X is used as is.
        Dim tPoint As Point = e.Location
        tPoint.Y -= gcMain.Top

        ' Asks the question only when the click lands inside the grid area while the grid is
        ' disabled. On Yes, the grid is enabled and the row under the click is focused, which then
        ' runs FocusedRowChanged.
        If gcMain.ClientRectangle.Contains(tPoint.X, tPoint.Y) And gcMain.Enabled = False Then
            If MsgBox("The 'Link' toolbar button is unchecked which disables selection of linked mappings." & vbCrLf & vbCrLf & "Do you want to switch to linked mode?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Not in Link Mode") = vbYes Then
                gcMain.Enabled = True
                Dim tHit As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = gvMain.CalcHitInfo(tPoint)
                If tHit.InRow Then
                    gvMain.FocusedRowHandle = tHit.RowHandle
                End If
            End If
        End If
    End Sub
#End Region


End Class
