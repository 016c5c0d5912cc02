' Presents a list of WinForms ToolStripItems as a single DevExpress bar docked at the bottom of
' this user control. InitializeComponent builds the BarManager and bar only once a host control is
' known, so it runs from the constructors and again from Load, Layout and ParentChanged while
' mBarManager is Nothing. LoadMenuItems then converts the Items list once into bar items whose Tag
' holds the source item. The handlers it attaches copy later Enabled, visibility and Text changes
' across, and bar clicks are forwarded to the source button's PerformClick. Items must therefore
' be filled before the first successful conversion.
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors.Repository
Imports System.ComponentModel
Public Class DJToolStrip
    Inherits UserControl
    ''' <summary>
    ''' Stays Nothing until InitializeComponent runs with a host known. Layout, Load and
    ''' ParentChanged test it to decide whether to retry setup.
    ''' </summary>
    Private mBarManager As DevExpress.XtraBars.BarManager
    Private mBar As DevExpress.XtraBars.Bar
    ''' <summary>
    ''' Host handed to BarManager.Form. It comes from the constructor argument, from TopLevelControl
    ''' in Load, or from GetMyParentForm in ParentChanged.
    ''' </summary>
    Private mForm As Control
    Private mBarButtonItem1 As New DevExpress.XtraBars.BarButtonItem
    ''' <summary>
    ''' The manager's bottom dock control, taken from its DockControls and added to this control's
    ''' Controls so the bar is drawn inside this control.
    ''' </summary>
    Private mLocalDock As BarDockControl
    Private BarButtonItem1 As BarButtonItem
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Private mItems As List(Of ToolStripItem)
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Private mIMGList As ImageList
    ''' <summary>
    ''' Set only after a full conversion pass. After that, LoadMenuItems returns at once, so items
    ''' added to Items later never reach the bar.
    ''' </summary>
    Private mBItemsLoaded As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub New(ByVal ctl As Control)
        mForm = ctl
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        If mForm IsNot Nothing OrElse Me.ParentForm IsNot Nothing Then
            With Me
                .MinimumSize = New System.Drawing.Size(-1, 32)
                Me.BorderStyle = Windows.Forms.BorderStyle.None

            End With
            mBarManager = New BarManager
            mBarManager.Form = mForm
            For Each ldok As BarDockControl In mBarManager.DockControls
                If ldok.Dock = DockStyle.Bottom Then
                    mLocalDock = ldok
                    Exit For
                End If
            Next
            mBar = New Bar
            With mLocalDock
                .CausesValidation = False
                .Dock = DockStyle.Bottom
            End With

            mBarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {mBar})
            mBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
            mBar.OptionsBar.UseWholeRow = True
            mBar.OptionsBar.AllowQuickCustomization = False
            mBar.Manager = mBarManager
            mBar.OptionsBar.DisableClose = True
            mBar.OptionsBar.DisableCustomization = True
            mBar.OptionsBar.DrawDragBorder = False
            mBarManager.AllowShowToolbarsPopup = False
            Me.Controls.Add(mLocalDock)

        End If
    End Sub

    ''' <summary>
    ''' Content serialization makes the designer write out each item of the list instead of the list
    ''' reference.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Property Items As List(Of ToolStripItem)
        Get
            ' Created on first read, so the designer and callers never receive Nothing.
            If mItems Is Nothing Then
                mItems = New List(Of ToolStripItem)
            End If
            Return mItems
        End Get
        Set(ByVal value As List(Of ToolStripItem))
            ' Assigning Nothing yields an empty list, which keeps the getter's non-Nothing rule.
            If value Is Nothing Then
                mItems = New List(Of ToolStripItem)
            Else
                mItems = value
            End If
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public Property ImageList() As ImageList
        Get
            ' Uses the same lazy creation as Items. Assigning Nothing clears the field, and the
            ' next read makes a fresh ImageList.
            If mIMGList Is Nothing Then
                mIMGList = New ImageList
            End If
            Return mIMGList
        End Get
        Set(ByVal value As ImageList)
            mIMGList = value
        End Set
    End Property
    ''' <summary>
    ''' Layout can arrive before a parent exists, so setup is retried here. Conversion only takes
    ''' effect once a manager is present, since LoadMenuItems returns early without one.
    ''' </summary>
    Private Sub DJToolStrip_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout
        If mBarManager Is Nothing Then
            InitializeComponent()
        End If
        If Not mBItemsLoaded Then
            LoadMenuItems()
        End If
    End Sub

    Private Sub DJToolStrip_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' When the constructor gave no host, this control's top-level control is used once the
        ' control sits in a parent.
        If mForm Is Nothing AndAlso sender IsNot Nothing AndAlso TypeOf sender Is Control Then
            Dim ctl As Control = (CType(sender, Control)).Parent
            If (CType(sender, Control)).Parent IsNot Nothing Then
                mForm = (CType(sender, Control)).TopLevelControl
            End If
        End If

        If mBarManager Is Nothing Then
            InitializeComponent()
        End If
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Finds the bar link whose item Tag is the same object as tsb and swaps its glyph, stopping at
    ''' the first match. Before the bar exists, the exception is caught and the call has no effect.
    ''' </summary>
    Public Sub SetImage(tsb As ToolStripButton, img As Bitmap)
        Try
            For Each link As BarItemLink In mBar.ItemLinks
                If link.Item IsNot Nothing Then
                    If link.Item.Tag IsNot Nothing Then
                        With link.Item
                            If .Tag Is tsb Then
                                .Glyph = img
                                Exit For
                            End If
                        End With
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Private Sub LoadMenuItems()
        ' mItems is read directly, so if Items was never touched, nothing is converted and the
        ' loaded flag stays False.
        If mItems IsNot Nothing Then
            Try
                If mBItemsLoaded Then Exit Sub
                If mBarManager Is Nothing Then
                    Exit Sub
                End If

                ' Set by a separator and consumed by the next item added, whose link gets
                ' BeginGroup. For example, Add, separator, Delete draws a divider before Delete.
                Dim babNewCreated As Boolean = False
                For Each item As Object In mItems
                    Dim bItem As BarItem = Nothing


                    If TypeOf (item) Is ToolStripItem Then
                        Dim tsmi As ToolStripItem = CType(item, ToolStripItem)
                        ' Every ToolStripItem starts as a plain bar button. Text boxes, labels and
                        ' combo boxes replace it below, separators clear it, and any other item
                        ' type is added as this button without a click handler.
                        Dim bbi As New BarButtonItem(mBarManager, "")
                        bItem = bbi
                        bbi.Hint = tsmi.ToolTipText
                        bbi.Tag = item
                        ' Right-aligned strip items keep their side on the bar.
                        If tsmi.Alignment = ToolStripItemAlignment.Right Then
                            bbi.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
                        End If
                        ' CheckOnClick buttons become check-style bar buttons, so the bar shows
                        ' the pressed state.
                        If TypeOf (tsmi) Is ToolStripButton Then
                            If (CType(item, ToolStripButton)).CheckOnClick Then
                                bbi.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
                            End If
                            ' The icon is the first match in this chain, where CheckForString is a
                            ' case-insensitive substring test on Name or Text. For example, Text
                            ' "Print Preview" hits "view" before "print" and gets Preview, and
                            ' specific names such as tsbPrintSetup are tested before the general
                            ' words.
                            If CheckForString(tsmi, "tsbShowHideInactiveClients") Then
                                bbi.ImageUri.Uri = "Zoom2"
                            ElseIf CheckForString(tsmi, "tsbShowHideHierarchicalView") Then
                                bbi.ImageUri.Uri = "ListMultiLevel"
                            ElseIf CheckForString(tsmi, "tsbPrintSetup") Then
                                bbi.ImageUri.Uri = "Customization"
                            ElseIf CheckForString(tsmi, "tsbPersonalColors") Then
                                bbi.ImageUri.Uri = "Pie"
                            ElseIf CheckForString(tsmi, "tsbEditTaskTypes") Then
                                bbi.ImageUri.Uri = "SplitAppointment"
                            ElseIf CheckForString(tsmi, "add") Or CheckForString(tsmi, "new") Then
                                bbi.ImageUri.Uri = "AddItem"
                            ElseIf CheckForString(tsmi, "edit") Then
                                bbi.ImageUri.Uri = "Edit"
                            ElseIf CheckForString(tsmi, "delete") Then
                                bbi.ImageUri.Uri = "Delete"
                            ElseIf CheckForString(tsmi, "refresh") Then
                                bbi.ImageUri.Uri = "Refresh"
                            ElseIf CheckForString(tsmi, "view") Then
                                bbi.ImageUri.Uri = "Preview"
                            ElseIf CheckForString(tsmi, "filter") Then
                                bbi.ImageUri.Uri = "Filter"
                            ElseIf CheckForString(tsmi, "print") Then
                                bbi.ImageUri.Uri = "Print"
                            ElseIf CheckForString(tsmi, "import") Then
                                bbi.ImageUri.Uri = "CustomizeGrid"
                            ElseIf CheckForString(tsmi, "enter") Then
                                bbi.ImageUri.Uri = "Paste"
                            ElseIf CheckForString(tsmi, "show location") Then
                                bbi.ImageUri.Uri = "Home"
                            ElseIf CheckForString(tsmi, "merge") Then
                                bbi.ImageUri.Uri = "Squeeze"
                            ElseIf CheckForString(tsmi, "assign") Then
                                bbi.ImageUri.Uri = "Redo"
                            ElseIf CheckForString(tsmi, "convert") Then
                                bbi.ImageUri.Uri = "DoubleNextLast"
                            ElseIf CheckForString(tsmi, "expand all") Then
                                bbi.ImageUri.Uri = "ZoomIn"
                            ElseIf CheckForString(tsmi, "collapse all") Then
                                bbi.ImageUri.Uri = "ZoomOut"
                            ElseIf CheckForString(tsmi, "tsbShowHideInactiveClients") Then
                                bbi.ImageUri.Uri = "Reset"
                            ElseIf CheckForString(tsmi, "run") Then
                                bbi.ImageUri.Uri = "DoubleNext"
                            ElseIf CheckForString(tsmi, "define") Then
                                bbi.ImageUri.Uri = "ClearFormatting"
                            ElseIf CheckForString(tsmi, "configure") Then
                                bbi.ImageUri.Uri = "Customization"
                            ElseIf CheckForString(tsmi, "cancel") Then
                                bbi.ImageUri.Uri = "Cancel"
                            ElseIf CheckForString(tsmi, "close") Then
                                bbi.ImageUri.Uri = "Close"
                            ElseIf CheckForString(tsmi, "save") Then
                                bbi.ImageUri.Uri = "Save"
                            ElseIf CheckForString(tsmi, "clear") Then
                                bbi.ImageUri.Uri = "Undo"
                            ElseIf CheckForString(tsmi, "hide") Then
                                bbi.ImageUri.Uri = "Show"
                            ElseIf CheckForString(tsmi, "categoryorder") Then
                                bbi.ImageUri.Uri = "Columns"
                            ElseIf CheckForString(tsmi, "zerobyfiscal") Then
                                bbi.ImageUri.Uri = "DayView"
                            ElseIf CheckForString(tsmi, "override") Then
                                bbi.ImageUri.Uri = "Replace"
                            ElseIf CheckForString(tsmi, "process") Then
                                bbi.ImageUri.Uri = "Forward"
                            ElseIf CheckForString(tsmi, "Report Group") Then
                                bbi.ImageUri.Uri = "BringToFrontOfText"
                            ElseIf CheckForString(tsmi, "Link") Then
                                bbi.ImageUri.Uri = "Last"
                            ElseIf CheckForString(tsmi, "zoom") Then
                                bbi.ImageUri.Uri = "ZoomIn"
                            ElseIf CheckForString(tsmi, "tbbHandleSelected") Then
                                bbi.ImageUri.Uri = "Apply"
                            ElseIf CheckForString(tsmi, "tsbAlertHistory") Then
                                bbi.ImageUri.Uri = "SwitchTimeScalesTo"
                            ElseIf CheckForString(tsmi, "remove item from this deposit slip") Then
                                bbi.ImageUri.Uri = "Clear"
                            ElseIf CheckForString(tsmi, "Move Item to Another Deposit Slip") Then
                                bbi.ImageUri.Uri = "Replace"
                            ElseIf CheckForString(tsmi, "Reopen This Deposit") Then
                                bbi.ImageUri.Uri = "Up"
                            ElseIf CheckForString(tsmi, "Generate Deposit Slip") Then
                                bbi.ImageUri.Uri = "picturedhapeoutlinecolor"
                            ElseIf CheckForString(tsmi, "Show Web Documents") Then
                                bbi.ImageUri.Uri = "BringToFrontOfText"
                            ElseIf tsmi.Image IsNot Nothing Then

                                ' The item's own image is used only when no name or text matched
                                ' above. If either side is above 16, the image is scaled to
                                ' exactly 16x16 without keeping proportions (32x24 becomes 16x16),
                                ' and the scaled bitmap is written back to the ToolStripItem
                                ' itself.
                                If tsmi.Image.Size.Height > 16 Or tsmi.Image.Width > 16 Then
                                    tsmi.Image = New Bitmap(tsmi.Image, New Size(16, 16))
                                End If

                                bbi.Glyph = tsmi.Image
                            ElseIf TypeOf (tsmi) Is ToolStripSeparator Then
                                babNewCreated = True
                            End If

                            ' Only ToolStripButtons get these links back to the source. Bar clicks
                            ' run PerformClick, and later Visible, Enabled and Text changes are
                            ' copied to the bar item.
                            AddHandler bbi.ItemClick, AddressOf BBItemClick
                            AddHandler tsmi.VisibleChanged, AddressOf MenuItemVisibleChanged
                            AddHandler tsmi.EnabledChanged, AddressOf MenuItemEnabledChanged
                            AddHandler tsmi.TextChanged, AddressOf MenuItemToolTipChanged

                            If tsmi.Visible Then
                                bbi.Visibility = BarItemVisibility.Always
                            End If

                        ElseIf TypeOf (tsmi) Is ToolStripTextBox Then
                            ' Text boxes become bar editors. AutoHeight False stops the editor
                            ' sizing its own height, and the editor width copies the strip item's
                            ' current width.
                            Dim ri As New RepositoryItemTextEdit
                            ri.AutoHeight = False
                            ri.Name = tsmi.Name & "txt"

                            Dim bi As New BarEditItem(mBarManager, ri)
                            bItem = bi
                            bi.Hint = tsmi.ToolTipText
                            bi.Tag = item
                            If tsmi.Alignment = ToolStripItemAlignment.Right Then
                                bi.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
                            End If
                            bi.EditWidth = tsmi.Width

                            AddHandler bi.EditValueChanged, AddressOf EditValueChanged

                        ElseIf TypeOf (tsmi) Is ToolStripLabel Then

                            ' Labels copy Text once. No TextChanged handler is attached here, so
                            ' later caption changes do not reach the bar.
                            Dim bsi As New BarStaticItem
                            bsi.Caption = tsmi.Text
                            bsi.Hint = ""
                            bsi.Tag = item

                            bItem = bsi

                            If tsmi.Alignment = ToolStripItemAlignment.Right Then
                                bsi.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
                            End If


                        ElseIf TypeOf (tsmi) Is ToolStripComboBox Then
                            ' Combo boxes become bar editors with a single drop-down button, named
                            ' after the source item.
                            Dim riCBO As New RepositoryItemComboBox
                            riCBO.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
                            riCBO.Name = tsmi.Name & "cbo"
                            Dim bi As New BarEditItem(mBarManager, riCBO)
                            bItem = bi
                            bi.Hint = tsmi.ToolTipText
                            bi.Tag = item
                            If tsmi.Alignment = ToolStripItemAlignment.Right Then
                                bi.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
                            End If

                            AddHandler bi.EditValueChanged, AddressOf EditValueChanged

                        ElseIf TypeOf (tsmi) Is System.Windows.Forms.ToolStripSeparator Then
                            ' Separators add no bar item; the flag marks the next added link as
                            ' the start of a group.
                            babNewCreated = True
                            bItem = Nothing

                        End If
                        If bItem IsNot Nothing Then

                            ' The item is registered with the manager before a link to it is
                            ' placed on mBar, and the link's hint is then hidden.
                            mBarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {bItem})

                            mBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(bItem) _
                                                       })
                            Dim bil As BarItemLink = mBar.AddItem(bItem)
                            bil.HideHint()
                            If babNewCreated Then
                                bil.BeginGroup = True
                                babNewCreated = False
                            End If
                        End If
                    End If
                Next
                ' Reached only if every item converted without an exception. Otherwise the flag
                ' stays False, and a later call walks the whole list again.
                mBItemsLoaded = True
            Catch ex As Exception

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Trims and lowercases Name and Text and tests each for the lowercased txt. Any exception from
    ''' these calls ends in False. For example, Text "Expand All" matches "expand all".
    ''' </summary>
    Private Function CheckForString(tsmi As ToolStripItem, txt As String) As Boolean
        Try
            If tsmi.Name.Trim.ToLower.Contains(txt.ToLower) Or tsmi.Text.Trim.ToLower.Contains(txt.ToLower) Then
                Return True
            End If
        Catch ex As Exception

        End Try

        Return False
    End Function
    ''' <summary>
    ''' Before setup, the nearest container found by GetMyParentForm becomes the host. LoadMenuItems
    ''' is called on every parent change and does nothing until a manager exists or after the first
    ''' full pass.
    ''' </summary>
    Private Sub DJToolStrip_ParentChanged(sender As Object, e As EventArgs) Handles Me.ParentChanged
        If mBarManager Is Nothing AndAlso TypeOf sender Is Control Then
            Dim ctlParentForm As Control = GetMyParentForm(CType(sender, Control))
            If ctlParentForm IsNot Nothing Then
                mForm = ctlParentForm
                InitializeComponent()
            End If
        End If
        LoadMenuItems()
    End Sub
    ''' <summary>
    ''' Walks up from ctl.Parent and returns the first ancestor that is a Form or UserControl
    ''' (XtraForm and XtraUserControl derive from these). With no such ancestor, the topmost control
    ''' is returned, and a ctl with no parent is returned itself. For example, this control in a
    ''' Panel on a Form returns the Form.
    ''' </summary>
    Private Function GetMyParentForm(ctl As Control) As Control
        If ctl.Parent IsNot Nothing Then
            If TypeOf ctl.Parent Is Form Or TypeOf ctl.Parent Is DevExpress.XtraEditors.XtraUserControl Or TypeOf ctl.Parent Is DevExpress.XtraEditors.XtraForm Or TypeOf ctl.Parent Is UserControl Then
                Return CType(ctl.Parent, Control)
            Else
                Return GetMyParentForm(ctl.Parent)
            End If
        Else
            Return ctl
        End If
    End Function

    Private Sub EditValueChanged(sender As Object, e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Forwards a bar click to the source ToolStripButton, so its own Click handlers and any
    ''' CheckOnClick toggle run as if it were clicked.
    ''' </summary>
    Private Sub BBItemClick(sender As Object, e As ItemClickEventArgs)
        Try
            If TypeOf e.Item Is BarButtonItem Then
                Dim bbi As BarButtonItem = CType(e.Item, BarButtonItem)
                If bbi.Tag IsNot Nothing AndAlso TypeOf bbi.Tag Is ToolStripButton Then
                    CType(bbi.Tag, ToolStripButton).PerformClick()
                End If
            End If
        Catch ex As Exception
            ' Errors are written to the console and shown to the user.
            Console.WriteLine(ex.Message)
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Attached to TextChanged, so the hint becomes the button's Text, not its ToolTipText.
    ''' Matching is by reference between the sender and each manager item's Tag.
    ''' </summary>
    Private Sub MenuItemToolTipChanged(sender As Object, e As EventArgs)
        Try
            For Each item As BarItem In mBarManager.Items
                If item.Tag IsNot Nothing AndAlso sender Is item.Tag AndAlso TypeOf sender Is ToolStripButton Then
                    item.Hint = CType(sender, ToolStripButton).Text
                End If
            Next
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Scans every manager item and copies Enabled to the one whose Tag is the sender.
    ''' </summary>
    Private Sub MenuItemEnabledChanged(sender As Object, e As EventArgs)
        Try
            For Each item As BarItem In mBarManager.Items
                If item.Tag IsNot Nothing AndAlso sender Is item.Tag AndAlso TypeOf sender Is ToolStripButton Then
                    item.Enabled = CType(sender, ToolStripButton).Enabled
                End If
            Next
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Buttons use Available, the item's own setting, because Visible also reads False while the
    ''' owning ToolStrip is not shown. A hidden button gets visibility Never.
    ''' </summary>
    Private Sub MenuItemVisibleChanged(sender As Object, e As EventArgs)
        Try
            For Each item As BarItem In mBarManager.Items
                If item.Tag IsNot Nothing AndAlso sender Is item.Tag Then
                    If TypeOf sender Is ToolStripButton Then
                        If CType(sender, ToolStripButton).Available Then
                            item.Visibility = BarItemVisibility.Always
                        Else
                            item.Visibility = BarItemVisibility.Never
                        End If
                    ElseIf TypeOf sender Is ToolStripSeparator Then
                        If CType(sender, ToolStripSeparator).Visible Then
                            item.Visibility = BarItemVisibility.Always
                        Else
                            item.Visibility = BarItemVisibility.Never
                        End If
                    End If

                End If
            Next
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

End Class
