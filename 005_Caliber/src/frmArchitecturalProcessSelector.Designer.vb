<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchitecturalProcessSelector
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchitecturalProcessSelector))
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.cmbArcTypes = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbProcesses = New ControlsLib.BMComboBox()
        Me.dtpProcesStartDate = New ControlsLib.BMDatePicker()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtUserDef = New DevExpress.XtraEditors.MemoEdit()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbArcTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbArcTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProcesses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProcesses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpProcesStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpProcesStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpProcesStartDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserDef.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 3
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(388, 450)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(92, 34)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "DoubleRightArrowHS.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 4
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(288, 450)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(92, 34)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Next"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'cmbArcTypes
        '
        Me.cmbArcTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbArcTypes.AutoCompleteCustomSource = resources.GetObject("cmbArcTypes.AutoCompleteCustomSource")
        Me.cmbArcTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbArcTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbArcTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbArcTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbArcTypes.DropDownWidth = 0
        Me.cmbArcTypes.DroppedDown = False
        Me.cmbArcTypes.FormattingEnabled = False
        Me.cmbArcTypes.Location = New System.Drawing.Point(15, 44)
        Me.cmbArcTypes.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbArcTypes.MaxDropDownItems = 7
        Me.cmbArcTypes.Name = "cmbArcTypes"
        Me.cmbArcTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbArcTypes.Size = New System.Drawing.Size(465, 22)
        Me.cmbArcTypes.Sorted = False
        Me.cmbArcTypes.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(11, 24)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(199, 17)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Select Request Type to Initiate:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(14, 82)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(196, 17)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Select Process Type to Initiate:"
        '
        'cmbProcesses
        '
        Me.cmbProcesses.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbProcesses.AutoCompleteCustomSource = resources.GetObject("cmbProcesses.AutoCompleteCustomSource")
        Me.cmbProcesses.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbProcesses.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbProcesses.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbProcesses.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProcesses.DropDownWidth = 0
        Me.cmbProcesses.DroppedDown = False
        Me.cmbProcesses.Enabled = False
        Me.cmbProcesses.FormattingEnabled = False
        Me.cmbProcesses.Location = New System.Drawing.Point(18, 102)
        Me.cmbProcesses.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbProcesses.MaxDropDownItems = 7
        Me.cmbProcesses.Name = "cmbProcesses"
        Me.cmbProcesses.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProcesses.Size = New System.Drawing.Size(465, 22)
        Me.cmbProcesses.Sorted = False
        Me.cmbProcesses.TabIndex = 9
        '
        'dtpProcesStartDate
        '
        Me.dtpProcesStartDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpProcesStartDate.Checked = False
        Me.dtpProcesStartDate.CustomFormat = "d"
        Me.dtpProcesStartDate.DisplayWhenDisabled = False
        Me.dtpProcesStartDate.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpProcesStartDate.Format = Nothing
        Me.dtpProcesStartDate.Location = New System.Drawing.Point(18, 161)
        Me.dtpProcesStartDate.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.dtpProcesStartDate.Name = "dtpProcesStartDate"
        Me.dtpProcesStartDate.OverrideParentEnabledCheck = False
        Me.dtpProcesStartDate.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpProcesStartDate.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpProcesStartDate.Properties.NullText = " "
        Me.dtpProcesStartDate.ShowCheckBox = False
        Me.dtpProcesStartDate.Size = New System.Drawing.Size(169, 22)
        Me.dtpProcesStartDate.TabIndex = 11
        Me.dtpProcesStartDate.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(15, 141)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(170, 17)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Select Process Begin Date:"
        '
        'txtUserDef
        '
        Me.txtUserDef.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserDef.Location = New System.Drawing.Point(19, 225)
        Me.txtUserDef.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtUserDef.Name = "txtUserDef"
        Me.txtUserDef.Size = New System.Drawing.Size(461, 192)
        Me.txtUserDef.TabIndex = 14
        Me.txtUserDef.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(18, 205)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 17)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "User Request Description:"
        Me.Label4.Visible = False
        '
        'pbHelp
        '
        Me.pbHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(464, 10)
        Me.pbHelp.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelp.TabIndex = 164
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "77"
        '
        'frmArchitecturalProcessSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(120.0!, 120.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(495, 499)
        Me.Controls.Add(Me.pbHelp)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtUserDef)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.dtpProcesStartDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbProcesses)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbArcTypes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Name = "frmArchitecturalProcessSelector"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Architectural Process Selector"
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbArcTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbArcTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProcesses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProcesses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpProcesStartDate.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpProcesStartDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpProcesStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserDef.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents cmbArcTypes As ControlsLib.BMComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbProcesses As ControlsLib.BMComboBox
    Friend WithEvents dtpProcesStartDate As ControlsLib.BMDatePicker
    Friend WithEvents Label3 As Label
    Friend WithEvents txtUserDef As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents Label4 As Label
    Friend WithEvents pbHelp As PictureBox
End Class
