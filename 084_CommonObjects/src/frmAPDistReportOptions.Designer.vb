<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAPDistReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAPDistReportOptions))
        Me.dtpFrom = New ControlsLib.BMDatePicker()
        Me.dtpTo = New ControlsLib.BMDatePicker()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.clbBanks = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkIncludeSummary = New ControlsLib.TGCheckBox()
        Me.chkIncludeAttachments = New ControlsLib.TGCheckBox()
        Me.chkIncludeCheckImages = New ControlsLib.TGCheckBox()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbBanks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeSummary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeAttachments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeAttachments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCheckImages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeCheckImages.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtpFrom
        '
        Me.dtpFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpFrom.Checked = False
        Me.dtpFrom.CustomFormat = "d"
        Me.dtpFrom.DisplayWhenDisabled = False
        Me.dtpFrom.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpFrom.Format = Nothing
        Me.dtpFrom.Location = New System.Drawing.Point(12, 29)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.OverrideParentEnabledCheck = False
        Me.dtpFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.Properties.NullText = " "
        Me.dtpFrom.ShowCheckBox = False
        Me.dtpFrom.Size = New System.Drawing.Size(325, 20)
        Me.dtpFrom.TabIndex = 0
        Me.dtpFrom.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'dtpTo
        '
        Me.dtpTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpTo.Checked = False
        Me.dtpTo.CustomFormat = "d"
        Me.dtpTo.DisplayWhenDisabled = False
        Me.dtpTo.EditValue = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.dtpTo.Format = Nothing
        Me.dtpTo.Location = New System.Drawing.Point(12, 73)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.OverrideParentEnabledCheck = False
        Me.dtpTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpTo.Properties.NullText = " "
        Me.dtpTo.ShowCheckBox = False
        Me.dtpTo.Size = New System.Drawing.Size(325, 20)
        Me.dtpTo.TabIndex = 1
        Me.dtpTo.Value = New Date(2000, 1, 1, 0, 0, 0, 0)
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Location = New System.Drawing.Point(12, 12)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(90, 13)
        Me.lblTop.TabIndex = 2
        Me.lblTop.Text = "Period Start Date"
        '
        'lblBottom
        '
        Me.lblBottom.AutoSize = True
        Me.lblBottom.BackColor = System.Drawing.Color.Transparent
        Me.lblBottom.Location = New System.Drawing.Point(9, 56)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(84, 13)
        Me.lblBottom.TabIndex = 3
        Me.lblBottom.Text = "Period End Date"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.Location = New System.Drawing.Point(283, 340)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.Location = New System.Drawing.Point(234, 340)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'clbBanks
        '
        Me.clbBanks.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbBanks.FormattingEnabled = False
        Me.clbBanks.IntegralHeight = False
        Me.clbBanks.Location = New System.Drawing.Point(12, 122)
        Me.clbBanks.Name = "clbBanks"
        Me.clbBanks.Size = New System.Drawing.Size(325, 132)
        Me.clbBanks.Sorted = False
        Me.clbBanks.TabIndex = 4
        Me.clbBanks.ThreeDCheckBoxes = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Selected Accounts"
        '
        'chkIncludeSummary
        '
        Me.chkIncludeSummary.AutoCheck = False
        Me.chkIncludeSummary.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeSummary.Location = New System.Drawing.Point(12, 314)
        Me.chkIncludeSummary.Name = "chkIncludeSummary"
        Me.chkIncludeSummary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeSummary.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeSummary.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeSummary.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludeSummary.Properties.AutoHeight = False
        Me.chkIncludeSummary.Properties.Caption = "Include Summary"
        Me.chkIncludeSummary.Size = New System.Drawing.Size(108, 17)
        Me.chkIncludeSummary.TabIndex = 8
        Me.chkIncludeSummary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeSummary.UseVisualStyleBackColor = False
        Me.chkIncludeSummary.Visible = False
        '
        'chkIncludeAttachments
        '
        Me.chkIncludeAttachments.AutoCheck = False
        Me.chkIncludeAttachments.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeAttachments.Location = New System.Drawing.Point(12, 268)
        Me.chkIncludeAttachments.Name = "chkIncludeAttachments"
        Me.chkIncludeAttachments.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeAttachments.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeAttachments.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeAttachments.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludeAttachments.Properties.AutoHeight = False
        Me.chkIncludeAttachments.Properties.Caption = "Include Attachments"
        Me.chkIncludeAttachments.Size = New System.Drawing.Size(125, 17)
        Me.chkIncludeAttachments.TabIndex = 7
        Me.chkIncludeAttachments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeAttachments.UseVisualStyleBackColor = False
        Me.chkIncludeAttachments.Visible = False
        '
        'chkIncludeCheckImages
        '
        Me.chkIncludeCheckImages.AutoCheck = False
        Me.chkIncludeCheckImages.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCheckImages.Location = New System.Drawing.Point(12, 291)
        Me.chkIncludeCheckImages.Name = "chkIncludeCheckImages"
        Me.chkIncludeCheckImages.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeCheckImages.Properties.Appearance.Options.UseBackColor = True
        Me.chkIncludeCheckImages.Properties.Appearance.Options.UseTextOptions = True
        Me.chkIncludeCheckImages.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkIncludeCheckImages.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkIncludeCheckImages.Properties.AutoHeight = False
        Me.chkIncludeCheckImages.Properties.Caption = "Include Check Images"
        Me.chkIncludeCheckImages.Size = New System.Drawing.Size(174, 17)
        Me.chkIncludeCheckImages.TabIndex = 9
        Me.chkIncludeCheckImages.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkIncludeCheckImages.UseVisualStyleBackColor = False
        Me.chkIncludeCheckImages.Visible = False
        '
        'frmAPDistReportOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(346, 368)
        Me.Controls.Add(Me.chkIncludeCheckImages)
        Me.Controls.Add(Me.chkIncludeSummary)
        Me.Controls.Add(Me.chkIncludeAttachments)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.clbBanks)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblBottom)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.dtpTo)
        Me.Controls.Add(Me.dtpFrom)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAPDistReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbBanks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeSummary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeAttachments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeAttachments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCheckImages.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeCheckImages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpFrom As ControlsLib.BMDatePicker
    Friend WithEvents dtpTo As ControlsLib.BMDatePicker
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents clbBanks As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkIncludeSummary As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeAttachments As ControlsLib.TGCheckBox
    Friend WithEvents chkIncludeCheckImages As ControlsLib.TGCheckBox
End Class
