<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDXDocumentArchive
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDXDocumentArchive))
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSave = New DevExpress.XtraEditors.SimpleButton()
        Me.pbHelpArchivePath = New System.Windows.Forms.PictureBox()
        Me.txtArchivePath = New ControlsLib.DJTextBox()
        Me.udArchive = New ControlsLib.DJNumericUpDown()
        Me.chkPictures = New ControlsLib.TGCheckBox()
        Me.chkPrintedLetters = New ControlsLib.TGCheckBox()
        Me.chkStatements = New ControlsLib.TGCheckBox()
        Me.chkCheckStubImages = New ControlsLib.TGCheckBox()
        Me.chkDocuments = New ControlsLib.TGCheckBox()
        Me.pbHelpArchive = New System.Windows.Forms.PictureBox()
        Me.chkArchive = New ControlsLib.TGCheckBox()
        Me.gbWhat = New DevExpress.XtraEditors.GroupControl()
        Me.gbWhen = New DevExpress.XtraEditors.GroupControl()
        Me.lblMonths = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.gbWhere = New DevExpress.XtraEditors.GroupControl()
        CType(Me.pbHelpArchivePath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArchivePath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udArchive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPictures, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPictures.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintedLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintedLetters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatements.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckStubImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckStubImages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocuments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArchive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbWhat, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbWhat.SuspendLayout()
        CType(Me.gbWhen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbWhen.SuspendLayout()
        CType(Me.gbWhere, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbWhere.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(492, 236)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.TabIndex = 80
        Me.btnClose.Text = "Cancel"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(411, 236)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 27)
        Me.btnSave.TabIndex = 79
        Me.btnSave.Text = "Save"
        '
        'pbHelpArchivePath
        '
        Me.pbHelpArchivePath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelpArchivePath.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpArchivePath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpArchivePath.Image = CType(resources.GetObject("pbHelpArchivePath.Image"), System.Drawing.Image)
        Me.pbHelpArchivePath.Location = New System.Drawing.Point(516, 31)
        Me.pbHelpArchivePath.Name = "pbHelpArchivePath"
        Me.pbHelpArchivePath.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpArchivePath.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpArchivePath.TabIndex = 67
        Me.pbHelpArchivePath.TabStop = False
        Me.pbHelpArchivePath.Tag = "76"
        '
        'txtArchivePath
        '
        Me.txtArchivePath.AcceptsReturn = False
        Me.txtArchivePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtArchivePath.AutoCompleteCustomSource = Nothing
        Me.txtArchivePath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtArchivePath.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtArchivePath.Location = New System.Drawing.Point(9, 29)
        Me.txtArchivePath.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArchivePath.Name = "txtArchivePath"
        Me.txtArchivePath.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtArchivePath.ShortCutsEnabled = False
        Me.txtArchivePath.Size = New System.Drawing.Size(502, 20)
        Me.txtArchivePath.TabIndex = 0
        Me.txtArchivePath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'udArchive
        '
        Me.udArchive.DecimalPlaces = 0
        Me.udArchive.EditValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.udArchive.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.udArchive.Location = New System.Drawing.Point(50, 24)
        Me.udArchive.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.udArchive.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.udArchive.Name = "udArchive"
        Me.udArchive.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.udArchive.Size = New System.Drawing.Size(40, 20)
        Me.udArchive.TabIndex = 1
        Me.udArchive.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.udArchive.ThousandsSeparator = ","
        '
        'chkPictures
        '
        Me.chkPictures.AutoCheck = False
        Me.chkPictures.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPictures.Location = New System.Drawing.Point(9, 69)
        Me.chkPictures.Name = "chkPictures"
        Me.chkPictures.Properties.Caption = "Pictures"
        Me.chkPictures.Size = New System.Drawing.Size(64, 19)
        Me.chkPictures.TabIndex = 4
        Me.chkPictures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPictures.UseVisualStyleBackColor = False
        '
        'chkPrintedLetters
        '
        Me.chkPrintedLetters.AutoCheck = False
        Me.chkPrintedLetters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintedLetters.Location = New System.Drawing.Point(9, 23)
        Me.chkPrintedLetters.Name = "chkPrintedLetters"
        Me.chkPrintedLetters.Properties.Caption = "Printed Letters (based on templates)"
        Me.chkPrintedLetters.Size = New System.Drawing.Size(202, 19)
        Me.chkPrintedLetters.TabIndex = 0
        Me.chkPrintedLetters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintedLetters.UseVisualStyleBackColor = False
        '
        'chkStatements
        '
        Me.chkStatements.AutoCheck = False
        Me.chkStatements.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStatements.Location = New System.Drawing.Point(245, 46)
        Me.chkStatements.Name = "chkStatements"
        Me.chkStatements.Properties.Caption = "Statements"
        Me.chkStatements.Size = New System.Drawing.Size(81, 19)
        Me.chkStatements.TabIndex = 3
        Me.chkStatements.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStatements.UseVisualStyleBackColor = False
        '
        'chkCheckStubImages
        '
        Me.chkCheckStubImages.AutoCheck = False
        Me.chkCheckStubImages.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckStubImages.Location = New System.Drawing.Point(9, 46)
        Me.chkCheckStubImages.Name = "chkCheckStubImages"
        Me.chkCheckStubImages.Properties.Caption = "Check / Stub Images"
        Me.chkCheckStubImages.Size = New System.Drawing.Size(125, 19)
        Me.chkCheckStubImages.TabIndex = 1
        Me.chkCheckStubImages.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckStubImages.UseVisualStyleBackColor = False
        '
        'chkDocuments
        '
        Me.chkDocuments.AutoCheck = False
        Me.chkDocuments.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDocuments.Location = New System.Drawing.Point(245, 23)
        Me.chkDocuments.Name = "chkDocuments"
        Me.chkDocuments.Properties.Caption = "Documents"
        Me.chkDocuments.Size = New System.Drawing.Size(79, 19)
        Me.chkDocuments.TabIndex = 2
        Me.chkDocuments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDocuments.UseVisualStyleBackColor = False
        '
        'pbHelpArchive
        '
        Me.pbHelpArchive.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpArchive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpArchive.Image = CType(resources.GetObject("pbHelpArchive.Image"), System.Drawing.Image)
        Me.pbHelpArchive.Location = New System.Drawing.Point(133, 12)
        Me.pbHelpArchive.Name = "pbHelpArchive"
        Me.pbHelpArchive.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpArchive.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpArchive.TabIndex = 75
        Me.pbHelpArchive.TabStop = False
        Me.pbHelpArchive.Tag = "77"
        '
        'chkArchive
        '
        Me.chkArchive.AutoCheck = False
        Me.chkArchive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkArchive.Location = New System.Drawing.Point(11, 10)
        Me.chkArchive.Name = "chkArchive"
        Me.chkArchive.Properties.Caption = "Archive Documents"
        Me.chkArchive.Size = New System.Drawing.Size(118, 19)
        Me.chkArchive.TabIndex = 74
        Me.chkArchive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkArchive.UseVisualStyleBackColor = False
        '
        'gbWhat
        '
        Me.gbWhat.Controls.Add(Me.chkPictures)
        Me.gbWhat.Controls.Add(Me.chkPrintedLetters)
        Me.gbWhat.Controls.Add(Me.chkDocuments)
        Me.gbWhat.Controls.Add(Me.chkStatements)
        Me.gbWhat.Controls.Add(Me.chkCheckStubImages)
        Me.gbWhat.Enabled = False
        Me.gbWhat.Location = New System.Drawing.Point(29, 47)
        Me.gbWhat.Name = "gbWhat"
        Me.gbWhat.Size = New System.Drawing.Size(332, 100)
        Me.gbWhat.TabIndex = 68
        Me.gbWhat.Text = "What to Archive"
        '
        'gbWhen
        '
        Me.gbWhen.Controls.Add(Me.lblMonths)
        Me.gbWhen.Controls.Add(Me.LabelControl1)
        Me.gbWhen.Controls.Add(Me.udArchive)
        Me.gbWhen.Enabled = False
        Me.gbWhen.Location = New System.Drawing.Point(367, 47)
        Me.gbWhen.Name = "gbWhen"
        Me.gbWhen.Size = New System.Drawing.Size(200, 100)
        Me.gbWhen.TabIndex = 81
        Me.gbWhen.Text = "When to Archive"
        '
        'lblMonths
        '
        Me.lblMonths.Location = New System.Drawing.Point(96, 26)
        Me.lblMonths.Name = "lblMonths"
        Me.lblMonths.Size = New System.Drawing.Size(35, 13)
        Me.lblMonths.TabIndex = 4
        Me.lblMonths.Text = "months"
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(15, 26)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(29, 13)
        Me.LabelControl1.TabIndex = 3
        Me.LabelControl1.Text = "After:"
        '
        'gbWhere
        '
        Me.gbWhere.Controls.Add(Me.pbHelpArchivePath)
        Me.gbWhere.Controls.Add(Me.txtArchivePath)
        Me.gbWhere.Enabled = False
        Me.gbWhere.Location = New System.Drawing.Point(29, 153)
        Me.gbWhere.Name = "gbWhere"
        Me.gbWhere.Size = New System.Drawing.Size(538, 63)
        Me.gbWhere.TabIndex = 82
        Me.gbWhere.Text = "Where to Archive"
        '
        'frmDXDocumentArchive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(579, 273)
        Me.Controls.Add(Me.gbWhere)
        Me.Controls.Add(Me.gbWhen)
        Me.Controls.Add(Me.gbWhat)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.pbHelpArchive)
        Me.Controls.Add(Me.chkArchive)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDXDocumentArchive"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Document Archive Settings"
        CType(Me.pbHelpArchivePath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArchivePath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udArchive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udArchive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPictures.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPictures, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintedLetters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintedLetters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatements.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckStubImages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckStubImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocuments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpArchive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArchive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArchive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbWhat, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbWhat.ResumeLayout(False)
        CType(Me.gbWhen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbWhen.ResumeLayout(False)
        Me.gbWhen.PerformLayout()
        CType(Me.gbWhere, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbWhere.ResumeLayout(False)
        Me.gbWhere.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSave As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents pbHelpArchivePath As System.Windows.Forms.PictureBox
    Friend WithEvents txtArchivePath As ControlsLib.DJTextBox
    Friend WithEvents udArchive As ControlsLib.DJNumericUpDown
    Friend WithEvents chkPictures As ControlsLib.TGCheckBox
    Friend WithEvents chkPrintedLetters As ControlsLib.TGCheckBox
    Friend WithEvents chkStatements As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckStubImages As ControlsLib.TGCheckBox
    Friend WithEvents chkDocuments As ControlsLib.TGCheckBox
    Friend WithEvents pbHelpArchive As System.Windows.Forms.PictureBox
    Friend WithEvents chkArchive As ControlsLib.TGCheckBox
    Friend WithEvents gbWhat As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gbWhen As DevExpress.XtraEditors.GroupControl
    Friend WithEvents gbWhere As DevExpress.XtraEditors.GroupControl
    Friend WithEvents lblMonths As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
End Class
