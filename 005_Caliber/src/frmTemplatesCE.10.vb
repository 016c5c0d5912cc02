' Rewrites stored templates to the current field-code naming on a background worker, and holds
' other handlers and the settings class for the template form. The worker gets the tree's
' top-level nodes and walks each child node. It takes the Template from the node's Tag, or loads
' it with the LoadTemplate procedure when the Tag holds something else. It reparses the template's
' RTF and saves it only when field codes changed. Failures go into a BWErrorHelper list passed
' back through e.Result, and the completion handler reports them after closing the status form.
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Caliber.CaliberClasses
Imports Serilog
Imports Common_Objects
Imports AlmeVo

Partial Public Class frmTemplatesCE
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Bulk update templates to use new field code naming
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub bwFixTemplates_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwFixTemplates.DoWork
        ' The argument is the top-level node collection. Only the children of those nodes are
        ' processed as templates, so the top-level nodes act as groups and are never loaded or
        ' saved.
        Dim nStartNode As DevExpress.XtraTreeList.Nodes.TreeListNodes = e.Argument
        ' Stays Nothing until the first failure, so a run with no problems returns Nothing rather
        ' than an empty list.
        Dim lError As List(Of BWErrorHelper)
        Dim sSQL As String = ""
        If nStartNode.Count > 0 Then

            Dim iTotal As Integer = 0
            Dim iProgress As Integer = 0
            ' The total is worked out before the loop so each progress report can carry it,
            ' letting the status text show "n of total".
            iTotal = GetFullNodeCount(nStartNode)


            For Each mainNode As DevExpress.XtraTreeList.Nodes.TreeListNode In nStartNode
                If mainNode.Nodes.Count > 0 Then
                    For Each subNode As DevExpress.XtraTreeList.Nodes.TreeListNode In mainNode.Nodes
                        iProgress += 1
                        ' The running count is sent as the progress value and the total as
                        ' UserState, not as a percentage. The ProgressChanged handler depends on
                        ' this pairing.
                        bwFixTemplates.ReportProgress(iProgress, iTotal)

                        Dim t As Template = Nothing
                        If subNode.Tag IsNot Nothing Then
                            ' Nodes already holding a Template object are used directly. Any other
                            ' non-empty Tag is treated as an ID and loaded from the database.
                            If TypeOf subNode.Tag Is Template Then
                                t = CType(subNode.Tag, Template)

                            Else
                                Dim sError As String = ""
                                Dim ds As New DataSet
                                sSQL = "EXEC LoadTemplate " & xNullFunctions.iNull(subNode.Tag, 1, True)
                                ' A failed load is logged against the node's Tag value with the
                                ' name "Unknown", because no template object exists yet to give a
                                ' real name. The loop below then finds no rows and t stays
                                ' Nothing, so the node is skipped.
                                If Not Globals.DT.SelectFill(sSQL, "Template", ds, sError) Then
                                    If lError Is Nothing Then lError = New List(Of BWErrorHelper)
                                    Dim oError As New BWErrorHelper
                                    oError.ID = xNullFunctions.iNull(subNode.Tag, 0, True)
                                    oError.Name = "Unknown"
                                    oError.ErrorMessage = sError
                                    lError.Add(oError)
                                End If
                                ' Only the first returned row is used to build the template; any
                                ' further rows are ignored.
                                For Each dr As DataRow In ds.Tables("Template").Rows
                                    t = New Template(dr, SharedObjects.Globals.gUsr)
                                    Exit For
                                Next
                            End If

                        End If

                        If t IsNot Nothing Then
                            Dim sError As String = ""
                            ' The RTF body is fetched separately from the template row. A failed
                            ' fetch is recorded and the template is not parsed or saved.
                            If t.GetRTFFromDatabase(sError) Then
                                'check for field codes
                                Dim iFieldCodesFixed As Integer = 0
                                t.ParseFieldCodesFromRTF(iFieldCodesFixed)

                                ' The integer count is tested as a Boolean, so any nonzero number
                                ' of fixed codes triggers a save. Templates with nothing to fix
                                ' are left untouched in the database.
                                If iFieldCodesFixed Then


                                    'save template
                                    t.Version = Now
                                    If Not t.Save(sError) Then
                                        If lError Is Nothing Then lError = New List(Of BWErrorHelper)
                                        Dim oError As New BWErrorHelper
                                        oError.ID = t.TemplateID
                                        oError.Name = t.Name
                                        oError.ErrorMessage = sError
                                        lError.Add(oError)
                                    End If
                                End If
                            Else
                                If lError Is Nothing Then lError = New List(Of BWErrorHelper)
                                Dim oError As New BWErrorHelper
                                oError.ID = t.TemplateID
                                oError.Name = t.Name
                                oError.ErrorMessage = sError
                                lError.Add(oError)
                            End If
                        End If
                    Next
                End If
            Next

            ' Only set when there was at least one top-level node; with none, Result stays Nothing
            ' and the completion handler shows "DONE".
            e.Result = lError
        End If
    End Sub
    Private Sub bwFixTemplates_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bwFixTemplates.ProgressChanged
        ' ProgressPercentage holds the item count here. For example, a report of (3, 12) displays
        ' "3 of 12".
        fStatus.lblMessage.Text = (e.ProgressPercentage) & " of " & Integer.Parse(CStr(e.UserState)).ToString
    End Sub

    Private Sub bwFixTemplates_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwFixTemplates.RunWorkerCompleted
        ' The status form is closed first so it never stays open behind an error or summary
        ' message box.
        fStatus.Close()
        ' An exception thrown inside DoWork arrives here as e.Error. Only its message is shown,
        ' and no per-template list is available in that case.
        If e.Error IsNot Nothing Then
            MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        Dim lError As List(Of BWErrorHelper) = e.Result
        If lError IsNot Nothing AndAlso lError.Count > 0 Then
            Dim sMsg As String = ""
            For Each oError As BWErrorHelper In lError
                ' Each failure becomes one line with its ID, name and error, all joined into a
                ' single message box.
                sMsg &= oError.ID & " - " & oError.Name & ": " & oError.ErrorMessage & vbCrLf
            Next
            MsgBox(sMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        Else
            MsgBox("DONE")
        End If
    End Sub

    Private Sub btnGlobalMailMatrixOverride_Click(sender As Object, e As EventArgs) Handles btnGlobalMailMatrixOverride.Click
        Dim fMM As New frmMMResetTool
        fMM.ShowDialog()
    End Sub

    Private Sub fDS_LetterCanceled() Handles fDS.LetterCanceled
        ' The designer reference is cleared so a later open starts from a fresh instance.
        fDS.Close()
        fDS = Nothing

        Dim nSelected As DevExpress.XtraTreeList.Nodes.TreeListNode = tvMain.SelectedNode
        Dim bOut As Boolean = False
        ' After cancelling, the current tree selection is run back through the unsaved-changes
        ' check. The out flag's result is not used here.
        UnsavedChanges(nSelected, bOut)
    End Sub

    Private Sub fDS_LetterSaved() Handles fDS.LetterSaved
        fDS.Close()
        fDS = Nothing

        'reload main nodes
        btnSave.PerformClick()
    End Sub

    Private Sub frmTemplatesCE_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        ' Skipped while the form is loading so that initial sizing does not overwrite the stored
        ' window state.
        If bIsLoading Then Exit Sub

        fSettings.Maximized = (Me.WindowState = FormWindowState.Maximized)
        ' The screen is found from a point 10 pixels inside the window's top-left corner, which
        ' picks the monitor the window starts on.
        fSettings.Screen = Screen.FromPoint(New Point(Me.Left + 10, Me.Top + 10)).DeviceName
    End Sub

    Private Sub mniReportCoverSheetFieldCodes_Click(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles popPrintReportCover.ItemClick
        PrintFieldCodeList(AlmeVo.Enums.TemplateUsageTypes.ReportCoverSheet)
    End Sub

    Private Sub cmConvertExistingTemplate_Click(sender As Object, e As EventArgs) Handles cmConvertExistingTemplate.Click

    End Sub

    Private Sub tvAssign_BeforeCollapse(sender As Object, e As DevExpress.XtraTreeList.BeforeCollapseEventArgs) Handles tvAssign.BeforeCollapse
        ' The home node of the assignment tree is kept permanently expanded.
        If e.Node Is mHomeNodeAssign Then
            e.CanCollapse = False
        End If
    End Sub

    Private Sub tvAssign_CustomDrawNodeCheckBox(sender As Object, e As DevExpress.XtraTreeList.CustomDrawNodeCheckBoxEventArgs) Handles tvAssign.CustomDrawNodeCheckBox
        ' Root nodes get no checkbox. A horizontal tree line is drawn in its place, and Handled
        ' stops the default checkbox from being drawn.
        If e.Node.ParentNode Is Nothing Then
            'This is a main node
            Dim YCenter As Integer = e.Bounds.Top + (e.Bounds.Height / 2)
            Dim Height As Integer = (e.Bounds.Height / 2) + 1
            Dim rd As Rectangle = New Rectangle(e.Bounds.Left, YCenter, e.Bounds.Width, 1)
            Dim lineBrush As Brush = Brushes.Transparent
            ' Falls back to a transparent brush when the view has no tree-line brush, so nothing
            ' visible is drawn.
            If tvAssign.ViewInfo.RC.TreeLineBrush IsNot Nothing Then
                lineBrush = tvAssign.ViewInfo.RC.TreeLineBrush
            End If
            e.Graphics.FillRectangle(lineBrush, rd)
            e.Handled = True
        End If
    End Sub

    Private Sub btnFixTemplates_Click(sender As Object, e As EventArgs) Handles btnFixTemplates.Click
        Dim sError As String = ""
        ' StartFixProcess reports failure through its return value and fills sError, which is
        ' shown to the user.
        If Not StartFixProcess(sError) Then
            MsgBox(sError, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub btnFixTemplates_ContextMenuChanged(sender As Object, e As EventArgs) Handles btnFixTemplates.ContextMenuChanged

    End Sub

    Private Sub clstUsage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles clstUsage.SelectedIndexChanged

    End Sub

    <Serializable>
    Public Class Settings
        Inherits CommonClasses.FormSettings

        ''' <summary>
        ''' These initial values apply until saved settings replace them.
        ''' </summary>
        Private mGroupByUsage As Boolean = True
        Private mDemoDataColorOption As Integer = 7
        Private mSize As Size = New Size(808, 612)
        Private mLocation As Point = New Point(0, 0)
        Private mMaximized As Boolean = False
        Private mScreen As String

        Public Property GroupByUsage() As Boolean
            Get
                Return mGroupByUsage
            End Get
            Set(ByVal value As Boolean)
                mGroupByUsage = value
                ' Every property setter saves the whole settings object straight away, so each
                ' single assignment writes to storage. Setting several properties in a row saves
                ' once per property.
                SaveFormSettings(Me)
            End Set
        End Property
        Public Property DemoDataColorOption() As Integer
            Get
                Return mDemoDataColorOption
            End Get
            Set(value As Integer)
                mDemoDataColorOption = value
                SaveFormSettings(Me)
            End Set
        End Property
        Public Property Size() As Size
            Get
                Return mSize
            End Get
            Set(ByVal value As Size)
                mSize = value
                SaveFormSettings(Me)
            End Set
        End Property
        Public Property Location() As Point
            Get
                Return mLocation
            End Get
            Set(ByVal value As Point)
                mLocation = value
                SaveFormSettings(Me)
            End Set
        End Property
        Public Property Maximized() As Boolean
            Get
                Return mMaximized
            End Get
            Set(ByVal value As Boolean)
                mMaximized = value
                SaveFormSettings(Me)
            End Set
        End Property
        Public Property Screen() As String
            Get
                Return mScreen
            End Get
            Set(ByVal value As String)
                mScreen = value
                SaveFormSettings(Me)
            End Set
        End Property
    End Class

    Private Enum TemplateLoadTypes
        Existing
        Different
        Blank
    End Enum

End Class
