<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMergeOwners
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMergeOwners))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpPrimary = New System.Windows.Forms.TabPage()
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.colAccountNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDisplayName = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colTitle1 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colFirstName1 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colMI1 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colLastName1 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colSuffix1 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colTitle2 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colFirstName2 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colMI2 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colLastName2 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colSuffix2 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colEntity = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colInCareOf = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colAddress1 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colAddress2 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colCity = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colState = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colZip = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colCountry = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colHomePhone = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colWorkPhone = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colCellPhone = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colPager = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colOtherPhone = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colEmail1 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.colEmail2 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SelectEntireRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.nudOwners = New ControlsLib.DJNumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DataGridViewCheckAndTextColumn1 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.DataGridViewCheckAndTextColumn2 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewCheckAndTextColumn3 = New Common_Objects.DataGridViewCheckAndTextColumn()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tpPrimary.SuspendLayout()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.nudOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnSave)
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 545)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(869, 43)
        Me.Panel1.TabIndex = 0
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(705, 8)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 75
        Me.btnSave.Text = " Save"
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
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(785, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 74
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.Controls.Add(Me.tabMain)
        Me.Panel2.Controls.Add(Me.Panel3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(869, 545)
        Me.Panel2.TabIndex = 0
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tpPrimary)
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 36)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(869, 509)
        Me.tabMain.TabIndex = 2
        '
        'tpPrimary
        '
        Me.tpPrimary.Controls.Add(Me.dgMain)
        Me.tpPrimary.Location = New System.Drawing.Point(4, 22)
        Me.tpPrimary.Name = "tpPrimary"
        Me.tpPrimary.Padding = New System.Windows.Forms.Padding(3)
        Me.tpPrimary.Size = New System.Drawing.Size(861, 483)
        Me.tpPrimary.TabIndex = 0
        Me.tpPrimary.Text = "Primary Owner"
        Me.tpPrimary.UseVisualStyleBackColor = False
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeColumns = False
        Me.dgMain.AllowUserToResizeRows = False
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.AliceBlue
        Me.dgMain.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle9
        Me.dgMain.BackgroundColor = System.Drawing.Color.White
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMain.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAccountNumber, Me.colAddress, Me.colDisplayName, Me.colTitle1, Me.colFirstName1, Me.colMI1, Me.colLastName1, Me.colSuffix1, Me.colTitle2, Me.colFirstName2, Me.colMI2, Me.colLastName2, Me.colSuffix2, Me.colEntity, Me.colInCareOf, Me.colAddress1, Me.colAddress2, Me.colCity, Me.colState, Me.colZip, Me.colCountry, Me.colHomePhone, Me.colWorkPhone, Me.colCellPhone, Me.colPager, Me.colOtherPhone, Me.colEmail1, Me.colEmail2})
        Me.dgMain.ContextMenuStrip = Me.ContextMenuStrip1
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgMain.DefaultCellStyle = DataGridViewCellStyle11
        Me.dgMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMain.Location = New System.Drawing.Point(3, 3)
        Me.dgMain.MultiSelect = False
        Me.dgMain.Name = "dgMain"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMain.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMain.Size = New System.Drawing.Size(855, 477)
        Me.dgMain.TabIndex = 0
        '
        'colAccountNumber
        '
        Me.colAccountNumber.HeaderText = "Account #"
        Me.colAccountNumber.Name = "colAccountNumber"
        Me.colAccountNumber.ReadOnly = True
        '
        'colAddress
        '
        Me.colAddress.HeaderText = "Unit Address"
        Me.colAddress.Name = "colAddress"
        Me.colAddress.ReadOnly = True
        '
        'colDisplayName
        '
        Me.colDisplayName.HeaderText = "DisplayName"
        Me.colDisplayName.Name = "colDisplayName"
        Me.colDisplayName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colDisplayName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colDisplayName.Width = 94
        '
        'colTitle1
        '
        Me.colTitle1.HeaderText = "Title 1"
        Me.colTitle1.Name = "colTitle1"
        Me.colTitle1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colFirstName1
        '
        Me.colFirstName1.HeaderText = "First Name 1"
        Me.colFirstName1.Name = "colFirstName1"
        Me.colFirstName1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colFirstName1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colMI1
        '
        Me.colMI1.HeaderText = "MI 1"
        Me.colMI1.Name = "colMI1"
        Me.colMI1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colLastName1
        '
        Me.colLastName1.HeaderText = "Last Name 1"
        Me.colLastName1.Name = "colLastName1"
        Me.colLastName1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colSuffix1
        '
        Me.colSuffix1.HeaderText = "Suffix 1"
        Me.colSuffix1.Name = "colSuffix1"
        Me.colSuffix1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colTitle2
        '
        Me.colTitle2.HeaderText = "Title 2"
        Me.colTitle2.Name = "colTitle2"
        Me.colTitle2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colFirstName2
        '
        Me.colFirstName2.HeaderText = "First Name 2"
        Me.colFirstName2.Name = "colFirstName2"
        Me.colFirstName2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colMI2
        '
        Me.colMI2.HeaderText = "MI 2"
        Me.colMI2.Name = "colMI2"
        Me.colMI2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colLastName2
        '
        Me.colLastName2.HeaderText = "Last Name 2"
        Me.colLastName2.Name = "colLastName2"
        Me.colLastName2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colSuffix2
        '
        Me.colSuffix2.HeaderText = "Suffix 2"
        Me.colSuffix2.Name = "colSuffix2"
        Me.colSuffix2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colEntity
        '
        Me.colEntity.HeaderText = "Entity"
        Me.colEntity.Name = "colEntity"
        Me.colEntity.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colInCareOf
        '
        Me.colInCareOf.HeaderText = "In Care Of"
        Me.colInCareOf.Name = "colInCareOf"
        Me.colInCareOf.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colAddress1
        '
        Me.colAddress1.HeaderText = "Address1"
        Me.colAddress1.Name = "colAddress1"
        Me.colAddress1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colAddress2
        '
        Me.colAddress2.HeaderText = "Address2"
        Me.colAddress2.Name = "colAddress2"
        Me.colAddress2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colCity
        '
        Me.colCity.HeaderText = "City"
        Me.colCity.Name = "colCity"
        Me.colCity.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colState
        '
        Me.colState.HeaderText = "State"
        Me.colState.Name = "colState"
        Me.colState.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colZip
        '
        Me.colZip.HeaderText = "Zip Code"
        Me.colZip.Name = "colZip"
        Me.colZip.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colCountry
        '
        Me.colCountry.HeaderText = "Country"
        Me.colCountry.Name = "colCountry"
        Me.colCountry.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colHomePhone
        '
        Me.colHomePhone.HeaderText = "Home Phone"
        Me.colHomePhone.Name = "colHomePhone"
        Me.colHomePhone.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colWorkPhone
        '
        Me.colWorkPhone.HeaderText = "Work Phone"
        Me.colWorkPhone.Name = "colWorkPhone"
        Me.colWorkPhone.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colCellPhone
        '
        Me.colCellPhone.HeaderText = "Cell Phone"
        Me.colCellPhone.Name = "colCellPhone"
        Me.colCellPhone.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colPager
        '
        Me.colPager.HeaderText = "Cell Phone 2"
        Me.colPager.Name = "colPager"
        Me.colPager.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colOtherPhone
        '
        Me.colOtherPhone.HeaderText = "Other Phone"
        Me.colOtherPhone.Name = "colOtherPhone"
        Me.colOtherPhone.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colEmail1
        '
        Me.colEmail1.HeaderText = "Email 1"
        Me.colEmail1.Name = "colEmail1"
        Me.colEmail1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'colEmail2
        '
        Me.colEmail2.HeaderText = "Email 2"
        Me.colEmail2.Name = "colEmail2"
        Me.colEmail2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SelectEntireRowToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(165, 26)
        Me.ContextMenuStrip1.Tag = "0"
        '
        'SelectEntireRowToolStripMenuItem
        '
        Me.SelectEntireRowToolStripMenuItem.Name = "SelectEntireRowToolStripMenuItem"
        Me.SelectEntireRowToolStripMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.SelectEntireRowToolStripMenuItem.Text = "Select Entire Row"
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.Controls.Add(Me.nudOwners)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(869, 36)
        Me.Panel3.TabIndex = 1
        '
        'nudOwners
        '
        Me.nudOwners.Location = New System.Drawing.Point(282, 7)
        Me.nudOwners.Name = "nudOwners"
        Me.nudOwners.Size = New System.Drawing.Size(47, 20)
        Me.nudOwners.TabIndex = 1
        Me.nudOwners.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(264, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "How many additional owners besides a primary owner?"
        Me.Label1.Visible = False
        '
        'DataGridViewCheckAndTextColumn1
        '
        Me.DataGridViewCheckAndTextColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckAndTextColumn1.HeaderText = "DisplayName"
        Me.DataGridViewCheckAndTextColumn1.Name = "DataGridViewCheckAndTextColumn1"
        Me.DataGridViewCheckAndTextColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckAndTextColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewCheckAndTextColumn2
        '
        Me.DataGridViewCheckAndTextColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckAndTextColumn2.HeaderText = "DisplayName"
        Me.DataGridViewCheckAndTextColumn2.Name = "DataGridViewCheckAndTextColumn2"
        Me.DataGridViewCheckAndTextColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckAndTextColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewCheckBoxColumn1.HeaderText = "DisplayName"
        Me.DataGridViewCheckBoxColumn1.MinimumWidth = 43
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckBoxColumn1.Width = 43
        '
        'DataGridViewCheckAndTextColumn3
        '
        Me.DataGridViewCheckAndTextColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewCheckAndTextColumn3.HeaderText = "DisplayName"
        Me.DataGridViewCheckAndTextColumn3.Name = "DataGridViewCheckAndTextColumn3"
        Me.DataGridViewCheckAndTextColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewCheckAndTextColumn3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'frmMergeOwners
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(869, 588)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMergeOwners"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Merge Owners"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.tpPrimary.ResumeLayout(False)
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.nudOwners, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents dgMain As System.Windows.Forms.DataGridView
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents DataGridViewCheckAndTextColumn1 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewCheckAndTextColumn2 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents DataGridViewCheckAndTextColumn3 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SelectEntireRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpPrimary As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents nudOwners As ControlsLib.DJNumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents colAccountNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colAddress As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDisplayName As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colTitle1 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colFirstName1 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colMI1 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colLastName1 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colSuffix1 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colTitle2 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colFirstName2 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colMI2 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colLastName2 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colSuffix2 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colEntity As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colInCareOf As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colAddress1 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colAddress2 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colCity As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colState As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colZip As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colCountry As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colHomePhone As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colWorkPhone As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colCellPhone As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colPager As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colOtherPhone As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colEmail1 As Common_Objects.DataGridViewCheckAndTextColumn
    Friend WithEvents colEmail2 As Common_Objects.DataGridViewCheckAndTextColumn
End Class
