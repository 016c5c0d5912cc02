Imports APClasses.APVendor
Imports BelteLin
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClientClosing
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClientClosing))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgCC = New ControlsLib.DJWindowsDataGridView()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastARClosing = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastAPClosing = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastGLClosing = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colChkAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colARCloseDate = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colCHKCloseAP = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colCloseAPDate = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colCHKCloseGL = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colCloseGLDate = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colFiller = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnARSelectAll = New ControlsLib.DJButton()
        Me.btnARDeselectAll = New ControlsLib.DJButton()
        Me.btnAPDeselectAll = New ControlsLib.DJButton()
        Me.btnAPSelectAll = New ControlsLib.DJButton()
        Me.btnGLDeselectAll = New ControlsLib.DJButton()
        Me.btnGLSelectAll = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.chkProcessApplicationofPayments = New ControlsLib.TGCheckBox()
        Me.Button1 = New ControlsLib.DJButton()
        CType(Me.dgCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnARSelectAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnARDeselectAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAPDeselectAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnAPSelectAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGLDeselectAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnGLSelectAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProcessApplicationofPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkProcessApplicationofPayments.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgCC
        '
        Me.dgCC.AllowUserToAddRows = False
        Me.dgCC.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgCC.BackgroundColor = System.Drawing.Color.White
        Me.dgCC.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        Me.dgCC.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(202, Byte), Integer), CType(CType(203, Byte), Integer), CType(CType(211, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgCC.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgCC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colClient, Me.colLastARClosing, Me.colLastAPClosing, Me.colLastGLClosing, Me.colChkAR, Me.colARCloseDate, Me.colCHKCloseAP, Me.colCloseAPDate, Me.colCHKCloseGL, Me.colCloseGLDate, Me.colFiller})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(226, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(31, Byte), Integer), CType(CType(53, Byte), Integer))
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgCC.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgCC.EnableHeadersVisualStyles = False
        Me.dgCC.GridColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(218, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.dgCC.Location = New System.Drawing.Point(2, 84)
        Me.dgCC.Name = "dgCC"
        Me.dgCC.RowHeadersVisible = False
        Me.dgCC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCC.Size = New System.Drawing.Size(970, 520)
        Me.dgCC.TabIndex = 0
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Width = 59
        '
        'colLastARClosing
        '
        Me.colLastARClosing.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLastARClosing.HeaderText = "AR Closing"
        Me.colLastARClosing.MinimumWidth = 80
        Me.colLastARClosing.Name = "colLastARClosing"
        Me.colLastARClosing.ReadOnly = True
        Me.colLastARClosing.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colLastARClosing.Width = 83
        '
        'colLastAPClosing
        '
        Me.colLastAPClosing.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLastAPClosing.HeaderText = "AP Closing"
        Me.colLastAPClosing.MinimumWidth = 80
        Me.colLastAPClosing.Name = "colLastAPClosing"
        Me.colLastAPClosing.ReadOnly = True
        Me.colLastAPClosing.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colLastAPClosing.Width = 82
        '
        'colLastGLClosing
        '
        Me.colLastGLClosing.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colLastGLClosing.HeaderText = "GL Closing"
        Me.colLastGLClosing.MinimumWidth = 80
        Me.colLastGLClosing.Name = "colLastGLClosing"
        Me.colLastGLClosing.ReadOnly = True
        Me.colLastGLClosing.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colLastGLClosing.Width = 81
        '
        'colChkAR
        '
        Me.colChkAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colChkAR.HeaderText = "Close AR"
        Me.colChkAR.Name = "colChkAR"
        Me.colChkAR.Width = 56
        '
        'colARCloseDate
        '
        Me.colARCloseDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colARCloseDate.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.colARCloseDate.HeaderText = "Close AR Date"
        Me.colARCloseDate.Name = "colARCloseDate"
        Me.colARCloseDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colARCloseDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colARCloseDate.Width = 101
        '
        'colCHKCloseAP
        '
        Me.colCHKCloseAP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCHKCloseAP.HeaderText = "Close AP"
        Me.colCHKCloseAP.Name = "colCHKCloseAP"
        Me.colCHKCloseAP.Width = 55
        '
        'colCloseAPDate
        '
        Me.colCloseAPDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCloseAPDate.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.colCloseAPDate.HeaderText = "Close AP Date"
        Me.colCloseAPDate.Name = "colCloseAPDate"
        Me.colCloseAPDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCloseAPDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colCHKCloseGL
        '
        Me.colCHKCloseGL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCHKCloseGL.HeaderText = "Close GL"
        Me.colCHKCloseGL.Name = "colCHKCloseGL"
        Me.colCHKCloseGL.Width = 54
        '
        'colCloseGLDate
        '
        Me.colCloseGLDate.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCloseGLDate.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.colCloseGLDate.HeaderText = "Close GL Date"
        Me.colCloseGLDate.Name = "colCloseGLDate"
        Me.colCloseGLDate.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCloseGLDate.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colCloseGLDate.Width = 99
        '
        'colFiller
        '
        Me.colFiller.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFiller.HeaderText = ""
        Me.colFiller.Name = "colFiller"
        Me.colFiller.ReadOnly = True
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Client"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.HeaderText = "AR Closing"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 80
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn3.HeaderText = "AP Closing"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 80
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn4.HeaderText = "GL Closing"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 80
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'btnARSelectAll
        '
        Me.btnARSelectAll.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnARSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnARSelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnARSelectAll.ImageKey = ""
        Me.btnARSelectAll.Location = New System.Drawing.Point(319, 56)
        Me.btnARSelectAll.Name = "btnARSelectAll"
        Me.btnARSelectAll.Size = New System.Drawing.Size(22, 12)
        Me.btnARSelectAll.TabIndex = 1
        Me.btnARSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnARSelectAll.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnARSelectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnARSelectAll.UseVisualStyleBackColor = False
        '
        'btnARDeselectAll
        '
        Me.btnARDeselectAll.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnARDeselectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnARDeselectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnARDeselectAll.ImageKey = ""
        Me.btnARDeselectAll.Location = New System.Drawing.Point(319, 69)
        Me.btnARDeselectAll.Name = "btnARDeselectAll"
        Me.btnARDeselectAll.Size = New System.Drawing.Size(22, 12)
        Me.btnARDeselectAll.TabIndex = 2
        Me.btnARDeselectAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnARDeselectAll.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnARDeselectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnARDeselectAll.UseVisualStyleBackColor = False
        '
        'btnAPDeselectAll
        '
        Me.btnAPDeselectAll.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAPDeselectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAPDeselectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAPDeselectAll.ImageKey = ""
        Me.btnAPDeselectAll.Location = New System.Drawing.Point(475, 69)
        Me.btnAPDeselectAll.Name = "btnAPDeselectAll"
        Me.btnAPDeselectAll.Size = New System.Drawing.Size(22, 12)
        Me.btnAPDeselectAll.TabIndex = 4
        Me.btnAPDeselectAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAPDeselectAll.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAPDeselectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnAPDeselectAll.UseVisualStyleBackColor = False
        '
        'btnAPSelectAll
        '
        Me.btnAPSelectAll.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAPSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAPSelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAPSelectAll.ImageKey = ""
        Me.btnAPSelectAll.Location = New System.Drawing.Point(475, 56)
        Me.btnAPSelectAll.Name = "btnAPSelectAll"
        Me.btnAPSelectAll.Size = New System.Drawing.Size(22, 12)
        Me.btnAPSelectAll.TabIndex = 3
        Me.btnAPSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAPSelectAll.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAPSelectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnAPSelectAll.UseVisualStyleBackColor = False
        '
        'btnGLDeselectAll
        '
        Me.btnGLDeselectAll.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGLDeselectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGLDeselectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGLDeselectAll.ImageKey = ""
        Me.btnGLDeselectAll.Location = New System.Drawing.Point(630, 69)
        Me.btnGLDeselectAll.Name = "btnGLDeselectAll"
        Me.btnGLDeselectAll.Size = New System.Drawing.Size(22, 12)
        Me.btnGLDeselectAll.TabIndex = 6
        Me.btnGLDeselectAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGLDeselectAll.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGLDeselectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnGLDeselectAll.UseVisualStyleBackColor = False
        '
        'btnGLSelectAll
        '
        Me.btnGLSelectAll.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGLSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGLSelectAll.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGLSelectAll.ImageKey = ""
        Me.btnGLSelectAll.Location = New System.Drawing.Point(630, 56)
        Me.btnGLSelectAll.Name = "btnGLSelectAll"
        Me.btnGLSelectAll.Size = New System.Drawing.Size(22, 12)
        Me.btnGLSelectAll.TabIndex = 5
        Me.btnGLSelectAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGLSelectAll.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnGLSelectAll.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnGLSelectAll.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 0
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(816, 610)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 113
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
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(896, 610)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 112
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'chkProcessApplicationofPayments
        '
        Me.chkProcessApplicationofPayments.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkProcessApplicationofPayments.AutoCheck = False
        Me.chkProcessApplicationofPayments.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkProcessApplicationofPayments.Location = New System.Drawing.Point(443, 616)
        Me.chkProcessApplicationofPayments.Name = "chkProcessApplicationofPayments"
        Me.chkProcessApplicationofPayments.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkProcessApplicationofPayments.Properties.Appearance.Options.UseBackColor = True
        Me.chkProcessApplicationofPayments.Properties.Caption = "Process Payment Applications before closing AR periods."
        Me.chkProcessApplicationofPayments.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkProcessApplicationofPayments.Size = New System.Drawing.Size(316, 19)
        Me.chkProcessApplicationofPayments.TabIndex = 114
        Me.chkProcessApplicationofPayments.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkProcessApplicationofPayments.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.ImageKey = ""
        Me.Button1.ImageOptions.ImageIndex = 6
        Me.Button1.ImageOptions.ImageList = Me.ImageList1
        Me.Button1.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.Button1.Location = New System.Drawing.Point(12, 610)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(145, 27)
        Me.Button1.TabIndex = 115
        Me.Button1.Text = "Re-Open Periods"
        Me.Button1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button1.UseVisualStyleBackColor = False
        '
        'frmClientClosing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(974, 641)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.chkProcessApplicationofPayments)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnGLDeselectAll)
        Me.Controls.Add(Me.btnGLSelectAll)
        Me.Controls.Add(Me.btnAPDeselectAll)
        Me.Controls.Add(Me.btnAPSelectAll)
        Me.Controls.Add(Me.btnARDeselectAll)
        Me.Controls.Add(Me.btnARSelectAll)
        Me.Controls.Add(Me.dgCC)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmClientClosing"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Client Period Closings"
        CType(Me.dgCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnARSelectAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnARDeselectAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAPDeselectAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnAPSelectAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGLDeselectAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnGLSelectAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProcessApplicationofPayments.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkProcessApplicationofPayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnARSelectAll As ControlsLib.DJButton
    Friend WithEvents btnARDeselectAll As ControlsLib.DJButton
    Friend WithEvents btnAPDeselectAll As ControlsLib.DJButton
    Friend WithEvents btnAPSelectAll As ControlsLib.DJButton
    Friend WithEvents btnGLDeselectAll As ControlsLib.DJButton
    Friend WithEvents btnGLSelectAll As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents colClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastARClosing As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastAPClosing As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastGLClosing As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colChkAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colARCloseDate As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colCHKCloseAP As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colCloseAPDate As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colCHKCloseGL As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colCloseGLDate As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents colFiller As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkProcessApplicationofPayments As ControlsLib.TGCheckBox
    Friend WithEvents Button1 As ControlsLib.DJButton
    Friend WithEvents dgCC As ControlsLib.DJWindowsDataGridView
End Class
