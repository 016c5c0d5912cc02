<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelinquencyList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelinquencyList))
        Me.btnPost = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPrint = New ControlsLib.DJButton()
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.tbPages = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.gbPageControls = New System.Windows.Forms.GroupBox()
        Me.chkUnchkAllPage = New ControlsLib.TGCheckBox()
        Me.btnPDFPrintPage = New ControlsLib.DJButton()
        Me.chkChkAllPage = New ControlsLib.TGCheckBox()
        Me.btnPrintAllPage = New ControlsLib.DJButton()
        Me.btnPDFPrint = New ControlsLib.DJButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.pnlBack = New SharedObjects.NoPaintPanel()
        Me.pnlList = New SharedObjects.NoPaintPanel()
        Me.pbOpenDelIcon = New System.Windows.Forms.PictureBox()
        Me.chkUncheckAllProcesses = New ControlsLib.TGCheckBox()
        Me.chkAllProcesses = New ControlsLib.TGCheckBox()
        Me.pbHelpEmailSettings = New System.Windows.Forms.PictureBox()
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPages.SuspendLayout()
        Me.gbPageControls.SuspendLayout()
        CType(Me.chkUnchkAllPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUnchkAllPage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPDFPrintPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChkAllPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChkAllPage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrintAllPage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPDFPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBack.SuspendLayout()
        CType(Me.pbOpenDelIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllProcesses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllProcesses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllProcesses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllProcesses.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelpEmailSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnPost
        '
        Me.btnPost.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPost.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPost.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.ImageKey = ""
        Me.btnPost.ImageOptions.ImageIndex = 2
        Me.btnPost.ImageOptions.ImageList = Me.ImageList1
        Me.btnPost.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPost.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPost.Location = New System.Drawing.Point(587, 567)
        Me.btnPost.Name = "btnPost"
        Me.btnPost.Size = New System.Drawing.Size(130, 27)
        Me.btnPost.TabIndex = 13
        Me.btnPost.Text = "Post Delinquencies"
        Me.btnPost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPost.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPost.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(3, "PrintHS.png")
        Me.ImageList1.Images.SetKeyName(4, "pdf.jpg")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.ImageIndex = 1
        Me.btnCancel.ImageOptions.ImageList = Me.ImageList1
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(724, 567)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.ImageKey = "PrintHS.png"
        Me.btnPrint.ImageOptions.ImageList = Me.ImageList1
        Me.btnPrint.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrint.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPrint.Location = New System.Drawing.Point(114, 23)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(74, 27)
        Me.btnPrint.TabIndex = 15
        Me.btnPrint.Text = "Print"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'tbPages
        '
        Me.tbPages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbPages.BackgroundImage = My.Resources.Resources.bg_red
        Me.tbPages.Controls.Add(Me.TabPage3)
        Me.tbPages.Location = New System.Drawing.Point(4, 31)
        Me.tbPages.Name = "tbPages"
        Me.tbPages.SelectedIndex = 0
        Me.tbPages.Size = New System.Drawing.Size(801, 21)
        Me.tbPages.TabIndex = 55
        '
        'TabPage3
        '
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(793, 0)
        Me.TabPage3.TabIndex = 4
        Me.TabPage3.Text = "Page"
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(793, 0)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(793, 0)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'gbPageControls
        '
        Me.gbPageControls.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbPageControls.BackColor = System.Drawing.Color.Transparent
        Me.gbPageControls.Controls.Add(Me.chkUnchkAllPage)
        Me.gbPageControls.Controls.Add(Me.btnPDFPrintPage)
        Me.gbPageControls.Controls.Add(Me.chkChkAllPage)
        Me.gbPageControls.Controls.Add(Me.btnPrint)
        Me.gbPageControls.Location = New System.Drawing.Point(262, 544)
        Me.gbPageControls.Name = "gbPageControls"
        Me.gbPageControls.Size = New System.Drawing.Size(286, 56)
        Me.gbPageControls.TabIndex = 56
        Me.gbPageControls.TabStop = False
        Me.gbPageControls.Text = "Current Page Only"
        Me.gbPageControls.Visible = False
        '
        'chkUnchkAllPage
        '
        Me.chkUnchkAllPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUnchkAllPage.AutoCheck = False
        Me.chkUnchkAllPage.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnchkAllPage.Location = New System.Drawing.Point(6, 34)
        Me.chkUnchkAllPage.Name = "chkUnchkAllPage"
        Me.chkUnchkAllPage.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUnchkAllPage.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUnchkAllPage.Properties.Caption = "Uncheck All"
        Me.chkUnchkAllPage.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUnchkAllPage.Size = New System.Drawing.Size(80, 19)
        Me.chkUnchkAllPage.TabIndex = 66
        Me.chkUnchkAllPage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUnchkAllPage.UseVisualStyleBackColor = False
        '
        'btnPDFPrintPage
        '
        Me.btnPDFPrintPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPDFPrintPage.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPDFPrintPage.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPDFPrintPage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPDFPrintPage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPDFPrintPage.ImageKey = "pdf.jpg"
        Me.btnPDFPrintPage.ImageOptions.ImageList = Me.ImageList1
        Me.btnPDFPrintPage.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPDFPrintPage.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPDFPrintPage.Location = New System.Drawing.Point(194, 23)
        Me.btnPDFPrintPage.Name = "btnPDFPrintPage"
        Me.btnPDFPrintPage.Size = New System.Drawing.Size(74, 27)
        Me.btnPDFPrintPage.TabIndex = 60
        Me.btnPDFPrintPage.Text = "PDF"
        Me.btnPDFPrintPage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPDFPrintPage.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPDFPrintPage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPDFPrintPage.UseVisualStyleBackColor = False
        '
        'chkChkAllPage
        '
        Me.chkChkAllPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkChkAllPage.AutoCheck = False
        Me.chkChkAllPage.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkChkAllPage.EditValue = True
        Me.chkChkAllPage.Location = New System.Drawing.Point(6, 16)
        Me.chkChkAllPage.Name = "chkChkAllPage"
        Me.chkChkAllPage.Properties.Appearance.Options.UseTextOptions = True
        Me.chkChkAllPage.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkChkAllPage.Properties.Caption = "Check All"
        Me.chkChkAllPage.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkChkAllPage.Size = New System.Drawing.Size(69, 19)
        Me.chkChkAllPage.TabIndex = 65
        Me.chkChkAllPage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkChkAllPage.UseVisualStyleBackColor = False
        '
        'btnPrintAllPage
        '
        Me.btnPrintAllPage.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintAllPage.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintAllPage.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPrintAllPage.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrintAllPage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintAllPage.ImageKey = "PrintHS.png"
        Me.btnPrintAllPage.ImageOptions.ImageList = Me.ImageList1
        Me.btnPrintAllPage.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrintAllPage.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPrintAllPage.Location = New System.Drawing.Point(93, 567)
        Me.btnPrintAllPage.Name = "btnPrintAllPage"
        Me.btnPrintAllPage.Size = New System.Drawing.Size(74, 27)
        Me.btnPrintAllPage.TabIndex = 55
        Me.btnPrintAllPage.Text = "Print"
        Me.btnPrintAllPage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintAllPage.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintAllPage.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintAllPage.UseVisualStyleBackColor = False
        '
        'btnPDFPrint
        '
        Me.btnPDFPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPDFPrint.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPDFPrint.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnPDFPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPDFPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPDFPrint.ImageKey = "pdf.jpg"
        Me.btnPDFPrint.ImageOptions.ImageList = Me.ImageList1
        Me.btnPDFPrint.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPDFPrint.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnPDFPrint.Location = New System.Drawing.Point(173, 567)
        Me.btnPDFPrint.Name = "btnPDFPrint"
        Me.btnPDFPrint.Size = New System.Drawing.Size(74, 27)
        Me.btnPDFPrint.TabIndex = 57
        Me.btnPDFPrint.Text = "PDF"
        Me.btnPDFPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPDFPrint.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPDFPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPDFPrint.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(5, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(305, 13)
        Me.Label5.TabIndex = 58
        Me.Label5.Text = "Right Click a Delinquency Item to View Configurable Properties"
        '
        'pnlBack
        '
        Me.pnlBack.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBack.AutoScroll = True
        Me.pnlBack.BackColor = System.Drawing.SystemColors.Window
        Me.pnlBack.Controls.Add(Me.pnlList)
        Me.pnlBack.Location = New System.Drawing.Point(4, 53)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(801, 491)
        Me.pnlBack.TabIndex = 0
        '
        'pnlList
        '
        Me.pnlList.BackColor = System.Drawing.SystemColors.Window
        Me.pnlList.Location = New System.Drawing.Point(0, 0)
        Me.pnlList.Name = "pnlList"
        Me.pnlList.Size = New System.Drawing.Size(344, 135)
        Me.pnlList.TabIndex = 1
        '
        'pbOpenDelIcon
        '
        Me.pbOpenDelIcon.Image = CType(resources.GetObject("pbOpenDelIcon.Image"), System.Drawing.Image)
        Me.pbOpenDelIcon.Location = New System.Drawing.Point(606, 9)
        Me.pbOpenDelIcon.Name = "pbOpenDelIcon"
        Me.pbOpenDelIcon.Size = New System.Drawing.Size(34, 27)
        Me.pbOpenDelIcon.TabIndex = 59
        Me.pbOpenDelIcon.TabStop = False
        Me.pbOpenDelIcon.Visible = False
        '
        'chkUncheckAllProcesses
        '
        Me.chkUncheckAllProcesses.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllProcesses.AutoCheck = False
        Me.chkUncheckAllProcesses.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllProcesses.Location = New System.Drawing.Point(4, 578)
        Me.chkUncheckAllProcesses.Name = "chkUncheckAllProcesses"
        Me.chkUncheckAllProcesses.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAllProcesses.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAllProcesses.Properties.Caption = "Uncheck All"
        Me.chkUncheckAllProcesses.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAllProcesses.Size = New System.Drawing.Size(80, 19)
        Me.chkUncheckAllProcesses.TabIndex = 64
        Me.chkUncheckAllProcesses.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllProcesses.UseVisualStyleBackColor = False
        '
        'chkAllProcesses
        '
        Me.chkAllProcesses.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAllProcesses.AutoCheck = False
        Me.chkAllProcesses.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllProcesses.EditValue = True
        Me.chkAllProcesses.Location = New System.Drawing.Point(4, 560)
        Me.chkAllProcesses.Name = "chkAllProcesses"
        Me.chkAllProcesses.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllProcesses.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllProcesses.Properties.Caption = "Check All"
        Me.chkAllProcesses.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllProcesses.Size = New System.Drawing.Size(69, 19)
        Me.chkAllProcesses.TabIndex = 63
        Me.chkAllProcesses.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllProcesses.UseVisualStyleBackColor = False
        '
        'pbHelpEmailSettings
        '
        Me.pbHelpEmailSettings.BackColor = System.Drawing.Color.Transparent
        Me.pbHelpEmailSettings.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbHelpEmailSettings.Image = CType(resources.GetObject("pbHelpEmailSettings.Image"), System.Drawing.Image)
        Me.pbHelpEmailSettings.Location = New System.Drawing.Point(309, 7)
        Me.pbHelpEmailSettings.Name = "pbHelpEmailSettings"
        Me.pbHelpEmailSettings.Size = New System.Drawing.Size(16, 16)
        Me.pbHelpEmailSettings.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbHelpEmailSettings.TabIndex = 125
        Me.pbHelpEmailSettings.TabStop = False
        Me.pbHelpEmailSettings.Tag = "77"
        '
        'frmDelinquencyList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(810, 602)
        Me.Controls.Add(Me.pbHelpEmailSettings)
        Me.Controls.Add(Me.chkUncheckAllProcesses)
        Me.Controls.Add(Me.chkAllProcesses)
        Me.Controls.Add(Me.btnPrintAllPage)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnPDFPrint)
        Me.Controls.Add(Me.tbPages)
        Me.Controls.Add(Me.btnPost)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pnlBack)
        Me.Controls.Add(Me.gbPageControls)
        Me.Controls.Add(Me.pbOpenDelIcon)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDelinquencyList"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Delinquencies"
        CType(Me.btnPost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPages.ResumeLayout(False)
        Me.gbPageControls.ResumeLayout(False)
        CType(Me.chkUnchkAllPage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUnchkAllPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPDFPrintPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChkAllPage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChkAllPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrintAllPage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPDFPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBack.ResumeLayout(False)
        CType(Me.pbOpenDelIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllProcesses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllProcesses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllProcesses.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllProcesses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelpEmailSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents pnlBack As SharedObjects.NoPaintPanel
    Friend WithEvents pnlList As SharedObjects.NoPaintPanel
    Friend WithEvents btnPost As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnPrint As ControlsLib.DJButton
    Friend WithEvents pd1 As System.Windows.Forms.PrintDialog
    Friend WithEvents tbPages As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents gbPageControls As System.Windows.Forms.GroupBox
    Friend WithEvents btnPrintAllPage As ControlsLib.DJButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents btnPDFPrint As ControlsLib.DJButton
    Friend WithEvents btnPDFPrintPage As ControlsLib.DJButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents pbOpenDelIcon As System.Windows.Forms.PictureBox
    Friend WithEvents chkUncheckAllProcesses As ControlsLib.TGCheckBox
    Friend WithEvents chkAllProcesses As ControlsLib.TGCheckBox
    Friend WithEvents chkUnchkAllPage As ControlsLib.TGCheckBox
    Friend WithEvents chkChkAllPage As ControlsLib.TGCheckBox
    Friend WithEvents pbHelpEmailSettings As PictureBox
End Class
