<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmConfigDelinquencyStageOrder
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
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConfigDelinquencyStageOrder))
        Me.dgStages = New System.Windows.Forms.DataGridView()
        Me.colProcessName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStageName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStageCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnUp = New ControlsLib.DJButton()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgStages, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgStages
        '
        Me.dgStages.AllowUserToAddRows = False
        Me.dgStages.AllowUserToDeleteRows = False
        Me.dgStages.AllowUserToResizeColumns = False
        Me.dgStages.AllowUserToResizeRows = False
        Me.dgStages.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgStages.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgStages.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgStages.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colProcessName, Me.colStageName, Me.colStageCode, Me.colFill})
        Me.dgStages.Location = New System.Drawing.Point(12, 37)
        Me.dgStages.Name = "dgStages"
        Me.dgStages.RowHeadersVisible = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.dgStages.RowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dgStages.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgStages.Size = New System.Drawing.Size(573, 417)
        Me.dgStages.TabIndex = 0
        '
        'colProcessName
        '
        Me.colProcessName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colProcessName.HeaderText = "Process"
        Me.colProcessName.Name = "colProcessName"
        Me.colProcessName.ReadOnly = True
        Me.colProcessName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colProcessName.Width = 50
        '
        'colStageName
        '
        Me.colStageName.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStageName.HeaderText = "Stage Name"
        Me.colStageName.Name = "colStageName"
        Me.colStageName.ReadOnly = True
        Me.colStageName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colStageName.Width = 71
        '
        'colStageCode
        '
        Me.colStageCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colStageCode.HeaderText = "Stage Code"
        Me.colStageCode.Name = "colStageCode"
        Me.colStageCode.ReadOnly = True
        Me.colStageCode.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colStageCode.Width = 69
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackColor = System.Drawing.SystemColors.Control
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.Enabled = False
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnUp.Location = New System.Drawing.Point(591, 35)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 67
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackColor = System.Drawing.SystemColors.Control
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.Enabled = False
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.BottomRight
        Me.btnDown.Location = New System.Drawing.Point(591, 64)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 68
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(456, 465)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 69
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
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(536, 465)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 70
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(598, 31)
        Me.Label1.TabIndex = 71
        Me.Label1.Text = "The order of the delinquency stages shown here will be used to determine more adv" & _
    "anced delinquency stages across multiple delinquency processess."
        '
        'frmConfigDelinquencyStageOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(622, 504)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.dgStages)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConfigDelinquencyStageOrder"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Configure Delinquency Stage Order"
        CType(Me.dgStages, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgStages As System.Windows.Forms.DataGridView
    Friend WithEvents colProcessName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStageName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStageCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
