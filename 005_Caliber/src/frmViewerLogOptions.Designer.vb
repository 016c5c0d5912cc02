<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewerLogOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmViewerLogOptions))
        Me.chkIncludePictures = New ControlsLib.TGCheckBox()
        Me.chkShowLatestAction = New ControlsLib.TGCheckBox()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnContinue = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.pnlVLog = New System.Windows.Forms.Panel()
        Me.chkLastActionPerson = New ControlsLib.TGCheckBox()
        Me.chkLastStatusChangeOrLetter = New ControlsLib.TGCheckBox()
        Me.chkShowRequired = New ControlsLib.TGCheckBox()
        Me.chkShowNonBoardOK = New ControlsLib.TGCheckBox()
        CType(Me.chkIncludePictures, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePictures.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowLatestAction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowLatestAction.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlVLog.SuspendLayout()
        CType(Me.chkLastActionPerson, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastActionPerson.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastStatusChangeOrLetter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLastStatusChangeOrLetter.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowRequired.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowNonBoardOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowNonBoardOK.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkIncludePictures
        '
        Me.chkIncludePictures.AutoCheck = False
        Me.chkIncludePictures.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePictures.Location = New System.Drawing.Point(12, 35)
        Me.chkIncludePictures.Name = "chkIncludePictures"
        Me.chkIncludePictures.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePictures.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludePictures.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludePictures.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePictures.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludePictures.Properties.AutoHeight = False
        Me.chkIncludePictures.Properties.Caption = "Include pictures"
        Me.chkIncludePictures.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkIncludePictures.Size = New System.Drawing.Size(108, 17)
        Me.chkIncludePictures.TabIndex = 0
        Me.chkIncludePictures.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludePictures.UseVisualStyleBackColor = False
        '
        'chkShowLatestAction
        '
        Me.chkShowLatestAction.AutoCheck = False
        Me.chkShowLatestAction.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowLatestAction.Location = New System.Drawing.Point(12, 58)
        Me.chkShowLatestAction.Name = "chkShowLatestAction"
        Me.chkShowLatestAction.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowLatestAction.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowLatestAction.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowLatestAction.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowLatestAction.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowLatestAction.Properties.AutoHeight = False
        Me.chkShowLatestAction.Properties.Caption = "Show only latest action"
        Me.chkShowLatestAction.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowLatestAction.Size = New System.Drawing.Size(146, 17)
        Me.chkShowLatestAction.TabIndex = 1
        Me.chkShowLatestAction.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowLatestAction.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList1.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList1.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(4, "RightArrowHS.png")
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnContinue.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnContinue.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.ImageKey = ""
        Me.btnContinue.ImageOptions.ImageIndex = 4
        Me.btnContinue.ImageOptions.ImageList = Me.ImageList1
        Me.btnContinue.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnContinue.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnContinue.Location = New System.Drawing.Point(118, 149)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(87, 27)
        Me.btnContinue.TabIndex = 36
        Me.btnContinue.Text = " Continue"
        Me.btnContinue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnContinue.UseVisualStyleBackColor = False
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
        Me.btnCancel.ImageOptions.ImageIndex = 3
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(211, 149)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 35
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlVLog
        '
        Me.pnlVLog.BackColor = System.Drawing.Color.Transparent
        Me.pnlVLog.Controls.Add(Me.chkLastActionPerson)
        Me.pnlVLog.Controls.Add(Me.chkLastStatusChangeOrLetter)
        Me.pnlVLog.Enabled = False
        Me.pnlVLog.Location = New System.Drawing.Point(2, 81)
        Me.pnlVLog.Name = "pnlVLog"
        Me.pnlVLog.Size = New System.Drawing.Size(283, 42)
        Me.pnlVLog.TabIndex = 37
        Me.pnlVLog.Visible = False
        '
        'chkLastActionPerson
        '
        Me.chkLastActionPerson.AutoCheck = False
        Me.chkLastActionPerson.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastActionPerson.Enabled = False
        Me.chkLastActionPerson.Location = New System.Drawing.Point(52, 25)
        Me.chkLastActionPerson.Name = "chkLastActionPerson"
        Me.chkLastActionPerson.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLastActionPerson.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLastActionPerson.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkLastActionPerson.Properties.AutoHeight = False
        Me.chkLastActionPerson.Properties.Caption = "Show action person"
        Me.chkLastActionPerson.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLastActionPerson.Size = New System.Drawing.Size(129, 17)
        Me.chkLastActionPerson.TabIndex = 1
        Me.chkLastActionPerson.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastActionPerson.UseVisualStyleBackColor = False
        '
        'chkLastStatusChangeOrLetter
        '
        Me.chkLastStatusChangeOrLetter.AutoCheck = False
        Me.chkLastStatusChangeOrLetter.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastStatusChangeOrLetter.Location = New System.Drawing.Point(31, 2)
        Me.chkLastStatusChangeOrLetter.Name = "chkLastStatusChangeOrLetter"
        Me.chkLastStatusChangeOrLetter.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLastStatusChangeOrLetter.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLastStatusChangeOrLetter.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkLastStatusChangeOrLetter.Properties.AutoHeight = False
        Me.chkLastStatusChangeOrLetter.Properties.Caption = "Show last status change or letter"
        Me.chkLastStatusChangeOrLetter.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLastStatusChangeOrLetter.Size = New System.Drawing.Size(195, 17)
        Me.chkLastStatusChangeOrLetter.TabIndex = 0
        Me.chkLastStatusChangeOrLetter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLastStatusChangeOrLetter.UseVisualStyleBackColor = False
        '
        'chkShowRequired
        '
        Me.chkShowRequired.AutoCheck = False
        Me.chkShowRequired.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRequired.Location = New System.Drawing.Point(12, 129)
        Me.chkShowRequired.Name = "chkShowRequired"
        Me.chkShowRequired.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowRequired.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowRequired.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowRequired.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowRequired.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowRequired.Properties.AutoHeight = False
        Me.chkShowRequired.Properties.Caption = "Show Required Action"
        Me.chkShowRequired.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowRequired.Size = New System.Drawing.Size(141, 17)
        Me.chkShowRequired.TabIndex = 38
        Me.chkShowRequired.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowRequired.UseVisualStyleBackColor = False
        '
        'chkShowNonBoardOK
        '
        Me.chkShowNonBoardOK.AutoCheck = False
        Me.chkShowNonBoardOK.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowNonBoardOK.Location = New System.Drawing.Point(12, 12)
        Me.chkShowNonBoardOK.Name = "chkShowNonBoardOK"
        Me.chkShowNonBoardOK.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowNonBoardOK.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowNonBoardOK.Properties.Appearance.Options.UseTextOptions = True
        Me.chkShowNonBoardOK.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowNonBoardOK.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowNonBoardOK.Properties.AutoHeight = False
        Me.chkShowNonBoardOK.Properties.Caption = "Show Non-Board Member OK Notes"
        Me.chkShowNonBoardOK.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowNonBoardOK.Size = New System.Drawing.Size(268, 17)
        Me.chkShowNonBoardOK.TabIndex = 39
        Me.chkShowNonBoardOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowNonBoardOK.UseVisualStyleBackColor = False
        '
        'frmViewerLogOptions
        '
        Me.AcceptButton = Me.btnContinue
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 183)
        Me.Controls.Add(Me.chkShowNonBoardOK)
        Me.Controls.Add(Me.chkShowRequired)
        Me.Controls.Add(Me.pnlVLog)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkShowLatestAction)
        Me.Controls.Add(Me.chkIncludePictures)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("frmViewerLogOptions.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmViewerLogOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Log Options"
        CType(Me.chkIncludePictures.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePictures, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowLatestAction.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowLatestAction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnContinue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlVLog.ResumeLayout(False)
        CType(Me.chkLastActionPerson.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastActionPerson, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastStatusChangeOrLetter.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLastStatusChangeOrLetter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowRequired.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowNonBoardOK.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowNonBoardOK, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents chkIncludePictures As ControlsLib.TGCheckBox
    Private WithEvents chkShowLatestAction As ControlsLib.TGCheckBox
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnContinue As ControlsLib.DJButton
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents pnlVLog As System.Windows.Forms.Panel
    Private WithEvents chkLastActionPerson As ControlsLib.TGCheckBox
    Private WithEvents chkLastStatusChangeOrLetter As ControlsLib.TGCheckBox
    Private WithEvents chkShowRequired As ControlsLib.TGCheckBox
    Private WithEvents chkShowNonBoardOK As ControlsLib.TGCheckBox
End Class
