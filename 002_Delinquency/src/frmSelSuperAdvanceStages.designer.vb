Imports ControlsLib

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelSuperAdvanceStages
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelSuperAdvanceStages))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.dgStages = New ControlsLib.DJDataGridView()
        Me.colSel = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colProcessName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStageName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStageCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList2 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkUncheckAll = New ControlsLib.TGCheckBox()
        Me.chkCheckAll = New ControlsLib.TGCheckBox()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgStages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(490, 47)
        Me.Label1.TabIndex = 75
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 3
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(338, 456)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(84, 27)
        Me.btnSave.TabIndex = 73
        Me.btnSave.Text = "Continue"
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
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(428, 456)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 74
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'dgStages
        '
        Me.dgStages.AllowGridPopupMenu = True
        Me.dgStages.AllowUserToAddRows = False
        Me.dgStages.AllowUserToDeleteRows = False
        Me.dgStages.AllowUserToEditRows = False
        Me.dgStages.AllowUserToOrderColumns = False
        Me.dgStages.AllowUserToResizeColumns = False
        Me.dgStages.AllowUserToResizeRows = False
        Me.dgStages.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgStages.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgStages.AutoSelectFirstRow = True
        Me.dgStages.AutoSizeColumnsMode = Nothing
        Me.dgStages.BackGroundColor = System.Drawing.Color.Empty
        Me.dgStages.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgStages.Cells = Nothing
        Me.dgStages.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgStages.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgStages.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSel, Me.colProcessName, Me.colStageName, Me.colStageCode, Me.colFill})
        Me.dgStages.CurrentCell = Nothing
        Me.dgStages.CustomDraw = False
        Me.dgStages.CustomSort = False
        Me.dgStages.Location = New System.Drawing.Point(12, 59)
        Me.dgStages.MultiSelect = False
        Me.dgStages.Name = "dgStages"
        Me.dgStages.ReadOnly = False
        Me.dgStages.RowHeadersVisible = False
        Me.dgStages.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgStages.Rows = CType(resources.GetObject("dgStages.Rows"), System.Collections.ArrayList)
        Me.dgStages.RowsDefaultCellStyle = Nothing
        Me.dgStages.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgStages.SelectionMode = True
        Me.dgStages.ShowEditingIcon = False
        Me.dgStages.Size = New System.Drawing.Size(490, 381)
        Me.dgStages.TabIndex = 72
        '
        'colSel
        '
        Me.colSel.HeaderText = ""
        Me.colSel.MinimumWidth = 32
        Me.colSel.Name = "colSel"
        Me.colSel.Width = 32
        '
        'colProcessName
        '
        Me.colProcessName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colProcessName.HeaderText = "Process"
        Me.colProcessName.Name = "colProcessName"
        Me.colProcessName.ReadOnly = True
        Me.colProcessName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colStageName
        '
        Me.colStageName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStageName.HeaderText = "Stage Name"
        Me.colStageName.Name = "colStageName"
        Me.colStageName.ReadOnly = True
        Me.colStageName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colStageCode
        '
        Me.colStageCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStageCode.HeaderText = "Stage Code"
        Me.colStageCode.Name = "colStageCode"
        Me.colStageCode.ReadOnly = True
        Me.colStageCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'chkUncheckAll
        '
        Me.chkUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAll.AutoCheck = False
        Me.chkUncheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.Location = New System.Drawing.Point(12, 462)
        Me.chkUncheckAll.Name = "chkUncheckAll"
        Me.chkUncheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUncheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkUncheckAll.Properties.Caption = "Uncheck All"
        Me.chkUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkUncheckAll.TabIndex = 81
        Me.chkUncheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAll.UseVisualStyleBackColor = False
        '
        'chkCheckAll
        '
        Me.chkCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCheckAll.AutoCheck = False
        Me.chkCheckAll.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.EditValue = True
        Me.chkCheckAll.Location = New System.Drawing.Point(12, 446)
        Me.chkCheckAll.Name = "chkCheckAll"
        Me.chkCheckAll.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCheckAll.Properties.Appearance.Options.UseBackColor = True
        Me.chkCheckAll.Properties.Caption = "Check All"
        Me.chkCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.chkCheckAll.TabIndex = 80
        Me.chkCheckAll.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCheckAll.UseVisualStyleBackColor = False
        '
        'frmSelSuperAdvanceStages
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(518, 495)
        Me.Controls.Add(Me.chkUncheckAll)
        Me.Controls.Add(Me.chkCheckAll)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgStages)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelSuperAdvanceStages"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Stages"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgStages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCheckAll, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents dgStages As DJDataGridView
    Friend WithEvents colSel As DataGridViewCheckBoxColumn
    Friend WithEvents colProcessName As DataGridViewTextBoxColumn
    Friend WithEvents colStageName As DataGridViewTextBoxColumn
    Friend WithEvents colStageCode As DataGridViewTextBoxColumn
    Friend WithEvents colFill As DataGridViewTextBoxColumn
    Friend WithEvents ImageList2 As ImageList
    Friend WithEvents chkUncheckAll As TGCheckBox
    Friend WithEvents chkCheckAll As TGCheckBox
End Class
