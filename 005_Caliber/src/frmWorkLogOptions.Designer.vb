<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWorkLogOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWorkLogOptions))
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.clstColumns = New ControlsLib.TGCheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.clstEmployees = New ControlsLib.TGCheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cboGroupBy = New ControlsLib.BMComboBox()
        Me.chkPageBreak = New ControlsLib.TGCheckBox()
        Me.clstClients = New ControlsLib.TGCheckedListBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnNext = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkUncheckAllClients = New ControlsLib.TGCheckBox()
        Me.chkCheckAllClients = New ControlsLib.TGCheckBox()
        Me.chkUncheckAllCol = New ControlsLib.TGCheckBox()
        Me.chkCheckAllCol = New ControlsLib.TGCheckBox()
        Me.chkUncheckAllEmp = New ControlsLib.TGCheckBox()
        Me.chkCheckAllEmp = New ControlsLib.TGCheckBox()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGroupBy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboGroupBy.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPageBreak.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllCol.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllCol, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllCol.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllEmp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllEmp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAllEmp.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnDown
        '
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.ImageKey = ""
        Me.btnDown.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnDown.Location = New System.Drawing.Point(377, 52)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 8
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.ImageKey = ""
        Me.btnUp.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnUp.Location = New System.Drawing.Point(377, 23)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 7
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'clstColumns
        '
        Me.clstColumns.ColumnWidth = 165
        Me.clstColumns.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstColumns.FormattingEnabled = False
        Me.clstColumns.IntegralHeight = False
        Me.clstColumns.Items.Add("WorkOrderNumber")
        Me.clstColumns.Items.Add("Client")
        Me.clstColumns.Items.Add("Group")
        Me.clstColumns.Items.Add("Date")
        Me.clstColumns.Items.Add("Category")
        Me.clstColumns.Items.Add("Item")
        Me.clstColumns.Items.Add("AssignedTo")
        Me.clstColumns.Items.Add("Vendor")
        Me.clstColumns.Items.Add("Status")
        Me.clstColumns.Items.Add("Notes")
        Me.clstColumns.Items.Add("Deadline")
        Me.clstColumns.Location = New System.Drawing.Point(201, 23)
        Me.clstColumns.Name = "clstColumns"
        Me.clstColumns.Size = New System.Drawing.Size(170, 184)
        Me.clstColumns.Sorted = False
        Me.clstColumns.TabIndex = 4
        Me.clstColumns.ThreeDCheckBoxes = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(198, 7)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 132
        Me.Label2.Text = "Columns:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(198, 223)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 136
        Me.Label1.Text = "Maint. Co. Employees:"
        '
        'clstEmployees
        '
        Me.clstEmployees.CheckOnClick = True
        Me.clstEmployees.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstEmployees.FormattingEnabled = False
        Me.clstEmployees.IntegralHeight = False
        Me.clstEmployees.Location = New System.Drawing.Point(201, 239)
        Me.clstEmployees.Name = "clstEmployees"
        Me.clstEmployees.Size = New System.Drawing.Size(170, 94)
        Me.clstEmployees.Sorted = False
        Me.clstEmployees.TabIndex = 9
        Me.clstEmployees.ThreeDCheckBoxes = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(198, 346)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 138
        Me.Label3.Text = "Group By:"
        '
        'cboGroupBy
        '
        Me.cboGroupBy.AutoCompleteCustomSource = CType(resources.GetObject("cboGroupBy.AutoCompleteCustomSource"), Object)
        Me.cboGroupBy.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboGroupBy.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboGroupBy.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboGroupBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGroupBy.DropDownWidth = 0
        Me.cboGroupBy.DroppedDown = False
        Me.cboGroupBy.FormattingEnabled = False
        Me.cboGroupBy.Items.Add("<none>")
        Me.cboGroupBy.Items.Add("Client")
        Me.cboGroupBy.Items.Add("Group")
        Me.cboGroupBy.Items.Add("Category")
        Me.cboGroupBy.Items.Add("Item")
        Me.cboGroupBy.Items.Add("Assigned To")
        Me.cboGroupBy.Items.Add("Vendor")
        Me.cboGroupBy.Items.Add("Status")
        Me.cboGroupBy.Items.Add("Deadline")
        Me.cboGroupBy.Location = New System.Drawing.Point(201, 362)
        Me.cboGroupBy.MaxDropDownItems = 7
        Me.cboGroupBy.Name = "cboGroupBy"
        Me.cboGroupBy.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboGroupBy.Size = New System.Drawing.Size(170, 20)
        Me.cboGroupBy.Sorted = False
        Me.cboGroupBy.TabIndex = 12
        '
        'chkPageBreak
        '
        Me.chkPageBreak.AutoCheck = False
        Me.chkPageBreak.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreak.Enabled = False
        Me.chkPageBreak.Location = New System.Drawing.Point(209, 389)
        Me.chkPageBreak.Name = "chkPageBreak"
        Me.chkPageBreak.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPageBreak.Properties.Appearance.Options.UseBackColor = True
        Me.chkPageBreak.Properties.Caption = "Page break per group"
        Me.chkPageBreak.Size = New System.Drawing.Size(129, 19)
        Me.chkPageBreak.TabIndex = 13
        Me.chkPageBreak.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPageBreak.UseVisualStyleBackColor = False
        '
        'clstClients
        '
        Me.clstClients.CheckOnClick = True
        Me.clstClients.ColumnWidth = 165
        Me.clstClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstClients.FormattingEnabled = False
        Me.clstClients.IntegralHeight = False
        Me.clstClients.Location = New System.Drawing.Point(11, 23)
        Me.clstClients.Name = "clstClients"
        Me.clstClients.Size = New System.Drawing.Size(170, 424)
        Me.clstClients.Sorted = False
        Me.clstClients.TabIndex = 1
        Me.clstClients.ThreeDCheckBoxes = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(8, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 141
        Me.Label4.Text = "Clients:"
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNext.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.ImageIndex = 3
        Me.btnNext.ImageKey = ""
        Me.btnNext.ImageList = Me.ImageList1
        Me.btnNext.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnNext.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnNext.Location = New System.Drawing.Point(254, 430)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(74, 27)
        Me.btnNext.TabIndex = 99
        Me.btnNext.Text = " Next"
        Me.btnNext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnNext.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(334, 430)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 100
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkUncheckAllClients
        '
        Me.chkUncheckAllClients.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllClients.AutoCheck = False
        Me.chkUncheckAllClients.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllClients.Location = New System.Drawing.Point(164, 4)
        Me.chkUncheckAllClients.Name = "chkUncheckAllClients"
        Me.chkUncheckAllClients.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAllClients.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAllClients.Properties.Caption = ""
        Me.chkUncheckAllClients.Size = New System.Drawing.Size(17, 19)
        Me.chkUncheckAllClients.TabIndex = 143
        Me.chkUncheckAllClients.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllClients.UseVisualStyleBackColor = False
        '
        'chkCheckAllClients
        '
        Me.chkCheckAllClients.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAllClients.AutoCheck = False
        Me.chkCheckAllClients.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllClients.EditValue = True
        Me.chkCheckAllClients.Location = New System.Drawing.Point(141, 4)
        Me.chkCheckAllClients.Name = "chkCheckAllClients"
        Me.chkCheckAllClients.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAllClients.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAllClients.Properties.Caption = ""
        Me.chkCheckAllClients.Size = New System.Drawing.Size(17, 19)
        Me.chkCheckAllClients.TabIndex = 142
        Me.chkCheckAllClients.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllClients.UseVisualStyleBackColor = False
        '
        'chkUncheckAllCol
        '
        Me.chkUncheckAllCol.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllCol.AutoCheck = False
        Me.chkUncheckAllCol.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllCol.Location = New System.Drawing.Point(353, 4)
        Me.chkUncheckAllCol.Name = "chkUncheckAllCol"
        Me.chkUncheckAllCol.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAllCol.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAllCol.Properties.Caption = ""
        Me.chkUncheckAllCol.Size = New System.Drawing.Size(17, 19)
        Me.chkUncheckAllCol.TabIndex = 145
        Me.chkUncheckAllCol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllCol.UseVisualStyleBackColor = False
        '
        'chkCheckAllCol
        '
        Me.chkCheckAllCol.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAllCol.AutoCheck = False
        Me.chkCheckAllCol.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllCol.EditValue = True
        Me.chkCheckAllCol.Location = New System.Drawing.Point(330, 4)
        Me.chkCheckAllCol.Name = "chkCheckAllCol"
        Me.chkCheckAllCol.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAllCol.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAllCol.Properties.Caption = ""
        Me.chkCheckAllCol.Size = New System.Drawing.Size(17, 19)
        Me.chkCheckAllCol.TabIndex = 144
        Me.chkCheckAllCol.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllCol.UseVisualStyleBackColor = False
        '
        'chkUncheckAllEmp
        '
        Me.chkUncheckAllEmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllEmp.AutoCheck = False
        Me.chkUncheckAllEmp.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllEmp.Location = New System.Drawing.Point(354, 220)
        Me.chkUncheckAllEmp.Name = "chkUncheckAllEmp"
        Me.chkUncheckAllEmp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAllEmp.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAllEmp.Properties.Caption = ""
        Me.chkUncheckAllEmp.Size = New System.Drawing.Size(17, 19)
        Me.chkUncheckAllEmp.TabIndex = 147
        Me.chkUncheckAllEmp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllEmp.UseVisualStyleBackColor = False
        '
        'chkCheckAllEmp
        '
        Me.chkCheckAllEmp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAllEmp.AutoCheck = False
        Me.chkCheckAllEmp.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllEmp.EditValue = True
        Me.chkCheckAllEmp.Location = New System.Drawing.Point(330, 220)
        Me.chkCheckAllEmp.Name = "chkCheckAllEmp"
        Me.chkCheckAllEmp.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAllEmp.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAllEmp.Properties.Caption = ""
        Me.chkCheckAllEmp.Size = New System.Drawing.Size(17, 19)
        Me.chkCheckAllEmp.TabIndex = 146
        Me.chkCheckAllEmp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAllEmp.UseVisualStyleBackColor = False
        '
        'frmWorkLogOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(415, 463)
        Me.Controls.Add(Me.chkUncheckAllEmp)
        Me.Controls.Add(Me.chkCheckAllEmp)
        Me.Controls.Add(Me.chkUncheckAllCol)
        Me.Controls.Add(Me.chkCheckAllCol)
        Me.Controls.Add(Me.chkUncheckAllClients)
        Me.Controls.Add(Me.chkCheckAllClients)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.clstClients)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkPageBreak)
        Me.Controls.Add(Me.cboGroupBy)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.clstEmployees)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.clstColumns)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmWorkLogOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Work Log Options"
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGroupBy.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboGroupBy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreak.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPageBreak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnNext, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllCol.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllCol.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllCol, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllEmp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllEmp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllEmp.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAllEmp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents clstColumns As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents clstEmployees As ControlsLib.TGCheckedListBox
    Friend WithEvents Label3 As Label
    Friend WithEvents cboGroupBy As ControlsLib.BMComboBox
    Friend WithEvents chkPageBreak As ControlsLib.TGCheckBox
    Friend WithEvents clstClients As ControlsLib.TGCheckedListBox
    Friend WithEvents Label4 As Label
    Friend WithEvents btnNext As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkUncheckAllClients As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAllClients As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAllCol As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAllCol As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckAllEmp As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAllEmp As ControlsLib.TGCheckBox
End Class
