<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmManageInsuranceTypes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmManageInsuranceTypes))
        Me.dgMain = New ControlsLib.DJWindowsDataGridView()
        Me.cmItems = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mniAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mniDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.llAdd = New ControlsLib.DJLinkLabel()
        Me.llEdit = New ControlsLib.DJLinkLabel()
        Me.llDelete = New ControlsLib.DJLinkLabel()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.colInsuranceType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmItems.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgMain
        '
        Me.dgMain.AllowUserToAddRows = False
        Me.dgMain.AllowUserToDeleteRows = False
        Me.dgMain.AllowUserToResizeRows = False
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgMain.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgMain.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgMain.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colInsuranceType, Me.colFill})
        Me.dgMain.ContextMenuStrip = Me.cmItems
        Me.dgMain.Location = New System.Drawing.Point(12, 12)
        Me.dgMain.Name = "dgMain"
        Me.dgMain.RowHeadersVisible = False
        Me.dgMain.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgMain.Size = New System.Drawing.Size(462, 262)
        Me.dgMain.TabIndex = 0
        '
        'cmItems
        '
        Me.cmItems.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mniAdd, Me.mniEdit, Me.mniDel})
        Me.cmItems.Name = "ContextMenuStrip1"
        Me.cmItems.Size = New System.Drawing.Size(108, 70)
        '
        'mniAdd
        '
        Me.mniAdd.Name = "mniAdd"
        Me.mniAdd.Size = New System.Drawing.Size(107, 22)
        Me.mniAdd.Text = "Add "
        '
        'mniEdit
        '
        Me.mniEdit.Name = "mniEdit"
        Me.mniEdit.Size = New System.Drawing.Size(107, 22)
        Me.mniEdit.Text = "Edit"
        '
        'mniDel
        '
        Me.mniDel.Name = "mniDel"
        Me.mniDel.Size = New System.Drawing.Size(107, 22)
        Me.mniDel.Text = "Delete"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(400, 280)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 54
        Me.btnCancel.Text = "Close"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'llAdd
        '
        Me.llAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llAdd.AutoSize = True
        Me.llAdd.BackColor = System.Drawing.Color.Transparent
        Me.llAdd.Location = New System.Drawing.Point(13, 279)
        Me.llAdd.Name = "llAdd"
        Me.llAdd.Size = New System.Drawing.Size(28, 13)
        Me.llAdd.TabIndex = 55
        Me.llAdd.TabStop = True
        Me.llAdd.Text = "Add"
        '
        'llEdit
        '
        Me.llEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llEdit.AutoSize = True
        Me.llEdit.BackColor = System.Drawing.Color.Transparent
        Me.llEdit.Enabled = False
        Me.llEdit.Location = New System.Drawing.Point(43, 279)
        Me.llEdit.Name = "llEdit"
        Me.llEdit.Size = New System.Drawing.Size(27, 13)
        Me.llEdit.TabIndex = 56
        Me.llEdit.TabStop = True
        Me.llEdit.Text = "Edit"
        '
        'llDelete
        '
        Me.llDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.llDelete.AutoSize = True
        Me.llDelete.BackColor = System.Drawing.Color.Transparent
        Me.llDelete.Enabled = False
        Me.llDelete.Location = New System.Drawing.Point(76, 279)
        Me.llDelete.Name = "llDelete"
        Me.llDelete.Size = New System.Drawing.Size(40, 13)
        Me.llDelete.TabIndex = 57
        Me.llDelete.TabStop = True
        Me.llDelete.Text = "Delete"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        '
        'colInsuranceType
        '
        Me.colInsuranceType.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colInsuranceType.HeaderText = "Insurance Type"
        Me.colInsuranceType.MinimumWidth = 150
        Me.colInsuranceType.Name = "colInsuranceType"
        Me.colInsuranceType.ReadOnly = True
        Me.colInsuranceType.Width = 150
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'FrmManageInsuranceTypes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(486, 319)
        Me.ControlBox = False
        Me.Controls.Add(Me.llDelete)
        Me.Controls.Add(Me.llEdit)
        Me.Controls.Add(Me.llAdd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgMain)
        Me.Name = "FrmManageInsuranceTypes"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Maintenance Statuses"
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmItems.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dgMain As DataGridView
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents llAdd As ControlsLib.DJLinkLabel
    Friend WithEvents llEdit As ControlsLib.DJLinkLabel
    Friend WithEvents llDelete As ControlsLib.DJLinkLabel
    Friend WithEvents cmItems As ContextMenuStrip
    Friend WithEvents mniAdd As ToolStripMenuItem
    Friend WithEvents mniEdit As ToolStripMenuItem
    Friend WithEvents mniDel As ToolStripMenuItem
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents colInsuranceType As DataGridViewTextBoxColumn
    Friend WithEvents colFill As DataGridViewTextBoxColumn
End Class
