<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPostingCodePrecedence
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPostingCodePrecedence))
        Me.dgPostingCodes = New ControlsLib.DJDataGridView()
        Me.colPostingCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPrecedence = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSAve = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.pbPostingCodeHelp = New System.Windows.Forms.PictureBox()
        CType(Me.dgPostingCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSAve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbPostingCodeHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgPostingCodes
        '
        Me.dgPostingCodes.AllowGridPopupMenu = True
        Me.dgPostingCodes.AllowUserToAddRows = False
        Me.dgPostingCodes.AllowUserToDeleteRows = False
        Me.dgPostingCodes.AllowUserToEditRows = False
        Me.dgPostingCodes.AllowUserToOrderColumns = False
        Me.dgPostingCodes.AllowUserToResizeColumns = False
        Me.dgPostingCodes.AllowUserToResizeRows = False
        Me.dgPostingCodes.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgPostingCodes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgPostingCodes.AutoSelectFirstRow = True
        Me.dgPostingCodes.AutoSizeColumnsMode = Nothing
        Me.dgPostingCodes.BackGroundColor = System.Drawing.Color.Empty
        Me.dgPostingCodes.CellBorderStyle = Nothing
        Me.dgPostingCodes.Cells = Nothing
        Me.dgPostingCodes.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgPostingCodes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgPostingCodes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPostingCode, Me.colPrecedence})
        Me.dgPostingCodes.CurrentCell = Nothing
        Me.dgPostingCodes.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgPostingCodes.CustomDraw = False
        Me.dgPostingCodes.CustomSort = False
        Me.dgPostingCodes.DisableColumnChanging = False
        Me.dgPostingCodes.DisableReorder = False
        Me.dgPostingCodes.EmbeddedNavigator.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgPostingCodes.ExtraViewSettingsString = ""
        Me.dgPostingCodes.Location = New System.Drawing.Point(14, 33)
        Me.dgPostingCodes.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgPostingCodes.MultiSelect = False
        Me.dgPostingCodes.Name = "dgPostingCodes"
        Me.dgPostingCodes.ReadOnly = False
        Me.dgPostingCodes.RowHeadersVisible = False
        Me.dgPostingCodes.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgPostingCodes.Rows = CType(resources.GetObject("dgPostingCodes.Rows"), System.Collections.ArrayList)
        Me.dgPostingCodes.RowsDefaultCellStyle = Nothing
        Me.dgPostingCodes.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgPostingCodes.SelectionMode = False
        Me.dgPostingCodes.ShowEditingIcon = False
        Me.dgPostingCodes.Size = New System.Drawing.Size(705, 581)
        Me.dgPostingCodes.TabIndex = 0
        Me.dgPostingCodes.ViewSettingsFolderName = "Caliber"
        '
        'colPostingCode
        '
        Me.colPostingCode.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPostingCode.HeaderText = "Posting Code"
        Me.colPostingCode.MinimumWidth = 6
        Me.colPostingCode.Name = "colPostingCode"
        Me.colPostingCode.ReadOnly = True
        Me.colPostingCode.Width = 125
        '
        'colPrecedence
        '
        Me.colPrecedence.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colPrecedence.HeaderText = "Application of Payment Precedence (numeric 1-999)"
        Me.colPrecedence.MinimumWidth = 6
        Me.colPrecedence.Name = "colPrecedence"
        Me.colPrecedence.Width = 125
        '
        'btnSAve
        '
        Me.btnSAve.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSAve.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSAve.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSAve.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSAve.ImageKey = ""
        Me.btnSAve.ImageOptions.ImageIndex = 0
        Me.btnSAve.ImageOptions.ImageList = Me.ImageList1
        Me.btnSAve.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSAve.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSAve.Location = New System.Drawing.Point(539, 622)
        Me.btnSAve.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSAve.Name = "btnSAve"
        Me.btnSAve.Size = New System.Drawing.Size(86, 33)
        Me.btnSAve.TabIndex = 115
        Me.btnSAve.Text = "Save"
        Me.btnSAve.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSAve.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSAve.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSAve.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ClosePreviewHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 1
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(632, 622)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(86, 33)
        Me.btnClose.TabIndex = 114
        Me.btnClose.Text = " Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'pbPostingCodeHelp
        '
        Me.pbPostingCodeHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbPostingCodeHelp.BackColor = System.Drawing.Color.Transparent
        Me.pbPostingCodeHelp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbPostingCodeHelp.Image = CType(resources.GetObject("pbPostingCodeHelp.Image"), System.Drawing.Image)
        Me.pbPostingCodeHelp.Location = New System.Drawing.Point(702, 8)
        Me.pbPostingCodeHelp.Margin = New System.Windows.Forms.Padding(4)
        Me.pbPostingCodeHelp.Name = "pbPostingCodeHelp"
        Me.pbPostingCodeHelp.Size = New System.Drawing.Size(16, 16)
        Me.pbPostingCodeHelp.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbPostingCodeHelp.TabIndex = 128
        Me.pbPostingCodeHelp.TabStop = False
        Me.pbPostingCodeHelp.Tag = "77"
        '
        'frmPostingCodePrecedence
        '
        Me.AcceptButton = Me.btnSAve
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(733, 670)
        Me.Controls.Add(Me.pbPostingCodeHelp)
        Me.Controls.Add(Me.btnSAve)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgPostingCodes)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmPostingCodePrecedence"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Posting Code Application Precedence"
        CType(Me.dgPostingCodes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSAve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbPostingCodeHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgPostingCodes As ControlsLib.DJDataGridView
    Friend WithEvents btnSAve As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents colPostingCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPrecedence As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pbPostingCodeHelp As PictureBox
End Class
