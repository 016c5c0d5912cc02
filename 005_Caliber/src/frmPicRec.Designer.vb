<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPicRec
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If Not pbMain Is Nothing AndAlso Not pbMain.Image Is Nothing Then
                pbMain.Image.Dispose()
                pbMain.Image = Nothing
            End If
        Catch ex As Exception

        End Try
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPicRec))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFilePath = New ControlsLib.DJTextBox()
        Me.btnBrowse = New ControlsLib.DJButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCaption = New ControlsLib.BMMultiLineTextBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.pbMain = New System.Windows.Forms.PictureBox()
        Me.lblPicture = New System.Windows.Forms.Label()
        Me.chkPicture = New ControlsLib.TGCheckBox()
        Me.chkRecording = New ControlsLib.TGCheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblAuthor = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ofd = New System.Windows.Forms.OpenFileDialog()
        Me.btnPlayRecording = New ControlsLib.DJButton()
        CType(Me.txtFilePath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBrowse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCaption.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPicture, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPicture.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecording, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkRecording.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPlayRecording, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(27, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "File:"
        '
        'txtFilePath
        '
        Me.txtFilePath.AcceptsReturn = False
        Me.txtFilePath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilePath.AutoCompleteCustomSource = Nothing
        Me.txtFilePath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFilePath.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFilePath.Location = New System.Drawing.Point(38, 8)
        Me.txtFilePath.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFilePath.Name = "txtFilePath"
        Me.txtFilePath.PasswordChar = ""
        Me.txtFilePath.ShortCutsEnabled = False
        Me.txtFilePath.Size = New System.Drawing.Size(398, 20)
        Me.txtFilePath.TabIndex = 1
        Me.txtFilePath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'btnBrowse
        '
        Me.btnBrowse.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBrowse.Appearance.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBrowse.Appearance.Options.UseFont = True
        Me.btnBrowse.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBrowse.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.ImageKey = ""
        Me.btnBrowse.Location = New System.Drawing.Point(442, 8)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(22, 20)
        Me.btnBrowse.TabIndex = 18
        Me.btnBrowse.Text = "..."
        Me.btnBrowse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBrowse.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnBrowse.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(6, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 13)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "Caption:"
        '
        'txtCaption
        '
        Me.txtCaption.AcceptsReturn = True
        Me.txtCaption.AcceptsTab = False
        Me.txtCaption.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCaption.Location = New System.Drawing.Point(9, 62)
        Me.txtCaption.MultiLine = True
        Me.txtCaption.Name = "txtCaption"
        Me.txtCaption.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtCaption.Size = New System.Drawing.Size(218, 163)
        Me.txtCaption.TabIndex = 20
        Me.txtCaption.WordWrap = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.Location = New System.Drawing.Point(354, 287)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(50, 23)
        Me.btnSave.TabIndex = 21
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.Location = New System.Drawing.Point(410, 287)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(50, 23)
        Me.btnCancel.TabIndex = 22
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pbMain
        '
        Me.pbMain.BackColor = System.Drawing.Color.Silver
        Me.pbMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbMain.Location = New System.Drawing.Point(245, 62)
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(215, 215)
        Me.pbMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbMain.TabIndex = 23
        Me.pbMain.TabStop = False
        '
        'lblPicture
        '
        Me.lblPicture.AutoSize = True
        Me.lblPicture.BackColor = System.Drawing.Color.Transparent
        Me.lblPicture.Location = New System.Drawing.Point(242, 46)
        Me.lblPicture.Name = "lblPicture"
        Me.lblPicture.Size = New System.Drawing.Size(44, 13)
        Me.lblPicture.TabIndex = 24
        Me.lblPicture.Text = "Picture:"
        '
        'chkPicture
        '
        Me.chkPicture.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkPicture.AutoCheck = False
        Me.chkPicture.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPicture.EditValue = True
        Me.chkPicture.Enabled = False
        Me.chkPicture.Location = New System.Drawing.Point(13, 247)
        Me.chkPicture.Name = "chkPicture"
        Me.chkPicture.Size = New System.Drawing.Size(15, 19)
        Me.chkPicture.TabIndex = 25
        Me.chkPicture.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPicture.UseVisualStyleBackColor = False
        '
        'chkRecording
        '
        Me.chkRecording.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkRecording.AutoCheck = False
        Me.chkRecording.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecording.Enabled = False
        Me.chkRecording.Location = New System.Drawing.Point(13, 267)
        Me.chkRecording.Name = "chkRecording"
        Me.chkRecording.Size = New System.Drawing.Size(15, 19)
        Me.chkRecording.TabIndex = 26
        Me.chkRecording.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkRecording.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(10, 292)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 13)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Author:"
        '
        'lblAuthor
        '
        Me.lblAuthor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblAuthor.AutoSize = True
        Me.lblAuthor.BackColor = System.Drawing.Color.Transparent
        Me.lblAuthor.Location = New System.Drawing.Point(52, 292)
        Me.lblAuthor.Name = "lblAuthor"
        Me.lblAuthor.Size = New System.Drawing.Size(50, 13)
        Me.lblAuthor.TabIndex = 28
        Me.lblAuthor.Text = "lblAuthor"
        '
        'Label5
        '
        Me.Label5.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(31, 248)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Picture"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(31, 267)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(83, 13)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "Voice Recording"
        '
        'ofd
        '
        Me.ofd.AddExtension = False
        Me.ofd.Filter = "Picture files|*.bmp;*.jpg;*.jpeg;*.gif"
        Me.ofd.Title = "Select a file"
        '
        'btnPlayRecording
        '
        Me.btnPlayRecording.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPlayRecording.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPlayRecording.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPlayRecording.ImageKey = ""
        Me.btnPlayRecording.Location = New System.Drawing.Point(245, 62)
        Me.btnPlayRecording.Name = "btnPlayRecording"
        Me.btnPlayRecording.Size = New System.Drawing.Size(97, 23)
        Me.btnPlayRecording.TabIndex = 32
        Me.btnPlayRecording.Text = "Play Recording"
        Me.btnPlayRecording.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPlayRecording.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPlayRecording.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnPlayRecording.UseVisualStyleBackColor = False
        '
        'frmPicRec
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(467, 317)
        Me.Controls.Add(Me.pbMain)
        Me.Controls.Add(Me.lblPicture)
        Me.Controls.Add(Me.btnPlayRecording)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblAuthor)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkRecording)
        Me.Controls.Add(Me.chkPicture)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtCaption)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.txtFilePath)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmPicRec"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Add Picture"
        CType(Me.txtFilePath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBrowse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCaption.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPicture.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPicture, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecording.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkRecording, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPlayRecording, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFilePath As ControlsLib.DJTextBox
    Friend WithEvents btnBrowse As ControlsLib.DJButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCaption As ControlsLib.BMMultiLineTextBox
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents pbMain As System.Windows.Forms.PictureBox
    Friend WithEvents lblPicture As System.Windows.Forms.Label
    Friend WithEvents chkPicture As ControlsLib.TGCheckBox
    Friend WithEvents chkRecording As ControlsLib.TGCheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblAuthor As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnPlayRecording As ControlsLib.DJButton
End Class
