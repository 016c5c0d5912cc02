''' <summary>
''' Shows a checklist of the items linked under one of the main form's bar sub-menus, chosen by
''' dashboard type, and reports each user toggle through the ItemChecked event. SetUpToolbox
''' rebuilds the rows from the chosen menu's links and then calls SizeToolbox to fit the window to
''' the row count. While rows are added, a loading flag keeps the ItemCheck handler from raising
''' ItemChecked. Each row's Tag holds its source bar item, so a listener receives that item, the
''' dashboard type the list was built for, and the new check state.
''' </summary>
Public Class frmToolboxMenu
#Region "PRIVATE VARIABLES"
    ''' <summary>
    ''' Dashboard type of the last completed SetUpToolbox, sent with every ItemChecked event; starts
    ''' at zero.
    ''' </summary>
    Private mTBType As AlmeVo.Enums.Dashboards = 0
    ''' <summary>
    ''' True only while SetUpToolbox is filling the list, so check states set by the code are not
    ''' reported as user changes.
    ''' </summary>
    Private mbToolboxLoading As Boolean = False

#End Region

#Region "PROPERTIES"
    ''' <summary>
    ''' mnu is the bar item stored in the toggled row's Tag.
    ''' </summary>
    Event ItemChecked(ByVal mnu As DevExpress.XtraBars.BarItem, ByVal toolboxType As AlmeVo.Enums.Dashboards, ByVal Checked As Boolean)

    ''' <summary>
    ''' Setting this only changes the type reported in later events; the rows are not rebuilt.
    ''' </summary>
    Public Property CurrentToolboxType() As AlmeVo.Enums.Dashboards
        Get
            Return mTBType
        End Get
        Set(ByVal value As AlmeVo.Enums.Dashboards)
            mTBType = value
        End Set
    End Property
#End Region

#Region "PUBLIC FUNCTIONS"

    ''' <summary>
    ''' A type with no Case below leaves bm Nothing, so the list ends up holding only the disabled
    ''' placeholder row.
    ''' </summary>
    Public Sub SetUpToolbox(tbType As AlmeVo.Enums.Dashboards)
        mbToolboxLoading = True
        clstToolboxes.Items.Clear()
        Dim bm As DJBarSubItem = Nothing
        With tbType
            Select Case tbType
                Case AlmeVo.Enums.Dashboards.AcctHome
                    bm = Globals.fMain.AccountToolStripMenuItem
                Case AlmeVo.Enums.Dashboards.DivisionHome
                    bm = Globals.fMain.DivisionToolStripMenuItem
                Case AlmeVo.Enums.Dashboards.ClientHome
                    bm = Globals.fMain.ClientToolStripMenuItem
                Case AlmeVo.Enums.Dashboards.GroupHome
                    bm = Globals.fMain.GroupToolStripMenuItem
                Case AlmeVo.Enums.Dashboards.YourWOModule
                    bm = Globals.fMain.HomeToolStripMenuItem
                Case AlmeVo.Enums.Dashboards.RentalGroups
                    bm = Globals.fMain.RentalGroupToolboxMenuItem
                Case AlmeVo.Enums.Dashboards.Contacts
                    bm = Globals.fMain.CompMgmtToolStripMenuItem
                Case AlmeVo.Enums.Dashboards.DivTasks
                    bm = Globals.fMain.bbiCOMgmtClient
            End Select
        End With

        If (bm IsNot Nothing) Then
            For Each lnk As DevExpress.XtraBars.BarItemLink In bm.ItemLinks
                With lnk.Item
                    If .Enabled And .Tag <> "hidden" Then
                        Dim lstItem As New Common_Objects.ListItem

                        ' Either caption becomes "Owner Accounts", or "Tenant Accounts" when the
                        ' current client's main module is Residential; the text is written back to
                        ' the bar item itself, so the main menu changes too.
                        If ((.Caption.Trim.ToLower = "owner accounts") Or (.Caption.Trim.ToLower = "tenant accounts")) Then
                            .Caption = "Owner Accounts"
                            If (gCore.CurrentClient IsNot Nothing) Then
                                If (gCore.CurrentClient.MainModule = AlmeVo.Enums.CaliberMainModules.Residential) Then
                                    .Caption = "Tenant Accounts"
                                End If
                            End If
                        End If
                        lstItem.Text = .Caption
                        ' Items of any other type leave the row's Value unset here.
                        If (TypeOf lnk.Item Is DJBarButtonItem) Then
                            lstItem.Value = DirectCast(lnk.Item, DJBarButtonItem).Checked
                        ElseIf (TypeOf lnk.Item Is DJBarSubItem) Then
                            lstItem.Value = DirectCast(lnk.Item, DJBarSubItem).Checked
                        ElseIf (TypeOf lnk.Item Is DevExpress.XtraBars.BarCheckItem) Then
                            lstItem.Value = DirectCast(lnk.Item, DevExpress.XtraBars.BarCheckItem).Checked
                        End If
                        lstItem.Tag = lnk.Item
                        clstToolboxes.Items.Add(lstItem, lstItem.Value)
                    End If
                End With
            Next
        End If
        ' The placeholder gets value -1 and the list is disabled, so it cannot be checked.
        If (clstToolboxes.Items.Count = 0) Then
            clstToolboxes.Items.Add(New Common_Objects.ListItem("No Available Options", -1))
            clstToolboxes.Enabled = False

        Else
            clstToolboxes.Enabled = True
        End If
        SizeToolbox()
        mbToolboxLoading = False
        ' Set last, so events report the new type only after the rebuild has finished.
        mTBType = tbType
    End Sub
    ''' <summary>
    ''' Row height is fixed at 37 for the named skin, else the measured height of "AbC" plus 1,
    ''' rounded, plus 1; e.g. 15.3 gives 17, and five rows give 5 * 17 + 4 = 89.
    ''' </summary>
    Public Sub SizeToolbox()
        ' Dropping the anchor lets the form be resized below without the list stretching with it;
        ' the full anchor is restored at the end.
        clstToolboxes.Anchor = AnchorStyles.None
        clstToolboxes.ClientSize = New Size(clstToolboxes.ClientSize.Width, 0)

        Dim itemHeight As Integer = 0
        Dim nTotalHeight As Integer = 0
        Dim iw As New Bitmap(1, 1)
        Dim g As Graphics = Graphics.FromImage(iw)
        If clstToolboxes.Items.Count > 0 Then
            If (Me.LookAndFeel.ActiveSkinName = "melribexskin") Then
                itemHeight = 37
            Else
                itemHeight = CInt(Math.Round(CDec(g.MeasureString("AbC", clstToolboxes.Font).Height + 1)) + 1D)
            End If

            nTotalHeight = clstToolboxes.Items.Count * itemHeight + 4

        Else
            itemHeight = CInt(Math.Round(CDec(g.MeasureString("AbC", clstToolboxes.Font).Height + 1)) + 1D)
            nTotalHeight = clstToolboxes.Items.Count * itemHeight

        End If
        g.Dispose()
        iw.Dispose()

        ' The extra 2 pixels leave room for the border drawn in the Paint handler.
        Me.Height = nTotalHeight + PanelControl1.Height + 2
        pnlHolder.Height = nTotalHeight

        Do While clstToolboxes.Height < nTotalHeight - 1
            clstToolboxes.Height = (nTotalHeight - 1)
        Loop

        clstToolboxes.Location = New Point(0, 0)

        ' The width is matched before re-anchoring, so the list then follows the form's later
        ' resizes on all sides.
        clstToolboxes.Width = Me.Width

        clstToolboxes.Anchor = AnchorStyles.Bottom Or AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right


    End Sub

#End Region

#Region "PRIVATE FUNCTIONS"
    Private Sub clstToolboxes_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clstToolboxes.ItemCheck

        ' Ignores check changes caused by SetUpToolbox adding rows.
        If mbToolboxLoading Then Return
        ' In WinForms, ItemCheck fires before the list applies the change, so e.NewValue, not the
        ' row's current state, is the state being reported.
        RaiseEvent ItemChecked(clstToolboxes.Items(e.Index).tag, mTBType, e.NewValue)
    End Sub
    Private Sub frmToolboxMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove
    End Sub

    Private Sub frmToolboxMenu_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ' Subtracting 1 keeps the right and bottom edges of the one-pixel border inside the client
        ' area.
        e.Graphics.DrawRectangle(Pens.Black, New Rectangle(0, 0, Me.ClientRectangle.Width - 1, Me.ClientRectangle.Height - 1))
    End Sub

#End Region

#Region "PUBLIC SUBS"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
    End Sub
#End Region

    Private Sub btnSaveLayout_Click(sender As Object, e As EventArgs) Handles btnSaveLayout.Click
        Globals.fMain.SaveLayoutToolStripMenuItem.PerformClick()
    End Sub

    Private Sub btnCloseToolbox_Click(sender As Object, e As EventArgs) Handles btnCloseToolbox.Click
        ' Hiding keeps the instance and its rows, so it can be shown again without rebuilding.
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Set on header-panel mouse down and cleared on mouse up; the fields below capture the mouse
    ''' point and form location at the moment of the press.
    ''' </summary>
    Private mbMouseDown As Boolean = False
    Private mMousePos As Point
    Private mStartPos As Point
    Private mDeltaX As Integer = 0

    Private Sub PanelControl1_MouseDown(sender As Object, e As MouseEventArgs) Handles PanelControl1.MouseDown
        mbMouseDown = True
        mMousePos = PointToScreen(e.Location)
        mStartPos = Me.Location
        ' The horizontal delta restarts at zero with each new press.
        mDeltaX = 0
    End Sub

    Private Sub PanelControl1_MouseMove(sender As Object, e As MouseEventArgs) Handles PanelControl1.MouseMove
        If mbMouseDown Then
        End If
    End Sub

    Private Sub PanelControl1_MouseUp(sender As Object, e As MouseEventArgs) Handles PanelControl1.MouseUp
        mbMouseDown = False
    End Sub
End Class
