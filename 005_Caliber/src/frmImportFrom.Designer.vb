<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportFrom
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportFrom))
        Me.rMaster = New System.Windows.Forms.RadioButton()
        Me.rFile = New System.Windows.Forms.RadioButton()
        Me.rOther = New System.Windows.Forms.RadioButton()
        Me.cboClients = New ControlsLib.BMComboBox()
        Me.btnNext = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkSelectSpecificAccounts = New ControlsLib.TGCheckBox()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSelectSpecificAccounts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSelectSpecificAccounts.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rMaster
        '
        Me.rMaster.AutoSize = True
        Me.rMaster.BackColor = System.Drawing.Color.Transparent
        Me.rMaster.Checked = True
        Me.rMaster.Location = New System.Drawing.Point(9, 8)
        Me.rMaster.Name = "rMaster"
        Me.rMaster.Size = New System.Drawing.Size(58, 17)
        Me.rMaster.TabIndex = 0
        Me.rMaster.TabStop = True
        Me.rMaster.Text = "Master"
        Me.rMaster.UseVisualStyleBackColor = False
        '
        'rFile
        '
        Me.rFile.AutoSize = True
        Me.rFile.BackColor = System.Drawing.Color.Transparent
        Me.rFile.Location = New System.Drawing.Point(9, 32)
        Me.rFile.Name = "rFile"
        Me.rFile.Size = New System.Drawing.Size(147, 17)
        Me.rFile.TabIndex = 1
        Me.rFile.Text = "Data File (.xls, .txt, .csv)"
        Me.rFile.UseVisualStyleBackColor = False
        '
        'rOther
        '
        Me.rOther.AutoSize = True
        Me.rOther.BackColor = System.Drawing.Color.Transparent
        Me.rOther.Location = New System.Drawing.Point(9, 57)
        Me.rOther.Name = "rOther"
        Me.rOther.Size = New System.Drawing.Size(83, 17)
        Me.rOther.TabIndex = 2
        Me.rOther.TabStop = True
        Me.rOther.Text = "Other Client"
        Me.rOther.UseVisualStyleBackColor = False
        '
        'cboClients
        '
        Me.cboClients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboClients.AutoCompleteCustomSource = resources.GetObject("cboClients.AutoCompleteCustomSource")
        Me.cboClients.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboClients.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboClients.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboClients.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.cboClients.DropDownWidth = 0
        Me.cboClients.DroppedDown = False
        Me.cboClients.Enabled = False
        Me.cboClients.FormattingEnabled = False
        Me.cboClients.Location = New System.Drawing.Point(103, 57)
        Me.cboClients.MaxDropDownItems = 7
        Me.cboClients.Name = "cboClients"
        Me.cboClients.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboClients.Size = New System.Drawing.Size(229, 20)
        Me.cboClients.Sorted = False
        Me.cboClients.TabIndex = 3
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.ImageKey = ""
        Me.btnNext.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnNext.Location = New System.Drawing.Point(200, 105)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(62, 23)
        Me.btnNext.TabIndex = 10
        Me.btnNext.Text = "Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(270, 105)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(62, 23)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkSelectSpecificAccounts
        '
        Me.chkSelectSpecificAccounts.AutoCheck = False
        Me.chkSelectSpecificAccounts.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSelectSpecificAccounts.Location = New System.Drawing.Point(9, 109)
        Me.chkSelectSpecificAccounts.Name = "chkSelectSpecificAccounts"
        Me.chkSelectSpecificAccounts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSelectSpecificAccounts.Properties.Appearance.Options.UseBackColor = True
        Me.chkSelectSpecificAccounts.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSelectSpecificAccounts.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSelectSpecificAccounts.Properties.Caption = "Select specific accounts"
        Me.chkSelectSpecificAccounts.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSelectSpecificAccounts.Size = New System.Drawing.Size(146, 19)
        Me.chkSelectSpecificAccounts.TabIndex = 12
        Me.chkSelectSpecificAccounts.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkSelectSpecificAccounts.UseVisualStyleBackColor = False
        '
        'frmImportFrom
        '
        Me.AcceptButton = Me.btnNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(337, 138)
        Me.Controls.Add(Me.chkSelectSpecificAccounts)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cboClients)
        Me.Controls.Add(Me.rOther)
        Me.Controls.Add(Me.rFile)
        Me.Controls.Add(Me.rMaster)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImportFrom"
        Me.ShowIcon = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Import From..."
        CType(Me.cboClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSelectSpecificAccounts.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSelectSpecificAccounts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents rMaster As System.Windows.Forms.RadioButton
    Friend WithEvents rFile As System.Windows.Forms.RadioButton
    Friend WithEvents rOther As System.Windows.Forms.RadioButton
    Friend WithEvents cboClients As ControlsLib.BMComboBox
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkSelectSpecificAccounts As ControlsLib.TGCheckBox

End Class
