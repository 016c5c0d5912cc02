Imports Caliber
Namespace Global.Telmevia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClient1099Preview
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClient1099Preview))
        Me.dgPayments = New ControlsLib.DJWindowsDataGridView()
        Me.colInclude = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colClientName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVendorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAmount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSolProprietor = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSSN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnPrintMisc = New ControlsLib.DJButton()
        Me.btnViewReport = New ControlsLib.DJButton()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.pd1 = New System.Windows.Forms.PrintDialog()
        Me.btnViewDetailReport = New ControlsLib.DJButton()
        Me.btnOutput = New ControlsLib.DJButton()
        Me.chkPageBreak = New ControlsLib.TGCheckBox()
        Me.btnAllDetailsReport = New ControlsLib.DJButton()
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        Me.btnEllelor = New ControlsLib.DJButton()
        Me.btnPrintNec = New ControlsLib.DJButton()
        CType(Me.dgPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrintMisc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnViewReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnViewDetailReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOutput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreak.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAllDetailsReport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEllelor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrintNec, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgPayments
        '
        Me.dgPayments.AllowUserToAddRows = False
        Me.dgPayments.AllowUserToResizeColumns = False
        Me.dgPayments.AllowUserToResizeRows = False
        Me.dgPayments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgPayments.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgPayments.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgPayments.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(240, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(120, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgPayments.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgPayments.ColumnHeadersHeight = 22
        Me.dgPayments.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colInclude, Me.colClientName, Me.colType, Me.colVendorName, Me.colAmount, Me.colSolProprietor, Me.colName, Me.colSSN, Me.colFill})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(206, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(245, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer), CType(CType(40, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgPayments.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgPayments.EnableHeadersVisualStyles = False
        Me.dgPayments.GridColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.dgPayments.Location = New System.Drawing.Point(12, 25)
        Me.dgPayments.Name = "dgPayments"
        Me.dgPayments.RowHeadersVisible = False
        Me.dgPayments.RowHeadersWidth = 51
        Me.dgPayments.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgPayments.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgPayments.Size = New System.Drawing.Size(844, 493)
        Me.dgPayments.TabIndex = 23
        '
        'colInclude
        '
        Me.colInclude.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colInclude.HeaderText = ""
        Me.colInclude.MinimumWidth = 32
        Me.colInclude.Name = "colInclude"
        Me.colInclude.Width = 32
        '
        'colClientName
        '
        Me.colClientName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colClientName.DefaultCellStyle = DataGridViewCellStyle3
        Me.colClientName.HeaderText = "Client"
        Me.colClientName.MinimumWidth = 6
        Me.colClientName.Name = "colClientName"
        Me.colClientName.Width = 58
        '
        'colType
        '
        Me.colType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colType.DefaultCellStyle = DataGridViewCellStyle4
        Me.colType.HeaderText = "Type"
        Me.colType.MinimumWidth = 6
        Me.colType.Name = "colType"
        Me.colType.ReadOnly = True
        Me.colType.Width = 55
        '
        'colVendorName
        '
        Me.colVendorName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colVendorName.DefaultCellStyle = DataGridViewCellStyle5
        Me.colVendorName.HeaderText = "Vendor Name"
        Me.colVendorName.MinimumWidth = 6
        Me.colVendorName.Name = "colVendorName"
        Me.colVendorName.Width = 95
        '
        'colAmount
        '
        Me.colAmount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colAmount.DefaultCellStyle = DataGridViewCellStyle6
        Me.colAmount.HeaderText = "1099 Amount"
        Me.colAmount.MinimumWidth = 6
        Me.colAmount.Name = "colAmount"
        Me.colAmount.Width = 95
        '
        'colSolProprietor
        '
        Me.colSolProprietor.HeaderText = "Sole Proprietor"
        Me.colSolProprietor.MinimumWidth = 6
        Me.colSolProprietor.Name = "colSolProprietor"
        Me.colSolProprietor.Width = 125
        '
        'colName
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colName.DefaultCellStyle = DataGridViewCellStyle7
        Me.colName.HeaderText = "Proprietor Name"
        Me.colName.MinimumWidth = 6
        Me.colName.Name = "colName"
        Me.colName.Width = 125
        '
        'colSSN
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colSSN.DefaultCellStyle = DataGridViewCellStyle8
        Me.colSSN.HeaderText = "Tax ID"
        Me.colSSN.MinimumWidth = 6
        Me.colSSN.Name = "colSSN"
        Me.colSSN.Width = 125
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.MinimumWidth = 6
        Me.colFill.Name = "colFill"
        '
        'colDate
        '
        Me.colDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDate.DefaultCellStyle = DataGridViewCellStyle9
        Me.colDate.HeaderText = "Coupon Date"
        Me.colDate.MinimumWidth = 6
        Me.colDate.Name = "colDate"
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 125
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 125
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(116, 13)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Check Items to Output"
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
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(782, 565)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 26
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "PrintHS.png")
        '
        'btnPrintMisc
        '
        Me.btnPrintMisc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintMisc.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintMisc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrintMisc.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintMisc.ImageKey = ""
        Me.btnPrintMisc.ImageOptions.ImageIndex = 3
        Me.btnPrintMisc.ImageOptions.ImageList = Me.ImageList1
        Me.btnPrintMisc.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrintMisc.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPrintMisc.Location = New System.Drawing.Point(659, 565)
        Me.btnPrintMisc.Name = "btnPrintMisc"
        Me.btnPrintMisc.Size = New System.Drawing.Size(117, 27)
        Me.btnPrintMisc.TabIndex = 25
        Me.btnPrintMisc.Text = "Print 1099-MISC's"
        Me.btnPrintMisc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintMisc.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintMisc.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintMisc.UseVisualStyleBackColor = False
        '
        'btnViewReport
        '
        Me.btnViewReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnViewReport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewReport.ImageKey = ""
        Me.btnViewReport.ImageOptions.ImageIndex = 5
        Me.btnViewReport.ImageOptions.ImageList = Me.ImageList1
        Me.btnViewReport.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnViewReport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewReport.Location = New System.Drawing.Point(133, 565)
        Me.btnViewReport.Name = "btnViewReport"
        Me.btnViewReport.Size = New System.Drawing.Size(87, 27)
        Me.btnViewReport.TabIndex = 27
        Me.btnViewReport.Text = "View Report"
        Me.btnViewReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewReport.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnViewReport.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'pd1
        '
        Me.pd1.UseEXDialog = True
        '
        'btnViewDetailReport
        '
        Me.btnViewDetailReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnViewDetailReport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewDetailReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnViewDetailReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewDetailReport.ImageKey = ""
        Me.btnViewDetailReport.ImageOptions.ImageIndex = 5
        Me.btnViewDetailReport.ImageOptions.ImageList = Me.ImageList1
        Me.btnViewDetailReport.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnViewDetailReport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnViewDetailReport.Location = New System.Drawing.Point(11, 565)
        Me.btnViewDetailReport.Name = "btnViewDetailReport"
        Me.btnViewDetailReport.Size = New System.Drawing.Size(116, 27)
        Me.btnViewDetailReport.TabIndex = 63
        Me.btnViewDetailReport.Text = "View Detail Report"
        Me.btnViewDetailReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewDetailReport.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnViewDetailReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnViewDetailReport.UseVisualStyleBackColor = False
        '
        'btnOutput
        '
        Me.btnOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutput.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOutput.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOutput.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOutput.ImageKey = ""
        Me.btnOutput.ImageOptions.ImageIndex = 3
        Me.btnOutput.ImageOptions.ImageList = Me.ImageList1
        Me.btnOutput.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnOutput.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnOutput.Location = New System.Drawing.Point(478, 536)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(161, 27)
        Me.btnOutput.TabIndex = 64
        Me.btnOutput.Text = "Export to CSV File(s)"
        Me.btnOutput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOutput.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOutput.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnOutput.UseVisualStyleBackColor = False
        '
        'chkPageBreak
        '
        Me.chkPageBreak.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkPageBreak.AutoCheck = False
        Me.chkPageBreak.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreak.EditValue = True
        Me.chkPageBreak.Location = New System.Drawing.Point(659, 520)
        Me.chkPageBreak.Name = "chkPageBreak"
        Me.chkPageBreak.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPageBreak.Properties.Appearance.Options.UseBackColor = True
        Me.chkPageBreak.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPageBreak.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPageBreak.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkPageBreak.Properties.AutoHeight = False
        Me.chkPageBreak.Properties.Caption = "Page break 1099's by Client"
        Me.chkPageBreak.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPageBreak.Size = New System.Drawing.Size(166, 19)
        Me.chkPageBreak.TabIndex = 65
        Me.chkPageBreak.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreak.UseVisualStyleBackColor = False
        '
        'btnAllDetailsReport
        '
        Me.btnAllDetailsReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAllDetailsReport.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllDetailsReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAllDetailsReport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllDetailsReport.ImageKey = ""
        Me.btnAllDetailsReport.ImageOptions.ImageIndex = 5
        Me.btnAllDetailsReport.ImageOptions.ImageList = Me.ImageList1
        Me.btnAllDetailsReport.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnAllDetailsReport.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnAllDetailsReport.Location = New System.Drawing.Point(226, 565)
        Me.btnAllDetailsReport.Name = "btnAllDetailsReport"
        Me.btnAllDetailsReport.Size = New System.Drawing.Size(109, 27)
        Me.btnAllDetailsReport.TabIndex = 66
        Me.btnAllDetailsReport.Text = "Complete Listing"
        Me.btnAllDetailsReport.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllDetailsReport.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAllDetailsReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnAllDetailsReport.UseVisualStyleBackColor = False
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(12, 536)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUncheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUncheckAll.Properties.AutoHeight = False
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 68
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(12, 520)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCheckAll.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCheckAll.Properties.AutoHeight = False
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAll.TabIndex = 67
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'btnEllelor
        '
        Me.btnEllelor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEllelor.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEllelor.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEllelor.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEllelor.ImageKey = ""
        Me.btnEllelor.ImageOptions.Image = CType(resources.GetObject("btnEllelor.ImageOptions.Image"), System.Drawing.Image)
        Me.btnEllelor.ImageOptions.ImageIndex = 3
        Me.btnEllelor.ImageOptions.ImageList = Me.ImageList1
        Me.btnEllelor.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnEllelor.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnEllelor.Location = New System.Drawing.Point(478, 565)
        Me.btnEllelor.Name = "btnEllelor"
        Me.btnEllelor.Size = New System.Drawing.Size(161, 27)
        Me.btnEllelor.TabIndex = 69
        Me.btnEllelor.Text = "Transmit to ELLELOR"
        Me.btnEllelor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEllelor.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEllelor.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEllelor.UseVisualStyleBackColor = False
        '
        'btnPrintNec
        '
        Me.btnPrintNec.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrintNec.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintNec.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrintNec.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintNec.ImageKey = ""
        Me.btnPrintNec.ImageOptions.ImageIndex = 3
        Me.btnPrintNec.ImageOptions.ImageList = Me.ImageList1
        Me.btnPrintNec.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrintNec.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnPrintNec.Location = New System.Drawing.Point(659, 536)
        Me.btnPrintNec.Name = "btnPrintNec"
        Me.btnPrintNec.Size = New System.Drawing.Size(117, 27)
        Me.btnPrintNec.TabIndex = 70
        Me.btnPrintNec.Text = "Print 1099-NEC's"
        Me.btnPrintNec.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintNec.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrintNec.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrintNec.UseVisualStyleBackColor = False
        '
        'frmClient1099Preview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(868, 601)
        Me.Controls.Add(Me.btnPrintNec)
        Me.Controls.Add(Me.btnEllelor)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.btnAllDetailsReport)
        Me.Controls.Add(Me.chkPageBreak)
        Me.Controls.Add(Me.btnOutput)
        Me.Controls.Add(Me.btnViewDetailReport)
        Me.Controls.Add(Me.btnViewReport)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnPrintMisc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgPayments)
        Me.IconOptions.Icon = CType(resources.GetObject("frmClient1099Preview.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmClient1099Preview"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "1099 Preview"
        CType(Me.dgPayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrintMisc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnViewReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnViewDetailReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOutput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreak.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAllDetailsReport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEllelor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrintNec, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents colDate As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents Label1 As Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnPrintMisc As ControlsLib.DJButton
    Friend WithEvents btnViewReport As ControlsLib.DJButton
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents pd1 As PrintDialog
    Friend WithEvents btnViewDetailReport As ControlsLib.DJButton
    Friend WithEvents btnOutput As ControlsLib.DJButton
    Friend WithEvents chkPageBreak As ControlsLib.TGCheckBox
    Friend WithEvents btnAllDetailsReport As ControlsLib.DJButton
    Friend WithEvents chkUncheckAll As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAll As ControlsLib.TGCheckBox
    Friend WithEvents dgPayments As ControlsLib.DJWindowsDataGridView
    Friend WithEvents btnEllelor As ControlsLib.DJButton
    Friend WithEvents btnPrintNec As ControlsLib.DJButton
    Friend WithEvents colInclude As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colClientName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVendorName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAmount As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSolProprietor As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSSN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
