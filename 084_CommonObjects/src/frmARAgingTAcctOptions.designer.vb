<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArAgingTAcctOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArAgingTAcctOptions))
        Me.lblEndDate = New System.Windows.Forms.Label()
        Me.dtpEndDate = New ControlsLib.BMDatePicker()
        Me.lblTAccts = New System.Windows.Forms.Label()
        Me.clbTAccts = New ControlsLib.TGCheckedListBox()
        Me.btnOkay = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkCounts = New ControlsLib.TGCheckBox()
        Me.chkShowPostingCodeSummary = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.cmbCostCenter = New ControlsLib.BMComboBox()
        Me.lblCostCenters = New System.Windows.Forms.Label()
        CType(Me.dtpEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEndDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEndDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbTAccts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOkay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPostingCodeSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPostingCodeSummary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.BackColor = System.Drawing.Color.Transparent
        Me.lblEndDate.Location = New System.Drawing.Point(12, 9)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(84, 13)
        Me.lblEndDate.TabIndex = 0
        Me.lblEndDate.Text = "Period End Date"
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpEndDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpEndDate.Checked = False
        Me.dtpEndDate.CustomFormat = "d"
        Me.dtpEndDate.DisplayWhenDisabled = False
        Me.dtpEndDate.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpEndDate.Format = Nothing
        Me.dtpEndDate.Location = New System.Drawing.Point(12, 25)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.OverrideParentEnabledCheck = False
        Me.dtpEndDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpEndDate.Properties.NullText = " "
        Me.dtpEndDate.ShowCheckBox = False
        Me.dtpEndDate.Size = New System.Drawing.Size(341, 20)
        Me.dtpEndDate.TabIndex = 1
        Me.dtpEndDate.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'lblTAccts
        '
        Me.lblTAccts.AutoSize = True
        Me.lblTAccts.BackColor = System.Drawing.Color.Transparent
        Me.lblTAccts.Location = New System.Drawing.Point(12, 57)
        Me.lblTAccts.Name = "lblTAccts"
        Me.lblTAccts.Size = New System.Drawing.Size(110, 13)
        Me.lblTAccts.TabIndex = 2
        Me.lblTAccts.Text = "Transaction Accounts"
        '
        'clbTAccts
        '
        Me.clbTAccts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbTAccts.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbTAccts.FormattingEnabled = False
        Me.clbTAccts.IntegralHeight = False
        Me.clbTAccts.Location = New System.Drawing.Point(12, 73)
        Me.clbTAccts.Name = "clbTAccts"
        Me.clbTAccts.Size = New System.Drawing.Size(341, 184)
        Me.clbTAccts.Sorted = False
        Me.clbTAccts.TabIndex = 3
        Me.clbTAccts.ThreeDCheckBoxes = False
        '
        'btnOkay
        '
        Me.btnOkay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOkay.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOkay.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOkay.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOkay.ImageKey = ""
        Me.btnOkay.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnOkay.Location = New System.Drawing.Point(246, 369)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.Size = New System.Drawing.Size(43, 23)
        Me.btnOkay.TabIndex = 4
        Me.btnOkay.Text = "OK"
        Me.btnOkay.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOkay.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOkay.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOkay.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(295, 369)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkCounts
        '
        Me.chkCounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCounts.AutoCheck = False
        Me.chkCounts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCounts.Location = New System.Drawing.Point(174, 310)
        Me.chkCounts.Name = "chkCounts"
        Me.chkCounts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCounts.Properties.Appearance.Options.UseBackColor = True
        Me.chkCounts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCounts.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCounts.Properties.AutoHeight = False
        Me.chkCounts.Properties.Caption = "Show Counts in Column Header"
        Me.chkCounts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCounts.Size = New System.Drawing.Size(176, 19)
        Me.chkCounts.TabIndex = 6
        Me.chkCounts.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCounts.UseVisualStyleBackColor = False
        '
        'chkShowPostingCodeSummary
        '
        Me.chkShowPostingCodeSummary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowPostingCodeSummary.AutoCheck = False
        Me.chkShowPostingCodeSummary.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowPostingCodeSummary.Location = New System.Drawing.Point(174, 335)
        Me.chkShowPostingCodeSummary.Name = "chkShowPostingCodeSummary"
        Me.chkShowPostingCodeSummary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowPostingCodeSummary.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowPostingCodeSummary.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowPostingCodeSummary.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowPostingCodeSummary.Properties.AutoHeight = False
        Me.chkShowPostingCodeSummary.Properties.Caption = "Show Posting Code Summary"
        Me.chkShowPostingCodeSummary.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowPostingCodeSummary.Size = New System.Drawing.Size(176, 19)
        Me.chkShowPostingCodeSummary.TabIndex = 11
        Me.chkShowPostingCodeSummary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowPostingCodeSummary.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(12, 310)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheckAll.Properties.AutoHeight = False
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAll.TabIndex = 12
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(12, 326)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAll.Properties.AutoHeight = False
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 13
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'cmbCostCenter
        '
        Me.cmbCostCenter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbCostCenter.AutoCompleteCustomSource = CType(resources.GetObject("cmbCostCenter.AutoCompleteCustomSource"), Object)
        Me.cmbCostCenter.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbCostCenter.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbCostCenter.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbCostCenter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cmbCostCenter.DropDownWidth = 0
        Me.cmbCostCenter.DroppedDown = False
        Me.cmbCostCenter.FormattingEnabled = False
        Me.cmbCostCenter.Location = New System.Drawing.Point(15, 276)
        Me.cmbCostCenter.MaxDropDownItems = 7
        Me.cmbCostCenter.Name = "cmbCostCenter"
        Me.cmbCostCenter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCostCenter.Size = New System.Drawing.Size(281, 20)
        Me.cmbCostCenter.Sorted = False
        Me.cmbCostCenter.TabIndex = 64
        '
        'lblCostCenters
        '
        Me.lblCostCenters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCostCenters.AutoSize = True
        Me.lblCostCenters.BackColor = System.Drawing.Color.Transparent
        Me.lblCostCenters.Location = New System.Drawing.Point(12, 260)
        Me.lblCostCenters.Name = "lblCostCenters"
        Me.lblCostCenters.Size = New System.Drawing.Size(69, 13)
        Me.lblCostCenters.TabIndex = 63
        Me.lblCostCenters.Text = "Cost Center:"
        '
        'frmArAgingTAcctOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(365, 397)
        Me.Controls.Add(Me.cmbCostCenter)
        Me.Controls.Add(Me.lblCostCenters)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.chkShowPostingCodeSummary)
        Me.Controls.Add(Me.chkCounts)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.clbTAccts)
        Me.Controls.Add(Me.lblTAccts)
        Me.Controls.Add(Me.dtpEndDate)
        Me.Controls.Add(Me.lblEndDate)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(370, 250)
        Me.Name = "frmArAgingTAcctOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Report Options"
        CType(Me.dtpEndDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEndDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbTAccts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOkay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCounts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPostingCodeSummary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPostingCodeSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents dtpEndDate As ControlsLib.BMDatePicker
    Friend WithEvents lblTAccts As System.Windows.Forms.Label
    Friend WithEvents clbTAccts As ControlsLib.TGCheckedListBox
    Friend WithEvents btnOkay As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkCounts As ControlsLib.TGCheckBox
    Friend WithEvents chkShowPostingCodeSummary As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents cmbCostCenter As ControlsLib.BMComboBox
    Friend WithEvents lblCostCenters As System.Windows.Forms.Label
End Class
