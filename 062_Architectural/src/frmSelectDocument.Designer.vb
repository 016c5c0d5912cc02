<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectDocument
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectDocument))
        Me.chkAllTypes = New ControlsLib.TGCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDocumentTitle = New ControlsLib.DJTextBox()
        Me.txtFile = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.btnBrowse = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSelect = New ControlsLib.DJButton()
        CType(Me.chkAllTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDocumentTitle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFile.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBrowse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkAllTypes
        '
        Me.chkAllTypes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAllTypes.AutoCheck = False
        Me.chkAllTypes.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllTypes.Location = New System.Drawing.Point(12, 110)
        Me.chkAllTypes.Name = "chkAllTypes"
        Me.chkAllTypes.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllTypes.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllTypes.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllTypes.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkAllTypes.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkAllTypes.Properties.AutoHeight = False
        Me.chkAllTypes.Properties.Caption = "Add to all Submission Types"
        Me.chkAllTypes.Size = New System.Drawing.Size(169, 17)
        Me.chkAllTypes.TabIndex = 27
        Me.chkAllTypes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllTypes.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 71)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 28
        Me.Label1.Text = "Document Title:"
        '
        'txtDocumentTitle
        '
        Me.txtDocumentTitle.AcceptsReturn = False
        Me.txtDocumentTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDocumentTitle.AutoCompleteCustomSource = Nothing
        Me.txtDocumentTitle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDocumentTitle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDocumentTitle.Location = New System.Drawing.Point(102, 68)
        Me.txtDocumentTitle.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDocumentTitle.Name = "txtDocumentTitle"
        Me.txtDocumentTitle.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtDocumentTitle.ShortCutsEnabled = False
        Me.txtDocumentTitle.Size = New System.Drawing.Size(252, 20)
        Me.txtDocumentTitle.TabIndex = 29
        Me.txtDocumentTitle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtFile
        '
        Me.txtFile.AcceptsReturn = False
        Me.txtFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFile.AutoCompleteCustomSource = Nothing
        Me.txtFile.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFile.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFile.Location = New System.Drawing.Point(12, 25)
        Me.txtFile.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFile.Name = "txtFile"
        Me.txtFile.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtFile.ShortCutsEnabled = False
        Me.txtFile.Size = New System.Drawing.Size(300, 20)
        Me.txtFile.TabIndex = 31
        Me.txtFile.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(9, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Document File:"
        '
        'ofd
        '
        Me.ofd.Filter = "All files (*.*)|*.*"
        Me.ofd.Title = "Please select a document"
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse.Image = CType(resources.GetObject("btnBrowse.Image"), System.Drawing.Image)
        Me.btnBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.ImageKey = ""
        Me.btnBrowse.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnBrowse.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnBrowse.Location = New System.Drawing.Point(318, 24)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(36, 21)
        Me.btnBrowse.TabIndex = 32
        Me.btnBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = My.Resources.Resources.delete
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(286, 107)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(68, 24)
        Me.btnCancel.TabIndex = 26
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelect.Image = My.Resources.Resources.accept
        Me.btnSelect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.ImageKey = ""
        Me.btnSelect.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSelect.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSelect.Location = New System.Drawing.Point(212, 107)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(68, 24)
        Me.btnSelect.TabIndex = 25
        Me.btnSelect.Text = "Select"
        Me.btnSelect.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSelect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'frmSelectDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(366, 143)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDocumentTitle)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.chkAllTypes)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSelect)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectDocument"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add a Document"
        CType(Me.chkAllTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDocumentTitle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFile.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBrowse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkAllTypes As ControlsLib.TGCheckBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSelect As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDocumentTitle As ControlsLib.DJTextBox
    Friend WithEvents txtFile As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As ControlsLib.DJButton
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
End Class
