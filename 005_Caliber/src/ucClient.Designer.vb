<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucClient
    Inherits Caliber.ucBaseDashboard

    'Component overrides dispose to clean up component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucClient))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnChange = New ControlsLib.DJButton()
        Me.btnCaliberWeb = New ControlsLib.DJButton()
        Me.pnlMain = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.btnFactSheet = New DevExpress.XtraEditors.PictureEdit()
        Me.btnCopyLabel = New DevExpress.XtraEditors.PictureEdit()
        Me.pnlScroll = New DevExpress.XtraEditors.PanelControl()
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.bwLoadToolboxes = New System.ComponentModel.BackgroundWorker()
        Me.dockman = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.pnlParent = New DevExpress.XtraEditors.PanelControl()
        CType(Me.btnChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCaliberWeb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.btnFactSheet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCopyLabel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlScroll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dockman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlParent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlParent.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnChange
        '
        Me.btnChange.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChange.Appearance.Options.UseFont = True
        Me.btnChange.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChange.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChange.ImageKey = ""
        Me.btnChange.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnChange.Location = New System.Drawing.Point(11, 45)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(49, 17)
        Me.btnChange.TabIndex = 86
        Me.btnChange.Text = "CHANGE"
        Me.btnChange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChange.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChange.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.ToolTip1.SetToolTip(Me.btnChange, "Change Client Details")
        Me.btnChange.UseVisualStyleBackColor = False
        '
        'btnCaliberWeb
        '
        Me.btnCaliberWeb.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCaliberWeb.Appearance.Options.UseFont = True
        Me.btnCaliberWeb.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCaliberWeb.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCaliberWeb.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCaliberWeb.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCaliberWeb.ImageKey = ""
        Me.btnCaliberWeb.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCaliberWeb.Location = New System.Drawing.Point(66, 45)
        Me.btnCaliberWeb.Name = "btnCaliberWeb"
        Me.btnCaliberWeb.Size = New System.Drawing.Size(82, 17)
        Me.btnCaliberWeb.TabIndex = 88
        Me.btnCaliberWeb.Text = "CALIBER PORTAL"
        Me.btnCaliberWeb.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCaliberWeb.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCaliberWeb.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.ToolTip1.SetToolTip(Me.btnCaliberWeb, "Open Caliber Portal Client Settings")
        Me.btnCaliberWeb.UseVisualStyleBackColor = False
        Me.btnCaliberWeb.Visible = False
        '
        'ucCharts
        '
        Me.ucCharts = New ucCharts()
        Me.ucCharts.BorderStyle = System.Windows.Forms.BorderStyle.None
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.btnFactSheet)
        Me.pnlMain.Controls.Add(Me.btnCopyLabel)
        Me.pnlMain.Controls.Add(Me.btnCaliberWeb)
        Me.pnlMain.Controls.Add(Me.btnChange)
        Me.pnlMain.Controls.Add(Me.pnlScroll)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(2, 2)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(482, 502)
        Me.pnlMain.TabIndex = 87
        '
        'btnFactSheet
        '
        Me.btnFactSheet.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnFactSheet.EditValue = CType(resources.GetObject("btnFactSheet.EditValue"), Object)
        Me.btnFactSheet.Location = New System.Drawing.Point(235, 15)
        Me.btnFactSheet.Name = "btnFactSheet"
        Me.btnFactSheet.Properties.AllowFocused = False
        Me.btnFactSheet.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnFactSheet.Properties.Appearance.Options.UseBackColor = True
        Me.btnFactSheet.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnFactSheet.Size = New System.Drawing.Size(20, 20)
        Me.btnFactSheet.TabIndex = 89
        Me.btnFactSheet.ToolTip = "View Client Fact Sheet"
        '
        'btnCopyLabel
        '
        Me.btnCopyLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopyLabel.EditValue = My.Resources.Resources.Copy_16x16
        Me.btnCopyLabel.Location = New System.Drawing.Point(450, 13)
        Me.btnCopyLabel.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.btnCopyLabel.Name = "btnCopyLabel"
        Me.btnCopyLabel.Properties.AllowFocused = False
        Me.btnCopyLabel.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnCopyLabel.Properties.Appearance.Options.UseBackColor = True
        Me.btnCopyLabel.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnCopyLabel.Size = New System.Drawing.Size(45, 42)
        Me.btnCopyLabel.TabIndex = 89
        Me.btnCopyLabel.ToolTip = "Copy to Clipboard"
        Me.btnCopyLabel.Visible = False
        '
        'pnlScroll
        '
        Me.pnlScroll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlScroll.Location = New System.Drawing.Point(11, 73)
        Me.pnlScroll.Name = "pnlScroll"
        Me.pnlScroll.Size = New System.Drawing.Size(10, 10)
        Me.pnlScroll.TabIndex = 89
        '
        'imageList1
        '
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.imageList1.Images.SetKeyName(0, "VSObject_Properties_Shortcut.bmp")
        Me.imageList1.Images.SetKeyName(1, "")
        Me.imageList1.Images.SetKeyName(2, "")
        Me.imageList1.Images.SetKeyName(3, "")
        Me.imageList1.Images.SetKeyName(4, "")
        Me.imageList1.Images.SetKeyName(5, "")
        Me.imageList1.Images.SetKeyName(6, "")
        Me.imageList1.Images.SetKeyName(7, "document.png")
        Me.imageList1.Images.SetKeyName(8, "People.bmp")
        '
        'dockman
        '
        Me.dockman.Form = Me
        Me.dockman.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
        '
        'pnlParent
        '
        Me.pnlParent.Controls.Add(Me.pnlMain)
        Me.pnlParent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlParent.Location = New System.Drawing.Point(0, 0)
        Me.pnlParent.Name = "pnlParent"
        Me.pnlParent.Size = New System.Drawing.Size(486, 506)
        Me.pnlParent.TabIndex = 88
        '
        'ucClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlParent)
        Me.Name = "ucClient"
        Me.Size = New System.Drawing.Size(486, 506)
        CType(Me.btnChange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCaliberWeb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.btnFactSheet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCopyLabel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlScroll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dockman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlParent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlParent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnChange As ControlsLib.DJButton
    Private WithEvents pnlMain As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCaliberWeb As ControlsLib.DJButton
    Friend WithEvents pnlScroll As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bwLoadToolboxes As System.ComponentModel.BackgroundWorker
    Friend WithEvents dockman As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents btnFactSheet As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents btnCopyLabel As DevExpress.XtraEditors.PictureEdit
    Private WithEvents pnlParent As DevExpress.XtraEditors.PanelControl
    Private WithEvents ucCharts As ucCharts

End Class
