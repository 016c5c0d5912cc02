<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucAcct
    Inherits Caliber.ucBaseDashboard

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucAcct))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnChange = New ControlsLib.DJButton()
        Me.btnDetails = New ControlsLib.DJButton()
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.bwLoadToolboxes = New System.ComponentModel.BackgroundWorker()
        Me.pnlMain = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.btnFactSheet = New DevExpress.XtraEditors.PictureEdit()
        Me.btnCopyLabel = New DevExpress.XtraEditors.PictureEdit()
        Me.pnlScroll = New DevExpress.XtraEditors.PanelControl()
        Me.newdockman = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.pnlParent = New DevExpress.XtraEditors.PanelControl()
        CType(Me.btnChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.btnFactSheet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlScroll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.newdockman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlParent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlParent.SuspendLayout()
        CType(Me.btnCopyLabel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnChange.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnChange.Location = New System.Drawing.Point(11, 35)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(49, 17)
        Me.btnChange.TabIndex = 88
        Me.btnChange.Text = "CHANGE"
        Me.btnChange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChange.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChange.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnChange.UseVisualStyleBackColor = False
        '
        'btnDetails
        '
        Me.btnDetails.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDetails.Appearance.Options.UseFont = True
        Me.btnDetails.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDetails.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDetails.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDetails.ImageKey = ""
        Me.btnDetails.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnDetails.Location = New System.Drawing.Point(66, 35)
        Me.btnDetails.Name = "btnDetails"
        Me.btnDetails.Size = New System.Drawing.Size(49, 17)
        Me.btnDetails.TabIndex = 90
        Me.btnDetails.Text = "DETAILS"
        Me.btnDetails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDetails.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDetails.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDetails.UseVisualStyleBackColor = False
        '
        'imageList1
        '
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.imageList1.Images.SetKeyName(0, "")
        Me.imageList1.Images.SetKeyName(1, "")
        Me.imageList1.Images.SetKeyName(2, "")
        Me.imageList1.Images.SetKeyName(3, "")
        Me.imageList1.Images.SetKeyName(4, "")
        Me.imageList1.Images.SetKeyName(5, "")
        Me.imageList1.Images.SetKeyName(6, "document.png")
        Me.imageList1.Images.SetKeyName(7, "People.bmp")
        '
        'bwLoadToolboxes
        '
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.btnFactSheet)
        Me.pnlMain.Controls.Add(Me.btnDetails)
        Me.pnlMain.Controls.Add(Me.btnChange)
        Me.pnlMain.Controls.Add(Me.pnlScroll)
        Me.pnlMain.Controls.Add(Me.btnCopyLabel)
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
        Me.btnFactSheet.Location = New System.Drawing.Point(268, 6)
        Me.btnFactSheet.Name = "btnFactSheet"
        Me.btnFactSheet.Properties.AllowFocused = False
        Me.btnFactSheet.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.btnFactSheet.Properties.Appearance.Options.UseBackColor = True
        Me.btnFactSheet.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.btnFactSheet.Size = New System.Drawing.Size(20, 20)
        Me.btnFactSheet.TabIndex = 91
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
        'newdockman
        '
        Me.newdockman.Form = Me
        Me.newdockman.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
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
        'ucAcct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlParent)
        Me.Name = "ucAcct"
        Me.Size = New System.Drawing.Size(486, 506)
        CType(Me.btnChange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.btnFactSheet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlScroll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.newdockman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlParent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlParent.ResumeLayout(False)
        CType(Me.btnCopyLabel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnChange As ControlsLib.DJButton
    Private WithEvents pnlMain As DevExpress.XtraEditors.XtraScrollableControl
    Private WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnDetails As ControlsLib.DJButton
    Friend WithEvents bwLoadToolboxes As System.ComponentModel.BackgroundWorker
    Friend WithEvents newdockman As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents btnFactSheet As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pnlParent As DevExpress.XtraEditors.PanelControl
    Private WithEvents pnlScroll As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCopyLabel As DevExpress.XtraEditors.PictureEdit
End Class
