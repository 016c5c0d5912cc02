<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUserSelectOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUserSelectOptions))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlLetterStream = New System.Windows.Forms.Panel()
        Me.chkLSReturnEnvelope = New ControlsLib.TGCheckBox()
        Me.chkLSAffidavit = New ControlsLib.TGCheckBox()
        Me.chkLSCoverSheet = New ControlsLib.TGCheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkLSDuplex = New ControlsLib.TGCheckBox()
        Me.chkLSColorInk = New ControlsLib.TGCheckBox()
        Me.cboLSPaper = New ControlsLib.BMComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboLSMailType = New ControlsLib.BMComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlOptimalOutsource = New System.Windows.Forms.Panel()
        Me.rOOCertifiedMailing = New ControlsLib.BMRadioButton()
        Me.rOOGeneralMailing = New ControlsLib.BMRadioButton()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.chkOOUseColorInk = New ControlsLib.TGCheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.pnlSouthData = New System.Windows.Forms.Panel()
        Me.pnlSDOptions = New System.Windows.Forms.Panel()
        Me.chkSDDuplex = New ControlsLib.TGCheckBox()
        Me.chkSDColorInk = New ControlsLib.TGCheckBox()
        Me.cboSDPaperColor = New ControlsLib.BMComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboSDPostage = New ControlsLib.BMComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlPagePerPage = New System.Windows.Forms.Panel()
        Me.pnlPPPOptions = New System.Windows.Forms.Panel()
        Me.chkPPPCertified = New ControlsLib.TGCheckBox()
        Me.chkPPPFirstClass = New ControlsLib.TGCheckBox()
        Me.txtPPPInstructions = New ControlsLib.BMMultiLineTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlHOAMailers = New System.Windows.Forms.Panel()
        Me.chkHOACertified = New ControlsLib.TGCheckBox()
        Me.chkHOAColor = New ControlsLib.TGCheckBox()
        Me.chkHOADuplex = New ControlsLib.TGCheckBox()
        Me.chkHOAIncludeReturnEnvelopes = New ControlsLib.TGCheckBox()
        Me.lblHOAMailersOptions = New System.Windows.Forms.Label()
        Me.chkPPPRush = New ControlsLib.TGCheckBox()
        Me.chkPPPDuplex = New ControlsLib.TGCheckBox()
        Me.chkPPPColorInk = New ControlsLib.TGCheckBox()
        Me.cboPPPPaperColor = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboPPPPostage = New ControlsLib.BMComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.txtHOAInstructions = New ControlsLib.BMMultiLineTextBox()
        Me.Panel1.SuspendLayout()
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
        Me.pnlOptimalOutsource.SuspendLayout()
        CType(Me.chkOOUseColorInk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOOUseColorInk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSouthData.SuspendLayout()
        Me.pnlSDOptions.SuspendLayout()
        CType(Me.chkSDDuplex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSDDuplex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSDColorInk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSDColorInk.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSDPaperColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSDPaperColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSDPostage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSDPostage.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPagePerPage.SuspendLayout()
        Me.pnlPPPOptions.SuspendLayout()
        CType(Me.chkPPPCertified, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPCertified.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPFirstClass, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPPFirstClass.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPPPInstructions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHOAMailers.SuspendLayout()
        CType(Me.chkHOACertified, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHOACertified.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHOAColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHOAColor.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHOADuplex, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHOADuplex.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHOAIncludeReturnEnvelopes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHOAIncludeReturnEnvelopes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.Panel2.SuspendLayout()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHOAInstructions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.pnlLetterStream)
        Me.Panel1.Controls.Add(Me.pnlOptimalOutsource)
        Me.Panel1.Controls.Add(Me.pnlSouthData)
        Me.Panel1.Controls.Add(Me.pnlPagePerPage)
        Me.Panel1.Controls.Add(Me.pnlHOAMailers)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(296, 271)
        Me.Panel1.TabIndex = 0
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
        Me.pnlLetterStream.Controls.Add(Me.Label9)
        Me.pnlLetterStream.Controls.Add(Me.cboLSMailType)
        Me.pnlLetterStream.Controls.Add(Me.Label10)
        Me.pnlLetterStream.Location = New System.Drawing.Point(275, 116)
        Me.pnlLetterStream.Name = "pnlLetterStream"
        Me.pnlLetterStream.Size = New System.Drawing.Size(225, 204)
        Me.pnlLetterStream.TabIndex = 4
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
        Me.chkLSReturnEnvelope.Properties.Caption = "Return Envelope"
        Me.chkLSReturnEnvelope.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSReturnEnvelope.Size = New System.Drawing.Size(106, 20)
        Me.chkLSReturnEnvelope.TabIndex = 10
        Me.chkLSReturnEnvelope.TextAlign = System.Drawing.ContentAlignment.TopLeft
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
        Me.chkLSAffidavit.Properties.Caption = "Affidavit"
        Me.chkLSAffidavit.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSAffidavit.Size = New System.Drawing.Size(64, 20)
        Me.chkLSAffidavit.TabIndex = 9
        Me.chkLSAffidavit.TextAlign = System.Drawing.ContentAlignment.TopLeft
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
        Me.chkLSCoverSheet.Properties.Caption = "Cover Sheet"
        Me.chkLSCoverSheet.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSCoverSheet.Size = New System.Drawing.Size(85, 20)
        Me.chkLSCoverSheet.TabIndex = 8
        Me.chkLSCoverSheet.TextAlign = System.Drawing.ContentAlignment.TopLeft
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
        Me.chkLSDuplex.Properties.Caption = "Duplex"
        Me.chkLSDuplex.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSDuplex.Size = New System.Drawing.Size(59, 20)
        Me.chkLSDuplex.TabIndex = 5
        Me.chkLSDuplex.TextAlign = System.Drawing.ContentAlignment.TopLeft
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
        Me.chkLSColorInk.Properties.Caption = "Use color ink"
        Me.chkLSColorInk.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkLSColorInk.Size = New System.Drawing.Size(88, 20)
        Me.chkLSColorInk.TabIndex = 4
        Me.chkLSColorInk.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkLSColorInk.UseVisualStyleBackColor = False
        '
        'cboLSPaper
        '
        Me.cboLSPaper.AutoCompleteCustomSource = resources.GetObject("cboLSPaper.AutoCompleteCustomSource")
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
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(20, 62)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(39, 13)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "Paper:"
        '
        'cboLSMailType
        '
        Me.cboLSMailType.AutoCompleteCustomSource = resources.GetObject("cboLSMailType.AutoCompleteCustomSource")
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
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(20, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Mail Type:"
        '
        'pnlOptimalOutsource
        '
        Me.pnlOptimalOutsource.BackColor = System.Drawing.Color.Transparent
        Me.pnlOptimalOutsource.Controls.Add(Me.rOOCertifiedMailing)
        Me.pnlOptimalOutsource.Controls.Add(Me.rOOGeneralMailing)
        Me.pnlOptimalOutsource.Controls.Add(Me.Label11)
        Me.pnlOptimalOutsource.Controls.Add(Me.chkOOUseColorInk)
        Me.pnlOptimalOutsource.Controls.Add(Me.Label12)
        Me.pnlOptimalOutsource.Location = New System.Drawing.Point(36, 52)
        Me.pnlOptimalOutsource.Name = "pnlOptimalOutsource"
        Me.pnlOptimalOutsource.Size = New System.Drawing.Size(225, 175)
        Me.pnlOptimalOutsource.TabIndex = 5
        Me.pnlOptimalOutsource.Visible = False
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
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(8, 9)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(158, 13)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Optimal Outsource Options"
        '
        'chkOOUseColorInk
        '
        Me.chkOOUseColorInk.AutoCheck = False
        Me.chkOOUseColorInk.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOOUseColorInk.Location = New System.Drawing.Point(23, 108)
        Me.chkOOUseColorInk.Name = "chkOOUseColorInk"
        Me.chkOOUseColorInk.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOOUseColorInk.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOOUseColorInk.Properties.Caption = "Use color ink"
        Me.chkOOUseColorInk.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOOUseColorInk.Size = New System.Drawing.Size(88, 20)
        Me.chkOOUseColorInk.TabIndex = 4
        Me.chkOOUseColorInk.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOOUseColorInk.UseVisualStyleBackColor = False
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
        'pnlSouthData
        '
        Me.pnlSouthData.BackColor = System.Drawing.Color.Transparent
        Me.pnlSouthData.Controls.Add(Me.pnlSDOptions)
        Me.pnlSouthData.Controls.Add(Me.Label8)
        Me.pnlSouthData.Location = New System.Drawing.Point(27, 16)
        Me.pnlSouthData.Name = "pnlSouthData"
        Me.pnlSouthData.Size = New System.Drawing.Size(242, 238)
        Me.pnlSouthData.TabIndex = 3
        Me.pnlSouthData.Visible = False
        '
        'pnlSDOptions
        '
        Me.pnlSDOptions.Controls.Add(Me.chkSDDuplex)
        Me.pnlSDOptions.Controls.Add(Me.chkSDColorInk)
        Me.pnlSDOptions.Controls.Add(Me.cboSDPaperColor)
        Me.pnlSDOptions.Controls.Add(Me.Label5)
        Me.pnlSDOptions.Controls.Add(Me.cboSDPostage)
        Me.pnlSDOptions.Controls.Add(Me.Label6)
        Me.pnlSDOptions.Location = New System.Drawing.Point(17, 26)
        Me.pnlSDOptions.Name = "pnlSDOptions"
        Me.pnlSDOptions.Size = New System.Drawing.Size(216, 134)
        Me.pnlSDOptions.TabIndex = 9
        '
        'chkSDDuplex
        '
        Me.chkSDDuplex.AutoCheck = False
        Me.chkSDDuplex.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSDDuplex.Location = New System.Drawing.Point(6, 90)
        Me.chkSDDuplex.Name = "chkSDDuplex"
        Me.chkSDDuplex.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSDDuplex.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSDDuplex.Properties.Caption = "Double-sided printing"
        Me.chkSDDuplex.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSDDuplex.Size = New System.Drawing.Size(125, 20)
        Me.chkSDDuplex.TabIndex = 5
        Me.chkSDDuplex.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkSDDuplex.UseVisualStyleBackColor = False
        '
        'chkSDColorInk
        '
        Me.chkSDColorInk.AutoCheck = False
        Me.chkSDColorInk.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkSDColorInk.Location = New System.Drawing.Point(6, 67)
        Me.chkSDColorInk.Name = "chkSDColorInk"
        Me.chkSDColorInk.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSDColorInk.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSDColorInk.Properties.Caption = "Use color ink"
        Me.chkSDColorInk.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSDColorInk.Size = New System.Drawing.Size(88, 20)
        Me.chkSDColorInk.TabIndex = 4
        Me.chkSDColorInk.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkSDColorInk.UseVisualStyleBackColor = False
        '
        'cboSDPaperColor
        '
        Me.cboSDPaperColor.AutoCompleteCustomSource = resources.GetObject("cboSDPaperColor.AutoCompleteCustomSource")
        Me.cboSDPaperColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSDPaperColor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSDPaperColor.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSDPaperColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSDPaperColor.DropDownWidth = 0
        Me.cboSDPaperColor.DroppedDown = False
        Me.cboSDPaperColor.FormattingEnabled = False
        Me.cboSDPaperColor.Location = New System.Drawing.Point(74, 33)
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
        Me.Label5.Location = New System.Drawing.Point(3, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Paper Color:"
        '
        'cboSDPostage
        '
        Me.cboSDPostage.AutoCompleteCustomSource = resources.GetObject("cboSDPostage.AutoCompleteCustomSource")
        Me.cboSDPostage.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboSDPostage.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboSDPostage.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboSDPostage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSDPostage.DropDownWidth = 0
        Me.cboSDPostage.DroppedDown = False
        Me.cboSDPostage.FormattingEnabled = False
        Me.cboSDPostage.Location = New System.Drawing.Point(74, 6)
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
        Me.Label6.Location = New System.Drawing.Point(3, 9)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Postage:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(8, 9)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(114, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "SouthData Options"
        '
        'pnlPagePerPage
        '
        Me.pnlPagePerPage.BackColor = System.Drawing.Color.Transparent
        Me.pnlPagePerPage.Controls.Add(Me.pnlPPPOptions)
        Me.pnlPagePerPage.Controls.Add(Me.txtPPPInstructions)
        Me.pnlPagePerPage.Controls.Add(Me.Label4)
        Me.pnlPagePerPage.Controls.Add(Me.Label3)
        Me.pnlPagePerPage.Location = New System.Drawing.Point(0, 0)
        Me.pnlPagePerPage.Name = "pnlPagePerPage"
        Me.pnlPagePerPage.Size = New System.Drawing.Size(242, 238)
        Me.pnlPagePerPage.TabIndex = 2
        Me.pnlPagePerPage.Visible = False
        '
        'pnlPPPOptions
        '
        Me.pnlPPPOptions.Controls.Add(Me.chkPPPCertified)
        Me.pnlPPPOptions.Controls.Add(Me.chkPPPFirstClass)
        Me.pnlPPPOptions.Location = New System.Drawing.Point(17, 26)
        Me.pnlPPPOptions.Name = "pnlPPPOptions"
        Me.pnlPPPOptions.Size = New System.Drawing.Size(216, 134)
        Me.pnlPPPOptions.TabIndex = 9
        '
        'chkPPPCertified
        '
        Me.chkPPPCertified.AutoCheck = False
        Me.chkPPPCertified.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPCertified.Location = New System.Drawing.Point(23, 31)
        Me.chkPPPCertified.Name = "chkPPPCertified"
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
        Me.chkPPPFirstClass.Name = "chkPPPFirstClass"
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
        'txtPPPInstructions
        '
        Me.txtPPPInstructions.AcceptsReturn = True
        Me.txtPPPInstructions.AcceptsTab = False
        Me.txtPPPInstructions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPPPInstructions.Location = New System.Drawing.Point(23, 189)
        Me.txtPPPInstructions.MultiLine = True
        Me.txtPPPInstructions.Name = "txtPPPInstructions"
        Me.txtPPPInstructions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtPPPInstructions.Size = New System.Drawing.Size(196, 31)
        Me.txtPPPInstructions.TabIndex = 8
        Me.txtPPPInstructions.WordWrap = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 173)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Instructions:"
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
        'pnlHOAMailers
        '
        Me.pnlHOAMailers.BackColor = System.Drawing.Color.Transparent
        Me.pnlHOAMailers.Controls.Add(Me.chkHOACertified)
        Me.pnlHOAMailers.Controls.Add(Me.chkHOAColor)
        Me.pnlHOAMailers.Controls.Add(Me.chkHOADuplex)
        Me.pnlHOAMailers.Controls.Add(Me.chkHOAIncludeReturnEnvelopes)
        Me.pnlHOAMailers.Controls.Add(Me.lblHOAMailersOptions)
        Me.pnlHOAMailers.Location = New System.Drawing.Point(0, 0)
        Me.pnlHOAMailers.Name = "pnlHOAMailers"
        Me.pnlHOAMailers.Size = New System.Drawing.Size(242, 238)
        Me.pnlHOAMailers.TabIndex = 2
        '
        'chkHOACertified
        '
        Me.chkHOACertified.AutoCheck = False
        Me.chkHOACertified.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHOACertified.Location = New System.Drawing.Point(23, 31)
        Me.chkHOACertified.Name = "chkHOACertified"
        Me.chkHOACertified.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHOACertified.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHOACertified.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHOACertified.Properties.AutoHeight = False
        Me.chkHOACertified.Properties.Caption = "Certified"
        Me.chkHOACertified.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHOACertified.Size = New System.Drawing.Size(88, 17)
        Me.chkHOACertified.TabIndex = 1
        Me.chkHOACertified.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHOACertified.UseVisualStyleBackColor = False
        '
        'chkHOAColor
        '
        Me.chkHOAColor.AutoCheck = False
        Me.chkHOAColor.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHOAColor.Location = New System.Drawing.Point(23, 50)
        Me.chkHOAColor.Name = "chkHOAColor"
        Me.chkHOAColor.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHOAColor.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHOAColor.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHOAColor.Properties.AutoHeight = False
        Me.chkHOAColor.Properties.Caption = "Color"
        Me.chkHOAColor.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHOAColor.Size = New System.Drawing.Size(88, 17)
        Me.chkHOAColor.TabIndex = 2
        Me.chkHOAColor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHOAColor.UseVisualStyleBackColor = False
        '
        'chkHOADuplex
        '
        Me.chkHOADuplex.AutoCheck = False
        Me.chkHOADuplex.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHOADuplex.Location = New System.Drawing.Point(23, 70)
        Me.chkHOADuplex.Name = "chkHOADuplex"
        Me.chkHOADuplex.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHOADuplex.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHOADuplex.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHOADuplex.Properties.AutoHeight = False
        Me.chkHOADuplex.Properties.Caption = "Duplex"
        Me.chkHOADuplex.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHOADuplex.Size = New System.Drawing.Size(88, 17)
        Me.chkHOADuplex.TabIndex = 3
        Me.chkHOADuplex.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHOADuplex.UseVisualStyleBackColor = False
        '
        'chkHOAIncludeReturnEnvelopes
        '
        Me.chkHOAIncludeReturnEnvelopes.AutoCheck = False
        Me.chkHOAIncludeReturnEnvelopes.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHOAIncludeReturnEnvelopes.Location = New System.Drawing.Point(23, 90)
        Me.chkHOAIncludeReturnEnvelopes.Name = "chkHOAIncludeReturnEnvelopes"
        Me.chkHOAIncludeReturnEnvelopes.Properties.Appearance.Options.UseTextOptions = True
        Me.chkHOAIncludeReturnEnvelopes.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHOAIncludeReturnEnvelopes.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkHOAIncludeReturnEnvelopes.Properties.AutoHeight = False
        Me.chkHOAIncludeReturnEnvelopes.Properties.Caption = "Include Return Envelopes"
        Me.chkHOAIncludeReturnEnvelopes.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkHOAIncludeReturnEnvelopes.Size = New System.Drawing.Size(207, 31)
        Me.chkHOAIncludeReturnEnvelopes.TabIndex = 4
        Me.chkHOAIncludeReturnEnvelopes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkHOAIncludeReturnEnvelopes.UseVisualStyleBackColor = False
        '
        'lblHOAMailersOptions
        '
        Me.lblHOAMailersOptions.AutoSize = True
        Me.lblHOAMailersOptions.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHOAMailersOptions.Location = New System.Drawing.Point(8, 9)
        Me.lblHOAMailersOptions.Name = "lblHOAMailersOptions"
        Me.lblHOAMailersOptions.Size = New System.Drawing.Size(124, 13)
        Me.lblHOAMailersOptions.TabIndex = 6
        Me.lblHOAMailersOptions.Text = "HOA Mailers Options"
        '
        'chkPPPRush
        '
        Me.chkPPPRush.AutoCheck = False
        Me.chkPPPRush.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPRush.Location = New System.Drawing.Point(6, 113)
        Me.chkPPPRush.Name = "chkPPPRush"
        Me.chkPPPRush.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPPPRush.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPRush.Properties.Caption = "Rush order"
        Me.chkPPPRush.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPRush.Size = New System.Drawing.Size(78, 20)
        Me.chkPPPRush.TabIndex = 6
        Me.chkPPPRush.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPPPRush.UseVisualStyleBackColor = False
        '
        'chkPPPDuplex
        '
        Me.chkPPPDuplex.AutoCheck = False
        Me.chkPPPDuplex.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPDuplex.Location = New System.Drawing.Point(6, 90)
        Me.chkPPPDuplex.Name = "chkPPPDuplex"
        Me.chkPPPDuplex.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPPPDuplex.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPDuplex.Properties.Caption = "Double-sided printing"
        Me.chkPPPDuplex.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPDuplex.Size = New System.Drawing.Size(125, 20)
        Me.chkPPPDuplex.TabIndex = 5
        Me.chkPPPDuplex.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPPPDuplex.UseVisualStyleBackColor = False
        '
        'chkPPPColorInk
        '
        Me.chkPPPColorInk.AutoCheck = False
        Me.chkPPPColorInk.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPPPColorInk.Location = New System.Drawing.Point(6, 67)
        Me.chkPPPColorInk.Name = "chkPPPColorInk"
        Me.chkPPPColorInk.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPPPColorInk.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPColorInk.Properties.Caption = "Use color ink"
        Me.chkPPPColorInk.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPPPColorInk.Size = New System.Drawing.Size(88, 20)
        Me.chkPPPColorInk.TabIndex = 4
        Me.chkPPPColorInk.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPPPColorInk.UseVisualStyleBackColor = False
        '
        'cboPPPPaperColor
        '
        Me.cboPPPPaperColor.AutoCompleteCustomSource = resources.GetObject("cboPPPPaperColor.AutoCompleteCustomSource")
        Me.cboPPPPaperColor.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPPPPaperColor.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPPPPaperColor.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPPPPaperColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPPPPaperColor.DropDownWidth = 0
        Me.cboPPPPaperColor.DroppedDown = False
        Me.cboPPPPaperColor.FormattingEnabled = False
        Me.cboPPPPaperColor.Location = New System.Drawing.Point(74, 33)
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
        Me.Label2.Location = New System.Drawing.Point(3, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Paper Color:"
        '
        'cboPPPPostage
        '
        Me.cboPPPPostage.AutoCompleteCustomSource = resources.GetObject("cboPPPPostage.AutoCompleteCustomSource")
        Me.cboPPPPostage.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboPPPPostage.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboPPPPostage.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboPPPPostage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPPPPostage.DropDownWidth = 0
        Me.cboPPPPostage.DroppedDown = False
        Me.cboPPPPostage.FormattingEnabled = False
        Me.cboPPPPostage.Location = New System.Drawing.Point(74, 6)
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
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Postage:"
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 271)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(296, 37)
        Me.Panel2.TabIndex = 1
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(136, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 18
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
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
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(216, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 19
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'txtHOAInstructions
        '
        Me.txtHOAInstructions.AcceptsReturn = True
        Me.txtHOAInstructions.AcceptsTab = False
        Me.txtHOAInstructions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtHOAInstructions.Location = New System.Drawing.Point(23, 110)
        Me.txtHOAInstructions.MultiLine = True
        Me.txtHOAInstructions.Name = "txtHOAInstructions"
        Me.txtHOAInstructions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtHOAInstructions.Size = New System.Drawing.Size(196, 31)
        Me.txtHOAInstructions.TabIndex = 5
        Me.txtHOAInstructions.WordWrap = False
        '
        'frmUserSelectOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(296, 308)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.IconOptions.Icon = CType(resources.GetObject("frmUserSelectOptions.IconOptions.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUserSelectOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Print Options"
        Me.Panel1.ResumeLayout(False)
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
        Me.pnlOptimalOutsource.ResumeLayout(False)
        Me.pnlOptimalOutsource.PerformLayout()
        CType(Me.chkOOUseColorInk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOOUseColorInk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSouthData.ResumeLayout(False)
        Me.pnlSouthData.PerformLayout()
        Me.pnlSDOptions.ResumeLayout(False)
        Me.pnlSDOptions.PerformLayout()
        CType(Me.chkSDDuplex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSDDuplex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSDColorInk.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSDColorInk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSDPaperColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSDPaperColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSDPostage.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSDPostage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPagePerPage.ResumeLayout(False)
        Me.pnlPagePerPage.PerformLayout()
        Me.pnlPPPOptions.ResumeLayout(False)
        CType(Me.chkPPPCertified.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPCertified, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPFirstClass.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPPFirstClass, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPPPInstructions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHOAMailers.ResumeLayout(False)
        Me.pnlHOAMailers.PerformLayout()
        CType(Me.chkHOACertified.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHOACertified, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHOAColor.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHOAColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHOADuplex.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHOADuplex, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHOAIncludeReturnEnvelopes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHOAIncludeReturnEnvelopes, System.ComponentModel.ISupportInitialize).EndInit()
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
        Me.Panel2.ResumeLayout(False)
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHOAInstructions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pnlPagePerPage As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkPPPRush As ControlsLib.TGCheckBox
    Friend WithEvents chkPPPDuplex As ControlsLib.TGCheckBox
    Friend WithEvents chkPPPColorInk As ControlsLib.TGCheckBox
    Friend WithEvents cboPPPPaperColor As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboPPPPostage As ControlsLib.BMComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents pnlPPPOptions As System.Windows.Forms.Panel
    Friend WithEvents txtPPPInstructions As ControlsLib.BMMultiLineTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlSouthData As System.Windows.Forms.Panel
    Friend WithEvents pnlSDOptions As System.Windows.Forms.Panel
    Friend WithEvents chkSDDuplex As ControlsLib.TGCheckBox
    Friend WithEvents chkSDColorInk As ControlsLib.TGCheckBox
    Friend WithEvents cboSDPaperColor As ControlsLib.BMComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboSDPostage As ControlsLib.BMComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents pnlLetterStream As System.Windows.Forms.Panel
    Friend WithEvents chkLSReturnEnvelope As ControlsLib.TGCheckBox
    Friend WithEvents chkLSAffidavit As ControlsLib.TGCheckBox
    Friend WithEvents chkLSCoverSheet As ControlsLib.TGCheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkLSDuplex As ControlsLib.TGCheckBox
    Friend WithEvents chkLSColorInk As ControlsLib.TGCheckBox
    Friend WithEvents cboLSPaper As ControlsLib.BMComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboLSMailType As ControlsLib.BMComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents pnlOptimalOutsource As System.Windows.Forms.Panel
    Friend WithEvents rOOCertifiedMailing As ControlsLib.BMRadioButton
    Friend WithEvents rOOGeneralMailing As ControlsLib.BMRadioButton
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkOOUseColorInk As ControlsLib.TGCheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents chkPPPFirstClass As ControlsLib.TGCheckBox
    Friend WithEvents chkPPPCertified As ControlsLib.TGCheckBox
    Friend WithEvents pnlHOAMailers As System.Windows.Forms.Panel
    Friend WithEvents chkHOACertified As ControlsLib.TGCheckBox
    Friend WithEvents chkHOADuplex As ControlsLib.TGCheckBox
    Friend WithEvents chkHOAColor As ControlsLib.TGCheckBox
    Friend WithEvents chkHOAIncludeReturnEnvelopes As ControlsLib.TGCheckBox
    Friend WithEvents txtHOAInstructions As ControlsLib.BMMultiLineTextBox
    Friend WithEvents lblHOAMailersOptions As System.Windows.Forms.Label
End Class
