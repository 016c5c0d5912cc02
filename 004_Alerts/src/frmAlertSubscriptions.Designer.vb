<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlertSubscriptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlertSubscriptions))
        Me.dgAlerts = New ControlsLib.DJDataGridView()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Parameters = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBlank = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnFormSize = New ControlsLib.DJButton()
        Me.cbUncheckAll = New DevExpress.XtraEditors.CheckEdit()
        Me.cbCheckAll = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.dgAlerts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnFormSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbUncheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbCheckAll.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgAlerts
        '
        Me.dgAlerts.AllowGridPopupMenu = True
        Me.dgAlerts.AllowUserToAddRows = False
        Me.dgAlerts.AllowUserToDeleteRows = False
        Me.dgAlerts.AllowUserToEditRows = True
        Me.dgAlerts.AllowUserToOrderColumns = False
        Me.dgAlerts.AllowUserToResizeColumns = False
        Me.dgAlerts.AllowUserToResizeRows = False
        Me.dgAlerts.AlternatingRowsDefaultCellStyle = Nothing
        Me.dgAlerts.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgAlerts.AutoSelectFirstRow = True
        Me.dgAlerts.AutoSizeColumnsMode = Nothing
        Me.dgAlerts.BackGroundColor = System.Drawing.Color.Empty
        Me.dgAlerts.CellBorderStyle = Nothing
        Me.dgAlerts.Cells = Nothing
        Me.dgAlerts.ColumnHeadersDefaultCellStyle = Nothing
        Me.dgAlerts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgAlerts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn1, Me.Parameters, Me.colBlank})
        Me.dgAlerts.CurrentCell = Nothing
        Me.dgAlerts.Cursor = System.Windows.Forms.Cursors.Default
        Me.dgAlerts.CustomDraw = False
        Me.dgAlerts.CustomSort = False
        Me.dgAlerts.DisableColumnChanging = False
        Me.dgAlerts.DisableReorder = False
        Me.dgAlerts.ExtraViewSettingsString = ""
        Me.dgAlerts.Location = New System.Drawing.Point(12, 27)
        Me.dgAlerts.MultiSelect = False
        Me.dgAlerts.Name = "dgAlerts"
        Me.dgAlerts.ReadOnly = False
        Me.dgAlerts.RowHeadersVisible = False
        Me.dgAlerts.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgAlerts.Rows = CType(resources.GetObject("dgAlerts.Rows"), System.Collections.ArrayList)
        Me.dgAlerts.RowsDefaultCellStyle = Nothing
        Me.dgAlerts.RowTemplate = New System.Drawing.Size(0, 0)
        Me.dgAlerts.SelectionMode = True
        Me.dgAlerts.ShowEditingIcon = False
        Me.dgAlerts.Size = New System.Drawing.Size(838, 597)
        Me.dgAlerts.TabIndex = 27
        Me.dgAlerts.ViewSettingsFolderName = "Caliber"
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DataGridViewTextBoxColumn2.HeaderText = "Selected"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 24
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewTextBoxColumn2.Width = 24
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.HeaderText = "Alert Type"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        '
        'Parameters
        '
        Me.Parameters.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Parameters.HeaderText = "Parameters"
        Me.Parameters.Name = "Parameters"
        Me.Parameters.ReadOnly = True
        '
        'colBlank
        '
        Me.colBlank.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colBlank.HeaderText = ""
        Me.colBlank.Name = "colBlank"
        Me.colBlank.ReadOnly = True
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "ClosePreviewHS.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(776, 630)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 28
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lblDesc
        '
        Me.lblDesc.AutoSize = True
        Me.lblDesc.BackColor = System.Drawing.Color.Transparent
        Me.lblDesc.Location = New System.Drawing.Point(12, 9)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.Size = New System.Drawing.Size(181, 13)
        Me.lblDesc.TabIndex = 29
        Me.lblDesc.Text = "Check All Desired Alert Subscriptions"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(696, 630)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 30
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnFormSize
        '
        Me.btnFormSize.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFormSize.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFormSize.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFormSize.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFormSize.ImageKey = ""
        Me.btnFormSize.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnFormSize.Location = New System.Drawing.Point(605, 632)
        Me.btnFormSize.Name = "btnFormSize"
        Me.btnFormSize.Size = New System.Drawing.Size(75, 23)
        Me.btnFormSize.TabIndex = 35
        Me.btnFormSize.Text = "Form Size"
        Me.btnFormSize.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFormSize.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFormSize.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnFormSize.UseVisualStyleBackColor = False
        Me.btnFormSize.Visible = False
        '
        'cbUncheckAll
        '
        Me.cbUncheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbUncheckAll.Location = New System.Drawing.Point(93, 630)
        Me.cbUncheckAll.Name = "cbUncheckAll"
        Me.cbUncheckAll.Properties.Caption = "Uncheck All"
        Me.cbUncheckAll.Size = New System.Drawing.Size(75, 19)
        Me.cbUncheckAll.TabIndex = 37
        '
        'cbCheckAll
        '
        Me.cbCheckAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cbCheckAll.EditValue = True
        Me.cbCheckAll.Location = New System.Drawing.Point(12, 630)
        Me.cbCheckAll.Name = "cbCheckAll"
        Me.cbCheckAll.Properties.Caption = "Check All"
        Me.cbCheckAll.Size = New System.Drawing.Size(75, 19)
        Me.cbCheckAll.TabIndex = 38
        '
        'frmAlertSubscriptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(862, 669)
        Me.Controls.Add(Me.cbCheckAll)
        Me.Controls.Add(Me.cbUncheckAll)
        Me.Controls.Add(Me.btnFormSize)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgAlerts)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAlertSubscriptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Alert Subscriptions"
        CType(Me.dgAlerts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnFormSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbUncheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbCheckAll.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub

    Friend WithEvents dgAlerts As ControlsLib.DJDataGridView
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents lblDesc As Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnFormSize As ControlsLib.DJButton
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewCheckBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents Parameters As DataGridViewTextBoxColumn
    Friend WithEvents colBlank As DataGridViewTextBoxColumn
    Friend WithEvents cbUncheckAll As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents cbCheckAll As DevExpress.XtraEditors.CheckEdit
End Class
