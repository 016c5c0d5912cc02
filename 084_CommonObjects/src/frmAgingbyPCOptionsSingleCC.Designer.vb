<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgingbyPCOptionsSingleCC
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgingbyPCOptionsSingleCC))
        Me.dtpTo = New ControlsLib.BMDatePicker()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.clbPostingCodes = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkShowCounts = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowPostingCodeSummary = New DevExpress.XtraEditors.CheckEdit()
        Me.chkCheckAll = New DevExpress.XtraEditors.CheckEdit()
        Me.chkUncheckAll = New DevExpress.XtraEditors.CheckEdit()
        Me.cmbCostCenter = New ControlsLib.BMComboBox()
        Me.lblCostCenters = New System.Windows.Forms.Label()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbPostingCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowCounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPostingCodeSummary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtpTo
        '
        Me.dtpTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpTo.Checked = False
        Me.dtpTo.CustomFormat = "d"
        Me.dtpTo.DisplayWhenDisabled = False
        Me.dtpTo.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpTo.Format = Nothing
        Me.dtpTo.Location = New System.Drawing.Point(12, 27)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.OverrideParentEnabledCheck = False
        Me.dtpTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTo.Properties.NullText = " "
        Me.dtpTo.ShowCheckBox = False
        Me.dtpTo.Size = New System.Drawing.Size(225, 20)
        Me.dtpTo.TabIndex = 1
        Me.dtpTo.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'lblBottom
        '
        Me.lblBottom.AutoSize = True
        Me.lblBottom.BackColor = System.Drawing.Color.Transparent
        Me.lblBottom.Location = New System.Drawing.Point(9, 11)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(84, 13)
        Me.lblBottom.TabIndex = 3
        Me.lblBottom.Text = "Period End Date"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(376, 351)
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
        Me.btnOK.Location = New System.Drawing.Point(327, 351)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'clbPostingCodes
        '
        Me.clbPostingCodes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbPostingCodes.CheckOnClick = True
        Me.clbPostingCodes.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbPostingCodes.FormattingEnabled = False
        Me.clbPostingCodes.IntegralHeight = False
        Me.clbPostingCodes.Location = New System.Drawing.Point(12, 85)
        Me.clbPostingCodes.Name = "clbPostingCodes"
        Me.clbPostingCodes.Size = New System.Drawing.Size(419, 175)
        Me.clbPostingCodes.Sorted = False
        Me.clbPostingCodes.TabIndex = 4
        Me.clbPostingCodes.ThreeDCheckBoxes = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 68)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(177, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Show Only Selected Posting Codes:"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'chkShowCounts
        '
        Me.chkShowCounts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowCounts.AutoSizeInLayoutControl = True
        Me.chkShowCounts.Location = New System.Drawing.Point(153, 311)
        Me.chkShowCounts.Name = "chkShowCounts"
        Me.chkShowCounts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCounts.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowCounts.Properties.Caption = "Show counts in column header"
        Me.chkShowCounts.Size = New System.Drawing.Size(167, 19)
        Me.chkShowCounts.TabIndex = 59
        '
        'chkShowPostingCodeSummary
        '
        Me.chkShowPostingCodeSummary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowPostingCodeSummary.Location = New System.Drawing.Point(13, 367)
        Me.chkShowPostingCodeSummary.Name = "chkShowPostingCodeSummary"
        Me.chkShowPostingCodeSummary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowPostingCodeSummary.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowPostingCodeSummary.Properties.Caption = "Show Posting Code Summary"
        Me.chkShowPostingCodeSummary.Size = New System.Drawing.Size(165, 19)
        Me.chkShowPostingCodeSummary.TabIndex = 61
        Me.chkShowPostingCodeSummary.Visible = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoSizeInLayoutControl = True
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(13, 311)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Size = New System.Drawing.Size(82, 19)
        Me.chkCheckAll.TabIndex = 62
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoSizeInLayoutControl = True
        Me.chkUncheckAll.Location = New System.Drawing.Point(13, 331)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(82, 19)
        Me.chkUncheckAll.TabIndex = 63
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
        Me.cmbCostCenter.Location = New System.Drawing.Point(13, 285)
        Me.cmbCostCenter.MaxDropDownItems = 7
        Me.cmbCostCenter.Name = "cmbCostCenter"
        Me.cmbCostCenter.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCostCenter.Size = New System.Drawing.Size(281, 20)
        Me.cmbCostCenter.Sorted = False
        Me.cmbCostCenter.TabIndex = 66
        '
        'lblCostCenters
        '
        Me.lblCostCenters.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCostCenters.AutoSize = True
        Me.lblCostCenters.BackColor = System.Drawing.Color.Transparent
        Me.lblCostCenters.Location = New System.Drawing.Point(10, 269)
        Me.lblCostCenters.Name = "lblCostCenters"
        Me.lblCostCenters.Size = New System.Drawing.Size(69, 13)
        Me.lblCostCenters.TabIndex = 65
        Me.lblCostCenters.Text = "Cost Center:"
        '
        'frmAgingbyPCOptionsSingleCC
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(446, 386)
        Me.Controls.Add(Me.cmbCostCenter)
        Me.Controls.Add(Me.lblCostCenters)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.chkShowPostingCodeSummary)
        Me.Controls.Add(Me.chkShowCounts)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.clbPostingCodes)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblBottom)
        Me.Controls.Add(Me.dtpTo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(390, 316)
        Me.Name = "frmAgingbyPCOptionsSingleCC"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbPostingCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowCounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPostingCodeSummary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCostCenter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dtpTo As ControlsLib.BMDatePicker
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents clbPostingCodes As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents chkShowCounts As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowPostingCodeSummary As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCheckAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkUncheckAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cmbCostCenter As ControlsLib.BMComboBox
    Friend WithEvents lblCostCenters As Label
End Class
