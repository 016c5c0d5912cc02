<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucDivision
    Inherits Caliber.ucBaseDashboard

    'UserControl overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDivision))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlMain = New DevExpress.XtraEditors.PanelControl
        Me.btnChange = New ControlsLib.DJButton
        Me.btnCopyLabel = New DevExpress.XtraEditors.PictureEdit
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dockman = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.dockman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCopyLabel.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlMain
        '
        Me.pnlMain.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.pnlMain.Appearance.Options.UseBackColor = True
        Me.pnlMain.Controls.Add(Me.btnChange)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(440, 506)
        Me.pnlMain.TabIndex = 79
        Me.pnlMain.Controls.Add(Me.btnCopyLabel)
        '
        'btnChange
        '
        Me.btnChange.Appearance.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChange.Appearance.Options.UseFont = True
        Me.btnChange.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnChange.ImageKey = ""
        Me.btnChange.Location = New System.Drawing.Point(11, 71)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(49, 17)
        Me.btnChange.TabIndex = 3
        Me.btnChange.Text = "CHANGE"
        Me.btnChange.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnChange.UseVisualStyleBackColor = False
        '
        'btnCopyLabel
        '
        Me.btnCopyLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCopyLabel.EditValue = My.Resources.Resources.Copy_16x16
        Me.btnCopyLabel.Location = New System.Drawing.Point(460, 13)
        Me.btnCopyLabel.Margin = New System.Windows.Forms.Padding(6)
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
        Me.imageList1.Images.SetKeyName(7, "userAccounts.bmp")
        '
        'dockman
        '
        Me.dockman.Form = Me
        Me.dockman.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
        '
        'ucDivision
        '
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlMain)
        Me.Name = "ucDivision"
        Me.Size = New System.Drawing.Size(440, 506)
        CType(Me.btnCopyLabel.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.dockman, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlMain As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnChange As ControlsLib.DJButton
    Friend WithEvents dockman As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents btnCopyLabel As DevExpress.XtraEditors.PictureEdit

End Class
