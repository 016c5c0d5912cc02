<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLockboxPreview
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLockboxPreview))
        Me.dgSource = New ControlsLib.DJWindowsDataGridView()
        Me.cColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cData = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.spacer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ViewAttributeDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewCheckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnContinue = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnViewReport = New ControlsLib.DJButton()
        Me.pnlDataVault = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        CType(Me.dgSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.pnlDataVault.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgSource
        '
        Me.dgSource.AllowUserToAddRows = False
        Me.dgSource.AllowUserToDeleteRows = False
        Me.dgSource.AllowUserToOrderColumns = True
        Me.dgSource.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.AliceBlue
        Me.dgSource.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgSource.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSource.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgSource.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgSource.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cColumnName, Me.cData, Me.spacer})
        Me.dgSource.Location = New System.Drawing.Point(12, 22)
        Me.dgSource.Name = "dgSource"
        Me.dgSource.RowHeadersVisible = False
        Me.dgSource.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgSource.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgSource.Size = New System.Drawing.Size(713, 442)
        Me.dgSource.TabIndex = 0
        '
        'cColumnName
        '
        Me.cColumnName.HeaderText = "Column"
        Me.cColumnName.Name = "cColumnName"
        Me.cColumnName.Width = 140
        '
        'cData
        '
        Me.cData.HeaderText = "Data"
        Me.cData.Name = "cData"
        Me.cData.Width = 160
        '
        'spacer
        '
        Me.spacer.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.spacer.HeaderText = ""
        Me.spacer.Name = "spacer"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewAttributeDataToolStripMenuItem, Me.ViewCheckToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(177, 48)
        '
        'ViewAttributeDataToolStripMenuItem
        '
        Me.ViewAttributeDataToolStripMenuItem.Name = "ViewAttributeDataToolStripMenuItem"
        Me.ViewAttributeDataToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ViewAttributeDataToolStripMenuItem.Text = "View Attribute Data"
        '
        'ViewCheckToolStripMenuItem
        '
        Me.ViewCheckToolStripMenuItem.Name = "ViewCheckToolStripMenuItem"
        Me.ViewCheckToolStripMenuItem.Size = New System.Drawing.Size(176, 22)
        Me.ViewCheckToolStripMenuItem.Text = "View Check"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Source Data"
        '
        'btnContinue
        '
        Me.btnContinue.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnContinue.BackColor = System.Drawing.SystemColors.Control
        Me.btnContinue.ImageIndex = 0
        Me.btnContinue.ImageList = Me.ImageList1
        Me.btnContinue.Location = New System.Drawing.Point(561, 486)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(83, 27)
        Me.btnContinue.TabIndex = 13
        Me.btnContinue.Text = "Continue"
        Me.btnContinue.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnContinue.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(5, "DoubleRightArrowHS.png")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(651, 486)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 14
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnViewReport
        '
        Me.btnViewReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnViewReport.BackColor = System.Drawing.SystemColors.Control
        Me.btnViewReport.ImageIndex = 2
        Me.btnViewReport.ImageList = Me.ImageList1
        Me.btnViewReport.Location = New System.Drawing.Point(13, 486)
        Me.btnViewReport.Name = "btnViewReport"
        Me.btnViewReport.Size = New System.Drawing.Size(108, 27)
        Me.btnViewReport.TabIndex = 15
        Me.btnViewReport.Text = "View Report"
        Me.btnViewReport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnViewReport.UseVisualStyleBackColor = False
        '
        'pnlDataVault
        '
        Me.pnlDataVault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.pnlDataVault.BackColor = System.Drawing.Color.Transparent
        Me.pnlDataVault.Controls.Add(Me.Label2)
        Me.pnlDataVault.Controls.Add(Me.Panel2)
        Me.pnlDataVault.Location = New System.Drawing.Point(162, 486)
        Me.pnlDataVault.Name = "pnlDataVault"
        Me.pnlDataVault.Size = New System.Drawing.Size(296, 33)
        Me.pnlDataVault.TabIndex = 16
        Me.pnlDataVault.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(19, 3)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(252, 26)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "- background color indicates grouped items" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "   on a single deposit (t" &
    "hese are not duplicates)."
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(12, 16)
        Me.Panel2.TabIndex = 0
        '
        'frmLockboxPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(737, 525)
        Me.Controls.Add(Me.pnlDataVault)
        Me.Controls.Add(Me.btnViewReport)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgSource)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLockboxPreview"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Lockbox Import Preview"
        CType(Me.dgSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.pnlDataVault.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents dgSource As System.Windows.Forms.DataGridView
    Friend WithEvents cColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cData As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents spacer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnContinue As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnViewReport As ControlsLib.DJButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ViewAttributeDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewCheckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlDataVault As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
