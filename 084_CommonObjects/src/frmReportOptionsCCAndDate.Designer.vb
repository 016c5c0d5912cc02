<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportOptionsCCAndDate
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportOptionsCCAndDate))
        Me.dtpFrom = New ControlsLib.BMDatePicker()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.chkCC = New ControlsLib.TGCheckBox()
        Me.clbCostCenters = New DevExpress.XtraEditors.CheckedListBoxControl()
        Me.lblCostcenters = New System.Windows.Forms.Label()
        Me.cbUncheckAll = New ControlsLib.TGCheckBox()
        Me.cbCheckAll = New ControlsLib.TGCheckBox()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtpFrom
        '
        Me.dtpFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpFrom.Checked = False
        Me.dtpFrom.CustomFormat = "d"
        Me.dtpFrom.DisplayWhenDisabled = False
        Me.dtpFrom.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpFrom.Format = Nothing
        Me.dtpFrom.Location = New System.Drawing.Point(12, 29)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.OverrideParentEnabledCheck = False
        Me.dtpFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.NullText = " "
        Me.dtpFrom.ShowCheckBox = False
        Me.dtpFrom.Size = New System.Drawing.Size(281, 20)
        Me.dtpFrom.TabIndex = 0
        Me.dtpFrom.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Location = New System.Drawing.Point(12, 12)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(88, 13)
        Me.lblTop.TabIndex = 2
        Me.lblTop.Text = "Period End Date:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(291, 423)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOK.Location = New System.Drawing.Point(242, 423)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'chkCC
        '
        Me.chkCC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCC.AutoCheck = False
        Me.chkCC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCC.Location = New System.Drawing.Point(12, 407)
        Me.chkCC.Name = "chkCC"
        Me.chkCC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCC.Properties.Appearance.Options.UseBackColor = True
        Me.chkCC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkCC.Properties.Caption = "Page Break by Cost Center"
        Me.chkCC.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCC.Size = New System.Drawing.Size(165, 19)
        Me.chkCC.TabIndex = 4
        Me.chkCC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCC.UseVisualStyleBackColor = False
        '
        'clbCostCenters
        '
        Me.clbCostCenters.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.clbCostCenters.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbCostCenters.Location = New System.Drawing.Point(12, 83)
        Me.clbCostCenters.Name = "clbCostCenters"
        Me.clbCostCenters.Size = New System.Drawing.Size(337, 282)
        Me.clbCostCenters.TabIndex = 5
        '
        'lblCostcenters
        '
        Me.lblCostcenters.AutoSize = True
        Me.lblCostcenters.BackColor = System.Drawing.Color.Transparent
        Me.lblCostcenters.Location = New System.Drawing.Point(12, 67)
        Me.lblCostcenters.Name = "lblCostcenters"
        Me.lblCostcenters.Size = New System.Drawing.Size(74, 13)
        Me.lblCostcenters.TabIndex = 6
        Me.lblCostcenters.Text = "Cost Centers:"
        '
        'cbUncheckAll
        '
        Me.cbUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbUncheckAll.AutoCheck = False
        Me.cbUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbUncheckAll.Location = New System.Drawing.Point(261, 371)
        Me.cbUncheckAll.Name = "cbUncheckAll"
        Me.cbUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cbUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.cbUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.cbUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cbUncheckAll.Properties.Caption = "Uncheck All"
        Me.cbUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cbUncheckAll.Size = New System.Drawing.Size(88, 19)
        Me.cbUncheckAll.TabIndex = 7
        Me.cbUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbUncheckAll.UseVisualStyleBackColor = False
        '
        'cbCheckAll
        '
        Me.cbCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbCheckAll.AutoCheck = False
        Me.cbCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbCheckAll.EditValue = True
        Me.cbCheckAll.Location = New System.Drawing.Point(184, 371)
        Me.cbCheckAll.Name = "cbCheckAll"
        Me.cbCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cbCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.cbCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.cbCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cbCheckAll.Properties.Caption = "Check All"
        Me.cbCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cbCheckAll.Size = New System.Drawing.Size(71, 19)
        Me.cbCheckAll.TabIndex = 8
        Me.cbCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cbCheckAll.UseVisualStyleBackColor = False
        '
        'frmReportOptionsCCAndDate
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(361, 458)
        Me.Controls.Add(Me.cbCheckAll)
        Me.Controls.Add(Me.cbUncheckAll)
        Me.Controls.Add(Me.lblCostcenters)
        Me.Controls.Add(Me.clbCostCenters)
        Me.Controls.Add(Me.chkCC)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.dtpFrom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(321, 305)
        Me.Name = "frmReportOptionsCCAndDate"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dtpFrom As ControlsLib.BMDatePicker
    Friend WithEvents lblTop As Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents chkCC As ControlsLib.TGCheckBox
    Friend WithEvents clbCostCenters As DevExpress.XtraEditors.CheckedListBoxControl
    Friend WithEvents lblCostcenters As Label
    Friend WithEvents cbUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents cbCheckAll As ControlsLib.TGCheckBox
End Class
