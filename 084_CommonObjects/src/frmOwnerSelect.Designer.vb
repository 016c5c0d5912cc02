<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOwnerSelect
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOwnerSelect))
        Me.dgOwners = New ControlsLib.DJDataGridView()
        Me.colUnitAddress = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAccountNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnFinish = New ControlsLib.DJButton()
        Me.lblOwner = New System.Windows.Forms.Label()
        CType(Me.dgOwners, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgOwners
        '
        Me.dgOwners.AllowGridPopupMenu = True
        Me.dgOwners.AllowUserToAddRows = False
        Me.dgOwners.AllowUserToDeleteRows = False
        Me.dgOwners.AllowUserToEditRows = False
        Me.dgOwners.AllowUserToOrderColumns = False
        Me.dgOwners.AllowUserToResizeColumns = False
        Me.dgOwners.AllowUserToResizeRows = False
        Me.dgOwners.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgOwners.AutoSizeColumnsMode = Nothing
        Me.dgOwners.BackGroundColor = System.Drawing.Color.Empty
        Me.dgOwners.CellBorderStyle = DataGridViewCellBorderStyle.None
        Me.dgOwners.Cells = Nothing
        Me.dgOwners.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.EnableResizing
        Me.dgOwners.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colUnitAddress, Me.colAccountNumber, Me.colFill})
        Me.dgOwners.CurrentCell = Nothing
        Me.dgOwners.CustomDraw = False
        Me.dgOwners.Location = New System.Drawing.Point(12, 54)
        Me.dgOwners.MultiSelect = False
        Me.dgOwners.Name = "dgOwners"
        Me.dgOwners.ReadOnly = False
        Me.dgOwners.RowHeadersVisible = False
        Me.dgOwners.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
        Me.dgOwners.Rows = CType(resources.GetObject("dgOwners.Rows"), System.Collections.ArrayList)
        Me.dgOwners.SelectionMode = True
        Me.dgOwners.ShowEditingIcon = False
        Me.dgOwners.Size = New System.Drawing.Size(548, 131)
        Me.dgOwners.TabIndex = 0
        '
        'colUnitAddress
        '
        Me.colUnitAddress.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colUnitAddress.HeaderText = "Unit Address"
        Me.colUnitAddress.Name = "colUnitAddress"
        '
        'colAccountNumber
        '
        Me.colAccountNumber.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAccountNumber.HeaderText = "Account #"
        Me.colAccountNumber.Name = "colAccountNumber"
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = " "
        Me.colFill.Name = "colFill"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(486, 196)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 68
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(1, "DoubleRightArrowHS.png")
        '
        'btnFinish
        '
        Me.btnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFinish.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinish.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFinish.Image = CType(resources.GetObject("btnFinish.Image"), System.Drawing.Image)
        Me.btnFinish.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinish.ImageIndex = 1
        Me.btnFinish.ImageKey = ""
        Me.btnFinish.ImageList = Me.ImageList1
        Me.btnFinish.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.RightCenter
        Me.btnFinish.Location = New System.Drawing.Point(406, 196)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(74, 27)
        Me.btnFinish.TabIndex = 69
        Me.btnFinish.Text = "Select"
        Me.btnFinish.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnFinish.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnFinish.UseVisualStyleBackColor = False
        '
        'lblOwner
        '
        Me.lblOwner.BackColor = System.Drawing.Color.Transparent
        Me.lblOwner.Location = New System.Drawing.Point(12, 19)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(548, 32)
        Me.lblOwner.TabIndex = 70
        Me.lblOwner.Text = "The selected owner 'Bob Smith' exists multiple times, please specify which owner " &
    "you wish to use."
        '
        'frmOwnerSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(572, 230)
        Me.Controls.Add(Me.lblOwner)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.dgOwners)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOwnerSelect"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Owner Select"
        CType(Me.dgOwners, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgOwners As ControlsLib.DJDataGridView
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnFinish As ControlsLib.DJButton
    Friend WithEvents lblOwner As Label
    Friend WithEvents colUnitAddress As DataGridViewTextBoxColumn
    Friend WithEvents colAccountNumber As DataGridViewTextBoxColumn
    Friend WithEvents colFill As DataGridViewTextBoxColumn
End Class
