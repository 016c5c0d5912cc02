' Drives the client form's Links and Docs trees and several toolbar and settings actions. Dragging
' in the links tree takes one of two paths: a tree node dropped on another node is handed to
' UpdateDatabaseAfterDragDrop, and a bare web link ID dropped on a category is moved or copied
' with SQL. tlLinks_DragOver sets the allowed effect first, and DragDrop reads that effect to
' choose between move and copy. Focus changes in either tree reload the matching grid, and global
' rows are styled through one cached strikeout font. Toolbar clicks route to the DocsXxx and
' FilesXxx helpers, and the directory settings and wizard dialogs are opened modally.
Imports System.Data.OleDb
Imports System.IO
Imports Common_Objects
Imports Common_Classes
Imports AlmeVo.xNullFunctions
Imports AlmeVo.InputBoxHelper
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports APApplicationLayer
Imports CaliberData.DT
Imports UtilityClasses.Directory
Imports System.Drawing.Drawing2D

Partial Public Class frmCaliberWebClient
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Links"

    ''' <summary>
    ''' Handles both drop kinds. A drop with a source node goes to UpdateDatabaseAfterDragDrop. A
    ''' drop with no source node must carry an Int32, which is read as the WebLinkID of the dragged
    ''' link.
    ''' </summary>
    Private Sub tlLinks_DragDrop(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles tlLinks.DragDrop

        Dim args = DirectCast(e.GetDXDragEventArgs(tlLinks), DevExpress.XtraTreeList.DXDragEventArgs)
        Dim sMsg As String = ""
        Dim sSQL As String = ""
        Dim MoveIndex As Integer
        Dim TargetIndex As Integer
        If args.Node IsNot Nothing And args.TargetNode IsNot Nothing Then
            UpdateDatabaseAfterDragDrop(True, DirectCast(e.GetDXDragEventArgs(tlLinks), DevExpress.XtraTreeList.DXDragEventArgs), True)
        ElseIf args.Node Is Nothing And args.TargetNode IsNot Nothing And e.Data.GetFormats.Contains("System.Int32") Then
            ' Example: link 57 dropped on a node whose row has CategoryID 4 gives MoveIndex 57 and
            ' TargetIndex 4.
            MoveIndex = CType(e.Data.GetData(GetType(Integer)), Integer)
            TargetIndex = CType(DirectCast(args.TargetNode.Tag, DataRow).Item("CategoryID"), Integer)
            If args.Effect = DragDropEffects.Move Then
                ' A move only changes the link's CategoryID. Focusing the target raises
                ' tlLinks_FocusedNodeChanged, which reloads the grid. DragOver refuses drops onto
                ' the focused node, so this assignment always changes focus.
                sSQL = "UPDATE WebLinks SET CategoryID = " & iNull(TargetIndex, 1) & " WHERE WebLinkID = " & iNull(MoveIndex, 1)
                If Globals.DT.Update(sSQL, sMsg) Then
                    tlLinks.FocusedNode = args.TargetNode
                End If
            ElseIf args.Effect = DragDropEffects.Copy Then
                ' A copy re-reads the link row and inserts a duplicate under the target category.
                ' The duplicate's CreatedBy is set to the current user's RefID.
                Dim dsSQL As New DataSet
                sSQL = "SELECT * FROM WebLinks WHERE WebLinkID = " & iNull(MoveIndex, 1)
                If Globals.DT.SelectFill(sSQL, "W", dsSQL, sMsg) Then
                    For Each drRow As DataRow In dsSQL.Tables("W").Rows
                        ' DisplayOrder is taken from the target node's child count. A target with
                        ' 3 child nodes gives the copy DisplayOrder 3.
                        sSQL = "INSERT INTO WebLinks (ClientID, CategoryID, LinkType, LinkText, SubjectLine, Emails, URL, DisplayOrder, AuthType, CreatedBy) " &
                       "VALUES (" & iNull(drRow.Item("ClientID"), 1) & ", " & iNull(TargetIndex, 1) & ", " & iNull(drRow.Item("LinkType"), 1) & ", " & sNull(drRow.Item("LinkText"), 1) &
                       ", " & sNull(drRow.Item("SubjectLine"), 1) & ", " & sNull(drRow.Item("Emails"), 1) & ", " & sNull(drRow.Item("URL"), 1) & ", " & iNull(args.TargetNode.Nodes.Count, 1) & ", " &
                       iNull(drRow.Item("AuthType"), 1) & ", " & iNull(SharedObjects.Globals.gUsr.RefID, 1) & ")"
                        If Globals.DT.Insert(sSQL, sMsg) Then
                            tlLinks.FocusedNode = args.TargetNode
                        End If
                    Next
                End If
            End If


        End If
        ' Cleared on every drop, including rejected ones, so the next drag can start.
        bIsAlreadyDragging = False

    End Sub

    ''' <summary>
    ''' Read-only users get the view action and others get the edit action. Both go through the menu
    ''' items, so their checks apply here too.
    ''' </summary>
    Private Sub gvLinks_DoubleClick(sender As System.Object, e As System.EventArgs) Handles gvLinks.DoubleClick

        If bReadOnly Then
            ViewLinkToolStripMenuItem.PerformClick()
        Else
            EditLinkToolStripMenuItem.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Sets e.Effect for each hover. DragDrop only fires when this leaves an effect other than
    ''' None.
    ''' </summary>
    Private Sub tlLinks_DragOver(sender As System.Object, e As System.Windows.Forms.DragEventArgs) Handles tlLinks.DragOver

        Dim args = DirectCast(e.GetDXDragEventArgs(tlLinks), DevExpress.XtraTreeList.DXDragEventArgs)
        If args.Node IsNot Nothing And args.TargetNode IsNot Nothing Then
            ' The root links node can never be dragged.
            If args.Node IsNot rootLinkNode Then
                Dim iCat As Integer = DirectCast(args.Node.Tag, DataRow).Item("CategoryType")
                Dim iCatID As Integer = DirectCast(args.Node.Tag, DataRow).Item("CategoryID")
                Dim iTargetCat As Integer = 0
                Dim iTargetCatID As Integer = 0
                Dim bIsGlobal As Boolean = DirectCast(args.Node.Tag, DataRow).Item("IsGlobal")
                Dim bTargetIsGlobal As Boolean = False
                ' A target without a DataRow tag, such as the root, counts as CategoryType 0,
                ' CategoryID 0 and not global.
                If TypeOf args.TargetNode.Tag Is DataRow Then
                    iTargetCat = DirectCast(args.TargetNode.Tag, DataRow).Item("CategoryType")
                    iTargetCatID = DirectCast(args.TargetNode.Tag, DataRow).Item("CategoryID")
                    bTargetIsGlobal = DirectCast(args.TargetNode.Tag, DataRow).Item("IsGlobal")
                End If
                ' A global node may only be dropped onto a global target.
                If bIsGlobal = True And bTargetIsGlobal = False Then
                    e.Effect = DragDropEffects.None
                Else
                    ' When CheckChildNodes returns False, the drop is refused.
                    If CheckChildNodes(args.Node, args.TargetNode) Then
                        ' Nothing may be inserted before the root node.
                        If args.TargetNode Is rootLinkNode And args.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.Before Then
                            e.Effect = DragDropEffects.None
                        ElseIf iCat = 0 And iTargetCat = 1 Then
                            e.Effect = DragDropEffects.None
                        ElseIf iCat = 1 And iTargetCat = 0 Then
                            ' A type 1 node onto a type 0 target is refused if the target already
                            ' has a type 0 child. The exception is dropping it as a child of the
                            ' root. The GoTo leaves the loop at the first type 0 child found.
                            Dim bHasLink As Boolean = False
                            For Each nodCh As DevExpress.XtraTreeList.Nodes.TreeListNode In args.TargetNode.Nodes
                                If DirectCast(nodCh.Tag, DataRow).Item("CategoryType") = 0 Then
                                    bHasLink = True
                                    GoTo CheckForLink
                                End If
                            Next
CheckForLink:
                            If bHasLink = True And Not (args.TargetNode Is rootLinkNode And args.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.AsChild) Then
                                e.Effect = DragDropEffects.None
                            Else
                                e.Effect = e.AllowedEffect
                            End If
                        ElseIf iCat = iTargetCat Then
                            If iCatID = iTargetCatID Then
                                e.Effect = DragDropEffects.None
                            Else
                                e.Effect = e.AllowedEffect
                            End If
                        Else
                            e.Effect = e.AllowedEffect
                        End If
                    Else
                        e.Effect = DragDropEffects.None
                    End If
                End If
            Else
                e.Effect = DragDropEffects.None
            End If
        ElseIf args.Node Is Nothing And args.TargetNode IsNot Nothing Then
            ' A link dragged in from outside the tree may only go in as a child of a type 1
            ' category. That category must not be the focused one, whose links are already shown.
            ' A target without a DataRow tag counts as type 0 and is refused.
            Dim iCat As Integer = If(TypeOf args.TargetNode.Tag Is DataRow, CInt(DirectCast(args.TargetNode.Tag, DataRow).Item("CategoryType")), 0)
            If args.TargetNode IsNot tlLinks.FocusedNode And iCat = 1 And args.DragInsertPosition = DevExpress.XtraTreeList.DragInsertPosition.AsChild Then
                e.Effect = e.AllowedEffect
            Else
                e.Effect = DragDropEffects.None
            End If
        Else
            e.Effect = DragDropEffects.None
        End If

    End Sub

    ''' <summary>
    ''' The show/hide icon is updated before the file list for the new folder is loaded.
    ''' </summary>
    Private Sub tlDocs_FocusedNodeChanged(sender As System.Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tlDocs.FocusedNodeChanged

        DocsShowHideIcon()
        LoadFiles()

    End Sub

    Private Sub tlLinks_FocusedNodeChanged(sender As System.Object, e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles tlLinks.FocusedNodeChanged

        LoadLinks()

    End Sub

    ''' <summary>
    ''' Skips the root and untagged nodes. A global node gets a white-to-dark-khaki vertical
    ''' gradient unless it is focused, so the focus highlight still shows. A global node whose Show
    ''' flag is off is struck out.
    ''' </summary>
    Private Sub tlDocs_NodeCellStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles tlDocs.NodeCellStyle

        If e.Node IsNot Nothing AndAlso e.Node.ParentNode IsNot Nothing AndAlso TypeOf e.Node.Tag Is DataRow Then
            Dim drNode As DataRow = e.Node.Tag
            If bNull(drNode.Item("IsGlobal"), 0) Then
                If e.Node IsNot tlDocs.FocusedNode Then
                    e.Appearance.GradientMode = LinearGradientMode.Vertical
                    e.Appearance.BackColor2 = Color.DarkKhaki
                    e.Appearance.BackColor = Color.White
                    e.Appearance.ForeColor = Color.Black
                End If
                If Not bNull(drNode.Item("Show"), 0) Then
                    e.Appearance.Font =
                        GetStrikeoutFont(e.Appearance.Font)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same styling rules as tlDocs_NodeCellStyle, applied to the links tree.
    ''' </summary>
    Private Sub tlLinks_NodeCellStyle(ByVal sender As System.Object, ByVal e As DevExpress.XtraTreeList.GetCustomNodeCellStyleEventArgs) Handles tlLinks.NodeCellStyle

        If e.Node IsNot Nothing AndAlso e.Node.ParentNode IsNot Nothing AndAlso TypeOf e.Node.Tag Is DataRow Then
            Dim drNode As DataRow = e.Node.Tag
            If bNull(drNode.Item("IsGlobal"), 0) Then
                If e.Node IsNot tlLinks.FocusedNode Then
                    e.Appearance.GradientMode = LinearGradientMode.Vertical
                    e.Appearance.BackColor2 = Color.DarkKhaki
                    e.Appearance.BackColor = Color.White
                    e.Appearance.ForeColor = Color.Black
                End If
                If Not bNull(drNode.Item("Show"), 0) Then
                    e.Appearance.Font =
                        GetStrikeoutFont(e.Appearance.Font)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' One strikeout font shared by both trees, so a new Font is not built on every cell paint.
    ''' </summary>
    Private mStrikeoutFont As Font

    ''' <summary>
    ''' Rebuilds the cached font only when the base font's family, size or unit differ. Example:
    ''' cached 8.25pt strikeout, then a 9pt base, gives a new 9pt strikeout font. Style differences
    ''' alone do not trigger a rebuild.
    ''' </summary>
    Private Function GetStrikeoutFont(ByVal baseFont As Font) As Font
        If mStrikeoutFont Is Nothing OrElse Not mStrikeoutFont.FontFamily.Equals(baseFont.FontFamily) OrElse mStrikeoutFont.Size <> baseFont.Size OrElse mStrikeoutFont.Unit <> baseFont.Unit Then
            mStrikeoutFont = New Font(baseFont, FontStyle.Strikeout)
        End If
        Return mStrikeoutFont
    End Function

#End Region


#Region " Docs Toolstrip Clicks"

    Private Sub tsDocsAddFolder_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsAddFolder.ItemClick

        ' Calls AddCategory with type 1 for the folder button.
        AddCategory(1)

    End Sub

    Private Sub tsDocsAddDocument_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsAddDocument.ItemClick

        DocsAdd()

    End Sub

    Private Sub tsDocsDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsDelete.ItemClick

        DocsDelete()

    End Sub

    Private Sub tsDocsHide_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsDocsHide.ItemClick

        DocsShowHide()

    End Sub

#End Region

#Region " Files Toolstrip Clicks"

    Private Sub tsFilesView_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesView.ItemClick

        FilesViewDocument()

    End Sub

    Private Sub tsFilesAdd_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesAdd.ItemClick

        DocsAdd()

    End Sub

    Private Sub tsFilesRename_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesRename.ItemClick

        FilesRename()

    End Sub

    Private Sub tsFilesDelete_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesDelete.ItemClick

        FilesDelete()

    End Sub

    ''' <summary>
    ''' -1 moves the selected file up one row and 1 moves it down.
    ''' </summary>
    Private Sub tsFilesUp_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesUp.ItemClick

        FilesMoveRow(-1)

    End Sub

    Private Sub tsFilesDown_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsFilesDown.ItemClick

        FilesMoveRow(1)

    End Sub

    ''' <summary>
    ''' Double-clicking a document goes through the view menu item, like the toolbar view action.
    ''' </summary>
    Private Sub gvDocs_DoubleClick(sender As System.Object, e As System.EventArgs) Handles gvDocs.DoubleClick

        ViewDocumentToolStripMenuItem.PerformClick()

    End Sub

#End Region

    ''' <summary>
    ''' Loads the current client's directory settings through the LoadDirectoryClientSettings stored
    ''' procedure. Each row becomes a DirectorySetting, sorted into the contact or client-contact
    ''' field by its SettingsType. The dialog is shown modally and disposed afterwards. Any
    ''' exception is shown in full in a message box.
    ''' </summary>
    Private Sub tsbDirectorySettings_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbDirectorySettings.ItemClick
        Dim sMsg As String = ""

        Try
            Dim dsData As DataSet
            Dim mDirectoryCaliberProperties As New UtilityClasses.CaliberDataProperties(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType)
            dsData = New DataSet
            ' The parameter list is built as an ArrayList and converted to a typed OleDbParameter
            ' array for ExecuteSPFill.
            Dim prmArray As OleDb.OleDbParameter() =
            New ArrayList From {
                BuildParam(OleDbType.Integer, curClient.ClientID, "@ClientID")
            }.ToArray(GetType(OleDbParameter))
            ' A failed load shows the returned message and stops before any dialog opens.
            If Not Globals.DT.ExecuteSPFill("[LoadDirectoryClientSettings]", prmArray, "Settings", dsData, sMsg) Then
                MsgBox(sMsg, MsgBoxStyle.Exclamation, "Caliber")
                Exit Sub
            End If
            ' If several rows share a type, the last one read is kept.
            For Each drSetting As DataRow In dsData.Tables("Settings").Rows
                Dim mSetting As New UtilityClasses.Directory.DirectorySetting(drSetting, SharedObjects.Globals.gUsr.RefID, mDirectoryCaliberProperties)
                If mSetting.SettingsType = ObjectTypes.DirectoryClientContactSetting Then
                    mDirectoryClientContactSettings = mSetting
                ElseIf mSetting.SettingsType = ObjectTypes.DirectoryContactSetting Then
                    mDirectoryContactSettings = mSetting
                End If
            Next
            Dim mfrmConfigDirectorySettings As UtilityForms.frmConfigDirectorySettings
            ' With both settings present, the dialog edits them. Otherwise it opens at client
            ' level with the client ID instead.
            If mDirectoryContactSettings IsNot Nothing AndAlso mDirectoryClientContactSettings IsNot Nothing Then
                mfrmConfigDirectorySettings = New UtilityForms.frmConfigDirectorySettings(mDirectoryContactSettings, mDirectoryClientContactSettings, SharedObjects.Globals.gUsr.RefID, mDirectoryCaliberProperties)
            Else
                mfrmConfigDirectorySettings = New UtilityForms.frmConfigDirectorySettings(UtilityClasses.Directory.DirectorySettingsLevel.Client, SharedObjects.Globals.gUsr.RefID, mDirectoryCaliberProperties, curClient.ClientID)
            End If
            mfrmConfigDirectorySettings.ShowDialog()
            mfrmConfigDirectorySettings.Dispose()
        Catch ex As Exception
            sMsg = ex.ToString()
            MsgBox(sMsg, MsgBoxStyle.Exclamation, "Caliber")
        End Try
    End Sub

    Private Sub chkCArchitectural_EnabledChanged(sender As Object, e As EventArgs) Handles chkCArchitectural.EnabledChanged

    End Sub

    Private Sub CopyDocument_Click(sender As Object, e As EventArgs) Handles CopyDocument.Click
        FilesCopyDocument()
    End Sub

    Private Sub btnOpenWizard_Click(sender As Object, e As EventArgs) Handles btnOpenWizard.Click
        ' The wizard works on curClient and is disposed once its modal session closes.
        Dim newForm As New frmCaliberWebClientWizard(curClient)
        newForm.ShowDialog()
        newForm.Dispose()


    End Sub

    ''' <summary>
    ''' Ignored during form loading. The client-contact listing option is created on first use. Its
    ''' OrderBy string is rebuilt from the controls in pnlDLCC, and the change is then passed to the
    ''' shared setting-changed handler.
    ''' </summary>
    Private Sub chkDLCDesc1_CheckedChanged(sender As Object, e As EventArgs) Handles chkDLCDesc1.CheckedChanged
        If bIsLoading Then Exit Sub
        Application.DoEvents()
        If curDLOClientContact Is Nothing Then
            curDLOClientContact = New ClientContactDirectoryListingOption(ObjectTypes.DirectoryClientContactSetting)
        End If
        curDLOClientContact.OrderBy = BuildOrderByString(pnlDLCC)
        Application.DoEvents()
        DirectoryListing_Contact_SettingChanged(sender, e)
    End Sub
End Class
