' Shows the field codes read from the database in a one-column grid, filtered by one category at a
' time. The user picks the category from a group of check menu items, and can copy a code, drag it
' out, view its description or edit its demo data. On load, the saved filter is applied to the
' menu items first. The codes are then read once into listFieldCodes, and LoadFieldCodes rebuilds
' the grid from that list each time the filter changes. bLoading and bChecking stop the shared
' CheckedChanged handler from reacting to Checked changes made by the code itself.
Imports System.Windows.Forms
Imports Common_Objects
Imports CommonClasses
Imports ControlsLib
Imports CaliberData
Imports AlmeVo
Imports System.ComponentModel
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraBars

Public Class frmFieldCodeChooser
    ''' <summary>
    ''' Filled once in Load and never queried again. Every grid row's Tag points at one of these
    ''' objects, which is how the handlers get back from a selected row to its FieldCode.
    ''' </summary>
    Private listFieldCodes As New List(Of FieldCode)
    ''' <summary>
    ''' Limits the Activated handler's clear-and-resize work to the first activation only.
    ''' </summary>
    Private bIsFirst As Boolean = True
    ''' <summary>
    ''' Set by a left-button press on a data row and cleared on mouse up or when a drag starts.
    ''' MouseMove reads it to decide whether to begin a drag.
    ''' </summary>
    Private bFieldCodeMouseIsDown As Boolean = False
    ''' <summary>
    ''' FilterOption holds -1 for show all, or 0 to 7 for the categories in the order
    ''' LoadFormSettings maps them.
    ''' </summary>
    <Serializable()> Public Class Settings
        Inherits FormSettings

        Private mFilterOption As Integer = 0
        Public Property FilterOption() As Integer
            Get
                Return mFilterOption
            End Get
            Set(ByVal value As Integer)
                mFilterOption = value
                ' Every assignment calls SaveFormSettings, even when the value has not changed.
                SaveFormSettings(Me)
            End Set
        End Property
    End Class
    Dim fSettings As New Settings

    Private Sub LoadFormSettings()
        ' The saved values must be loaded before FilterOption is read below.
        fSettings.LoadFormSettings(fSettings)
        ' All items are cleared first, so at most one ends up checked. A value outside -1 to 7,
        ' such as 8, leaves none checked. LoadFieldCodes then adds no rows and keeps the current
        ' caption.
        Me.miShowAllNew.Checked = False
        miViolationNew.Checked = False
        miWorkOrderNew.Checked = False
        miDelinquencyNew.Checked = False
        miMiscellaneousNew.Checked = False
        miArchitecturalNew.Checked = False
        miMaintenanceCompanyNew.Checked = False
        miEscrowDocumentsNew.Checked = False
        miReportCoverSheetNew.Checked = False
        ' These numbers must match the Tag of each menu item, because FilterCheck_All saves
        ' CInt(Tag) back into FilterOption.
        Select Case fSettings.FilterOption
            Case -1
                Me.miShowAllNew.Checked = True
            Case 0
                miViolationNew.Checked = True
            Case 1
                miWorkOrderNew.Checked = True
            Case 2
                miDelinquencyNew.Checked = True
            Case 3
                miMiscellaneousNew.Checked = True
            Case 4
                miArchitecturalNew.Checked = True
            Case 5
                miMaintenanceCompanyNew.Checked = True
            Case 6
                miEscrowDocumentsNew.Checked = True
            Case 7
                miReportCoverSheetNew.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Clears the grid and checks the menu items in a fixed order; the first checked item decides
    ''' the filter. Each FieldCode whose matching flag is True becomes one row holding its Code. For
    ''' example, if three of ten cached codes have WorkOrder set, Work Order shows three rows.
    ''' </summary>
    Private Sub LoadFieldCodes()
        dgFC.ClearDG()
        If miShowAllNew.Checked = True Then
            For Each fc In listFieldCodes
                With New DJDataGridViewRow
                    .Tag = fc
                    .CreateCells(dgFC, fc.Code)
                End With
            Next
            lblCaption.Caption = "All Field Codes"
        ElseIf miViolationNew.Checked = True Then
            For Each fc In listFieldCodes
                If fc.Violation = True Then
                    With New DJDataGridViewRow
                        .Tag = fc
                        .CreateCells(dgFC, fc.Code)
                    End With
                End If
            Next
            lblCaption.Caption = "Violation Field Codes"
        ElseIf miWorkOrderNew.Checked = True Then
            For Each fc In listFieldCodes
                If fc.WorkOrder = True Then
                    With New DJDataGridViewRow
                        .Tag = fc
                        .CreateCells(dgFC, fc.Code)
                    End With
                End If
            Next
            lblCaption.Caption = "Work Order Field Codes"
        ElseIf miDelinquencyNew.Checked = True Then
            For Each fc In listFieldCodes
                If fc.Delinquency = True Then
                    With New DJDataGridViewRow
                        .Tag = fc
                        .CreateCells(dgFC, fc.Code)
                    End With
                End If
            Next
            lblCaption.Caption = "Delinquency Field Codes"
        ElseIf miMiscellaneousNew.Checked = True Then
            For Each fc In listFieldCodes
                If fc.Miscellaneous = True Then
                    With New DJDataGridViewRow
                        .Tag = fc
                        .CreateCells(dgFC, fc.Code)
                    End With
                End If
            Next
            lblCaption.Caption = "Miscellaneous Field Codes"
        ElseIf miArchitecturalNew.Checked = True Then
            For Each fc In listFieldCodes
                If fc.Architectural = True Then
                    With New DJDataGridViewRow
                        .Tag = fc
                        .CreateCells(dgFC, fc.Code)
                    End With
                End If
            Next
            lblCaption.Caption = "Architectural Field Codes"
        ElseIf miMaintenanceCompanyNew.Checked = True Then
            For Each fc In listFieldCodes
                If fc.MaintenanceCompany = True Then
                    With New DJDataGridViewRow
                        .Tag = fc
                        .CreateCells(dgFC, fc.Code)
                    End With
                End If
            Next
            lblCaption.Caption = "Maintenance Company Field Codes"
        ElseIf miEscrowDocumentsNew.Checked = True Then
            For Each fc In listFieldCodes
                If fc.EscrowDocuments = True Then
                    With New DJDataGridViewRow
                        .Tag = fc
                        .CreateCells(dgFC, fc.Code)
                    End With
                End If
            Next
            lblCaption.Caption = "Escrow Document Field Codes"
        ElseIf miReportCoverSheetNew.Checked = True Then
            For Each fc In listFieldCodes
                If fc.ReportCoverSheet = True Then
                    With New DJDataGridViewRow
                        .Tag = fc
                        .CreateCells(dgFC, fc.Code)
                    End With
                End If
            Next
            lblCaption.Caption = "Report Cover Sheet Field Codes"
        End If
        ' The column header always repeats the caption set above.
        dgFC.SetColumnHeaderText(0, lblCaption.Caption)
        dgFC.ClearSelection()
        dgFC.AutoResizeColumns()
        dgFC.SetProperties()
    End Sub

    ''' <summary>
    ''' True while Load runs, so the CheckedChanged events raised by LoadFormSettings do not rebuild
    ''' the grid or save settings.
    ''' </summary>
    Private bLoading As Boolean = False
    ''' <summary>
    ''' True while FilterCheck_All changes the Checked states itself, so the events those changes
    ''' raise return at once.
    ''' </summary>
    Private bChecking As Boolean = False

    ''' <summary>
    ''' Copies only the first selected row's Code, as plain text. Does nothing when no row is
    ''' selected.
    ''' </summary>
    Private Sub ClipboardCopy()
        If dgFC.SelectedRows.Count > 0 Then
            Dim fc As FieldCode = DirectCast(dgFC.SelectedRows(0).Tag, FieldCode)
            Clipboard.SetData(DataFormats.StringFormat, fc.Code)
        End If
    End Sub

    ''' <summary>
    ''' Image codes are edited through a dialog and uploaded as bytes. All other codes take a text
    ''' value through an input box and are written with an UPDATE.
    ''' </summary>
    Private Sub EditDemoData()
        Dim sSQL As String = ""
        If dgFC.SelectedRows.Count > 0 Then
            Dim fc As FieldCode = DirectCast(dgFC.SelectedRows(0).Tag, FieldCode)
            If fc.IsImage = True Then
                Dim f As New frmEditDemoImage(fc.ID)
                If f.ShowDialog() = DialogResult.OK Then
                    If f.pb.Image IsNot Nothing Then
                        Dim img As Image = f.pb.Image

                        Dim imagedata() As Byte = Nothing
                        Dim ms As New System.IO.MemoryStream
                        Dim sMsg As String = ""
                        'save a copy
                        With New Bitmap(img)
                            .Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                            ms.Position = 0
                            ' The upper bound is Length - 1, so the array holds exactly Length
                            ' bytes; a 2048-byte stream gives indices 0 to 2047.
                            ReDim imagedata(ms.Length - 1)
                            ms.Read(imagedata, 0, imagedata.Length)
                            ms.Close()
                            .Dispose()
                        End With
                        ' The bytes go to the DemoImage column of the FieldCodes row whose ID
                        ' matches. The cached FieldCode is not changed in this branch.
                        If DT.UploadObject(imagedata, "FieldCodes", "ID", "DemoImage", fc.ID, sMsg) = False Then
                            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Edit Demo Image")
                        End If
                    End If
                End If
                ' The dialog is disposed whether it returned OK or not.
                f.Dispose()
            Else
                ' InputBox returns an empty string on Cancel. The check below treats an empty
                ' value as no change, so demo data cannot be set to blank here.
                Dim sNew As Object = InputBox("Please enter the new demo data value.", "Edit Demo Data", fc.DemoData)
                Dim sMsg As String = ""
                If sNew <> fc.DemoData And sNew <> "" Then
                    ' The cached FieldCode is changed only when DT.Update reports success, so a
                    ' failed update leaves the old value in the list.
                    sSQL = "UPDATE FieldCodes SET DemoData = " & sNull(sNew) & " WHERE ID = " & iNull(fc.ID)
                    If DT.Update(sSQL, sMsg) = True Then
                        fc.DemoData = sNew
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Activated fires on every activation, and bIsFirst restricts this work to the first one.
    ''' </summary>
    Private Sub FrmFieldCodeChooser_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        If bIsFirst = True Then
            dgFC.ClearSelection()
            dgFC.AutoResizeColumns()
            bIsFirst = False
        End If
    End Sub

    Private Sub FrmFieldCodeChooser_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Icon = SharedObjects.Globals.Favicon
        ' Set before LoadFormSettings changes the menu items, so the filter handler ignores those
        ' changes.
        bLoading = True
        LoadFormSettings()
        Dim ds As New DataSet
        Dim sMsg As String = ""
        Dim sSQL As String = ""
        sSQL = "EXEC LoadFieldCodes -1"
        If DT.SelectFill(sSQL, "FC", ds, sMsg) = True Then
            For Each dr As DataRow In ds.Tables("FC").Rows
                ' "customer" and "community" are matched anywhere in the code, ignoring case. The
                ' "[[" prefix is matched case-sensitively. For example, "Customer Name" and
                ' "[[Total]]" are both left out. If SelectFill fails, the list stays empty and the
                ' grid shows no rows.
                If sNull(dr.Item("Code"), ZeroLengthString).ToString.ToLower.IndexOf("customer") = -1 And sNull(dr.Item("Code"), ZeroLengthString).ToString.ToLower.IndexOf("community") = -1 And sNull(dr.Item("Code"), ZeroLengthString).ToString.StartsWith("[[") = False Then listFieldCodes.Add(New FieldCode(dr))
            Next
        End If
        ' Uses the menu state that LoadFormSettings restored.
        LoadFieldCodes()
        bLoading = False
    End Sub

    ''' <summary>
    ''' Makes the nine items act as a radio group. Clicking the item that is already checked
    ''' unchecks it and raises this event. The handler then clears every item and checks the sender
    ''' again, so it stays selected.
    ''' </summary>
    Private Sub FilterCheck_All(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles miShowAllNew.CheckedChanged, miViolationNew.CheckedChanged, miWorkOrderNew.CheckedChanged, miDelinquencyNew.CheckedChanged, miMiscellaneousNew.CheckedChanged, miArchitecturalNew.CheckedChanged, miMaintenanceCompanyNew.CheckedChanged, miEscrowDocumentsNew.CheckedChanged, miReportCoverSheetNew.CheckedChanged
        If bLoading = True Or bChecking = True Then Exit Sub
        bChecking = True
        'Uncheck all
        miShowAllNew.Checked = False
        miViolationNew.Checked = False
        miWorkOrderNew.Checked = False
        miDelinquencyNew.Checked = False
        miMiscellaneousNew.Checked = False
        miArchitecturalNew.Checked = False
        miMaintenanceCompanyNew.Checked = False
        miEscrowDocumentsNew.Checked = False
        miReportCoverSheetNew.Checked = False
        'then check appropriate box
        DirectCast(sender, BarCheckItem).Checked = True
        LoadFieldCodes()
        ' Runs after the grid rebuild. CInt needs each item's Tag to convert to an integer
        ' matching the mapping in LoadFormSettings.
        fSettings.FilterOption = CInt(DirectCast(sender, BarCheckItem).Tag)
        bChecking = False
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        ClipboardCopy()
    End Sub
    Private Sub tsbCopyNew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbCopyNew.ItemClick
        ClipboardCopy()
    End Sub

    ''' <summary>
    ''' Shows the description only when it is not empty; otherwise nothing appears.
    ''' </summary>
    Private Sub DetailsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DetailsToolStripMenuItem.Click
        If dgFC.SelectedRows.Count > 0 Then
            Dim fc As FieldCode = DirectCast(dgFC.SelectedRows(0).Tag, FieldCode)
            If fc.Description <> "" Then
                MsgBox("Description:  " & fc.Description, MsgBoxStyle.Information, "Details")
            End If
        End If
    End Sub

    Private Sub EditDemoDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditDemoDataToolStripMenuItem.Click
        EditDemoData()
    End Sub
    Private Sub tsbEditDemoDataNew_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbEditDemoDataNew.ItemClick
        EditDemoData()
    End Sub

    Private Sub dgFC_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFC.MouseDown
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            Dim mousePos As Point = dgFC.PointToClient(e.Location)
            Dim hitTest As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo = dgFC.MainView.CalcHitInfo(New Point(e.X, e.Y))
            ' A RowHandle below zero means the press landed on a header or empty space, and only
            ' presses on data rows arm a drag.
            If hitTest.RowHandle >= 0 Then
                bFieldCodeMouseIsDown = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' The first move after an armed press drags the selected row's Code as a string, which may
    ''' differ from the row under the pointer. Clearing the flag before DoDragDrop limits each press
    ''' to one drag.
    ''' </summary>
    Private Sub dgFC_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFC.MouseMove
        If bFieldCodeMouseIsDown = True And dgFC.SelectedRows.Count > 0 Then
            bFieldCodeMouseIsDown = False 'wasn't receiving any mouse up events; so quick fix...
            Dim sCode As String = DirectCast(dgFC.SelectedRows(0).Tag, FieldCode).Code
            DoDragDrop(sCode, DragDropEffects.All)
        End If
    End Sub
    Private Sub dgFC_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgFC.MouseUp
        bFieldCodeMouseIsDown = False
    End Sub
    ''' <summary>
    ''' Only the toolbar buttons follow the selection; the context menu items are not enabled or
    ''' disabled here.
    ''' </summary>
    Private Sub dgFC_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgFC.SelectionChanged
        tsbCopyNew.Enabled = dgFC.SelectedRows.Count > 0
        tsbEditDemoDataNew.Enabled = dgFC.SelectedRows.Count > 0
    End Sub

End Class
