' Manages the custom fields of one client in two grids: dgCustomFields holds the client's fields,
' including global ones, and dgSystemWide holds the system-wide fields. Both grids are filled by
' two stored procedures when the form is built. Each grid row keeps its CFType in Tag, and every
' handler reads that object back, changes it, calls Save or ClearClientLink, and changes the grid
' rows only when that call succeeds. Add and edit go through the frmClientCF dialog, delete flags
' the field as deleted, and the arrow buttons move a field between the two grids.
Imports Common_Objects

Public Class frmClientCustomFields

    'Declarations
    Private mClientID As Integer = 0
    ''' <summary>
    ''' Turns true once an add or edit dialog returns OK or a delete is confirmed, even if the save
    ''' that follows fails. The move buttons never set it.
    ''' </summary>
    Private mChanged As Boolean = False

    'Properties
    Public ReadOnly Property Changed() As Boolean
        Get
            Return mChanged
        End Get
    End Property

    ''' <summary>
    ''' mClientID must be set before LoadClientCustomFields runs, because both queries are built
    ''' from it when the form is constructed.
    ''' </summary>
    Public Sub New(ByVal iClientID As Integer)
        InitializeComponent()
        Me.Icon = Global.SharedObjects.Globals.Favicon
        mClientID = iClientID
        LoadClientCustomFields()
    End Sub

#Region " Data Grid View "

    Private Sub LoadClientCustomFields()
        Try
            Dim sMessage As String = ""
            Dim oSelectDS As New DataSet
            Dim sSelect As String = ""

            sSelect = "EXEC [LoadAllClientCustomFields] " & Global.AlmeVo.xNullFunctions.iNull(mClientID, 1, True)

            ' SelectFill reports failure through its return value and puts the reason in sMessage,
            ' so the message box shows that text instead of an exception.
            If Not Global.Caliber.Globals.DT.SelectFill(sSelect, "CCFS", oSelectDS, sMessage) Then
                MsgBox(sMessage, MsgBoxStyle.Exclamation, Global.AlmeVo.Globals.gBrandName)
                ' Leaving the Try here still lets the system-wide load run when the client fields
                ' fail to load.
                Exit Try
            End If

            For Each oRow As DataRow In oSelectDS.Tables("CCFS").Rows

                Dim oCFtype As New CFType(oRow)

                'Create a grid row and set it's tag to the cf item.
                Dim oNewRow As New DataGridViewRow
                ' The client grid takes four cells in this order: display name, data type, target
                ' type and IsGlobal. llEdit_Click writes Cells(0) to Cells(3) by index, so both
                ' places must keep the same order.
                oNewRow.CreateCells(dgCustomFields, oCFtype.CFDisplayName1, oCFtype.CFDataTypeString, oCFtype.TargetypeString, oCFtype.IsGlobal)
                oNewRow.Tag = oCFtype
                dgCustomFields.Rows.Add(oNewRow)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Global.AlmeVo.Globals.gBrandName)
        End Try

        ' This sort runs even when the load above failed, so whatever rows were added are still
        ' ordered by name.
        Me.dgCustomFields.Sort(Me.dgCustomFields.Columns(0), System.ComponentModel.ListSortDirection.Ascending)

        Try
            Dim sMessage As String = ""
            Dim oSelectDS As New DataSet
            Dim sSelect As String = ""

            sSelect = "EXEC [LoadAllSystemWideClientCustomFields] " & Global.AlmeVo.xNullFunctions.iNull(mClientID, 1, True)

            If Not Global.Caliber.Globals.DT.SelectFill(sSelect, "CCFS", oSelectDS, sMessage) Then
                MsgBox(sMessage, MsgBoxStyle.Exclamation, Global.AlmeVo.Globals.gBrandName)
                ' Unlike the first block, this leaves the whole method, so the system-wide grid is
                ' not sorted when its load fails.
                Exit Sub
            End If

            For Each oRow As DataRow In oSelectDS.Tables("CCFS").Rows

                Dim oCFtype As New CFType(oRow)

                'Create a grid row and set it's tag to the cf item.
                Dim oNewRow As New DataGridViewRow
                ' The system-wide grid has only three columns and no IsGlobal cell.
                oNewRow.CreateCells(dgSystemWide, oCFtype.CFDisplayName1, oCFtype.CFDataTypeString, oCFtype.TargetypeString)
                oNewRow.Tag = oCFtype
                dgSystemWide.Rows.Add(oNewRow)
            Next

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Global.AlmeVo.Globals.gBrandName)
        End Try

        Me.dgSystemWide.Sort(Me.dgSystemWide.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
    End Sub

    Private Sub llAdd_LinkClicked(ByVal sender As Object, ByVal e As DevExpress.Utils.HyperlinkClickEventArgs) Handles llAdd.LinkClicked
        Try
            ' A blank CFType for this client is handed to the dialog, and the result is read back
            ' from CustomDataField rather than from this local.
            Dim oCFType As New CFType(mClientID)
            Dim oAdd As New frmClientCF(oCFType, mClientID)
            If oAdd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                mChanged = True
                oCFType = oAdd.CustomDataField
                ' A global field is saved with ClientID 0 and a client field with this client's
                ' ID. For example, with mClientID 42, a field not marked global is stored with
                ' ClientID 42.
                If oCFType.IsGlobal Then
                    oCFType.ClientID = 0
                Else
                    oCFType.ClientID = mClientID
                End If

                oCFType.ShowAsFactSheetItem = oAdd.ShowAsFactSheetItem

                Dim sMessage As String = ""


                ' When the save fails, no row is added, but mChanged is already true.
                If Not oCFType.Save(sMessage) Then
                    MsgBox(sMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Global.AlmeVo.Globals.gBrandName)
                    Exit Sub
                Else
                    Dim oNewRow As New DataGridViewRow
                    oNewRow.CreateCells(dgCustomFields, oCFType.CFDisplayName1, oCFType.CFDataTypeString, oCFType.TargetypeString, oCFType.IsGlobal)
                    oNewRow.Tag = oCFType
                    dgCustomFields.Rows.Add(oNewRow)
                    Me.dgCustomFields.Sort(Me.dgCustomFields.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, Global.AlmeVo.Globals.gBrandName)
        End Try
    End Sub

    Private Sub llEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llEdit.Click
        If dgCustomFields.SelectedRows.Count = 0 Then Exit Sub
        ' Only the first selected row is edited, and its Tag must hold a CFType.
        Dim oCFType As CFType = dgCustomFields.SelectedRows(0).Tag
        Dim oEdit As New frmClientCF(oCFType, mClientID)
        If oEdit.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            mChanged = True
            oCFType = oEdit.CustomDataField
            If oCFType.IsGlobal Then
                oCFType.ClientID = 0
            Else
                oCFType.ClientID = mClientID
            End If

            oCFType.ShowAsFactSheetItem = oEdit.ShowAsFactSheetItem
            Dim sMessage As String = ""
            If oCFType.Save(sMessage) Then
                ' SelectedRows(0) is read again after the modal dialog closes, so this assumes the
                ' selection has not changed while the dialog was open.
                Dim oRow As DataGridViewRow = dgCustomFields.SelectedRows(0)
                oRow.Cells(0).Value = oCFType.CFDisplayName1
                oRow.Cells(1).Value = oCFType.CFDataTypeString
                oRow.Cells(2).Value = oCFType.TargetypeString
                oRow.Cells(3).Value = oCFType.IsGlobal
                oRow.Tag = oCFType
                Me.dgCustomFields.Sort(Me.dgCustomFields.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            Else
                MsgBox(sMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Global.AlmeVo.Globals.gBrandName)
            End If
        End If
    End Sub

    Private Sub llDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llDelete.Click
        If dgCustomFields.SelectedRows.Count = 0 Then Exit Sub
        If MsgBox("Are you sure that you wish to delete this custom field from the system?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm") = vbYes Then
            mChanged = True
            Dim oCFType As CFType = dgCustomFields.SelectedRows(0).Tag
            ' The flag is set on the object the row holds. If Save fails, the flag is put back so
            ' the row, which stays in the grid, still matches an undeleted field.
            oCFType.IsDeleted = True
            Dim sMessage As String = ""
            If Not oCFType.Save(sMessage) Then
                oCFType.IsDeleted = False
                MsgBox(sMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Global.AlmeVo.Globals.gBrandName)
            Else
                dgCustomFields.Rows.Remove(dgCustomFields.SelectedRows(0))
            End If
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it is shown modally. MsgBoxResult.Ok has the
        ' same value as DialogResult.OK.
        Me.DialogResult = MsgBoxResult.Ok
    End Sub

    Private Sub btnLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLeft.Click
        If dgSystemWide.SelectedRows.Count > 0 Then
            Dim oRow As DataGridViewRow = dgSystemWide.SelectedRows(0)
            Dim oCFType As CFType = oRow.Tag

            ' CFLinkID is reset to 0 and ClientID is set to this client before Save, so the saved
            ' field now belongs to the client. It then moves to the client grid with IsGlobal as
            ' the object holds it.
            oCFType.CFLinkID = 0
            oCFType.ClientID = mClientID
            Dim sMessage As String = ""
            ' Allow user to override and copy into client instead of making click thru copy
            If Not oCFType.Save(sMessage) Then
                MsgBox(sMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Global.AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                dgSystemWide.Rows.Remove(oRow)
                Dim oNewRow As New DataGridViewRow
                oNewRow.CreateCells(dgCustomFields, oCFType.CFDisplayName1, oCFType.CFDataTypeString, oCFType.TargetypeString, oCFType.IsGlobal)
                oNewRow.Tag = oCFType
                dgCustomFields.Rows.Add(oNewRow)
                Me.dgCustomFields.Sort(Me.dgCustomFields.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            End If
        End If
    End Sub

    Private Sub btnRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRight.Click
        If dgCustomFields.SelectedRows.Count > 0 Then
            Dim oRow As DataGridViewRow = dgCustomFields.SelectedRows(0)
            Dim oCFType As CFType = oRow.Tag
            ' Global fields are refused here, so only client-linked fields are passed to
            ' ClearClientLink.
            If oCFType.IsGlobal Then
                MsgBox("Global items cannot be removed from a specific item.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, Global.AlmeVo.Globals.gBrandName)
                Exit Sub
            End If
            Dim sMessage As String = ""

            ' ClearClientLink reports failure the same way as Save, through its return value and
            ' sMessage. The row moves only when it succeeds.
            If Not oCFType.ClearClientLink(mClientID, sMessage) Then
                MsgBox(sMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, Global.AlmeVo.Globals.gBrandName)
                Exit Sub
            Else
                dgCustomFields.Rows.Remove(oRow)
                Dim oNewRow As New DataGridViewRow
                oNewRow.CreateCells(dgSystemWide, oCFType.CFDisplayName1, oCFType.CFDataTypeString, oCFType.TargetypeString)
                oNewRow.Tag = oCFType
                dgSystemWide.Rows.Add(oNewRow)
                Me.dgSystemWide.Sort(Me.dgSystemWide.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
            End If
        End If
    End Sub

    Private Sub dgCustomFields_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgCustomFields.CellDoubleClick
        ' A double-click on any cell reuses the edit handler, which acts on the first selected row
        ' rather than on e.RowIndex.
        llEdit_Click(sender, System.EventArgs.Empty)
    End Sub

#End Region

End Class
