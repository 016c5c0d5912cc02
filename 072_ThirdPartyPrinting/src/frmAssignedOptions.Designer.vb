<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssignedOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssignedOptions))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlPagePerPage = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkPPPCertified = New ControlsLib.TGCheckBox()
        Me.chkPPPFirstClass = New ControlsLib.TGCheckBox()
        Me.chkPPPRush = New ControlsLib.TGCheckBox()
        Me.chkPPPDuplex = New ControlsLib.TGCheckBox()
        Me.chkPPPColorInk = New ControlsLib.TGCheckBox()
        Me.cboPPPPaperColor = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPPPPostage = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.pnlSouthData = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkSDDuplex = New ControlsLib.TGCheckBox()
        Me.chkSDColorInk = New ControlsLib.TGCheckBox()
        Me.cboSDPaperColor = New ControlsLib.BMComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboSDPostage = New ControlsLib.BMComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.pnlLetterStream = New System.Windows.Forms.Panel()
        Me.chkLSReturnEnvelope = New ControlsLib.TGCheckBox()
        Me.chkLSAffidavit = New ControlsLib.TGCheckBox()
        Me.chkLSCoverSheet = New ControlsLib.TGCheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkLSDuplex = New ControlsLib.TGCheckBox()
        Me.chkLSColorInk = New ControlsLib.TGCheckBox()
        Me.cboLSPaper = New ControlsLib.BMComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cboLSMailType = New ControlsLib.BMComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.chkAllowUserEdit = New ControlsLib.TGCheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlHoaMailers = New System.Windows.Forms.Panel()
        Me.chkHmIncludeReturEnv = New ControlsLib.TGCheckBox()
        Me.chkHmColor = New ControlsLib.TGCheckBox()
        Me.chkHmDuplex = New ControlsLib.TGCheckBox()
        Me.chkHmCertified = New ControlsLib.TGCheckBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkOOUseColorInk = New ControlsLib.TGCheckBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.rOOGeneralMailing = New ControlsLib.BMRadioButton()
        Me.rOOCertifiedMailing = New ControlsLib.BMRadioButton()
        Me.pnlOptimalOutsource = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPagePerPage.SuspendLayout()
        CType(Me.chkPPPCertified, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPCertified.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPFirstClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPFirstClass.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPRush, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPRush.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPDuplex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPDuplex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPColorInk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPColorInk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPPPPaperColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPPPPaperColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPPPPostage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPPPPostage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.pnlSouthData.SuspendLayout()
        CType(Me.chkSDDuplex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSDDuplex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSDColorInk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSDColorInk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSDPaperColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSDPaperColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSDPostage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSDPostage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlLetterStream.SuspendLayout()
        CType(Me.chkLSReturnEnvelope, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLSReturnEnvelope.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLSAffidavit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLSAffidavit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLSCoverSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLSCoverSheet.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLSDuplex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLSDuplex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLSColorInk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLSColorInk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLSPaper, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLSPaper.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLSMailType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLSMailType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowUserEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowUserEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHmIncludeReturEnv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHmIncludeReturEnv.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHmColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHmColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHmDuplex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHmDuplex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHmCertified, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHmCertified.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOOUseColorInk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOOUseColorInk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlOptimalOutsource.SuspendLayout()
        Me.pnlHoaMailers.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 222)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(479, 39)
        Me.Panel1.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSave.Location = New System.Drawing.Point(317, 6)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 16
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnClose.Location = New System.Drawing.Point(397, 6)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 17
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(5, "gear.png")
        '
        'pnlPagePerPage
        '
        Me.pnlPagePerPage.BackColor = System.Drawing.Color.Transparent
        Me.pnlPagePerPage.Controls.Add(Me.Label3)
        Me.pnlPagePerPage.Controls.Add(Me.chkPPPCertified)
        Me.pnlPagePerPage.Controls.Add(Me.chkPPPFirstClass)
        Me.pnlPagePerPage.Location = New System.Drawing.Point(0, 0)
        Me.pnlPagePerPage.Name = "pnlPagePerPage"
        Me.pnlPagePerPage.Size = New System.Drawing.Size(225, 175)
        Me.pnlPagePerPage.TabIndex = 1
        Me.pnlPagePerPage.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 13)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "Page-per-Page Options"
        '
        'chkPPPCertified
        '
        Me.chkPPPCertified.AutoCheck = False
        Me.chkPPPCertified.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPCertified.Location = New System.Drawing.Point(23, 31)
        Me.chkPPPCertified.Name = "cbCertified"
        Me.chkPPPCertified.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPPPCertified.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPCertified.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPPPCertified.Properties.AutoHeight = False
        Me.chkPPPCertified.Properties.Caption = "Certified"
        Me.chkPPPCertified.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPCertified.Size = New System.Drawing.Size(88, 17)
        Me.chkPPPCertified.TabIndex = 9
        Me.chkPPPCertified.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPCertified.UseVisualStyleBackColor = False
        '
        'chkPPPFirstClass
        '
        Me.chkPPPFirstClass.AutoCheck = False
        Me.chkPPPFirstClass.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPFirstClass.Location = New System.Drawing.Point(23, 58)
        Me.chkPPPFirstClass.Name = "cbFirstClass"
        Me.chkPPPFirstClass.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPPPFirstClass.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPFirstClass.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPPPFirstClass.Properties.AutoHeight = False
        Me.chkPPPFirstClass.Properties.Caption = "First Class"
        Me.chkPPPFirstClass.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPFirstClass.Size = New System.Drawing.Size(88, 17)
        Me.chkPPPFirstClass.TabIndex = 8
        Me.chkPPPFirstClass.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPFirstClass.UseVisualStyleBackColor = False
        '
        'chkPPPRush
        '
        Me.chkPPPRush.AutoCheck = False
        Me.chkPPPRush.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPRush.Location = New System.Drawing.Point(23, 139)
        Me.chkPPPRush.Name = "chkPPPRush"
        Me.chkPPPRush.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPPPRush.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPRush.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPPPRush.Properties.AutoHeight = False
        Me.chkPPPRush.Properties.Caption = "Rush order"
        Me.chkPPPRush.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPRush.Size = New System.Drawing.Size(78, 17)
        Me.chkPPPRush.TabIndex = 6
        Me.chkPPPRush.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPRush.UseVisualStyleBackColor = False
        '
        'chkPPPDuplex
        '
        Me.chkPPPDuplex.AutoCheck = False
        Me.chkPPPDuplex.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPDuplex.Location = New System.Drawing.Point(23, 116)
        Me.chkPPPDuplex.Name = "chkPPPDuplex"
        Me.chkPPPDuplex.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPPPDuplex.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPDuplex.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPPPDuplex.Properties.AutoHeight = False
        Me.chkPPPDuplex.Properties.Caption = "Double-sided printing"
        Me.chkPPPDuplex.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPDuplex.Size = New System.Drawing.Size(125, 17)
        Me.chkPPPDuplex.TabIndex = 5
        Me.chkPPPDuplex.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPDuplex.UseVisualStyleBackColor = False
        '
        'chkPPPColorInk
        '
        Me.chkPPPColorInk.AutoCheck = False
        Me.chkPPPColorInk.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPColorInk.Location = New System.Drawing.Point(23, 93)
        Me.chkPPPColorInk.Name = "chkPPPColorInk"
        Me.chkPPPColorInk.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPPPColorInk.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPColorInk.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkPPPColorInk.Properties.AutoHeight = False
        Me.chkPPPColorInk.Properties.Caption = "Use color ink"
        Me.chkPPPColorInk.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPColorInk.Size = New System.Drawing.Size(88, 17)
        Me.chkPPPColorInk.TabIndex = 4
        Me.chkPPPColorInk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPColorInk.UseVisualStyleBackColor = False
        '
        'cboPPPPaperColor
        '
        Me.cboPPPPaperColor.AutoCompleteCustomSource = CType(resources.GetObject("cboPPPPaperColor.AutoCompleteCustomSource"), Object)
        Me.cboPPPPaperColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPPPPaperColor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPPPPaperColor.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPPPPaperColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPPPPaperColor.DropDownWidth = 0
        Me.cboPPPPaperColor.DroppedDown = False
        Me.cboPPPPaperColor.FormattingEnabled = False
        Me.cboPPPPaperColor.Location = New System.Drawing.Point(91, 59)
        Me.cboPPPPaperColor.MaxDropDownItems = 7
        Me.cboPPPPaperColor.Name = "cboPPPPaperColor"
        Me.cboPPPPaperColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPPPPaperColor.Size = New System.Drawing.Size(121, 20)
        Me.cboPPPPaperColor.Sorted = False
        Me.cboPPPPaperColor.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Paper Color:"
        '
        'cboPPPPostage
        '
        Me.cboPPPPostage.AutoCompleteCustomSource = CType(resources.GetObject("cboPPPPostage.AutoCompleteCustomSource"), Object)
        Me.cboPPPPostage.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPPPPostage.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPPPPostage.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPPPPostage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPPPPostage.DropDownWidth = 0
        Me.cboPPPPostage.DroppedDown = False
        Me.cboPPPPostage.FormattingEnabled = False
        Me.cboPPPPostage.Location = New System.Drawing.Point(91, 32)
        Me.cboPPPPostage.MaxDropDownItems = 7
        Me.cboPPPPostage.Name = "cboPPPPostage"
        Me.cboPPPPostage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboPPPPostage.Size = New System.Drawing.Size(121, 20)
        Me.cboPPPPostage.Sorted = False
        Me.cboPPPPostage.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(20, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Postage:"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlHoaMailers)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlOptimalOutsource)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlSouthData)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlPagePerPage)
        Me.SplitContainer1.Panel1.Controls.Add(Me.pnlLetterStream)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.SplitContainer1.Panel2.Controls.Add(Me.chkAllowUserEdit)
        Me.SplitContainer1.Size = New System.Drawing.Size(479, 222)
        Me.SplitContainer1.SplitterDistance = 254
        Me.SplitContainer1.TabIndex = 2
        '
        'pnlSouthData
        '
        Me.pnlSouthData.BackColor = System.Drawing.Color.Transparent
        Me.pnlSouthData.Controls.Add(Me.Label4)
        Me.pnlSouthData.Controls.Add(Me.chkSDDuplex)
        Me.pnlSouthData.Controls.Add(Me.chkSDColorInk)
        Me.pnlSouthData.Controls.Add(Me.cboSDPaperColor)
        Me.pnlSouthData.Controls.Add(Me.Label5)
        Me.pnlSouthData.Controls.Add(Me.cboSDPostage)
        Me.pnlSouthData.Controls.Add(Me.Label6)
        Me.pnlSouthData.Location = New System.Drawing.Point(0, 0)
        Me.pnlSouthData.Name = "pnlSouthData"
        Me.pnlSouthData.Size = New System.Drawing.Size(225, 175)
        Me.pnlSouthData.TabIndex = 2
        Me.pnlSouthData.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 9)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(114, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "SouthData Options"
        '
        'chkSDDuplex
        '
        Me.chkSDDuplex.AutoCheck = False
        Me.chkSDDuplex.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSDDuplex.Location = New System.Drawing.Point(23, 116)
        Me.chkSDDuplex.Name = "chkSDDuplex"
        Me.chkSDDuplex.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSDDuplex.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSDDuplex.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSDDuplex.Properties.AutoHeight = False
        Me.chkSDDuplex.Properties.Caption = "Double-sided printing"
        Me.chkSDDuplex.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSDDuplex.Size = New System.Drawing.Size(125, 17)
        Me.chkSDDuplex.TabIndex = 5
        Me.chkSDDuplex.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSDDuplex.UseVisualStyleBackColor = False
        '
        'chkSDColorInk
        '
        Me.chkSDColorInk.AutoCheck = False
        Me.chkSDColorInk.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSDColorInk.Location = New System.Drawing.Point(23, 93)
        Me.chkSDColorInk.Name = "chkSDColorInk"
        Me.chkSDColorInk.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSDColorInk.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSDColorInk.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkSDColorInk.Properties.AutoHeight = False
        Me.chkSDColorInk.Properties.Caption = "Use color ink"
        Me.chkSDColorInk.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSDColorInk.Size = New System.Drawing.Size(88, 17)
        Me.chkSDColorInk.TabIndex = 4
        Me.chkSDColorInk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSDColorInk.UseVisualStyleBackColor = False
        '
        'cboSDPaperColor
        '
        Me.cboSDPaperColor.AutoCompleteCustomSource = CType(resources.GetObject("cboSDPaperColor.AutoCompleteCustomSource"), Object)
        Me.cboSDPaperColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSDPaperColor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSDPaperColor.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSDPaperColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSDPaperColor.DropDownWidth = 0
        Me.cboSDPaperColor.DroppedDown = False
        Me.cboSDPaperColor.FormattingEnabled = False
        Me.cboSDPaperColor.Location = New System.Drawing.Point(91, 59)
        Me.cboSDPaperColor.MaxDropDownItems = 7
        Me.cboSDPaperColor.Name = "cboSDPaperColor"
        Me.cboSDPaperColor.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSDPaperColor.Size = New System.Drawing.Size(121, 20)
        Me.cboSDPaperColor.Sorted = False
        Me.cboSDPaperColor.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(20, 62)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Paper Color:"
        '
        'cboSDPostage
        '
        Me.cboSDPostage.AutoCompleteCustomSource = CType(resources.GetObject("cboSDPostage.AutoCompleteCustomSource"), Object)
        Me.cboSDPostage.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSDPostage.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSDPostage.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSDPostage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSDPostage.DropDownWidth = 0
        Me.cboSDPostage.DroppedDown = False
        Me.cboSDPostage.FormattingEnabled = False
        Me.cboSDPostage.Location = New System.Drawing.Point(91, 32)
        Me.cboSDPostage.MaxDropDownItems = 7
        Me.cboSDPostage.Name = "cboSDPostage"
        Me.cboSDPostage.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboSDPostage.Size = New System.Drawing.Size(121, 20)
        Me.cboSDPostage.Sorted = False
        Me.cboSDPostage.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Postage:"
        '
        'pnlLetterStream
        '
        Me.pnlLetterStream.BackColor = System.Drawing.Color.Transparent
        Me.pnlLetterStream.Controls.Add(Me.chkLSReturnEnvelope)
        Me.pnlLetterStream.Controls.Add(Me.chkLSAffidavit)
        Me.pnlLetterStream.Controls.Add(Me.chkLSCoverSheet)
        Me.pnlLetterStream.Controls.Add(Me.Label7)
        Me.pnlLetterStream.Controls.Add(Me.chkLSDuplex)
        Me.pnlLetterStream.Controls.Add(Me.chkLSColorInk)
        Me.pnlLetterStream.Controls.Add(Me.cboLSPaper)
        Me.pnlLetterStream.Controls.Add(Me.Label8)
        Me.pnlLetterStream.Controls.Add(Me.cboLSMailType)
        Me.pnlLetterStream.Controls.Add(Me.Label9)
        Me.pnlLetterStream.Location = New System.Drawing.Point(0, 0)
        Me.pnlLetterStream.Name = "pnlLetterStream"
        Me.pnlLetterStream.Size = New System.Drawing.Size(225, 204)
        Me.pnlLetterStream.TabIndex = 3
        Me.pnlLetterStream.Visible = False
        '
        'chkLSReturnEnvelope
        '
        Me.chkLSReturnEnvelope.AutoCheck = False
        Me.chkLSReturnEnvelope.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLSReturnEnvelope.Location = New System.Drawing.Point(23, 155)
        Me.chkLSReturnEnvelope.Name = "chkLSReturnEnvelope"
        Me.chkLSReturnEnvelope.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLSReturnEnvelope.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSReturnEnvelope.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLSReturnEnvelope.Properties.AutoHeight = False
        Me.chkLSReturnEnvelope.Properties.Caption = "Return Envelope"
        Me.chkLSReturnEnvelope.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSReturnEnvelope.Size = New System.Drawing.Size(106, 17)
        Me.chkLSReturnEnvelope.TabIndex = 10
        Me.chkLSReturnEnvelope.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLSReturnEnvelope.UseVisualStyleBackColor = False
        '
        'chkLSAffidavit
        '
        Me.chkLSAffidavit.AutoCheck = False
        Me.chkLSAffidavit.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLSAffidavit.Location = New System.Drawing.Point(23, 178)
        Me.chkLSAffidavit.Name = "chkLSAffidavit"
        Me.chkLSAffidavit.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLSAffidavit.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSAffidavit.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLSAffidavit.Properties.AutoHeight = False
        Me.chkLSAffidavit.Properties.Caption = "Affidavit"
        Me.chkLSAffidavit.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSAffidavit.Size = New System.Drawing.Size(64, 17)
        Me.chkLSAffidavit.TabIndex = 9
        Me.chkLSAffidavit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLSAffidavit.UseVisualStyleBackColor = False
        '
        'chkLSCoverSheet
        '
        Me.chkLSCoverSheet.AutoCheck = False
        Me.chkLSCoverSheet.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLSCoverSheet.EditValue = True
        Me.chkLSCoverSheet.Location = New System.Drawing.Point(23, 86)
        Me.chkLSCoverSheet.Name = "chkLSCoverSheet"
        Me.chkLSCoverSheet.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLSCoverSheet.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSCoverSheet.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLSCoverSheet.Properties.AutoHeight = False
        Me.chkLSCoverSheet.Properties.Caption = "Cover Sheet"
        Me.chkLSCoverSheet.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSCoverSheet.Size = New System.Drawing.Size(85, 17)
        Me.chkLSCoverSheet.TabIndex = 8
        Me.chkLSCoverSheet.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLSCoverSheet.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(8, 9)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(126, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "LetterStream Options"
        '
        'chkLSDuplex
        '
        Me.chkLSDuplex.AutoCheck = False
        Me.chkLSDuplex.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLSDuplex.Location = New System.Drawing.Point(23, 109)
        Me.chkLSDuplex.Name = "chkLSDuplex"
        Me.chkLSDuplex.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLSDuplex.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSDuplex.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLSDuplex.Properties.AutoHeight = False
        Me.chkLSDuplex.Properties.Caption = "Duplex"
        Me.chkLSDuplex.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSDuplex.Size = New System.Drawing.Size(59, 17)
        Me.chkLSDuplex.TabIndex = 5
        Me.chkLSDuplex.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLSDuplex.UseVisualStyleBackColor = False
        '
        'chkLSColorInk
        '
        Me.chkLSColorInk.AutoCheck = False
        Me.chkLSColorInk.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLSColorInk.Location = New System.Drawing.Point(23, 132)
        Me.chkLSColorInk.Name = "chkLSColorInk"
        Me.chkLSColorInk.Properties.Appearance.Options.UseTextOptions = True
        Me.chkLSColorInk.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSColorInk.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkLSColorInk.Properties.AutoHeight = False
        Me.chkLSColorInk.Properties.Caption = "Use color ink"
        Me.chkLSColorInk.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSColorInk.Size = New System.Drawing.Size(88, 17)
        Me.chkLSColorInk.TabIndex = 4
        Me.chkLSColorInk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkLSColorInk.UseVisualStyleBackColor = False
        '
        'cboLSPaper
        '
        Me.cboLSPaper.AutoCompleteCustomSource = CType(resources.GetObject("cboLSPaper.AutoCompleteCustomSource"), Object)
        Me.cboLSPaper.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLSPaper.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboLSPaper.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboLSPaper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLSPaper.DropDownWidth = 0
        Me.cboLSPaper.DroppedDown = False
        Me.cboLSPaper.FormattingEnabled = False
        Me.cboLSPaper.Location = New System.Drawing.Point(75, 59)
        Me.cboLSPaper.MaxDropDownItems = 7
        Me.cboLSPaper.Name = "cboLSPaper"
        Me.cboLSPaper.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLSPaper.Size = New System.Drawing.Size(137, 20)
        Me.cboLSPaper.Sorted = False
        Me.cboLSPaper.TabIndex = 3
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(20, 62)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(39, 13)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Paper:"
        '
        'cboLSMailType
        '
        Me.cboLSMailType.AutoCompleteCustomSource = CType(resources.GetObject("cboLSMailType.AutoCompleteCustomSource"), Object)
        Me.cboLSMailType.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLSMailType.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboLSMailType.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboLSMailType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLSMailType.DropDownWidth = 0
        Me.cboLSMailType.DroppedDown = False
        Me.cboLSMailType.FormattingEnabled = False
        Me.cboLSMailType.Location = New System.Drawing.Point(75, 32)
        Me.cboLSMailType.MaxDropDownItems = 7
        Me.cboLSMailType.Name = "cboLSMailType"
        Me.cboLSMailType.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboLSMailType.Size = New System.Drawing.Size(137, 20)
        Me.cboLSMailType.Sorted = False
        Me.cboLSMailType.TabIndex = 1
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 35)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Mail Type:"
        '
        'chkAllowUserEdit
        '
        Me.chkAllowUserEdit.AutoCheck = False
        Me.chkAllowUserEdit.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllowUserEdit.Location = New System.Drawing.Point(14, 12)
        Me.chkAllowUserEdit.Name = "chkAllowUserEdit"
        Me.chkAllowUserEdit.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllowUserEdit.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowUserEdit.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAllowUserEdit.Properties.AutoHeight = False
        Me.chkAllowUserEdit.Properties.Caption = "Allow user to edit these settings at print time"
        Me.chkAllowUserEdit.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowUserEdit.Size = New System.Drawing.Size(182, 41)
        Me.chkAllowUserEdit.TabIndex = 0
        Me.chkAllowUserEdit.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllowUserEdit.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(20, 35)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(56, 13)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "Mail Type:"
        '
        'pnlHoaMailers
        '
        Me.pnlHoaMailers.BackColor = System.Drawing.Color.Transparent
        Me.pnlHoaMailers.Controls.Add(Me.Label11)
        Me.pnlHoaMailers.Controls.Add(Me.chkHmCertified)
        Me.pnlHoaMailers.Controls.Add(Me.chkHmDuplex)
        Me.pnlHoaMailers.Controls.Add(Me.chkHmColor)
        Me.pnlHoaMailers.Controls.Add(Me.chkHmIncludeReturEnv)
        Me.pnlHoaMailers.Location = New System.Drawing.Point(0, 0)
        Me.pnlHoaMailers.Name = "pnlHoaMailers"
        Me.pnlHoaMailers.Size = New System.Drawing.Size(255, 204)
        Me.pnlHoaMailers.TabIndex = 5
        Me.pnlHoaMailers.Visible = False
        '
        'chkHmIncludeReturEnv
        '
        Me.chkHmIncludeReturEnv.AutoCheck = False
        Me.chkHmIncludeReturEnv.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHmIncludeReturEnv.Location = New System.Drawing.Point(23, 90)
        Me.chkHmIncludeReturEnv.Name = "chkHmIncludeReturEnv"
        Me.chkHmIncludeReturEnv.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHmIncludeReturEnv.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHmIncludeReturEnv.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHmIncludeReturEnv.Properties.AutoHeight = False
        Me.chkHmIncludeReturEnv.Properties.Caption = "Include Return Envelopes"
        Me.chkHmIncludeReturEnv.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHmIncludeReturEnv.Size = New System.Drawing.Size(120, 25)
        Me.chkHmIncludeReturEnv.TabIndex = 4
        Me.chkHmIncludeReturEnv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHmIncludeReturEnv.UseVisualStyleBackColor = False
        '
        'chkHmColor
        '
        Me.chkHmColor.AutoCheck = False
        Me.chkHmColor.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHmColor.Location = New System.Drawing.Point(23, 70)
        Me.chkHmColor.Name = "chkHmColor"
        Me.chkHmColor.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHmColor.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHmColor.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHmColor.Properties.AutoHeight = False
        Me.chkHmColor.Properties.Caption = "Color"
        Me.chkHmColor.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHmColor.Size = New System.Drawing.Size(88, 17)
        Me.chkHmColor.TabIndex = 4
        Me.chkHmColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHmColor.UseVisualStyleBackColor = False
        '
        'chkHmDuplex
        '
        Me.chkHmDuplex.AutoCheck = False
        Me.chkHmDuplex.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHmDuplex.Location = New System.Drawing.Point(23, 50)
        Me.chkHmDuplex.Name = "chkHmDuplex"
        Me.chkHmDuplex.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHmDuplex.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHmDuplex.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHmDuplex.Properties.AutoHeight = False
        Me.chkHmDuplex.Properties.Caption = "Duplex"
        Me.chkHmDuplex.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHmDuplex.Size = New System.Drawing.Size(88, 17)
        Me.chkHmDuplex.TabIndex = 4
        Me.chkHmDuplex.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHmDuplex.UseVisualStyleBackColor = False
        '
        'chkHmCertified
        '
        Me.chkHmCertified.AutoCheck = False
        Me.chkHmCertified.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHmCertified.Location = New System.Drawing.Point(23, 30)
        Me.chkHmCertified.Name = "chkHmCertified"
        Me.chkHmCertified.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHmCertified.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHmCertified.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHmCertified.Properties.AutoHeight = False
        Me.chkHmCertified.Properties.Caption = "Certified"
        Me.chkHmCertified.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHmCertified.Size = New System.Drawing.Size(88, 17)
        Me.chkHmCertified.TabIndex = 4
        Me.chkHmCertified.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHmCertified.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(8, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "HOAMailers Options"
        '
        'chkOOUseColorInk
        '
        Me.chkOOUseColorInk.AutoCheck = False
        Me.chkOOUseColorInk.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOOUseColorInk.Location = New System.Drawing.Point(23, 108)
        Me.chkOOUseColorInk.Name = "chkOOUseColorInk"
        Me.chkOOUseColorInk.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOOUseColorInk.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOOUseColorInk.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkOOUseColorInk.Properties.AutoHeight = False
        Me.chkOOUseColorInk.Properties.Caption = "Use color ink"
        Me.chkOOUseColorInk.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOOUseColorInk.Size = New System.Drawing.Size(88, 17)
        Me.chkOOUseColorInk.TabIndex = 4
        Me.chkOOUseColorInk.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOOUseColorInk.UseVisualStyleBackColor = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(8, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(158, 13)
        Me.Label10.TabIndex = 7
        Me.Label10.Text = "Optimal Outsource Options"
        '
        'rOOGeneralMailing
        '
        Me.rOOGeneralMailing.AutoSize = True
        Me.rOOGeneralMailing.Checked = True
        Me.rOOGeneralMailing.Location = New System.Drawing.Point(41, 54)
        Me.rOOGeneralMailing.Name = "rOOGeneralMailing"
        Me.rOOGeneralMailing.Size = New System.Drawing.Size(97, 17)
        Me.rOOGeneralMailing.TabIndex = 8
        Me.rOOGeneralMailing.TabStop = True
        Me.rOOGeneralMailing.Text = "General mailing"
        Me.rOOGeneralMailing.UseVisualStyleBackColor = False
        '
        'rOOCertifiedMailing
        '
        Me.rOOCertifiedMailing.AutoSize = True
        Me.rOOCertifiedMailing.Location = New System.Drawing.Point(41, 75)
        Me.rOOCertifiedMailing.Name = "rOOCertifiedMailing"
        Me.rOOCertifiedMailing.Size = New System.Drawing.Size(101, 17)
        Me.rOOCertifiedMailing.TabIndex = 9
        Me.rOOCertifiedMailing.Text = "Certified mailing"
        Me.rOOCertifiedMailing.UseVisualStyleBackColor = False
        '
        'pnlOptimalOutsource
        '
        Me.pnlOptimalOutsource.BackColor = System.Drawing.Color.Transparent
        Me.pnlOptimalOutsource.Controls.Add(Me.rOOCertifiedMailing)
        Me.pnlOptimalOutsource.Controls.Add(Me.rOOGeneralMailing)
        Me.pnlOptimalOutsource.Controls.Add(Me.Label10)
        Me.pnlOptimalOutsource.Controls.Add(Me.chkOOUseColorInk)
        Me.pnlOptimalOutsource.Controls.Add(Me.Label12)
        Me.pnlOptimalOutsource.Location = New System.Drawing.Point(0, 0)
        Me.pnlOptimalOutsource.Name = "pnlOptimalOutsource"
        Me.pnlOptimalOutsource.Size = New System.Drawing.Size(225, 175)
        Me.pnlOptimalOutsource.TabIndex = 4
        Me.pnlOptimalOutsource.Visible = False
        '
        'frmAssignedOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(479, 261)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.Panel1)
        Me.IconOptions.Icon = CType(resources.GetObject("frmAssignedOptions.IconOptions.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(481, 293)
        Me.Name = "frmAssignedOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Assigned Options"
        Me.Panel1.ResumeLayout(False)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPagePerPage.ResumeLayout(False)
        Me.pnlPagePerPage.PerformLayout()
        CType(Me.chkPPPCertified.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPCertified, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPFirstClass.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPFirstClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPRush.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPRush, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPDuplex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPDuplex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPColorInk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPColorInk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPPPPaperColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPPPPaperColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPPPPostage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboPPPPostage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.pnlSouthData.ResumeLayout(False)
        Me.pnlSouthData.PerformLayout()
        CType(Me.chkSDDuplex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSDDuplex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSDColorInk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSDColorInk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSDPaperColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSDPaperColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSDPostage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSDPostage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlLetterStream.ResumeLayout(False)
        Me.pnlLetterStream.PerformLayout()
        CType(Me.chkLSReturnEnvelope.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLSReturnEnvelope, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLSAffidavit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLSAffidavit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLSCoverSheet.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLSCoverSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLSDuplex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLSDuplex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLSColorInk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLSColorInk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLSPaper.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLSPaper, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLSMailType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLSMailType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowUserEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowUserEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHmIncludeReturEnv.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHmIncludeReturEnv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHmColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHmColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHmDuplex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHmDuplex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHmCertified.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHmCertified, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOOUseColorInk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOOUseColorInk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlOptimalOutsource.ResumeLayout(False)
        Me.pnlOptimalOutsource.PerformLayout()
        Me.pnlHoaMailers.ResumeLayout(False)
        Me.pnlHoaMailers.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents pnlPagePerPage As Panel
    Friend WithEvents chkPPPRush As ControlsLib.TGCheckBox
    Friend WithEvents chkPPPDuplex As ControlsLib.TGCheckBox
    Friend WithEvents chkPPPColorInk As ControlsLib.TGCheckBox
    Friend WithEvents chkPPPFirstClass As ControlsLib.TGCheckBox
    Friend WithEvents chkPPPCertified As ControlsLib.TGCheckBox
    Friend WithEvents cboPPPPaperColor As ControlsLib.BMComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cboPPPPostage As ControlsLib.BMComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents chkAllowUserEdit As ControlsLib.TGCheckBox
    Friend WithEvents Label3 As Label
    Friend WithEvents pnlSouthData As Panel
    Friend WithEvents Label4 As Label
    Friend WithEvents chkSDDuplex As ControlsLib.TGCheckBox
    Friend WithEvents chkSDColorInk As ControlsLib.TGCheckBox
    Friend WithEvents cboSDPaperColor As ControlsLib.BMComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents cboSDPostage As ControlsLib.BMComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents pnlLetterStream As Panel
    Friend WithEvents chkLSReturnEnvelope As ControlsLib.TGCheckBox
    Friend WithEvents chkLSAffidavit As ControlsLib.TGCheckBox
    Friend WithEvents chkLSCoverSheet As ControlsLib.TGCheckBox
    Friend WithEvents Label7 As Label
    Friend WithEvents chkLSDuplex As ControlsLib.TGCheckBox
    Friend WithEvents chkLSColorInk As ControlsLib.TGCheckBox
    Friend WithEvents cboLSPaper As ControlsLib.BMComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents cboLSMailType As ControlsLib.BMComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents pnlOptimalOutsource As Panel
    Friend WithEvents rOOCertifiedMailing As ControlsLib.BMRadioButton
    Friend WithEvents rOOGeneralMailing As ControlsLib.BMRadioButton
    Friend WithEvents Label10 As Label
    Friend WithEvents chkOOUseColorInk As ControlsLib.TGCheckBox
    Friend WithEvents pnlHoaMailers As Panel
    Friend WithEvents Label11 As Label
    Friend WithEvents chkHmCertified As ControlsLib.TGCheckBox
    Friend WithEvents chkHmDuplex As ControlsLib.TGCheckBox
    Friend WithEvents chkHmColor As ControlsLib.TGCheckBox
    Friend WithEvents chkHmIncludeReturEnv As ControlsLib.TGCheckBox
    Friend WithEvents Label12 As Label
End Class
