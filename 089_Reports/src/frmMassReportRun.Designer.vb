<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMassReportRun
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMassReportRun))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.chkShowTOC = New ControlsLib.TGCheckBox()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.chkCombine = New ControlsLib.TGCheckBox()
        Me.btnSAve = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.btnAdd = New ControlsLib.DJButton()
        Me.btnRemove = New ControlsLib.DJButton()
        Me.lstSelectedReports = New ControlsLib.TGListBox()
        Me.lstAllReports = New ControlsLib.TGListBox()
        Me.SplitContainerControl1 = New DevExpress.XtraEditors.SplitContainerControl()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTOC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowTOC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombine.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSAve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRemove, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstSelectedReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstAllReports, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerControl1.SuspendLayout()
        Me.SuspendLayout
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(91, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Available Reports"
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = true
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(9, 173)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Selected Reports"
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"),System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList2.Images.SetKeyName(0, "GoLtr.bmp")
        Me.ImageList2.Images.SetKeyName(1, "ClosePreviewHS.bmp")
        Me.ImageList2.Images.SetKeyName(2, "Play.bmp")
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"),System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(118, 62)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 18
        Me.PictureBox1.TabStop = false
        '
        'chkShowTOC
        '
        Me.chkShowTOC.AutoCheck = false
        Me.chkShowTOC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowTOC.Location = New System.Drawing.Point(193, 440)
        Me.chkShowTOC.Name = "chkShowTOC"
        Me.chkShowTOC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowTOC.Properties.Appearance.Options.UseBackColor = true
        Me.chkShowTOC.Properties.Appearance.Options.UseTextOptions = true
        Me.chkShowTOC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowTOC.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkShowTOC.Properties.AutoHeight = false
        Me.chkShowTOC.Properties.Caption = "Show Table of Contents in PDF"
        Me.chkShowTOC.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkShowTOC.Size = New System.Drawing.Size(185, 17)
        Me.chkShowTOC.TabIndex = 59
        Me.chkShowTOC.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowTOC.UseVisualStyleBackColor = false
        Me.chkShowTOC.Visible = false
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = false
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageOptions.Image = CType(resources.GetObject("btnDown.ImageOptions.Image"),System.Drawing.Image)
        Me.btnDown.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnDown.Location = New System.Drawing.Point(332, 48)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 58
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = false
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = false
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageOptions.Image = CType(resources.GetObject("btnUp.ImageOptions.Image"),System.Drawing.Image)
        Me.btnUp.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnUp.Location = New System.Drawing.Point(332, 19)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 57
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = false
        '
        'chkCombine
        '
        Me.chkCombine.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left),System.Windows.Forms.AnchorStyles)
        Me.chkCombine.AutoCheck = false
        Me.chkCombine.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCombine.Location = New System.Drawing.Point(3, 440)
        Me.chkCombine.Name = "chkCombine"
        Me.chkCombine.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCombine.Properties.Appearance.Options.UseBackColor = true
        Me.chkCombine.Properties.Appearance.Options.UseTextOptions = true
        Me.chkCombine.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombine.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCombine.Properties.AutoHeight = false
        Me.chkCombine.Properties.Caption = "Combine into a single PDF file."
        Me.chkCombine.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombine.Size = New System.Drawing.Size(184, 17)
        Me.chkCombine.TabIndex = 17
        Me.chkCombine.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCombine.UseVisualStyleBackColor = false
        '
        'btnSAve
        '
        Me.btnSAve.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnSAve.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSAve.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSAve.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSAve.ImageKey = ""
        Me.btnSAve.ImageOptions.ImageIndex = 2
        Me.btnSAve.ImageOptions.ImageList = Me.ImageList2
        Me.btnSAve.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSAve.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSAve.Location = New System.Drawing.Point(575, 435)
        Me.btnSAve.Name = "btnSAve"
        Me.btnSAve.Size = New System.Drawing.Size(74, 27)
        Me.btnSAve.TabIndex = 15
        Me.btnSAve.Text = "Run"
        Me.btnSAve.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSAve.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSAve.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSAve.UseVisualStyleBackColor = false
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 1
        Me.btnClose.ImageOptions.ImageList = Me.ImageList2
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(655, 435)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 16
        Me.btnClose.Text = " Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = false
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnAdd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.ImageKey = ""
        Me.btnAdd.ImageOptions.Image = CType(resources.GetObject("btnAdd.ImageOptions.Image"),System.Drawing.Image)
        Me.btnAdd.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnAdd.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnAdd.Location = New System.Drawing.Point(327, 19)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(28, 23)
        Me.btnAdd.TabIndex = 14
        Me.btnAdd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAdd.UseVisualStyleBackColor = false
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnRemove.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRemove.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.ImageKey = ""
        Me.btnRemove.ImageOptions.Image = CType(resources.GetObject("btnRemove.ImageOptions.Image"),System.Drawing.Image)
        Me.btnRemove.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnRemove.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnRemove.Location = New System.Drawing.Point(327, 48)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(28, 23)
        Me.btnRemove.TabIndex = 13
        Me.btnRemove.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRemove.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnRemove.UseVisualStyleBackColor = false
        '
        'lstSelectedReports
        '
        Me.lstSelectedReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lstSelectedReports.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSelectedReports.FormattingEnabled = false
        Me.lstSelectedReports.Location = New System.Drawing.Point(3, 19)
        Me.lstSelectedReports.Name = "lstSelectedReports"
        Me.lstSelectedReports.Size = New System.Drawing.Size(324, 339)
        Me.lstSelectedReports.Sorted = false
        Me.lstSelectedReports.TabIndex = 9
        '
        'lstAllReports
        '
        Me.lstAllReports.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.lstAllReports.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstAllReports.FormattingEnabled = false
        Me.lstAllReports.Location = New System.Drawing.Point(3, 19)
        Me.lstAllReports.Name = "lstAllReports"
        Me.lstAllReports.Size = New System.Drawing.Size(318, 339)
        Me.lstAllReports.Sorted = false
        Me.lstAllReports.TabIndex = 1
        '
        'SplitContainerControl1
        '
        Me.SplitContainerControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.SplitContainerControl1.FixedPanel = DevExpress.XtraEditors.SplitFixedPanel.None
        Me.SplitContainerControl1.Location = New System.Drawing.Point(3, 68)
        Me.SplitContainerControl1.Name = "SplitContainerControl1"
        '
        'SplitContainerControl1.Panel1
        '
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.lstAllReports)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.btnRemove)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.btnAdd)
        Me.SplitContainerControl1.Panel1.Controls.Add(Me.Label1)
        Me.SplitContainerControl1.Panel1.Text = "Panel1"
        '
        'SplitContainerControl1.Panel2
        '
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.lstSelectedReports)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btnUp)
        Me.SplitContainerControl1.Panel2.Controls.Add(Me.btnDown)
        Me.SplitContainerControl1.Panel2.Text = "Panel2"
        Me.SplitContainerControl1.Size = New System.Drawing.Size(726, 361)
        Me.SplitContainerControl1.SplitterPosition = 360
        Me.SplitContainerControl1.TabIndex = 60
        Me.SplitContainerControl1.Text = "SplitContainerControl1"
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(3, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Selected Reports"
        '
        'frmMassReportRun
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(735, 469)
        Me.Controls.Add(Me.SplitContainerControl1)
        Me.Controls.Add(Me.chkShowTOC)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.chkCombine)
        Me.Controls.Add(Me.btnSAve)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label3)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(515, 332)
        Me.Name = "frmMassReportRun"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.[Hide]
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report Selection"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTOC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowTOC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombine.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSAve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAdd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRemove, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstSelectedReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstAllReports, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SplitContainerControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerControl1.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents lstAllReports As ControlsLib.TGListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents lstSelectedReports As ControlsLib.TGListBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnAdd As ControlsLib.DJButton
    Friend WithEvents btnRemove As ControlsLib.DJButton
    Friend WithEvents btnSAve As ControlsLib.DJButton
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents chkCombine As ControlsLib.TGCheckBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents chkShowTOC As ControlsLib.TGCheckBox
    Friend WithEvents SplitContainerControl1 As DevExpress.XtraEditors.SplitContainerControl
    Friend WithEvents Label2 As Label
End Class
