<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportOptionsCCSingle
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportOptionsCCSingle))
        Me.dtpFrom = New ControlsLib.BMDatePicker()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.chkShowCounts = New ControlsLib.TGCheckBox()
        Me.cmbCostCenter = New ControlsLib.BMComboBox()
        Me.lblCostCenters = New System.Windows.Forms.Label()
        Me.cbShowPostingCodeSummary = New ControlsLib.TGCheckBox()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowCounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowCounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbShowPostingCodeSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbShowPostingCodeSummary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.lblTop.Size = New System.Drawing.Size(90, 13)
        Me.lblTop.TabIndex = 2
        Me.lblTop.Text = "Period Start Date"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(235, 162)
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
        Me.btnOK.Location = New System.Drawing.Point(186, 162)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'chkShowCounts
        '
        Me.chkShowCounts.AutoCheck = False
        Me.chkShowCounts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowCounts.Location = New System.Drawing.Point(15, 117)
        Me.chkShowCounts.Name = "chkShowCounts"
        Me.chkShowCounts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCounts.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowCounts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowCounts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkShowCounts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowCounts.Properties.AutoHeight = False
        Me.chkShowCounts.Properties.Caption = "Show counts in column header"
        Me.chkShowCounts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowCounts.Size = New System.Drawing.Size(168, 19)
        Me.chkShowCounts.TabIndex = 60
        Me.chkShowCounts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowCounts.UseVisualStyleBackColor = False
        '
        'cmbCostCenter
        '
        Me.cmbCostCenter.AutoCompleteCustomSource = CType(resources.GetObject("cmbCostCenter.AutoCompleteCustomSource"), Object)
        Me.cmbCostCenter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbCostCenter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbCostCenter.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbCostCenter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbCostCenter.DropDownWidth = 0
        Me.cmbCostCenter.DroppedDown = False
        Me.cmbCostCenter.FormattingEnabled = False
        Me.cmbCostCenter.Location = New System.Drawing.Point(12, 76)
        Me.cmbCostCenter.MaxDropDownItems = 7
        Me.cmbCostCenter.Name = "cmbCostCenter"
        Me.cmbCostCenter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCostCenter.Size = New System.Drawing.Size(281, 20)
        Me.cmbCostCenter.Sorted = False
        Me.cmbCostCenter.TabIndex = 62
        '
        'lblCostCenters
        '
        Me.lblCostCenters.AutoSize = True
        Me.lblCostCenters.BackColor = System.Drawing.Color.Transparent
        Me.lblCostCenters.Location = New System.Drawing.Point(9, 60)
        Me.lblCostCenters.Name = "lblCostCenters"
        Me.lblCostCenters.Size = New System.Drawing.Size(69, 13)
        Me.lblCostCenters.TabIndex = 61
        Me.lblCostCenters.Text = "Cost Center:"
        '
        'cbShowPostingCodeSummary
        '
        Me.cbShowPostingCodeSummary.AutoCheck = False
        Me.cbShowPostingCodeSummary.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbShowPostingCodeSummary.Location = New System.Drawing.Point(15, 137)
        Me.cbShowPostingCodeSummary.Name = "cbShowPostingCodeSummary"
        Me.cbShowPostingCodeSummary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.cbShowPostingCodeSummary.Properties.Appearance.Options.UseBackColor = True
        Me.cbShowPostingCodeSummary.Properties.Appearance.Options.UseTextOptions = True
        Me.cbShowPostingCodeSummary.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.cbShowPostingCodeSummary.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.cbShowPostingCodeSummary.Properties.AutoHeight = False
        Me.cbShowPostingCodeSummary.Properties.Caption = "Show Posting Code Summary"
        Me.cbShowPostingCodeSummary.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.cbShowPostingCodeSummary.Size = New System.Drawing.Size(168, 19)
        Me.cbShowPostingCodeSummary.TabIndex = 63
        Me.cbShowPostingCodeSummary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cbShowPostingCodeSummary.UseVisualStyleBackColor = False
        '
        'frmReportOptionsCCSingle
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(305, 197)
        Me.Controls.Add(Me.cbShowPostingCodeSummary)
        Me.Controls.Add(Me.cmbCostCenter)
        Me.Controls.Add(Me.lblCostCenters)
        Me.Controls.Add(Me.chkShowCounts)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.dtpFrom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReportOptionsCCSingle"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowCounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowCounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbShowPostingCodeSummary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbShowPostingCodeSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpFrom As ControlsLib.BMDatePicker
    Friend WithEvents lblTop As Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents chkShowCounts As ControlsLib.TGCheckBox
    Friend WithEvents cmbCostCenter As ControlsLib.BMComboBox
    Friend WithEvents lblCostCenters As Label
    Friend WithEvents cbShowPostingCodeSummary As ControlsLib.TGCheckBox
End Class
