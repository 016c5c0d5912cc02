' Lists the current group's units, common areas or subgroups in the grid dgMain and colours each
' row by whether its mapped area has a loaded polygon. Menu clicks set the mapping type or sort
' order, then rebuild the grid through LoadSelection. MappingTypeChanged, ItemSelectionChanged and
' PutInLinkMode pass the user's actions on to the form's owner. FindListItem lets the owner select
' a row from outside, using bClearing to keep the grid's clear step from reporting an empty
' selection.
Imports System.Math
Imports System.Drawing.Printing

Public Class frmPlatMapperDataX
    Public Enum SortTypes
        LotNumber
        UnitNumber
        Address
        AddressUnitNumberFirst
    End Enum

    Private mMappingType As AlmeVo.Enums.MappingTypes = AlmeVo.Enums.MappingTypes.Units
    Private mSortBy As SortTypes = SortTypes.LotNumber
    ''' <summary>
    ''' True only while FindListItem clears the grid's selection, so dgMain_SelectionChanged ignores
    ''' that change.
    ''' </summary>
    Private bClearing As Boolean = False
    ''' <summary>
    ''' Caches a positive result of HasMappings. Once set it is never reset here, so later calls
    ''' return True without rescanning.
    ''' </summary>
    Private bHasMappings As Boolean = False
    Event MappingTypeChanged(ByVal mt As AlmeVo.Enums.MappingTypes)
    Event ItemSelectionChanged(ByVal dgr As DataGridViewRow)
    Event PutInLinkMode()

    ReadOnly Property HasMappings() As Boolean
        Get
            ' A cached True returns at once. A False result is recomputed on every call, scanning
            ' units, then common areas, then subgroups, and stopping at the first item whose
            ' MappedArea has a Poly.
            If bHasMappings Then Return True
            If Not bHasMappings Then
                For Each u As Common_Objects.Unit In gCore.CurrentGroup.Units
                    If u.MappedArea Is Nothing Then
                        Continue For
                    Else
                        If u.MappedArea.Poly Is Nothing Then
                            Continue For
                        Else
                            bHasMappings = True
                            Exit For
                        End If
                    End If
                Next u
            End If
            If Not bHasMappings Then
                For Each ca As Common_Objects.CommonArea In gCore.CurrentGroup.CommonAreas
                    If ca.MappedArea Is Nothing Then
                        Continue For
                    Else
                        If ca.MappedArea.Poly Is Nothing Then
                            Continue For
                        Else
                            bHasMappings = True
                            Exit For
                        End If
                    End If
                Next ca
            End If
            If Not bHasMappings Then
                For Each g As Common_Objects.Group In gCore.CurrentGroup.Groups
                    If g.MappedArea Is Nothing Then
                        Continue For
                    Else
                        If g.MappedArea.Poly Is Nothing Then
                            Continue For
                        Else
                            bHasMappings = True
                            Exit For
                        End If
                    End If
                Next g
            End If
            Return bHasMappings
        End Get
    End Property

    Private Sub frmPlatMapperData_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadSelection()
    End Sub

    ''' <summary>
    ''' Rebuilds every grid row from gCore.CurrentGroup for the current mapping type. Only units are
    ''' sorted, and only units use the sort-dependent label.
    ''' </summary>
    Sub LoadSelection()
        dgMain.Rows.Clear()

        Select Case mMappingType

            Case AlmeVo.Enums.MappingTypes.Units

                ' The sort choice is converted to frmDXPlatMapper.SortTypes by its underlying
                ' value, so the member order of both enums decides which sort is applied.
                Dim uSorter As New PMUnitSorter(CType(mSortBy, frmDXPlatMapper.SortTypes))
                ' Sorts the shared Units collection in place, so its order changes for all other
                ' code that reads it.
                gCore.CurrentGroup.Units.Sort(uSorter)
                For Each u As Common_Objects.Unit In gCore.CurrentGroup.Units
                    Dim dgr As New DataGridViewRow

                    ' The Tag holds the model object itself. FindListItem and the owner read it
                    ' back to identify the row.
                    dgr.Tag = u
                    dgr.Height = 16
                    dgr.CreateCells(dgMain, GetLabel(u))
                    ' Gives the model object an empty MappedArea when it has none, so later code
                    ' can read Poly and State without a null check. This changes the model as a
                    ' side effect of filling the list.
                    If u.MappedArea Is Nothing Then u.MappedArea = New Common_Objects.MappedArea
                    ' Firebrick marks an item with no polygon or with an unloaded area, and black
                    ' marks one that is mapped and loaded.
                    If u.MappedArea.Poly Is Nothing Then
                        dgr.Cells(0).Style.ForeColor = Color.Firebrick
                    ElseIf u.MappedArea.State = AlmeVo.Enums.ObjectStates.Unloaded Then
                        dgr.Cells(0).Style.ForeColor = Color.Firebrick
                    Else
                        dgr.Cells(0).Style.ForeColor = Color.Black
                    End If
                    dgMain.Rows.Add(dgr)
                Next u

            Case AlmeVo.Enums.MappingTypes.CommonArea

                For Each ca As Common_Objects.CommonArea In gCore.CurrentGroup.CommonAreas
                    Dim dgr As New DataGridViewRow

                    dgr.Tag = ca
                    dgr.Height = 16
                    dgr.CreateCells(dgMain, GetLabel(ca))
                    If ca.MappedArea Is Nothing Then ca.MappedArea = New Common_Objects.MappedArea
                    If ca.MappedArea.Poly Is Nothing Then
                        dgr.Cells(0).Style.ForeColor = Color.Firebrick
                    ElseIf ca.MappedArea.State = AlmeVo.Enums.ObjectStates.Unloaded Then
                        dgr.Cells(0).Style.ForeColor = Color.Firebrick
                    Else
                        dgr.Cells(0).Style.ForeColor = Color.Black
                    End If
                    dgMain.Rows.Add(dgr)

                Next ca

            Case AlmeVo.Enums.MappingTypes.SubGroup

                For Each g As Common_Objects.Group In gCore.CurrentGroup.Groups
                    Dim dgr As New DataGridViewRow

                    dgr.Tag = g
                    dgr.Height = 16
                    ' Subgroups are labelled by Name directly, not through GetLabel.
                    dgr.CreateCells(dgMain, g.Name)
                    If g.MappedArea Is Nothing Then g.MappedArea = New Common_Objects.MappedArea
                    If g.MappedArea.Poly Is Nothing Then
                        dgr.Cells(0).Style.ForeColor = Color.Firebrick
                    ElseIf g.MappedArea.State = AlmeVo.Enums.ObjectStates.Unloaded Then
                        dgr.Cells(0).Style.ForeColor = Color.Firebrick
                    Else
                        dgr.Cells(0).Style.ForeColor = Color.Black
                    End If
                    dgMain.Rows.Add(dgr)

                Next g

        End Select

    End Sub

    ''' <summary>
    ''' Returns PlatMapperCopy results for the Unit items only. Any other item type is dropped, so
    ''' the result can be shorter than the input.
    ''' </summary>
    Private Function CreateShallowCopies(ByVal ar As ArrayList) As ArrayList
        Dim ret As New ArrayList
        Dim item As Object

        For Each item In ar
            If TypeOf item Is Common_Objects.Unit Then
                ret.Add(CType(item, Common_Objects.Unit).PlatMapperCopy)
            End If
        Next item
        Return ret
    End Function

    ''' <summary>
    ''' Builds the row text for a unit from mSortBy. With LotNumber 12 and UnitNumber 4, LotNumber
    ''' sorting gives "Lot 12, &lt;Address1&gt;, 4". UnitNumber and AddressUnitNumberFirst give the
    ''' same text, "Unit 4, &lt;Address1&gt;". Common areas return their Name, and any other object
    ''' returns "".
    ''' </summary>
    Private Function GetLabel(ByVal obj As Object) As String
        If TypeOf obj Is Common_Objects.Unit Then
            With CType(obj, Common_Objects.Unit)
                Select Case mSortBy
                    Case SortTypes.LotNumber
                        Return "Lot " & .LotNumber & ", " & .Address1 & ", " & .UnitNumber
                    Case SortTypes.Address
                        Return .Address1 & ", " & .UnitNumber
                    Case SortTypes.AddressUnitNumberFirst
                        Return "Unit " & .UnitNumber & ", " & .Address1
                    Case SortTypes.UnitNumber
                        Return "Unit " & .UnitNumber & ", " & .Address1
                End Select
            End With
        ElseIf TypeOf obj Is Common_Objects.CommonArea Then
            With CType(obj, Common_Objects.CommonArea)
                Return .Name
            End With
        End If
        Return ""
    End Function

    ''' <summary>
    ''' The mapping-type items act as a radio group. Listeners are told of the new type before the
    ''' grid is reloaded.
    ''' </summary>
    Private Sub UnitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnitToolStripMenuItem.Click
        UnitToolStripMenuItem.Checked = True
        CommonAreaToolStripMenuItem.Checked = False
        AssetToolStripMenuItem.Checked = False
        SubGroupToolStripMenuItem.Checked = False
        mMappingType = AlmeVo.Enums.MappingTypes.Units
        RaiseEvent MappingTypeChanged(mMappingType)
        LoadSelection()
    End Sub

    Private Sub CommonAreaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CommonAreaToolStripMenuItem.Click
        UnitToolStripMenuItem.Checked = False
        CommonAreaToolStripMenuItem.Checked = True
        AssetToolStripMenuItem.Checked = False
        SubGroupToolStripMenuItem.Checked = False
        mMappingType = AlmeVo.Enums.MappingTypes.CommonArea
        RaiseEvent MappingTypeChanged(mMappingType)
        LoadSelection()
    End Sub

    Private Sub SubGroupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SubGroupToolStripMenuItem.Click
        UnitToolStripMenuItem.Checked = False
        CommonAreaToolStripMenuItem.Checked = False
        AssetToolStripMenuItem.Checked = False
        SubGroupToolStripMenuItem.Checked = True
        mMappingType = AlmeVo.Enums.MappingTypes.SubGroup
        RaiseEvent MappingTypeChanged(mMappingType)
        LoadSelection()
    End Sub

    ''' <summary>
    ''' Sort items act as a radio group. They raise no event and only rebuild the grid, so the unit
    ''' order and labels match the new choice.
    ''' </summary>
    Private Sub LotNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LotNumberToolStripMenuItem.Click
        LotNumberToolStripMenuItem.Checked = True
        AddressToolStripMenuItem.Checked = False
        AddressUnitFirstToolStripMenuItem.Checked = False
        UnitNumberToolStripMenuItem.Checked = False
        mSortBy = SortTypes.LotNumber
        LoadSelection()
    End Sub

    Private Sub AddressToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddressToolStripMenuItem.Click
        LotNumberToolStripMenuItem.Checked = False
        AddressToolStripMenuItem.Checked = True
        AddressUnitFirstToolStripMenuItem.Checked = False
        UnitNumberToolStripMenuItem.Checked = False
        mSortBy = SortTypes.Address
        LoadSelection()
    End Sub

    Private Sub AddressUnitFirstToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddressUnitFirstToolStripMenuItem.Click
        LotNumberToolStripMenuItem.Checked = False
        AddressToolStripMenuItem.Checked = False
        AddressUnitFirstToolStripMenuItem.Checked = True
        UnitNumberToolStripMenuItem.Checked = False
        mSortBy = SortTypes.AddressUnitNumberFirst
        LoadSelection()
    End Sub

    Private Sub UnitNumberToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UnitNumberToolStripMenuItem.Click
        LotNumberToolStripMenuItem.Checked = False
        AddressToolStripMenuItem.Checked = False
        AddressUnitFirstToolStripMenuItem.Checked = False
        UnitNumberToolStripMenuItem.Checked = True
        mSortBy = SortTypes.UnitNumber
        LoadSelection()
    End Sub

    ''' <summary>
    ''' Clears the selection with bClearing set, so that step raises no event. Selecting the
    ''' matching cell afterwards does raise ItemSelectionChanged. Passing Nothing just leaves
    ''' nothing selected.
    ''' </summary>
    Public Sub FindListItem(ByVal obj As Object)
        bClearing = True
        dgMain.ClearSelection()
        bClearing = False
        If obj Is Nothing Then Exit Sub
        ' Rows are matched by ID, not by reference. Both the row Tag and obj are cast to the type
        ' of the current mapping type, so an obj of another type makes CType throw. Only the first
        ' match is selected.
        For Each dgr As DataGridViewRow In dgMain.Rows
            Select Case mMappingType
                Case AlmeVo.Enums.MappingTypes.Units
                    If CType(dgr.Tag, Common_Objects.Unit).UnitID = CType(obj, Common_Objects.Unit).UnitID Then
                        dgr.Cells(0).Selected = True
                        Exit Sub
                    End If
                Case AlmeVo.Enums.MappingTypes.CommonArea
                    If CType(dgr.Tag, Common_Objects.CommonArea).CommonAreaID = CType(obj, Common_Objects.CommonArea).CommonAreaID Then
                        dgr.Cells(0).Selected = True
                        Exit Sub
                    End If
                Case AlmeVo.Enums.MappingTypes.SubGroup
                    If CType(dgr.Tag, Common_Objects.Group).ID = CType(obj, Common_Objects.Group).ID Then
                        dgr.Cells(0).Selected = True
                        Exit Sub
                    End If
            End Select
        Next dgr

    End Sub

    Private Sub dgMain_SelectionChanged(sender As Object, e As EventArgs) Handles dgMain.SelectionChanged
        If bClearing = True Then Exit Sub
        ' Hands on the first selected row, or Nothing when no row is selected, so listeners can
        ' clear their own highlight.
        If dgMain.SelectedRows.Count > 0 Then
            RaiseEvent ItemSelectionChanged(dgMain.SelectedRows(0))
        Else
            RaiseEvent ItemSelectionChanged(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Catches clicks over the grid only while the grid is disabled. In that state the click is
    ''' handled by the form rather than by the grid.
    ''' </summary>
    Private Sub frmPlatMapperData_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        Dim hti As DataGridView.HitTestInfo
        Dim pt As Point
        pt = e.Location
        ' Only the vertical offset of dgMain is removed before the bounds check and the hit test.
        ' The X coordinate is used unchanged.
        pt.Y -= dgMain.Top
        ' `And` here evaluates both sides, which is harmless because neither side has side
        ' effects.
        If dgMain.ClientRectangle.Contains(pt.X, pt.Y) And (Not dgMain.Enabled) Then
            If MsgBox("The 'Link' toolbar button is unchecked which disables selection of linked mappings." & vbCrLf & vbCrLf & _
                "Do you want to switch to linked mode?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Not in Link Mode") = MsgBoxResult.Yes Then
                ' The owner is asked to switch to link mode first. The grid is then enabled so the
                ' clicked cell can be selected at once.
                RaiseEvent PutInLinkMode()
                dgMain.Enabled = True
                hti = dgMain.HitTest(pt.X, pt.Y)
                ' HitTest gives -1 indices when the point is outside any cell, so these bounds
                ' checks keep the row and cell indexers from throwing. Selecting the cell fires
                ' dgMain_SelectionChanged.
                If (hti.RowIndex >= 0 And hti.RowIndex < dgMain.Rows.Count) And (hti.ColumnIndex >= 0 And hti.ColumnIndex < dgMain.Columns.Count) Then
                    dgMain.Rows(hti.RowIndex).Cells(hti.ColumnIndex).Selected = True
                End If
            End If
        End If
    End Sub
End Class
