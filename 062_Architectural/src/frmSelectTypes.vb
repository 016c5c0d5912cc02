' Lets the user choose which architectural types a step or a stage applies to. Either constructor
' fills the checked list from the LoadArchitecturalTypes stored procedure, adding a leading
' "Applies to All" entry with ID 0, then stores the object being edited. Load copies that object's
' AppliesToAll flag and AppliesToTypes IDs into the check marks. The ItemCheck handler keeps the
' all-entry and the specific types from being checked together, except while CheckAll runs. Save
' writes the marks back into the passed-in object, while Cancel leaves it untouched.
Imports System.Type
Imports System.ComponentModel
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports SharedObjects

Public Class frmSelecttypes
    ''' <summary>
    ''' Each constructor sets only one of these fields, and Load and Save act on whichever one is
    ''' not Nothing.
    ''' </summary>
    Dim mStep As ArcClasses.ArcStep = Nothing
    Dim mStage As ArcClasses.ArchitecturalStage = Nothing

    Public Sub New(stp As ArcClasses.ArcStep)

        ' This call is needed by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        ' The list is bound here, before the Load event runs, so Load can map IDs onto item
        ' indexes.
        LoadArcTypes()
        mStep = stp
    End Sub
    Public Sub New(stg As ArcClasses.ArchitecturalStage)

        ' This call is needed by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        LoadArcTypes()
        mStage = stg
    End Sub
    Private Sub frmSelecttypes_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' With no object to edit, the dialog defaults to "Applies to All".
        If mStep IsNot Nothing Or mStage IsNot Nothing Then
            If mStep IsNot Nothing Then
                If mStep.AppliesToAll Then
                    clbArcTypes.SetItemChecked(0, True)
                Else
                    ' Matching starts at 1 because index 0 is the all-entry, so if AppliesToTypes
                    ' holds {3, 7}, only the items with IDs 3 and 7 end up checked.
                    For X As Integer = 1 To clbArcTypes.ItemCount - 1
                        If mStep.AppliesToTypes.Contains(CType(clbArcTypes.DataSource(X), ComboObj).ID) Then
                            clbArcTypes.SetItemChecked(X, True)
                        Else
                            clbArcTypes.SetItemChecked(X, False)
                        End If
                    Next
                End If
            End If
            If mStage IsNot Nothing Then
                If mStage.AppliesToAll Then
                    clbArcTypes.SetItemChecked(0, True)
                Else
                    For X As Integer = 1 To clbArcTypes.ItemCount - 1
                        If mStage.AppliesToTypes.Contains(CType(clbArcTypes.DataSource(X), ComboObj).ID) Then
                            clbArcTypes.SetItemChecked(X, True)
                        Else
                            clbArcTypes.SetItemChecked(X, False)
                        End If
                    Next
                End If
            End If
        Else
            clbArcTypes.SetItemChecked(0, True)
        End If
    End Sub
    Private Sub LoadArcTypes()
        Dim ds As New DataSet
        Dim sMsg As String = ""
        ' If the fill fails, the message is shown and no items are bound.
        If Not Globals.DT.ExecuteSPFill("[LoadArchitecturalTypes]", "ARCTypes", ds, sMsg) Then
            MsgBox(sMsg, vbInformation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If
        Dim List As Collections.Generic.List(Of ComboObj) = New Collections.Generic.List(Of ComboObj)
        ' ID 0 marks the all-entry; ItemCheck finds it by its ID and the other methods by index 0.
        List.Add(New ComboObj(0, "Applies to All"))
        For Each r As DataRow In ds.Tables("ArcTypes").Rows
            List.Add(New ComboObj(AlmeVo.xNullFunctions.iNull(r.Item("ID")), AlmeVo.xNullFunctions.sNull(r.Item("ArchitecturalType"))))
        Next
        clbArcTypes.DataSource = List
    End Sub
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If mStep IsNot Nothing Then
            ' The old selection is cleared first so the saved state reflects only the current
            ' check marks.
            mStep.AppliesToTypes.Clear()
            mStep.AppliesToAll = False
            For X = 0 To clbArcTypes.CheckedItems.Count - 1
                Dim obj As ComboObj = CType(clbArcTypes.CheckedItems(X), ComboObj)
                ' Once the all-entry is seen, collecting stops and AppliesToAll alone carries the
                ' meaning.
                If obj.ID = 0 Then
                    mStep.AppliesToAll = True
                    Exit For
                Else
                    mStep.AppliesToTypes.Add(obj.ID)
                End If
            Next
        End If

        If mStage IsNot Nothing Then
            mStage.AppliesToTypes.Clear()
            mStage.AppliesToAll = False
            For X = 0 To clbArcTypes.CheckedItems.Count - 1
                Dim obj As ComboObj = CType(clbArcTypes.CheckedItems(X), ComboObj)
                If obj.ID = 0 Then
                    mStage.AppliesToAll = True
                    Exit For
                Else
                    mStage.AppliesToTypes.Add(obj.ID)
                End If
            Next
        End If
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' This flag is true while CheckAll runs, so ItemCheck does not react to each bulk change.
    ''' </summary>
    Private bCheckingAll As Boolean = False
    Private Sub clbArcTypes_ItemCheck(sender As Object, e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles clbArcTypes.ItemCheck
        If bCheckingAll = False Then
            Try
                ' Checking the all-entry unchecks every other item, and checking a specific type
                ' unchecks index 0, but unchecking never cascades.
                If CType(clbArcTypes.DataSource(e.Index), ComboObj).ID <= 0 Then
                    If e.State = CheckState.Checked Then
                        For X = 0 To clbArcTypes.ItemCount - 1
                            If X <> e.Index Then
                                clbArcTypes.SetItemChecked(X, False)
                            End If
                        Next
                    End If
                Else
                    If e.State = CheckState.Checked Then
                        clbArcTypes.SetItemChecked(0, False)
                    End If
                End If
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub CheckAll(check As Boolean)
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        bCheckingAll = True
        ' When checking, the all-entry is cleared first, so with four types the result is item 0
        ' off and items 1 to 4 on; unchecking leaves item 0 as it was.
        If check = True Then clbArcTypes.SetItemChecked(0, False)
        For X = 0 To clbArcTypes.ItemCount - 1
            If X <> 0 Then
                clbArcTypes.SetItemChecked(X, check)
            End If
        Next
        bCheckingAll = False
        Me.Cursor = Cursors.Default
        Application.DoEvents()
    End Sub

    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        ' Each box is held at a fixed state, so it behaves as a button and only its Click handler
        ' does the work.
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkCheckAll_Click(sender As Object, e As EventArgs) Handles chkCheckAll.Click
        chkCheckAll.Checked = True
        chkUncheckAll.Checked = False
        CheckAll(True)
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        chkUncheckAll.Checked = False
    End Sub

    Private Sub chkUncheckAll_Click(sender As Object, e As EventArgs) Handles chkUncheckAll.Click
        chkUncheckAll.Checked = False
        chkCheckAll.Checked = True
        CheckAll(False)
    End Sub
End Class
