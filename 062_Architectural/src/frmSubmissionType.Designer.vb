<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubmissionType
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubmissionType))
    Me.RadLabel1 = New ControlsLib.DJLabel()
    Me.txtType = New ControlsLib.DJTextBox()
    Me.txtDescription = New ControlsLib.BMMultiLineTextBox()
    Me.RadLabel2 = New ControlsLib.DJLabel()
    Me.btnClose = New ControlsLib.DJButton()
    Me.btnSave = New ControlsLib.DJButton()
    CType(Me.txtType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'RadLabel1
    '
    Me.RadLabel1.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.RadLabel1.Location = New System.Drawing.Point(4, 4)
    Me.RadLabel1.Name = "RadLabel1"
    Me.RadLabel1.Size = New System.Drawing.Size(83, 13)
    Me.RadLabel1.TabIndex = 0
    Me.RadLabel1.Text = "Submission Type:"
    Me.RadLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtType
    '
    Me.txtType.AcceptsReturn = False
    Me.txtType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtType.AutoCompleteCustomSource = Nothing
    Me.txtType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
    Me.txtType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
    Me.txtType.Location = New System.Drawing.Point(4, 24)
    Me.txtType.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
    Me.txtType.Name = "txtType"
    Me.txtType.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
    Me.txtType.ShortCutsEnabled = False
    Me.txtType.Size = New System.Drawing.Size(352, 20)
    Me.txtType.TabIndex = 1
    Me.txtType.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
    '
    'txtDescription
    '
    Me.txtDescription.AcceptsReturn = True
    Me.txtDescription.AcceptsTab = True
    Me.txtDescription.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtDescription.Location = New System.Drawing.Point(4, 79)
    Me.txtDescription.MultiLine = True
    Me.txtDescription.Name = "txtDescription"
    Me.txtDescription.Properties.AcceptsTab = True
    Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtDescription.Size = New System.Drawing.Size(352, 147)
    Me.txtDescription.TabIndex = 3
    Me.txtDescription.WordWrap = False
    '
    'RadLabel2
    '
    Me.RadLabel2.Appearance.BackColor = System.Drawing.Color.Transparent
    Me.RadLabel2.Location = New System.Drawing.Point(4, 59)
    Me.RadLabel2.Name = "RadLabel2"
    Me.RadLabel2.Size = New System.Drawing.Size(57, 13)
    Me.RadLabel2.TabIndex = 2
    Me.RadLabel2.Text = "Description:"
    Me.RadLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'btnClose
    '
    Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
    Me.btnClose.Image = My.Resources.Resources.delete
    Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnClose.ImageKey = ""
    Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
    Me.btnClose.Location = New System.Drawing.Point(288, 232)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(68, 27)
    Me.btnClose.TabIndex = 4
    Me.btnClose.Text = "Close"
    Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
    Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
    Me.btnSave.Location = New System.Drawing.Point(214, 232)
    Me.btnSave.Name = "btnSave"
    Me.btnSave.Size = New System.Drawing.Size(68, 27)
    Me.btnSave.TabIndex = 5
    Me.btnSave.Text = "Save"
    Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
    Me.btnSave.UseVisualStyleBackColor = False
    '
    'frmSubmissionType
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(360, 268)
    Me.Controls.Add(Me.btnSave)
    Me.Controls.Add(Me.btnClose)
    Me.Controls.Add(Me.txtDescription)
    Me.Controls.Add(Me.RadLabel2)
    Me.Controls.Add(Me.txtType)
    Me.Controls.Add(Me.RadLabel1)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmSubmissionType"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Architectural Submission Type"
    CType(Me.txtType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.txtDescription.Properties, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Private WithEvents RadLabel1 As ControlsLib.DJLabel
  Private WithEvents txtType As ControlsLib.DJTextBox
  Private WithEvents txtDescription As ControlsLib.BMMultiLineTextBox
  Private WithEvents RadLabel2 As ControlsLib.DJLabel
  Private WithEvents btnSave As ControlsLib.DJButton
  Private WithEvents btnClose As ControlsLib.DJButton
End Class
