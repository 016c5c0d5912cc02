<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucMgmtClient
    Inherits ucBaseDashboard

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
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnChange = New ControlsLib.DJButton()
        Me.bwLoadToolboxes = New System.ComponentModel.BackgroundWorker()
        Me.pnlMain = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.pnlScroll = New DevExpress.XtraEditors.PanelControl()
        Me.newdockman = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.pnlParent = New DevExpress.XtraEditors.PanelControl()
        CType(Me.btnChange, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.pnlScroll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.newdockman, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnChange.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnChange.Location = New System.Drawing.Point(11, 35)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(49, 17)
        Me.btnChange.TabIndex = 90
        Me.btnChange.Text = "BACK"
        Me.btnChange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChange.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnChange.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.ToolTip1.SetToolTip(Me.btnChange, "Back to Corporate Accounting")
        Me.btnChange.UseVisualStyleBackColor = False
        '
        'bwLoadToolboxes
        '
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.btnChange)
        Me.pnlMain.Controls.Add(Me.pnlScroll)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(2, 2)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(482, 502)
        Me.pnlMain.TabIndex = 87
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
        'ucMgmtClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlParent)
        Me.Name = "ucMgmtClient"
        Me.Size = New System.Drawing.Size(486, 506)
        CType(Me.btnChange, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.pnlScroll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.newdockman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlParent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlParent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Private WithEvents pnlMain As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents bwLoadToolboxes As System.ComponentModel.BackgroundWorker
    Friend WithEvents newdockman As DevExpress.XtraBars.Docking.DockManager
    Friend WithEvents pnlParent As DevExpress.XtraEditors.PanelControl
    Private WithEvents pnlScroll As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnChange As ControlsLib.DJButton
End Class
