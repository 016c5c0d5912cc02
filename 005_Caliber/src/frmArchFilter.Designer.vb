<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchFilter))
        Me.chkRejected = New ControlsLib.TGCheckBox()
        Me.clbStages = New ControlsLib.TGCheckedListBox()
        Me.chkApproved = New ControlsLib.TGCheckBox()
        Me.chkOpen = New ControlsLib.TGCheckBox()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.lblInspectors = New System.Windows.Forms.Label()
        Me.cboArchitecturalProcess = New ControlsLib.BMComboBox()
        Me.lblDelProcess = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.lblReload = New System.Windows.Forms.Label()
        CType(Me.chkRejected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRejected.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkApproved.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboArchitecturalProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboArchitecturalProcess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkRejected
        '
        Me.chkRejected.AutoCheck = False
        Me.chkRejected.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRejected.Location = New System.Drawing.Point(31, 74)
        Me.chkRejected.Name = "chkRejected"
        Me.chkRejected.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkRejected.Properties.Appearance.Options.UseBackColor = True
        Me.chkRejected.Properties.Appearance.Options.UseTextOptions = True
        Me.chkRejected.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkRejected.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkRejected.Properties.AutoHeight = False
        Me.chkRejected.Properties.Caption = "Rejected Architectural"
        Me.chkRejected.Size = New System.Drawing.Size(131, 19)
        Me.chkRejected.TabIndex = 18
        Me.chkRejected.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRejected.UseVisualStyleBackColor = False
        '
        'clbStages
        '
        Me.clbStages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clbStages.CheckOnClick = True
        Me.clbStages.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbStages.FormattingEnabled = False
        Me.clbStages.IntegralHeight = False
        Me.clbStages.Location = New System.Drawing.Point(13, 171)
        Me.clbStages.Name = "clbStages"
        Me.clbStages.Size = New System.Drawing.Size(346, 148)
        Me.clbStages.Sorted = False
        Me.clbStages.TabIndex = 17
        Me.clbStages.ThreeDCheckBoxes = False
        '
        'chkApproved
        '
        Me.chkApproved.AutoCheck = False
        Me.chkApproved.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproved.Location = New System.Drawing.Point(31, 51)
        Me.chkApproved.Name = "chkApproved"
        Me.chkApproved.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkApproved.Properties.Appearance.Options.UseBackColor = True
        Me.chkApproved.Properties.Appearance.Options.UseTextOptions = True
        Me.chkApproved.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkApproved.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkApproved.Properties.AutoHeight = False
        Me.chkApproved.Properties.Caption = "Approved Architectural"
        Me.chkApproved.Size = New System.Drawing.Size(134, 19)
        Me.chkApproved.TabIndex = 16
        Me.chkApproved.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkApproved.UseVisualStyleBackColor = False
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
        Me.chkOpen.Properties.Caption = "Open Architectural"
        Me.chkOpen.Size = New System.Drawing.Size(114, 19)
        Me.chkOpen.TabIndex = 15
        Me.chkOpen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.UseVisualStyleBackColor = False
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.BackColor = System.Drawing.Color.Transparent
        Me.lblCategory.Location = New System.Drawing.Point(12, 155)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(103, 13)
        Me.lblCategory.TabIndex = 14
        Me.lblCategory.Text = "Architectural Stage:"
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
        'cboArchitecturalProcess
        '
        Me.cboArchitecturalProcess.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboArchitecturalProcess.AutoCompleteCustomSource = CType(resources.GetObject("cboArchitecturalProcess.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cboArchitecturalProcess.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboArchitecturalProcess.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboArchitecturalProcess.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboArchitecturalProcess.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArchitecturalProcess.DropDownWidth = 0
        Me.cboArchitecturalProcess.DroppedDown = False
        Me.cboArchitecturalProcess.FormattingEnabled = False
        Me.cboArchitecturalProcess.Location = New System.Drawing.Point(13, 122)
        Me.cboArchitecturalProcess.MaxDropDownItems = 7
        Me.cboArchitecturalProcess.Name = "cboArchitecturalProcess"
        Me.cboArchitecturalProcess.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboArchitecturalProcess.Size = New System.Drawing.Size(346, 20)
        Me.cboArchitecturalProcess.Sorted = False
        Me.cboArchitecturalProcess.TabIndex = 11
        '
        'lblDelProcess
        '
        Me.lblDelProcess.AutoSize = True
        Me.lblDelProcess.BackColor = System.Drawing.Color.Transparent
        Me.lblDelProcess.Location = New System.Drawing.Point(12, 106)
        Me.lblDelProcess.Name = "lblDelProcess"
        Me.lblDelProcess.Size = New System.Drawing.Size(112, 13)
        Me.lblDelProcess.TabIndex = 12
        Me.lblDelProcess.Text = "Architectural Process:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.Location = New System.Drawing.Point(284, 335)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 26)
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
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.Location = New System.Drawing.Point(203, 335)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 26)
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
        Me.lblReload.Location = New System.Drawing.Point(10, 340)
        Me.lblReload.Name = "lblReload"
        Me.lblReload.Size = New System.Drawing.Size(144, 13)
        Me.lblReload.TabIndex = 48
        Me.lblReload.Text = "*** RELOAD REQUIRED ***"
        Me.lblReload.Visible = False
        '
        'frmArchFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(371, 370)
        Me.Controls.Add(Me.lblReload)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.chkRejected)
        Me.Controls.Add(Me.clbStages)
        Me.Controls.Add(Me.chkApproved)
        Me.Controls.Add(Me.chkOpen)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.lblInspectors)
        Me.Controls.Add(Me.cboArchitecturalProcess)
        Me.Controls.Add(Me.lblDelProcess)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmArchFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Architectural Filter"
        CType(Me.chkRejected.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRejected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkApproved, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboArchitecturalProcess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboArchitecturalProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkRejected As ControlsLib.TGCheckBox
    Friend WithEvents clbStages As ControlsLib.TGCheckedListBox
    Friend WithEvents chkApproved As ControlsLib.TGCheckBox
    Friend WithEvents chkOpen As ControlsLib.TGCheckBox
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents lblInspectors As System.Windows.Forms.Label
    Friend WithEvents cboArchitecturalProcess As ControlsLib.BMComboBox
    Friend WithEvents lblDelProcess As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents lblReload As System.Windows.Forms.Label
End Class
