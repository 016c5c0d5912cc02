<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmDelinquencyFilter
    Inherits DevExpress.XtraEditors.XtraForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquencyFilter))
        Me.clbStages = New ControlsLib.TGCheckedListBox()
        Me.chkClosed = New ControlsLib.TGCheckBox()
        Me.chkOpen = New ControlsLib.TGCheckBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.lblInspectors = New System.Windows.Forms.Label()
        Me.cboDelinquencyProcess = New ControlsLib.BMComboBox()
        Me.lblDelProcess = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.lblReload = New System.Windows.Forms.Label()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmbVendors = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        CType(Me.clbStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClosed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClosed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDelinquencyProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDelinquencyProcess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVendors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbVendors.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'clbStages
        '
        Me.clbStages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.clbStages.CheckOnClick = True
        Me.clbStages.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbStages.FormattingEnabled = False
        Me.clbStages.IntegralHeight = False
        Me.clbStages.Location = New System.Drawing.Point(13, 141)
        Me.clbStages.Name = "clbStages"
        Me.clbStages.Size = New System.Drawing.Size(617, 244)
        Me.clbStages.Sorted = False
        Me.clbStages.TabIndex = 17
        Me.clbStages.ThreeDCheckBoxes = False
        '
        'chkClosed
        '
        Me.chkClosed.AutoCheck = False
        Me.chkClosed.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClosed.Location = New System.Drawing.Point(31, 51)
        Me.chkClosed.Name = "chkClosed"
        Me.chkClosed.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkClosed.Properties.Appearance.Options.UseBackColor = True
        Me.chkClosed.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClosed.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkClosed.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkClosed.Properties.AutoHeight = False
        Me.chkClosed.Properties.Caption = "Closed Delinquencies"
        Me.chkClosed.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClosed.Size = New System.Drawing.Size(128, 19)
        Me.chkClosed.TabIndex = 16
        Me.chkClosed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClosed.UseVisualStyleBackColor = False
        '
        'chkOpen
        '
        Me.chkOpen.AutoCheck = False
        Me.chkOpen.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.EditValue = True
        Me.chkOpen.Location = New System.Drawing.Point(31, 28)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkOpen.Properties.Appearance.Options.UseBackColor = True
        Me.chkOpen.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOpen.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkOpen.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkOpen.Properties.AutoHeight = False
        Me.chkOpen.Properties.Caption = "Open Delinquencies"
        Me.chkOpen.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOpen.Size = New System.Drawing.Size(122, 19)
        Me.chkOpen.TabIndex = 15
        Me.chkOpen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.UseVisualStyleBackColor = False
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Location = New System.Drawing.Point(12, 124)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(100, 13)
        Me.lblCategory.TabIndex = 14
        Me.lblCategory.Text = "Delinquency Stage:"
        '
        'lblInspectors
        '
        Me.lblInspectors.AutoSize = True
        Me.lblInspectors.BackColor = System.Drawing.Color.Transparent
        Me.lblInspectors.Location = New System.Drawing.Point(12, 9)
        Me.lblInspectors.Name = "lblInspectors"
        Me.lblInspectors.Size = New System.Drawing.Size(81, 13)
        Me.lblInspectors.TabIndex = 13
        Me.lblInspectors.Text = "Primary Status:"
        '
        'cboDelinquencyProcess
        '
        Me.cboDelinquencyProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cboDelinquencyProcess.AutoCompleteCustomSource = CType(resources.GetObject("cboDelinquencyProcess.AutoCompleteCustomSource"), Object)
        Me.cboDelinquencyProcess.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDelinquencyProcess.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboDelinquencyProcess.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboDelinquencyProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelinquencyProcess.DropDownWidth = 0
        Me.cboDelinquencyProcess.DroppedDown = False
        Me.cboDelinquencyProcess.FormattingEnabled = False
        Me.cboDelinquencyProcess.Location = New System.Drawing.Point(13, 91)
        Me.cboDelinquencyProcess.MaxDropDownItems = 7
        Me.cboDelinquencyProcess.Name = "cboDelinquencyProcess"
        Me.cboDelinquencyProcess.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDelinquencyProcess.Size = New System.Drawing.Size(617, 20)
        Me.cboDelinquencyProcess.Sorted = False
        Me.cboDelinquencyProcess.TabIndex = 11
        '
        'lblDelProcess
        '
        Me.lblDelProcess.AutoSize = True
        Me.lblDelProcess.BackColor = System.Drawing.Color.Transparent
        Me.lblDelProcess.Location = New System.Drawing.Point(12, 75)
        Me.lblDelProcess.Name = "lblDelProcess"
        Me.lblDelProcess.Size = New System.Drawing.Size(109, 13)
        Me.lblDelProcess.TabIndex = 12
        Me.lblDelProcess.Text = "Delinquency Process:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(555, 501)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 39
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(474, 501)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 38
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'lblReload
        '
        Me.lblReload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblReload.AutoSize = True
        Me.lblReload.BackColor = System.Drawing.Color.Transparent
        Me.lblReload.ForeColor = System.Drawing.Color.Black
        Me.lblReload.Location = New System.Drawing.Point(10, 506)
        Me.lblReload.Name = "lblReload"
        Me.lblReload.Size = New System.Drawing.Size(144, 13)
        Me.lblReload.TabIndex = 49
        Me.lblReload.Text = "*** RELOAD REQUIRED ***"
        Me.lblReload.Visible = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'cmbVendors
        '
        Me.cmbVendors.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbVendors.AutoCompleteCustomSource = CType(resources.GetObject("cmbVendors.AutoCompleteCustomSource"), Object)
        Me.cmbVendors.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbVendors.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbVendors.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbVendors.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVendors.DropDownWidth = 0
        Me.cmbVendors.DroppedDown = False
        Me.cmbVendors.FormattingEnabled = False
        Me.cmbVendors.Location = New System.Drawing.Point(13, 430)
        Me.cmbVendors.MaxDropDownItems = 7
        Me.cmbVendors.Name = "cmbVendors"
        Me.cmbVendors.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbVendors.Size = New System.Drawing.Size(617, 20)
        Me.cmbVendors.Sorted = False
        Me.cmbVendors.TabIndex = 79
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 414)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 80
        Me.Label1.Text = "Assigned Vendor:"
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.AutoSizeInLayoutControl = True
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(13, 475)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAll.Properties.AutoHeight = False
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 82
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.AutoSizeInLayoutControl = True
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(13, 459)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheckAll.Properties.AutoHeight = False
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAll.TabIndex = 81
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'frmDelinquencyFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(642, 536)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.cmbVendors)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblReload)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.clbStages)
        Me.Controls.Add(Me.chkClosed)
        Me.Controls.Add(Me.chkOpen)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.lblInspectors)
        Me.Controls.Add(Me.cboDelinquencyProcess)
        Me.Controls.Add(Me.lblDelProcess)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDelinquencyFilter"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Delinquency Filter"
        CType(Me.clbStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClosed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClosed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDelinquencyProcess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDelinquencyProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVendors.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbVendors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents clbStages As ControlsLib.TGCheckedListBox
    Private WithEvents chkClosed As ControlsLib.TGCheckBox
    Private WithEvents chkOpen As ControlsLib.TGCheckBox
    Private WithEvents lblCategory As System.Windows.Forms.Label
    Private WithEvents lblInspectors As System.Windows.Forms.Label
    Private WithEvents cboDelinquencyProcess As ControlsLib.BMComboBox
    Private WithEvents lblDelProcess As System.Windows.Forms.Label
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents lblReload As Windows.Forms.Label
    Private WithEvents ImageList2 As Windows.Forms.ImageList
    Private WithEvents cmbVendors As ControlsLib.BMComboBox
    Private WithEvents Label1 As Windows.Forms.Label
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
End Class
