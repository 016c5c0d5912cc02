<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucCompany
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
        Me.btnChange = New System.Windows.Forms.Button()
        Me.pnlMain = New DevExpress.XtraEditors.XtraScrollableControl()
        Me.pnlScroll = New DevExpress.XtraEditors.PanelControl()
        Me.pnlParent = New DevExpress.XtraEditors.PanelControl()
        Me.bwLoadToolboxes = New System.ComponentModel.BackgroundWorker()
        Me.dockman = New DevExpress.XtraBars.Docking.DockManager(Me.components)
        Me.pnlMain.SuspendLayout()
        CType(Me.pnlScroll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dockman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlParent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlParent.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnChange
        '
        Me.btnChange.Text = "Settings"
        Me.btnChange.ForeColor = System.Drawing.Color.Black
        Me.btnChange.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnChange.AutoSize = True
        Me.btnChange.Width = 98
        Me.btnChange.Height = 33
        Me.btnChange.Location = New System.Drawing.Point(615, 27)
        Me.btnChange.Margin = New System.Windows.Forms.Padding(0, 10, 10, 0)
        Me.btnChange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.pnlScroll)
        Me.pnlMain.Controls.Add(Me.btnChange)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.Location = New System.Drawing.Point(3, 3)
        Me.pnlMain.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(966, 967)
        Me.pnlMain.TabIndex = 87
        '
        'pnlScroll
        '
        Me.pnlScroll.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pnlScroll.Location = New System.Drawing.Point(11, 70)
        Me.pnlScroll.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.pnlScroll.Name = "pnlScroll"
        Me.pnlScroll.Size = New System.Drawing.Size(10, 10)
        Me.pnlScroll.TabIndex = 89
        '
        'pnlParent
        '
        Me.pnlParent.Controls.Add(Me.pnlMain)
        Me.pnlParent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlParent.Location = New System.Drawing.Point(0, 0)
        Me.pnlParent.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.pnlParent.Name = "pnlParent"
        Me.pnlParent.Size = New System.Drawing.Size(972, 973)
        Me.pnlParent.TabIndex = 88
        '
        'bwLoadToolboxes
        '
        '
        'dockman
        '
        Me.dockman.Form = Me
        Me.dockman.TopZIndexControls.AddRange(New String() {"DevExpress.XtraBars.BarDockControl", "DevExpress.XtraBars.StandaloneBarDockControl", "System.Windows.Forms.StatusBar", "System.Windows.Forms.MenuStrip", "System.Windows.Forms.StatusStrip", "DevExpress.XtraBars.Ribbon.RibbonStatusBar", "DevExpress.XtraBars.Ribbon.RibbonControl", "DevExpress.XtraBars.Navigation.OfficeNavigationBar", "DevExpress.XtraBars.Navigation.TileNavPane", "DevExpress.XtraBars.TabFormControl"})
        '
        'ucCompany
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.pnlParent)
        Me.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.Name = "ucCompany"
        Me.Size = New System.Drawing.Size(972, 973)
        Me.pnlMain.ResumeLayout(False)
        CType(Me.pnlScroll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dockman, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlParent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlParent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Private WithEvents pnlMain As DevExpress.XtraEditors.XtraScrollableControl
    Friend WithEvents pnlScroll As DevExpress.XtraEditors.PanelControl
    Friend WithEvents bwLoadToolboxes As System.ComponentModel.BackgroundWorker
    Friend WithEvents dockman As DevExpress.XtraBars.Docking.DockManager
    Private WithEvents pnlParent As DevExpress.XtraEditors.PanelControl
End Class
