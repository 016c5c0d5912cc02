<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelinquencyOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquencyOptions))
        Me.chkSendStatement = New ControlsLib.TGCheckBox()
        Me.chkSendLetter = New ControlsLib.TGCheckBox()
        Me.chkAssessFees = New ControlsLib.TGCheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dgTemplates = New ControlsLib.BMDataGridView()
        Me.gvTemplates = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colTemplate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgFees = New ControlsLib.BMDataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniAddFee = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniChangeFee = New System.Windows.Forms.ToolStripMenuItem()
        Me.gvFees = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.btnOK = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.pnlAccountInfo = New System.Windows.Forms.Panel()
        CType(Me.chkSendStatement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendStatement.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSendLetter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessFees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssessFees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvTemplates, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.gvFees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkSendStatement
        '
        Me.chkSendStatement.AutoCheck = False
        Me.chkSendStatement.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatement.Location = New System.Drawing.Point(13, 101)
        Me.chkSendStatement.Name = "chkSendStatement"
        Me.chkSendStatement.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendStatement.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendStatement.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendStatement.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSendStatement.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendStatement.Properties.AutoHeight = False
        Me.chkSendStatement.Properties.Caption = "Send Statement"
        Me.chkSendStatement.Size = New System.Drawing.Size(103, 17)
        Me.chkSendStatement.TabIndex = 0
        Me.chkSendStatement.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendStatement.UseVisualStyleBackColor = False
        '
        'chkSendLetter
        '
        Me.chkSendLetter.AutoCheck = False
        Me.chkSendLetter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetter.Location = New System.Drawing.Point(13, 122)
        Me.chkSendLetter.Name = "chkSendLetter"
        Me.chkSendLetter.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSendLetter.Properties.Appearance.Options.UseBackColor = True
        Me.chkSendLetter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSendLetter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkSendLetter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSendLetter.Properties.AutoHeight = False
        Me.chkSendLetter.Properties.Caption = "Send Letter"
        Me.chkSendLetter.Size = New System.Drawing.Size(82, 17)
        Me.chkSendLetter.TabIndex = 1
        Me.chkSendLetter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSendLetter.UseVisualStyleBackColor = False
        '
        'chkAssessFees
        '
        Me.chkAssessFees.AutoCheck = False
        Me.chkAssessFees.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessFees.Location = New System.Drawing.Point(12, 321)
        Me.chkAssessFees.Name = "chkAssessFees"
        Me.chkAssessFees.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAssessFees.Properties.Appearance.Options.UseBackColor = True
        Me.chkAssessFees.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAssessFees.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAssessFees.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAssessFees.Properties.AutoHeight = False
        Me.chkAssessFees.Properties.Caption = "Assess Fees"
        Me.chkAssessFees.Size = New System.Drawing.Size(85, 17)
        Me.chkAssessFees.TabIndex = 3
        Me.chkAssessFees.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAssessFees.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "check.png")
        Me.ImageList1.Images.SetKeyName(3, "uncheck.png")
        '
        'dgTemplates
        '
        Me.dgTemplates.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgTemplates.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgTemplates.ExtraViewSettingsString = ""
        Me.dgTemplates.Location = New System.Drawing.Point(12, 145)
        Me.dgTemplates.MainView = Me.gvTemplates
        Me.dgTemplates.ManualLoading = False
        Me.dgTemplates.Name = "dgTemplates"
        Me.dgTemplates.Size = New System.Drawing.Size(647, 170)
        Me.dgTemplates.TabIndex = 2
        Me.dgTemplates.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvTemplates})
        Me.dgTemplates.ViewSettingsFolderName = "Caliber"
        '
        'gvTemplates
        '
        Me.gvTemplates.GridControl = Me.dgTemplates
        Me.gvTemplates.Name = "gvTemplates"
        '
        'colTemplate
        '
        Me.colTemplate.HeaderText = "Template"
        Me.colTemplate.Name = "colTemplate"
        Me.colTemplate.ReadOnly = True
        '
        'dgFees
        '
        Me.dgFees.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgFees.ContextMenuStrip = Me.ContextMenuStrip1
        Me.dgFees.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgFees.ExtraViewSettingsString = ""
        Me.dgFees.Location = New System.Drawing.Point(12, 344)
        Me.dgFees.MainView = Me.gvFees
        Me.dgFees.ManualLoading = False
        Me.dgFees.Name = "dgFees"
        Me.dgFees.Size = New System.Drawing.Size(647, 148)
        Me.dgFees.TabIndex = 4
        Me.dgFees.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvFees})
        Me.dgFees.ViewSettingsFolderName = "Caliber"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniAddFee, Me.mniChangeFee})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(137, 48)
        '
        'mniAddFee
        '
        Me.mniAddFee.Name = "mniAddFee"
        Me.mniAddFee.Size = New System.Drawing.Size(136, 22)
        Me.mniAddFee.Text = "Add Fee"
        '
        'mniChangeFee
        '
        Me.mniChangeFee.Name = "mniChangeFee"
        Me.mniChangeFee.Size = New System.Drawing.Size(136, 22)
        Me.mniChangeFee.Text = "Change Fee"
        '
        'gvFees
        '
        Me.gvFees.GridControl = Me.dgFees
        Me.gvFees.Name = "gvFees"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageIndex = 0
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageList = Me.ImageList1
        Me.btnOK.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOK.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnOK.Location = New System.Drawing.Point(526, 506)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(52, 27)
        Me.btnOK.TabIndex = 15
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(585, 506)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlAccountInfo
        '
        Me.pnlAccountInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAccountInfo.BackColor = System.Drawing.Color.Transparent
        Me.pnlAccountInfo.Location = New System.Drawing.Point(13, 13)
        Me.pnlAccountInfo.Name = "pnlAccountInfo"
        Me.pnlAccountInfo.Size = New System.Drawing.Size(646, 82)
        Me.pnlAccountInfo.TabIndex = 17
        '
        'frmDelinquencyOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 545)
        Me.Controls.Add(Me.pnlAccountInfo)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgFees)
        Me.Controls.Add(Me.dgTemplates)
        Me.Controls.Add(Me.chkAssessFees)
        Me.Controls.Add(Me.chkSendLetter)
        Me.Controls.Add(Me.chkSendStatement)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDelinquencyOptions"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Delinquency Options"
        CType(Me.chkSendStatement.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendStatement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSendLetter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessFees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssessFees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvTemplates, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.gvFees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkSendStatement As ControlsLib.TGCheckBox
    Friend WithEvents chkSendLetter As ControlsLib.TGCheckBox
    Friend WithEvents chkAssessFees As ControlsLib.TGCheckBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents dgTemplates As ControlsLib.BMDataGridView
    Friend WithEvents dgFees As ControlsLib.BMDataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mniAddFee As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mniChangeFee As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents pnlAccountInfo As System.Windows.Forms.Panel
    Friend WithEvents colTemplate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gvTemplates As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gvFees As DevExpress.XtraGrid.Views.Grid.GridView
End Class
