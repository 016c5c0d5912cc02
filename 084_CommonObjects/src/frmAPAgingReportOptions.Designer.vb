<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAPAgingReportOptions : Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAPAgingReportOptions))
        Me.dtpTo = New ControlsLib.BMDatePicker()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.cmbDateTypes = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlCostCenter = New System.Windows.Forms.Panel()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkPageBreak = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.clbCostCenters = New ControlsLib.TGCheckedListBox()
        Me.chkCostCenters = New ControlsLib.TGCheckBox()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDateTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDateTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCostCenter.SuspendLayout()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreak.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCostCenters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCostCenters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtpTo
        '
        Me.dtpTo.Checked = False
        Me.dtpTo.CustomFormat = "d"
        Me.dtpTo.Format = Nothing
        Me.dtpTo.Location = New System.Drawing.Point(12, 26)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTo.ShowCheckBox = False
        Me.dtpTo.Size = New System.Drawing.Size(225, 20)
        Me.dtpTo.TabIndex = 0
        '
        'lblBottom
        '
        Me.lblBottom.AutoSize = True
        Me.lblBottom.BackColor = System.Drawing.Color.Transparent
        Me.lblBottom.Location = New System.Drawing.Point(9, 9)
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
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(287, 336)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.btnOK.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnOK.Location = New System.Drawing.Point(238, 336)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'cmbDateTypes
        '
        Me.cmbDateTypes.AutoCompleteCustomSource = resources.GetObject("cmbDateTypes.AutoCompleteCustomSource")
        Me.cmbDateTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbDateTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbDateTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbDateTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDateTypes.DropDownWidth = 0
        Me.cmbDateTypes.DroppedDown = False
        Me.cmbDateTypes.FormattingEnabled = False
        Me.cmbDateTypes.Location = New System.Drawing.Point(12, 69)
        Me.cmbDateTypes.MaxDropDownItems = 10
        Me.cmbDateTypes.Name = "cmbDateTypes"
        Me.cmbDateTypes.Size = New System.Drawing.Size(333, 20)
        Me.cmbDateTypes.Sorted = False
        Me.cmbDateTypes.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Date Type"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'pnlCostCenter
        '
        Me.pnlCostCenter.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCostCenter.BackColor = System.Drawing.Color.Transparent
        Me.pnlCostCenter.Controls.Add(Me.chkUncheckAll)
        Me.pnlCostCenter.Controls.Add(Me.chkPageBreak)
        Me.pnlCostCenter.Controls.Add(Me.chkCheckAll)
        Me.pnlCostCenter.Controls.Add(Me.clbCostCenters)
        Me.pnlCostCenter.Enabled = False
        Me.pnlCostCenter.Location = New System.Drawing.Point(12, 126)
        Me.pnlCostCenter.Name = "pnlCostCenter"
        Me.pnlCostCenter.Size = New System.Drawing.Size(333, 204)
        Me.pnlCostCenter.TabIndex = 6
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(3, 172)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 73
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkPageBreak
        '
        Me.chkPageBreak.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkPageBreak.AutoCheck = False
        Me.chkPageBreak.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreak.Location = New System.Drawing.Point(169, 156)
        Me.chkPageBreak.Name = "chkPageBreak"
        Me.chkPageBreak.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPageBreak.Properties.Appearance.Options.UseBackColor = True
        Me.chkPageBreak.Properties.Caption = "Page Break by Cost Center"
        Me.chkPageBreak.Size = New System.Drawing.Size(161, 19)
        Me.chkPageBreak.TabIndex = 77
        Me.chkPageBreak.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreak.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(3, 156)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAll.TabIndex = 72
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'clbCostCenters
        '
        Me.clbCostCenters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbCostCenters.CheckOnClick = True
        Me.clbCostCenters.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbCostCenters.FormattingEnabled = False
        Me.clbCostCenters.Location = New System.Drawing.Point(0, 2)
        Me.clbCostCenters.Name = "clbCostCenters"
        Me.clbCostCenters.Size = New System.Drawing.Size(333, 148)
        Me.clbCostCenters.TabIndex = 72
        '
        'chkCostCenters
        '
        Me.chkCostCenters.AutoCheck = False
        Me.chkCostCenters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCostCenters.Location = New System.Drawing.Point(12, 103)
        Me.chkCostCenters.Name = "chkCostCenters"
        Me.chkCostCenters.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCostCenters.Properties.Appearance.Options.UseBackColor = True
        Me.chkCostCenters.Properties.Caption = "Split by Cost Centers"
        Me.chkCostCenters.Size = New System.Drawing.Size(132, 19)
        Me.chkCostCenters.TabIndex = 71
        Me.chkCostCenters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCostCenters.UseVisualStyleBackColor = False
        '
        'frmAPAgingReportOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(355, 368)
        Me.Controls.Add(Me.pnlCostCenter)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbDateTypes)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkCostCenters)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblBottom)
        Me.Controls.Add(Me.dtpTo)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAPAgingReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDateTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDateTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCostCenter.ResumeLayout(False)
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreak.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCostCenters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCostCenters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpTo As ControlsLib.BMDatePicker
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents cmbDateTypes As ControlsLib.BMComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents pnlCostCenter As System.Windows.Forms.Panel
    Friend WithEvents clbCostCenters As ControlsLib.TGCheckedListBox
    Public WithEvents chkCostCenters As ControlsLib.TGCheckBox
    Public WithEvents chkPageBreak As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
End Class
