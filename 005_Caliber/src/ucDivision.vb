' Hosts the division dashboard. It draws the current division's type and name on a panel, manages
' the docked Client List, Vendors and Charts panels, and lets the user rename the division.
' LoadDockManager restores the saved dock layout, or the embedded default layout, before creating
' the three docked windows. LoadForm then loads them for gCore.CurrentDivision. Each paint
' rebuilds listDashboardLabel, which MouseMove uses to place the copy button. Right and left
' clicks open and close the shared toolbox popup through events raised to the host.
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports DevExpress.Utils.Drawing
Imports DevExpress.Skins
Imports AlmeVo.Enums
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraTabbedMdi
Imports DevExpress.XtraBars.Docking

Public Class ucDivision

    Public Event RaiseToolboxPanel(ByVal dbType As AlmeVo.Enums.Dashboards, ByVal Location As Point)
    Public Event CloseMasterToolboxPanel()
    Private listDashboardLabel As New List(Of DashboardLabel)
    Private textToCopy As String

    Private curDivision As Common_Objects.Division

    ''' <summary>
    ''' Hands the base class this control's own dock manager, so base-class docking calls act on
    ''' dockman.
    ''' </summary>
    Public Overrides ReadOnly Property DEDockManager As DevExpress.XtraBars.Docking.DockManager
        Get
            Return dockman
        End Get
    End Property

    Public ReadOnly Property Charts As ucCharts
        Get
            Return Me.ucCharts
        End Get
    End Property

    Public WithEvents fCL As frmClientList
    Public WithEvents fV As New frmVendors
    Public WithEvents ucCharts As New ucCharts


    Private allowContextMenu As Boolean = True
    Private customContextMenu As Boolean = False
    Private ignoreClose As Integer

    Private bCanEditDivisionInfo As Boolean = True

    Private arVisibleContent As New ArrayList()
    Private bToolboxPanelLoaded As Boolean = False
    Private bIsToolboxLoading As Boolean = False
    Private tbMouseDown As Boolean = False
    Private dLoc As Point
    Private pLoc As Point
    Private rectTools As Rectangle
    Private mbLoading As Boolean = False

    Private Sub ucDivision_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed

    End Sub

    ''' <summary>
    ''' Layout is suspended while the saved layout is restored. mbLoading stays True while the main
    ''' form's menu check marks are set from each panel's visibility.
    ''' </summary>
    Private Sub ucDivision_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        pnlMain.SuspendLayout()
        mbLoading = True
        LoadDockManager()

        ' Panels are matched by caption: Client List and Vendors by the form's Text, Charts by the
        ' control's Name. A hidden panel leaves its menu item unchecked.
        For Each dp As DockPanel In dockman.Panels
            If dp.Text = fCL.Text Then
                Globals.fMain.ClientListToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = fV.Text Then
                Globals.fMain.VendorsToolStripMenuItem2.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            ElseIf dp.Text = ucCharts.Name Then
                Globals.fMain.ChartsDivisionToolStripMenuItem.Checked = Not (dp.Visibility = DockVisibility.Hidden)
            End If
        Next
        mbLoading = False
        pnlMain.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Expects gCore.CurrentDivision to be set, since its DivisionID and the division itself are
    ''' used below without a Nothing check.
    ''' </summary>
    Public Sub LoadForm()

        ChartsSettings.ActiveDashboard = Me.GetType.Name()

        curDivision = gCore.CurrentDivision

        ' A user with neither vendor role has the Vendors panel hidden and its menu item
        ' unchecked. DoEvents lets the hide be processed before the panels are loaded.
        If SharedObjects.Globals.gUsr.CheckRoleProperty("View Vendors") = False And SharedObjects.Globals.gUsr.CheckRoleProperty("Manage Vendors") = False Then
            'hide it
            If Globals.fMain.VendorsToolStripMenuItem2.Checked Then
                ToggleToolbox1("Vendors", False)
                Globals.fMain.VendorsToolStripMenuItem2.Checked = False
                Application.DoEvents()
            End If
        End If
        ' Clients load only when their panel is not hidden. Vendors load whenever their panel
        ' exists, and Charts match on the control's Text here rather than its Name.
        For Each dp As DockPanel In dockman.Panels
            If dp.Text = fCL.Text Then
                If dp.Visibility <> DockVisibility.Hidden Then
                    fCL.LoadClients(curDivision.DivisionID)
                End If

            ElseIf dp.Text = fV.Text Then
                fV.LoadForm(curDivision)
            ElseIf dp.Text = ucCharts.Text Then
                ucCharts.LoadCharts()
            End If
        Next

        pnlMain.Refresh()
    End Sub


    ''' <summary>
    ''' Tries the user's saved DEdiv.xml first. A failed restore is swallowed and falls through to
    ''' rebuilding the file from the embedded resource.
    ''' </summary>
    Private Sub LoadDockManager()
        Dim loaded As Boolean = False
        If IO.File.Exists(Globals.gUserSettingsPath & "\DEdiv.xml") Then
            Try
                dockman.RestoreLayoutFromXml(Globals.gUserSettingsPath & "\DEdiv.xml")
                loaded = True
            Catch ex As Exception
                'can get Unhelpful errors like:
                '   System.Exception was unhandled by user code
                '   Message=The restore operation failed because there are not enough available panels.
            End Try
        End If


        If Not loaded Then

            'let's overwrite the DEdiv.xml file with its Manifest Resource

            Try
                ' The resource name is the application name plus ".DEdiv.xml". When no such
                ' resource exists, s is Nothing and no file is written.
                Dim s As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(Globals.gAppName & ".DEdiv.xml")
                If s IsNot Nothing Then
                    Dim f As IO.FileStream = New IO.FileStream(Globals.gUserSettingsPath & "\DEdiv.xml", IO.FileMode.Create)
                    ' Copies the stream one byte at a time, up to its length narrowed to Integer,
                    ' overwriting any existing file because of FileMode.Create.
                    Dim len As Integer = s.Length
                    For i As Integer = 0 To len - 1
                        f.WriteByte(s.ReadByte)
                    Next
                    f.Flush()
                    f.Close()
                    f.Dispose()
                    f = Nothing
                    s.Flush()
                    s.Close()
                    s.Dispose()
                    s = Nothing

                    Try
                        dockman.RestoreLayoutFromXml(Globals.gUserSettingsPath & "\DEdiv.xml")
                    Catch ex As Exception
                    End Try
                End If
            Catch ex As Exception

            End Try
        End If


        ' The windows are created and docked only after the layout restore, so each DockWindow
        ' call can pair with a panel from the restored layout.
        fCL = New frmClientList
        DockWindow(fCL,
                        DockingStyle.Left,
                        "Client List",
                        True)

        fV = New frmVendors
        DockWindow(fV,
                       DockingStyle.Left,
                       "Vendors",
                       True)

        ucCharts = New ucCharts
        Dim dp1 As DockPanel = DockWindow(ucCharts,
                        DockingStyle.Right,
                        "Charts",
                        False)
        ' The returned panel's Tag is compared with Double.MinValue. On a match the Charts panel
        ' is given a 450 by 450 size.
        If dp1.Tag = Double.MinValue Then
            dp1.Size = New Size(450, 450)
        End If

    End Sub
    Private Sub llManageUsers_Click(sender As System.Object, e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Empties the client tree and forgets the division, so the next paint shows the "[division
    ''' name missing]" placeholder.
    ''' </summary>
    Public Sub ClearForm()
        If fCL IsNot Nothing Then
            fCL.tcMain.Nodes.Clear()
        End If
        curDivision = Nothing
    End Sub

    Private Sub pnlMain_Click(sender As Object, e As System.EventArgs) Handles pnlMain.Click
        Globals.fMain.Focus()
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
        EventFactory.Factory.RaiseHideAutoHidePanels()
    End Sub


    ''' <summary>
    ''' The panel is found by an exact caption match, but the reload below matches on the trimmed,
    ''' lower-cased name. After the loop, dp2 holds the matched panel or Nothing.
    ''' </summary>
    Public Sub ToggleToolbox1(ByVal tbox As String, ByVal bVisible As Boolean)

        pnlMain.SuspendLayout()

        Dim dp2 As DockPanel = Nothing
        For Each dp1 As DockPanel In dockman.Panels

            If dp1.Text = tbox Then

                dp2 = dp1
                If Not bVisible Then
                    ' Records the visibility before hiding, so a later show can bring the panel
                    ' back as AutoHide rather than docked.
                    dp1.Tag = dp1.Visibility
                    If dp1.Visibility = DockVisibility.Visible Or dp1.Visibility = DockVisibility.AutoHide Then
                        dp1.Visibility = DockVisibility.Hidden
                    End If
                Else
                    ' A panel that is already showing keeps its state, but the Select below still
                    ' reloads its content.
                    If dp1.Visibility <> DockVisibility.Hidden Then Exit For
                    Dim bAutoHide As Boolean = False
                    If dp1.Tag IsNot Nothing Then
                        If dp1.Tag = DockVisibility.AutoHide Then bAutoHide = True
                    End If
                    If bAutoHide Then
                        dp1.Visibility = DockVisibility.AutoHide
                    Else
                        dp1.Visibility = DockVisibility.Visible
                    End If
                End If

                Exit For
            End If

        Next

        Select Case tbox.Trim.ToLower
            Case "client list"
                If gCore.CurrentDivision IsNot Nothing Then
                    fCL.LoadClients(gCore.CurrentDivision.DivisionID)
                End If
            Case "vendors"
                If gCore.CurrentDivision IsNot Nothing Then
                    fV.LoadForm(gCore.CurrentDivision)
                End If
            Case "charts"
                If gCore.CurrentDivision IsNot Nothing Then
                    If dp2 IsNot Nothing Then
                        If dp2.Tag = Double.MinValue Then
                            dp2.Size = New Size(450, 450)
                        End If
                    End If

                    ucCharts.LoadCharts()
                End If
        End Select
        pnlMain.ResumeLayout()
    End Sub
    ''' <summary>
    ''' The dialog is prefilled with the current name and type. Nothing changes unless it returns
    ''' OK.
    ''' </summary>
    Private Sub btnChange_Click(sender As System.Object, e As System.EventArgs) Handles btnChange.Click
        Dim fChangeDivision As New frmChangeDivisionInfo
        Dim errMsg As String = String.Empty
        Dim bNameChange As Boolean

        fChangeDivision.LoadForm(curDivision.Name, curDivision.DivisionTypeText)

        If fChangeDivision.ShowDialog() = Windows.Forms.DialogResult.OK Then
            ' Taken before the name is overwritten, so it records whether the name really changed.
            bNameChange = (curDivision.Name <> fChangeDivision.DivisionName)

            curDivision.Name = fChangeDivision.DivisionName
            curDivision.DivisionType = CType(fChangeDivision.DivisionType.Value, Integer)
            curDivision.DivisionTypeText = fChangeDivision.DivisionType.Text

            ' If Save fails, the edited values remain on curDivision, but no event is raised and
            ' the panel is not repainted.
            If Not curDivision.Save(errMsg) Then Exit Sub

            If bNameChange Then RaiseEvent SavedDivisionNameChange(curDivision)
            pnlMain.Refresh()
        End If
    End Sub
    Private Sub btnChange_MouseEnter(sender As Object, e As System.EventArgs) Handles btnChange.MouseEnter
        Cursor = Cursors.Hand
        Cursor.Show()
    End Sub
    Private Sub btnChange_MouseLeave(sender As Object, e As System.EventArgs) Handles btnChange.MouseLeave
        Cursor = Cursors.Default
        Cursor.Show()
    End Sub
    ''' <summary>
    ''' Writes to the same file LoadDockManager restores from, so the next load reopens this layout.
    ''' </summary>
    Public Sub SaveLayout()
        dockman.SaveLayoutToXml(gUserSettingsPath & "\DEdiv.xml")
    End Sub
    Private Sub pnlMain_MouseClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlMain.MouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            PopUpToolboxPanel(e.Location)
        Else
            CloseToolboxPanel()
        End If
        EventFactory.Factory.RaiseHideAdvancedSearchResults()
    End Sub
    Private Sub PopUpToolboxPanel(ByVal loc As Point)
        ' The click point is in pnlMain coordinates. It is converted to screen coordinates, then
        ' to fMain client coordinates for the host's popup.
        RaiseEvent RaiseToolboxPanel(AlmeVo.Enums.Dashboards.Division, Globals.fMain.PointToClient(pnlMain.PointToScreen(loc)))
    End Sub

    Private Sub CloseToolboxPanel()
        RaiseEvent CloseMasterToolboxPanel()
    End Sub
    Private Sub pnlMain_Resize(sender As Object, e As System.EventArgs) Handles pnlMain.Resize
        pnlMain.Refresh()
    End Sub
    ''' <summary>
    ''' Fonts and brush are created and disposed on every paint. The brush color comes from the
    ''' skin's form element, so the text follows the active skin.
    ''' </summary>
    Private Sub pnlMain_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint

        ChartsSettings.ActiveDashboard = Me.GetType.Name()
        Dim f As New Font("Microsoft Sans Serif", 10, FontStyle.Regular)
        Dim fBold As Font = New Font(f, FontStyle.Bold)
        Dim skinElem As SkinElement = CommonSkins.GetSkin(pnlMain.LookAndFeel)(CommonSkins.SkinForm)
        Dim sBrush As SolidBrush = New SolidBrush(skinElem.Color.GetForeColor)

        Dim divisionType As String = "Division"
        Dim divisionName As String = "[division name missing]"

        ' Cleared and rebuilt on each paint, so hit-testing in MouseMove always uses the
        ' rectangles from the most recent drawing.
        listDashboardLabel.Clear()

        If curDivision IsNot Nothing Then
            divisionName = curDivision.Name
            If curDivision.DivisionTypeText <> "" Then divisionType = curDivision.DivisionTypeText
        End If

        With e.Graphics

            DashboardHelpers.DrawTitle(e.Graphics, "Division Dashboard", Nothing)

            ' Keeps the toolbox help text's rectangle as returned by DashboardHelpers.
            rectTools = DashboardHelpers.DrawToolboxHelpText(e.Graphics, pnlMain, sBrush)

            ' The name starts 14 px after the measured type label. For example, if "Division:"
            ' measures 70 px, the label is drawn at x=10 and the name at x=84, both at y=45.
            Dim x As Integer = e.Graphics.MeasureString(divisionType & ":", f, Me.Width).Width + 14
            e.Graphics.DrawString(divisionType & ":", f, sBrush, 10, 45)
            e.Graphics.DrawString(divisionName, fBold, sBrush, x, 45)
            If divisionName <> String.Empty Then
                Dim dl As New DashboardLabel()
                dl.Name = divisionName
                ' The hit rectangle is the bold name's measured size plus 10 px of width. A 100 px
                ' wide name at x=84 covers x from 84 to 194.
                dl.Rect = New Rectangle(x, 45, e.Graphics.MeasureString(divisionName, fBold).Width + 10, e.Graphics.MeasureString(divisionName, fBold).Height)
                listDashboardLabel.Add(dl)
            End If
        End With
        fBold.Dispose()
        f.Dispose()
        sBrush.Dispose()

        btnChange.Visible = bCanEditDivisionInfo

    End Sub


    ''' <summary>
    ''' Keeps pnlMain's visibility in step with the control, and closes any open toolbox popup when
    ''' the dashboard is hidden.
    ''' </summary>
    Private Sub ucDivision_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        pnlMain.Visible = Me.Visible
        If Me.Visible = False Then
            CloseToolboxPanel()
        End If

        Dim x As Boolean = pnlMain.Visible
    End Sub

    ''' <summary>
    ''' Tells the main form which division panel closed, identified by its caption.
    ''' </summary>
    Private Sub dockman_ClosedPanel(sender As Object, e As DockPanelEventArgs) Handles dockman.ClosedPanel
        Globals.fMain.SetToolboxItem(Dashboards.Division, e.Panel.Text)
    End Sub


    Public Event SavedNewDivision(ByVal newDiv As Common_Objects.Division)
    Public Event SavedDivisionNameChange(ByVal div As Common_Objects.Division)
    Public Event UserListChanged()

    Friend Event StateChanged(ByVal newState As AlmeVo.Enums.FormStates, ByVal prevState As AlmeVo.Enums.FormStates)

    Private Sub pnlMain_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlMain.MouseMove
        Dim bFound As Boolean = False
        For Each dl As DashboardLabel In listDashboardLabel
            If dl.Rect.Contains(e.X, e.Y) Then
                ' Places the copy button 8 px in from the label's right edge and 12 px above it.
                ' For a rectangle at (84, 45) that is 110 px wide, it goes to (186, 33).
                btnCopyLabel.Location = (New Point(dl.Rect.X - 8 + dl.Rect.Width, dl.Rect.Y - 12))
                btnCopyLabel.Visible = True
                bFound = True
                textToCopy = dl.Name
                Exit For
            End If
        Next
        If bFound = False Then btnCopyLabel.Visible = False

    End Sub

    ''' <summary>
    ''' Copies whichever name MouseMove last found under the cursor.
    ''' </summary>
    Private Sub btnCopyLabel_Click(sender As Object, e As EventArgs) Handles btnCopyLabel.Click

        My.Computer.Clipboard.SetText(textToCopy)
    End Sub

End Class
