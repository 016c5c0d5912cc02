<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChecklistItem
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChecklistItem))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtName = New ControlsLib.DJTextBox
        Me.txtDescription = New ControlsLib.BMMultiLineTextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cboRequirementTypes = New ControlsLib.BMComboBox
        Me.cboResponsibleParties = New ControlsLib.BMComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btnClose = New ControlsLib.DJButton
        Me.btnSave = New ControlsLib.DJButton
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRequirementTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboRequirementTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboResponsibleParties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboResponsibleParties.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = False
        Me.txtName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtName.AutoCompleteCustomSource = Nothing
        Me.txtName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtName.Location = New System.Drawing.Point(57, 10)
        Me.txtName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtName.Name = "txtName"
        Me.txtName.PasswordChar = ""
        Me.txtName.ShortCutsEnabled = False
        Me.txtName.Size = New System.Drawing.Size(338, 20)
        Me.txtName.TabIndex = 1
        Me.txtName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtDescription
        '
        Me.txtDescription.AcceptsReturn = True
        Me.txtDescription.AcceptsTab = False
        Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDescription.Location = New System.Drawing.Point(15, 58)
        Me.txtDescription.MultiLine = True
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDescription.Size = New System.Drawing.Size(380, 92)
        Me.txtDescription.TabIndex = 3
        Me.txtDescription.WordWrap = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Description:"
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 165)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Requirement Type:"
        '
        'cboRequirementTypes
        '
        Me.cboRequirementTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboRequirementTypes.AutoCompleteCustomSource = resources.GetObject("cboRequirementTypes.AutoCompleteCustomSource")
        Me.cboRequirementTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboRequirementTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboRequirementTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboRequirementTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRequirementTypes.DropDownWidth = 0
        Me.cboRequirementTypes.DroppedDown = False
        Me.cboRequirementTypes.FormattingEnabled = False
        Me.cboRequirementTypes.Items.Add("None")
        Me.cboRequirementTypes.Items.Add("Overall Approval")
        Me.cboRequirementTypes.Items.Add("Stage Approval")
        Me.cboRequirementTypes.Items.Add("Stage Consideration")
        Me.cboRequirementTypes.Items.Add("Stage Rejection")
        Me.cboRequirementTypes.Items.Add("Overall Rejection")
        Me.cboRequirementTypes.Items.Add("Final Acceptance")
        Me.cboRequirementTypes.Location = New System.Drawing.Point(15, 181)
        Me.cboRequirementTypes.MaxDropDownItems = 7
        Me.cboRequirementTypes.Name = "cboRequirementTypes"
        Me.cboRequirementTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboRequirementTypes.Properties.Items.AddRange(New Object() {"None", "Overall Approval", "Stage Approval", "Stage Consideration", "Stage Rejection", "Overall Rejection", "Final Acceptance"})
        Me.cboRequirementTypes.Size = New System.Drawing.Size(170, 20)
        Me.cboRequirementTypes.Sorted = False
        Me.cboRequirementTypes.TabIndex = 5
        '
        'cboResponsibleParties
        '
        Me.cboResponsibleParties.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboResponsibleParties.AutoCompleteCustomSource = resources.GetObject("cboResponsibleParties.AutoCompleteCustomSource")
        Me.cboResponsibleParties.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboResponsibleParties.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboResponsibleParties.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboResponsibleParties.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboResponsibleParties.DropDownWidth = 0
        Me.cboResponsibleParties.DroppedDown = False
        Me.cboResponsibleParties.FormattingEnabled = False
        Me.cboResponsibleParties.Items.Add("Owner")
        Me.cboResponsibleParties.Items.Add("Management Company / Manager")
        Me.cboResponsibleParties.Items.Add("Board")
        Me.cboResponsibleParties.Items.Add("ARC Committee")
        Me.cboResponsibleParties.Items.Add("Legal")
        Me.cboResponsibleParties.Items.Add("Local Government")
        Me.cboResponsibleParties.Items.Add("Vendor")
        Me.cboResponsibleParties.Items.Add("Other")
        Me.cboResponsibleParties.Location = New System.Drawing.Point(191, 181)
        Me.cboResponsibleParties.MaxDropDownItems = 7
        Me.cboResponsibleParties.Name = "cboResponsibleParties"
        Me.cboResponsibleParties.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboResponsibleParties.Properties.Items.AddRange(New Object() {"Owner", "Management Company / Manager", "Board", "ARC Committee", "Legal", "Local Government", "Vendor", "Other"})
        Me.cboResponsibleParties.Size = New System.Drawing.Size(204, 20)
        Me.cboResponsibleParties.Sorted = False
        Me.cboResponsibleParties.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(188, 165)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Responsible Party:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.Image = My.Resources.Resources.delete
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(327, 221)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(68, 27)
        Me.btnClose.TabIndex = 23
        Me.btnClose.Text = "Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.Image = My.Resources.Resources.accept
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(253, 221)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(68, 27)
        Me.btnSave.TabIndex = 22
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'frmChecklistItem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(407, 257)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.cboResponsibleParties)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cboRequirementTypes)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDescription)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChecklistItem"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Checklist Item"
        CType(Me.txtName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRequirementTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboRequirementTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboResponsibleParties.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboResponsibleParties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtName As ControlsLib.DJTextBox
    Friend WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cboRequirementTypes As ControlsLib.BMComboBox
    Friend WithEvents cboResponsibleParties As ControlsLib.BMComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
End Class
