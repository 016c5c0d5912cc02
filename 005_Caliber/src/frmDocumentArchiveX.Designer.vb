<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentArchiveX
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocumentArchiveX))
        Me.chkArchive = New ControlsLib.TGCheckBox()
        Me.chkPictures = New ControlsLib.TGCheckBox()
        Me.chkStatements = New ControlsLib.TGCheckBox()
        Me.chkDocuments = New ControlsLib.TGCheckBox()
        Me.chkCheckStubImages = New ControlsLib.TGCheckBox()
        Me.chkPrintedLetters = New ControlsLib.TGCheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.udArchive = New ControlsLib.DJNumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.pbHelpArchivePath = New System.Windows.Forms.PictureBox()
        Me.txtArchivePath = New ControlsLib.DJTextBox()
        Me.pbHelpArchive = New System.Windows.Forms.PictureBox()
        Me.gbWhat = New System.Windows.Forms.GroupBox()
        Me.gbWhen = New System.Windows.Forms.GroupBox()
        Me.gbWhere = New System.Windows.Forms.GroupBox()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        CType(Me.chkArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArchive.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPictures, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPictures.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStatements.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDocuments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckStubImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckStubImages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintedLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrintedLetters.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpArchivePath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArchivePath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpArchive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbWhat.SuspendLayout()
        Me.gbWhen.SuspendLayout()
        Me.gbWhere.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkArchive
        '
        Me.chkArchive.AutoCheck = False
        Me.chkArchive.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkArchive.Location = New System.Drawing.Point(12, 12)
        Me.chkArchive.Name = "chkArchive"
        Me.chkArchive.Properties.Caption = "Archive Documents"
        Me.chkArchive.Size = New System.Drawing.Size(118, 19)
        Me.chkArchive.TabIndex = 0
        Me.chkArchive.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkArchive.UseVisualStyleBackColor = False
        '
        'chkPictures
        '
        Me.chkPictures.AutoCheck = False
        Me.chkPictures.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPictures.Location = New System.Drawing.Point(354, 20)
        Me.chkPictures.Name = "chkPictures"
        Me.chkPictures.Properties.Caption = "Pictures"
        Me.chkPictures.Size = New System.Drawing.Size(64, 19)
        Me.chkPictures.TabIndex = 4
        Me.chkPictures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPictures.UseVisualStyleBackColor = False
        '
        'chkStatements
        '
        Me.chkStatements.AutoCheck = False
        Me.chkStatements.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStatements.Location = New System.Drawing.Point(242, 43)
        Me.chkStatements.Name = "chkStatements"
        Me.chkStatements.Properties.Caption = "Statements"
        Me.chkStatements.Size = New System.Drawing.Size(81, 19)
        Me.chkStatements.TabIndex = 3
        Me.chkStatements.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkStatements.UseVisualStyleBackColor = False
        '
        'chkDocuments
        '
        Me.chkDocuments.AutoCheck = False
        Me.chkDocuments.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDocuments.Location = New System.Drawing.Point(242, 20)
        Me.chkDocuments.Name = "chkDocuments"
        Me.chkDocuments.Properties.Caption = "Documents"
        Me.chkDocuments.Size = New System.Drawing.Size(79, 19)
        Me.chkDocuments.TabIndex = 2
        Me.chkDocuments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDocuments.UseVisualStyleBackColor = False
        '
        'chkCheckStubImages
        '
        Me.chkCheckStubImages.AutoCheck = False
        Me.chkCheckStubImages.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckStubImages.Location = New System.Drawing.Point(6, 43)
        Me.chkCheckStubImages.Name = "chkCheckStubImages"
        Me.chkCheckStubImages.Properties.Caption = "Check / Stub Images"
        Me.chkCheckStubImages.Size = New System.Drawing.Size(125, 19)
        Me.chkCheckStubImages.TabIndex = 1
        Me.chkCheckStubImages.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckStubImages.UseVisualStyleBackColor = False
        '
        'chkPrintedLetters
        '
        Me.chkPrintedLetters.AutoCheck = False
        Me.chkPrintedLetters.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintedLetters.Location = New System.Drawing.Point(6, 20)
        Me.chkPrintedLetters.Name = "chkPrintedLetters"
        Me.chkPrintedLetters.Properties.Caption = "Printed Letters (based on templates)"
        Me.chkPrintedLetters.Size = New System.Drawing.Size(202, 19)
        Me.chkPrintedLetters.TabIndex = 0
        Me.chkPrintedLetters.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrintedLetters.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(88, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "months"
        '
        'udArchive
        '
        Me.udArchive.Location = New System.Drawing.Point(42, 15)
        Me.udArchive.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.udArchive.Name = "udArchive"
        Me.udArchive.Size = New System.Drawing.Size(40, 21)
        Me.udArchive.TabIndex = 1
        Me.udArchive.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(32, 13)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "After"
        '
        'pbHelpArchivePath
        '
        Me.pbHelpArchivePath.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbHelpArchivePath.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpArchivePath.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpArchivePath.Image = CType(resources.GetObject("pbHelpArchivePath.Image"), System.Drawing.Image)
        Me.pbHelpArchivePath.Location = New System.Drawing.Point(459, 22)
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
        Me.txtArchivePath.Location = New System.Drawing.Point(15, 21)
        Me.txtArchivePath.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtArchivePath.Name = "txtArchivePath"
        Me.txtArchivePath.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtArchivePath.ShortCutsEnabled = False
        Me.txtArchivePath.Size = New System.Drawing.Size(438, 20)
        Me.txtArchivePath.TabIndex = 0
        Me.txtArchivePath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'pbHelpArchive
        '
        Me.pbHelpArchive.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpArchive.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpArchive.Image = CType(resources.GetObject("pbHelpArchive.Image"), System.Drawing.Image)
        Me.pbHelpArchive.Location = New System.Drawing.Point(136, 12)
        Me.pbHelpArchive.Name = "pbHelpArchive"
        Me.pbHelpArchive.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpArchive.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpArchive.TabIndex = 68
        Me.pbHelpArchive.TabStop = False
        Me.pbHelpArchive.Tag = "77"
        '
        'gbWhat
        '
        Me.gbWhat.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbWhat.Controls.Add(Me.chkPictures)
        Me.gbWhat.Controls.Add(Me.chkPrintedLetters)
        Me.gbWhat.Controls.Add(Me.chkStatements)
        Me.gbWhat.Controls.Add(Me.chkCheckStubImages)
        Me.gbWhat.Controls.Add(Me.chkDocuments)
        Me.gbWhat.Location = New System.Drawing.Point(12, 35)
        Me.gbWhat.Name = "gbWhat"
        Me.gbWhat.Size = New System.Drawing.Size(485, 73)
        Me.gbWhat.TabIndex = 69
        Me.gbWhat.TabStop = False
        Me.gbWhat.Text = "What To Archive"
        '
        'gbWhen
        '
        Me.gbWhen.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbWhen.Controls.Add(Me.Label5)
        Me.gbWhen.Controls.Add(Me.Label4)
        Me.gbWhen.Controls.Add(Me.udArchive)
        Me.gbWhen.Location = New System.Drawing.Point(12, 114)
        Me.gbWhen.Name = "gbWhen"
        Me.gbWhen.Size = New System.Drawing.Size(485, 50)
        Me.gbWhen.TabIndex = 70
        Me.gbWhen.TabStop = False
        Me.gbWhen.Text = "When To Archive"
        '
        'gbWhere
        '
        Me.gbWhere.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbWhere.Controls.Add(Me.pbHelpArchivePath)
        Me.gbWhere.Controls.Add(Me.txtArchivePath)
        Me.gbWhere.Location = New System.Drawing.Point(12, 170)
        Me.gbWhere.Name = "gbWhere"
        Me.gbWhere.Size = New System.Drawing.Size(485, 50)
        Me.gbWhere.TabIndex = 71
        Me.gbWhere.TabStop = False
        Me.gbWhere.Text = "Where To Archive"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(342, 229)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 27)
        Me.btnSave.TabIndex = 72
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.Location = New System.Drawing.Point(423, 229)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 27)
        Me.btnClose.TabIndex = 73
        Me.btnClose.Text = "Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'frmDocumentArchiveX
        '
        Me.Appearance.BackColor = System.Drawing.SystemColors.Control
        Me.Appearance.ForeColor = System.Drawing.Color.Black
        Me.Appearance.Options.UseBackColor = True
        Me.Appearance.Options.UseForeColor = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(509, 264)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.gbWhere)
        Me.Controls.Add(Me.gbWhen)
        Me.Controls.Add(Me.gbWhat)
        Me.Controls.Add(Me.pbHelpArchive)
        Me.Controls.Add(Me.chkArchive)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDocumentArchive"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Document Archive Settings"
        CType(Me.chkArchive.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArchive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPictures.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPictures, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatements.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStatements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocuments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckStubImages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckStubImages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintedLetters.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrintedLetters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udArchive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpArchivePath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArchivePath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpArchive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbWhat.ResumeLayout(False)
        Me.gbWhen.ResumeLayout(False)
        Me.gbWhen.PerformLayout()
        Me.gbWhere.ResumeLayout(False)
        Me.gbWhere.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkArchive As ControlsLib.TGCheckBox
    Friend WithEvents chkPictures As ControlsLib.TGCheckBox
    Friend WithEvents chkStatements As ControlsLib.TGCheckBox
    Friend WithEvents chkDocuments As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckStubImages As ControlsLib.TGCheckBox
    Friend WithEvents chkPrintedLetters As ControlsLib.TGCheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents udArchive As ControlsLib.DJNumericUpDown
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pbHelpArchivePath As System.Windows.Forms.PictureBox
    Friend WithEvents txtArchivePath As ControlsLib.DJTextBox
    Friend WithEvents pbHelpArchive As System.Windows.Forms.PictureBox
    Friend WithEvents gbWhat As System.Windows.Forms.GroupBox
    Friend WithEvents gbWhen As System.Windows.Forms.GroupBox
    Friend WithEvents gbWhere As System.Windows.Forms.GroupBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
