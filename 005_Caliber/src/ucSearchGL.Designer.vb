<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucSearchGL
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucSearchGL))
        Me.pnlGL = New DevExpress.XtraEditors.PanelControl()
        Me.cboClients = New DevExpress.XtraEditors.LookUpEdit()
        Me.txtCredit = New DevExpress.XtraEditors.TextEdit()
        Me.pbGear = New DevExpress.XtraEditors.PictureEdit()
        Me.pbClear = New DevExpress.XtraEditors.PictureEdit()
        Me.lblRows = New DevExpress.XtraEditors.LabelControl()
        Me.lblLastName = New DevExpress.XtraEditors.LabelControl()
        Me.lblClient = New DevExpress.XtraEditors.LabelControl()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.switchClientStyle = New DevExpress.XtraEditors.ToggleSwitch()
        CType(Me.pnlGL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGL.SuspendLayout()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCredit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbGear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbClear.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.switchClientStyle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlGL
        '
        Me.pnlGL.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pnlGL.Appearance.Options.UseBackColor = True
        Me.pnlGL.Controls.Add(Me.switchClientStyle)
        Me.pnlGL.Controls.Add(Me.cboClients)
        Me.pnlGL.Controls.Add(Me.txtCredit)
        Me.pnlGL.Controls.Add(Me.pbGear)
        Me.pnlGL.Controls.Add(Me.pbClear)
        Me.pnlGL.Controls.Add(Me.lblRows)
        Me.pnlGL.Controls.Add(Me.lblLastName)
        Me.pnlGL.Controls.Add(Me.lblClient)
        Me.pnlGL.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlGL.Location = New System.Drawing.Point(0, 0)
        Me.pnlGL.Name = "pnlGL"
        Me.pnlGL.Size = New System.Drawing.Size(800, 73)
        Me.pnlGL.TabIndex = 7
        '
        'cboClients
        '
        Me.cboClients.EditValue = ""
        Me.cboClients.Location = New System.Drawing.Point(14, 47)
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboClients.Properties.DropDownRows = 10
        Me.cboClients.Properties.NullText = "[select a client]"
        Me.cboClients.Properties.PopupFilterMode = DevExpress.XtraEditors.PopupFilterMode.StartsWith
        Me.cboClients.Properties.SearchMode = DevExpress.XtraEditors.Controls.SearchMode.AutoComplete
        Me.cboClients.Properties.UseReadOnlyAppearance = False
        Me.cboClients.Size = New System.Drawing.Size(312, 20)
        Me.cboClients.TabIndex = 0
        '
        'txtCredit
        '
        Me.txtCredit.Location = New System.Drawing.Point(332, 47)
        Me.txtCredit.Name = "txtCredit"
        Me.txtCredit.Size = New System.Drawing.Size(312, 20)
        Me.txtCredit.TabIndex = 1
        Me.txtCredit.Tag = "AccountNumber|AccountName|Description"
        '
        'pbGear
        '
        Me.pbGear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbGear.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbGear.EditValue = CType(resources.GetObject("pbGear.EditValue"), Object)
        Me.pbGear.Location = New System.Drawing.Point(775, 3)
        Me.pbGear.Name = "pbGear"
        Me.pbGear.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbGear.Properties.Appearance.Options.UseBackColor = True
        Me.pbGear.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbGear.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbGear.Size = New System.Drawing.Size(20, 20)
        Me.pbGear.TabIndex = 3
        Me.pbGear.ToolTip = "Change configuration"
        Me.pbGear.Visible = False
        '
        'pbClear
        '
        Me.pbClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbClear.Cursor = System.Windows.Forms.Cursors.Default
        Me.pbClear.EditValue = CType(resources.GetObject("pbClear.EditValue"), Object)
        Me.pbClear.Location = New System.Drawing.Point(753, 3)
        Me.pbClear.Name = "pbClear"
        Me.pbClear.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.pbClear.Properties.Appearance.Options.UseBackColor = True
        Me.pbClear.Properties.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.pbClear.Properties.ShowCameraMenuItem = DevExpress.XtraEditors.Controls.CameraMenuItemVisibility.Auto
        Me.pbClear.Size = New System.Drawing.Size(20, 20)
        Me.pbClear.TabIndex = 2
        Me.pbClear.ToolTip = "Clear search parameters"
        '
        'lblRows
        '
        Me.lblRows.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRows.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblRows.Appearance.Options.UseBackColor = True
        Me.lblRows.Appearance.Options.UseTextOptions = True
        Me.lblRows.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.lblRows.Location = New System.Drawing.Point(708, 57)
        Me.lblRows.Name = "lblRows"
        Me.lblRows.Size = New System.Drawing.Size(46, 13)
        Me.lblRows.TabIndex = 104
        Me.lblRows.Text = "Rows = 0"
        '
        'lblLastName
        '
        Me.lblLastName.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.lblLastName.Appearance.Options.UseBackColor = True
        Me.lblLastName.Location = New System.Drawing.Point(329, 31)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(94, 13)
        Me.lblLastName.TabIndex = 5
        Me.lblLastName.Text = "Credit G/L Account:"
        '
        'lblClient
        '
        Me.lblClient.Location = New System.Drawing.Point(200, 28)
        Me.lblClient.Name = "lblClient"
        Me.lblClient.Size = New System.Drawing.Size(31, 13)
        Me.lblClient.TabIndex = 0
        Me.lblClient.Text = "Client:"
        Me.lblClient.Visible = False
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 73)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(800, 327)
        Me.gcMain.TabIndex = 0
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.Appearance.HideSelectionRow.BackColor = System.Drawing.SystemColors.ControlLight
        Me.gvMain.Appearance.HideSelectionRow.Options.UseBackColor = True
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowFixedGroups = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedRow = False
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.EnableAppearanceOddRow = True
        Me.gvMain.OptionsView.ShowDetailButtons = False
        Me.gvMain.OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
        Me.gvMain.OptionsView.ShowGroupExpandCollapseButtons = False
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'switchClientStyle
        '
        Me.switchClientStyle.Location = New System.Drawing.Point(14, 23)
        Me.switchClientStyle.Name = "switchClientStyle"
        Me.switchClientStyle.Properties.OffText = "Client Code:"
        Me.switchClientStyle.Properties.OnText = "Client Name:"
        Me.switchClientStyle.Size = New System.Drawing.Size(134, 24)
        Me.switchClientStyle.TabIndex = 105
        '
        'ucSearchGL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.gcMain)
        Me.Controls.Add(Me.pnlGL)
        Me.Name = "ucSearchGL"
        Me.Size = New System.Drawing.Size(800, 400)
        CType(Me.pnlGL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGL.ResumeLayout(False)
        Me.pnlGL.PerformLayout()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCredit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbGear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbClear.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.switchClientStyle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlGL As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lblClient As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblLastName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents lblRows As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents pbGear As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents pbClear As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents txtCredit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents cboClients As DevExpress.XtraEditors.LookUpEdit
    Friend WithEvents switchClientStyle As DevExpress.XtraEditors.ToggleSwitch

End Class
