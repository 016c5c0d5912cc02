<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBulkPrintFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBulkPrintFilter))
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cboSaveFormat = New ControlsLib.BMComboBox()
        Me.chkSendEmails = New ControlsLib.TGCheckBox()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.chkAll = New ControlsLib.TGCheckBox()
        Me.chkPrintBatch = New ControlsLib.TGCheckBox()
        Me.chkSaveOnly = New ControlsLib.TGCheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pbOptHelp = New System.Windows.Forms.PictureBox()
        Me.btnContinue = New ControlsLib.DJButton()
        Me.chkGroupByTemplate = New ControlsLib.TGCheckBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkSaveToOneDocument = New ControlsLib.TGCheckBox()
        Me.chkEditBeforeSending = New ControlsLib.TGCheckBox()
        Me.chkPrintLabels = New ControlsLib.TGCheckBox()
        Me.Panel2.SuspendLayout()
        CType(Me.cboSaveFormat, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSaveFormat.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendEmails.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintBatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintBatch.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveOnly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbOptHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupByTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupByTemplate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveToOneDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSaveToOneDocument.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEditBeforeSending, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEditBeforeSending.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintLabels, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintLabels.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.cboSaveFormat)
        Me.Panel2.Controls.Add(Me.chkSendEmails)
        Me.Panel2.Controls.Add(Me.pbHelp)
        Me.Panel2.Controls.Add(Me.chkAll)
        Me.Panel2.Controls.Add(Me.chkPrintBatch)
        Me.Panel2.Controls.Add(Me.chkSaveOnly)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Location = New System.Drawing.Point(32, 35)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(183, 113)
        Me.Panel2.TabIndex = 160
        '
        'cboSaveFormat
        '
        Me.cboSaveFormat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSaveFormat.AutoCompleteCustomSource = resources.GetObject("cboSaveFormat.AutoCompleteCustomSource")
        Me.cboSaveFormat.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSaveFormat.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSaveFormat.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSaveFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSaveFormat.DropDownWidth = 0
        Me.cboSaveFormat.DroppedDown = False
        Me.cboSaveFormat.EditValue = "Rich Text"
        Me.cboSaveFormat.Enabled = False
        Me.cboSaveFormat.FormattingEnabled = False
        Me.cboSaveFormat.Items.Add("Rich Text")
        Me.cboSaveFormat.Items.Add("Microsoft Word")
        Me.cboSaveFormat.Items.Add("PDF")
        Me.cboSaveFormat.Location = New System.Drawing.Point(46, 3)
        Me.cboSaveFormat.MaxDropDownItems = 7
        Me.cboSaveFormat.Name = "cboSaveFormat"
        Me.cboSaveFormat.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSaveFormat.Size = New System.Drawing.Size(126, 20)
        Me.cboSaveFormat.Sorted = False
        Me.cboSaveFormat.TabIndex = 165
        '
        'chkSendEmails
        '
        Me.chkSendEmails.AutoCheck = False
        Me.chkSendEmails.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmails.Location = New System.Drawing.Point(27, 48)
        Me.chkSendEmails.Name = "chkSendEmails"
        Me.chkSendEmails.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendEmails.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSendEmails.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendEmails.Properties.AutoHeight = False
        Me.chkSendEmails.Properties.Caption = "Send Emails"
        Me.chkSendEmails.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSendEmails.Size = New System.Drawing.Size(84, 19)
        Me.chkSendEmails.TabIndex = 164
        Me.chkSendEmails.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendEmails.UseVisualStyleBackColor = False
        '
        'pbHelp
        '
        Me.pbHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbHelp.Image = CType(resources.GetObject("pbHelp.Image"), System.Drawing.Image)
        Me.pbHelp.Location = New System.Drawing.Point(109, 90)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbHelp.TabIndex = 164
        Me.pbHelp.TabStop = False
        '
        'chkAll
        '
        Me.chkAll.AutoCheck = False
        Me.chkAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAll.Enabled = False
        Me.chkAll.Location = New System.Drawing.Point(8, 71)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAll.Properties.AutoHeight = False
        Me.chkAll.Properties.Caption = "All (even emailed documents)"
        Me.chkAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAll.Size = New System.Drawing.Size(164, 19)
        Me.chkAll.TabIndex = 4
        Me.chkAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAll.UseVisualStyleBackColor = False
        '
        'chkPrintBatch
        '
        Me.chkPrintBatch.AutoCheck = False
        Me.chkPrintBatch.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintBatch.Location = New System.Drawing.Point(8, 90)
        Me.chkPrintBatch.Name = "chkPrintBatch"
        Me.chkPrintBatch.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintBatch.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkPrintBatch.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrintBatch.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrintBatch.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkPrintBatch.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPrintBatch.Properties.AutoHeight = False
        Me.chkPrintBatch.Properties.Caption = "Print using batch"
        Me.chkPrintBatch.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrintBatch.Size = New System.Drawing.Size(105, 19)
        Me.chkPrintBatch.TabIndex = 163
        Me.chkPrintBatch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintBatch.UseVisualStyleBackColor = False
        '
        'chkSaveOnly
        '
        Me.chkSaveOnly.AutoCheck = False
        Me.chkSaveOnly.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveOnly.Enabled = False
        Me.chkSaveOnly.Location = New System.Drawing.Point(8, 25)
        Me.chkSaveOnly.Name = "chkSaveOnly"
        Me.chkSaveOnly.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSaveOnly.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSaveOnly.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSaveOnly.Properties.AutoHeight = False
        Me.chkSaveOnly.Properties.Caption = "Save Only (do not print)"
        Me.chkSaveOnly.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSaveOnly.Size = New System.Drawing.Size(137, 19)
        Me.chkSaveOnly.TabIndex = 2
        Me.chkSaveOnly.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveOnly.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(45, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Format:"
        '
        'pbOptHelp
        '
        Me.pbOptHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbOptHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbOptHelp.Image = CType(resources.GetObject("pbOptHelp.Image"), System.Drawing.Image)
        Me.pbOptHelp.Location = New System.Drawing.Point(200, 3)
        Me.pbOptHelp.Name = "pbOptHelp"
        Me.pbOptHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbOptHelp.TabIndex = 165
        Me.pbOptHelp.TabStop = False
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContinue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.ImageKey = ""
        Me.btnContinue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnContinue.Location = New System.Drawing.Point(60, 229)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(75, 23)
        Me.btnContinue.TabIndex = 161
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'chkGroupByTemplate
        '
        Me.chkGroupByTemplate.AutoCheck = False
        Me.chkGroupByTemplate.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupByTemplate.Location = New System.Drawing.Point(12, 205)
        Me.chkGroupByTemplate.Name = "chkGroupByTemplate"
        Me.chkGroupByTemplate.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGroupByTemplate.Properties.Appearance.Options.UseBackColor = True
        Me.chkGroupByTemplate.Properties.Appearance.Options.UseTextOptions = True
        Me.chkGroupByTemplate.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkGroupByTemplate.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkGroupByTemplate.Properties.AutoHeight = False
        Me.chkGroupByTemplate.Properties.Caption = "Group by Template"
        Me.chkGroupByTemplate.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkGroupByTemplate.Size = New System.Drawing.Size(116, 19)
        Me.chkGroupByTemplate.TabIndex = 166
        Me.chkGroupByTemplate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkGroupByTemplate.UseVisualStyleBackColor = False
        Me.chkGroupByTemplate.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(141, 229)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 162
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkSaveToOneDocument
        '
        Me.chkSaveToOneDocument.AutoCheck = False
        Me.chkSaveToOneDocument.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveToOneDocument.Location = New System.Drawing.Point(12, 12)
        Me.chkSaveToOneDocument.Name = "chkSaveToOneDocument"
        Me.chkSaveToOneDocument.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSaveToOneDocument.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkSaveToOneDocument.Properties.Appearance.Options.UseBackColor = True
        Me.chkSaveToOneDocument.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSaveToOneDocument.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSaveToOneDocument.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSaveToOneDocument.Properties.AutoHeight = False
        Me.chkSaveToOneDocument.Properties.Caption = "Save as one document"
        Me.chkSaveToOneDocument.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSaveToOneDocument.Size = New System.Drawing.Size(136, 19)
        Me.chkSaveToOneDocument.TabIndex = 156
        Me.chkSaveToOneDocument.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSaveToOneDocument.UseVisualStyleBackColor = False
        '
        'chkEditBeforeSending
        '
        Me.chkEditBeforeSending.AutoCheck = False
        Me.chkEditBeforeSending.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEditBeforeSending.Location = New System.Drawing.Point(12, 159)
        Me.chkEditBeforeSending.Name = "chkEditBeforeSending"
        Me.chkEditBeforeSending.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEditBeforeSending.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkEditBeforeSending.Properties.Appearance.Options.UseBackColor = True
        Me.chkEditBeforeSending.Properties.Appearance.Options.UseTextOptions = True
        Me.chkEditBeforeSending.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkEditBeforeSending.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkEditBeforeSending.Properties.AutoHeight = False
        Me.chkEditBeforeSending.Properties.Caption = "View/Edit before sending"
        Me.chkEditBeforeSending.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkEditBeforeSending.Size = New System.Drawing.Size(145, 19)
        Me.chkEditBeforeSending.TabIndex = 159
        Me.chkEditBeforeSending.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEditBeforeSending.UseVisualStyleBackColor = False
        '
        'chkPrintLabels
        '
        Me.chkPrintLabels.AutoCheck = False
        Me.chkPrintLabels.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintLabels.Location = New System.Drawing.Point(12, 182)
        Me.chkPrintLabels.Name = "chkPrintLabels"
        Me.chkPrintLabels.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrintLabels.Properties.Appearance.ForeColor = System.Drawing.Color.Black
        Me.chkPrintLabels.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrintLabels.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrintLabels.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkPrintLabels.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPrintLabels.Properties.AutoHeight = False
        Me.chkPrintLabels.Properties.Caption = "Print labels"
        Me.chkPrintLabels.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrintLabels.Size = New System.Drawing.Size(77, 19)
        Me.chkPrintLabels.TabIndex = 157
        Me.chkPrintLabels.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintLabels.UseVisualStyleBackColor = False
        '
        'frmBulkPrintFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(228, 264)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.chkGroupByTemplate)
        Me.Controls.Add(Me.pbOptHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.chkSaveToOneDocument)
        Me.Controls.Add(Me.chkEditBeforeSending)
        Me.Controls.Add(Me.chkPrintLabels)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBulkPrintFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Bulk Print Options"
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.cboSaveFormat.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSaveFormat, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmails.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendEmails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintBatch.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintBatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveOnly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbOptHelp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupByTemplate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupByTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveToOneDocument.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSaveToOneDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEditBeforeSending.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEditBeforeSending, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintLabels.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintLabels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel2 As Panel
  Friend WithEvents chkSaveOnly As ControlsLib.TGCheckBox
  Friend WithEvents Label5 As Label
  Friend WithEvents chkSaveToOneDocument As ControlsLib.TGCheckBox
  Friend WithEvents chkEditBeforeSending As ControlsLib.TGCheckBox
  Friend WithEvents chkPrintLabels As ControlsLib.TGCheckBox
  Friend WithEvents btnCancel As ControlsLib.DJButton
  Friend WithEvents btnContinue As ControlsLib.DJButton
  Friend WithEvents chkAll As ControlsLib.TGCheckBox
  Friend WithEvents chkPrintBatch As ControlsLib.TGCheckBox
  Friend WithEvents pbHelp As PictureBox
  Friend WithEvents chkSendEmails As ControlsLib.TGCheckBox
  Friend WithEvents pbOptHelp As PictureBox
  Private WithEvents chkGroupByTemplate As ControlsLib.TGCheckBox
  Friend WithEvents cboSaveFormat As ControlsLib.BMComboBox
End Class
