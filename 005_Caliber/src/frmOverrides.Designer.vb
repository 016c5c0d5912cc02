<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOverrides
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOverrides))
        Me.cboInsertWhere = New ControlsLib.BMComboBox()
        Me.rInsert = New ControlsLib.TGCheckBox()
        Me.rChange = New ControlsLib.TGCheckBox()
        Me.rSkip = New ControlsLib.TGCheckBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.nudFollowUp = New DevExpress.XtraEditors.SpinEdit()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkAssess = New ControlsLib.TGCheckBox()
        Me.cboTemplates = New ControlsLib.BMComboBox()
        Me.txtFine = New ControlsLib.DJTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboStages = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.cboInsertWhere, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboInsertWhere.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rInsert, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rInsert.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rChange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rChange.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rSkip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rSkip.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.nudFollowUp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboStages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboInsertWhere
        '
        Me.cboInsertWhere.AutoCompleteCustomSource = resources.GetObject("cboInsertWhere.AutoCompleteCustomSource")
        Me.cboInsertWhere.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboInsertWhere.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboInsertWhere.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboInsertWhere.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInsertWhere.DropDownWidth = 0
        Me.cboInsertWhere.DroppedDown = False
        Me.cboInsertWhere.FormattingEnabled = False
        Me.cboInsertWhere.Location = New System.Drawing.Point(139, 89)
        Me.cboInsertWhere.MaxDropDownItems = 10
        Me.cboInsertWhere.Name = "cboInsertWhere"
        Me.cboInsertWhere.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboInsertWhere.Properties.DropDownRows = 10
        Me.cboInsertWhere.Properties.Items.AddRange(New Object() {"Before", "After"})
        Me.cboInsertWhere.Size = New System.Drawing.Size(121, 20)
        Me.cboInsertWhere.Sorted = False
        Me.cboInsertWhere.TabIndex = 33
        '
        'rInsert
        '
        Me.rInsert.AutoCheck = False
        Me.rInsert.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rInsert.Location = New System.Drawing.Point(16, 90)
        Me.rInsert.Name = "rInsert"
        Me.rInsert.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rInsert.Properties.Appearance.Options.UseBackColor = True
        Me.rInsert.Properties.Appearance.Options.UseTextOptions = True
        Me.rInsert.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.rInsert.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rInsert.Properties.AutoHeight = False
        Me.rInsert.Properties.Caption = "Insert as new Stage"
        Me.rInsert.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.rInsert.Properties.RadioGroupIndex = 0
        Me.rInsert.Size = New System.Drawing.Size(122, 19)
        Me.rInsert.TabIndex = 32
        Me.rInsert.TabStop = False
        Me.rInsert.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rInsert.UseVisualStyleBackColor = False
        '
        'rChange
        '
        Me.rChange.AutoCheck = False
        Me.rChange.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rChange.EditValue = True
        Me.rChange.Location = New System.Drawing.Point(16, 67)
        Me.rChange.Name = "rChange"
        Me.rChange.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rChange.Properties.Appearance.Options.UseBackColor = True
        Me.rChange.Properties.Appearance.Options.UseTextOptions = True
        Me.rChange.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.rChange.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rChange.Properties.AutoHeight = False
        Me.rChange.Properties.Caption = "Change Settings"
        Me.rChange.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.rChange.Properties.RadioGroupIndex = 0
        Me.rChange.Size = New System.Drawing.Size(104, 19)
        Me.rChange.TabIndex = 31
        Me.rChange.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rChange.UseVisualStyleBackColor = False
        '
        'rSkip
        '
        Me.rSkip.AutoCheck = False
        Me.rSkip.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rSkip.Location = New System.Drawing.Point(16, 44)
        Me.rSkip.Name = "rSkip"
        Me.rSkip.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.rSkip.Properties.Appearance.Options.UseBackColor = True
        Me.rSkip.Properties.Appearance.Options.UseTextOptions = True
        Me.rSkip.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.rSkip.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.rSkip.Properties.AutoHeight = False
        Me.rSkip.Properties.Caption = "Skip this Stage Entirely"
        Me.rSkip.Properties.CheckStyle = CType(-1, DevExpress.XtraEditors.Controls.CheckStyles)
        Me.rSkip.Properties.RadioGroupIndex = 0
        Me.rSkip.Size = New System.Drawing.Size(134, 19)
        Me.rSkip.TabIndex = 30
        Me.rSkip.TabStop = False
        Me.rSkip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rSkip.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.Location = New System.Drawing.Point(206, 270)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(54, 23)
        Me.btnSave.TabIndex = 29
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.Location = New System.Drawing.Point(266, 270)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(54, 23)
        Me.btnCancel.TabIndex = 28
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.nudFollowUp)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkAssess)
        Me.GroupBox1.Controls.Add(Me.cboTemplates)
        Me.GroupBox1.Controls.Add(Me.txtFine)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 123)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(311, 141)
        Me.GroupBox1.TabIndex = 27
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Override Settings"
        '
        'nudFollowUp
        '
        Me.nudFollowUp.EditValue = New Decimal(New Integer() {10, 0, 0, 0})
        Me.nudFollowUp.Location = New System.Drawing.Point(89, 74)
        Me.nudFollowUp.Name = "nudFollowUp"
        Me.nudFollowUp.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.nudFollowUp.Properties.IsFloatValue = False
        Me.nudFollowUp.Properties.Mask.EditMask = "N00"
        Me.nudFollowUp.Size = New System.Drawing.Size(56, 20)
        Me.nudFollowUp.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(10, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(134, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Use the following template"
        '
        'chkAssess
        '
        Me.chkAssess.AutoCheck = False
        Me.chkAssess.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssess.Location = New System.Drawing.Point(155, 111)
        Me.chkAssess.Name = "chkAssess"
        Me.chkAssess.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAssess.Properties.Appearance.Options.UseBackColor = True
        Me.chkAssess.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAssess.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAssess.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAssess.Properties.AutoHeight = False
        Me.chkAssess.Properties.Caption = "Assess fine at this stage"
        Me.chkAssess.Size = New System.Drawing.Size(148, 19)
        Me.chkAssess.TabIndex = 17
        Me.chkAssess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssess.UseVisualStyleBackColor = False
        '
        'cboTemplates
        '
        Me.cboTemplates.AutoCompleteCustomSource = resources.GetObject("cboTemplates.AutoCompleteCustomSource")
        Me.cboTemplates.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboTemplates.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboTemplates.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboTemplates.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTemplates.DropDownWidth = 0
        Me.cboTemplates.DroppedDown = False
        Me.cboTemplates.FormattingEnabled = False
        Me.cboTemplates.Location = New System.Drawing.Point(13, 39)
        Me.cboTemplates.MaxDropDownItems = 10
        Me.cboTemplates.Name = "cboTemplates"
        Me.cboTemplates.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboTemplates.Properties.DropDownRows = 10
        Me.cboTemplates.Size = New System.Drawing.Size(281, 20)
        Me.cboTemplates.Sorted = False
        Me.cboTemplates.TabIndex = 5
        '
        'txtFine
        '
        Me.txtFine.AcceptsReturn = False
        Me.txtFine.AutoCompleteCustomSource = Nothing
        Me.txtFine.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFine.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFine.Location = New System.Drawing.Point(89, 109)
        Me.txtFine.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFine.Name = "txtFine"
        Me.txtFine.PasswordChar = ""
        Me.txtFine.ShortCutsEnabled = False
        Me.txtFine.Size = New System.Drawing.Size(56, 20)
        Me.txtFine.TabIndex = 16
        Me.txtFine.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(10, 76)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(67, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "Follow up in:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(10, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(83, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Fine Amount:  $"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(151, 77)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(30, 13)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "days"
        '
        'cboStages
        '
        Me.cboStages.AutoCompleteCustomSource = resources.GetObject("cboStages.AutoCompleteCustomSource")
        Me.cboStages.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboStages.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboStages.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboStages.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStages.DropDownWidth = 0
        Me.cboStages.DroppedDown = False
        Me.cboStages.FormattingEnabled = False
        Me.cboStages.Location = New System.Drawing.Point(50, 12)
        Me.cboStages.MaxDropDownItems = 10
        Me.cboStages.Name = "cboStages"
        Me.cboStages.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboStages.Properties.DropDownRows = 10
        Me.cboStages.Size = New System.Drawing.Size(270, 20)
        Me.cboStages.Sorted = False
        Me.cboStages.TabIndex = 26
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Stage:"
        '
        'frmOverrides
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(327, 299)
        Me.Controls.Add(Me.cboInsertWhere)
        Me.Controls.Add(Me.rInsert)
        Me.Controls.Add(Me.rChange)
        Me.Controls.Add(Me.rSkip)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.cboStages)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOverrides"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Notification Process Override"
        CType(Me.cboInsertWhere.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboInsertWhere, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rInsert.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rInsert, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rChange.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rChange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rSkip.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rSkip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.nudFollowUp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboStages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents cboInsertWhere As ControlsLib.BMComboBox
    Private WithEvents rInsert As ControlsLib.TGCheckBox
    Private WithEvents rChange As ControlsLib.TGCheckBox
    Private WithEvents rSkip As ControlsLib.TGCheckBox
    Private WithEvents btnSave As ControlsLib.DJButton
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents GroupBox1 As GroupBox
    Private WithEvents Label3 As Label
    Private WithEvents chkAssess As ControlsLib.TGCheckBox
    Private WithEvents cboTemplates As ControlsLib.BMComboBox
    Private WithEvents txtFine As ControlsLib.DJTextBox
    Private WithEvents Label6 As Label
    Private WithEvents Label5 As Label
    Private WithEvents Label4 As Label
    Private WithEvents cboStages As ControlsLib.BMComboBox
    Private WithEvents Label2 As Label
    Private WithEvents nudFollowUp As DevExpress.XtraEditors.SpinEdit
End Class
