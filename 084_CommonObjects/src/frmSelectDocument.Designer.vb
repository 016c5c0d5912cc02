<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectDocument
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectDocument))
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnFinish = New ControlsLib.DJButton()
        Me.lblOwner = New System.Windows.Forms.Label()
        Me.dgLetters = New ControlsLib.DJWindowsDataGridView()
        Me.colDateGenerated = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.ImageIndex = 0
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(413, 245)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 70
        Me.btnCancel.Text = " Cancel"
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
        Me.btnFinish.BackColor = System.Drawing.SystemColors.Control
        Me.btnFinish.ImageIndex = 1
        Me.btnFinish.ImageList = Me.ImageList1
        Me.btnFinish.Location = New System.Drawing.Point(333, 245)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(74, 27)
        Me.btnFinish.TabIndex = 71
        Me.btnFinish.Text = "Select"
        Me.btnFinish.TextImageRelation = System.Windows.Forms.TextImageRelation.TextBeforeImage
        Me.btnFinish.UseVisualStyleBackColor = False
        '
        'lblOwner
        '
        Me.lblOwner.BackColor = System.Drawing.Color.Transparent
        Me.lblOwner.Location = New System.Drawing.Point(12, 9)
        Me.lblOwner.Name = "lblOwner"
        Me.lblOwner.Size = New System.Drawing.Size(475, 20)
        Me.lblOwner.TabIndex = 73
        Me.lblOwner.Text = "Multiple documents of this type have been generated, please select the desired in" &
    "stance."
        '
        'dgLetters
        '
        Me.dgLetters.AllowUserToAddRows = False
        Me.dgLetters.AllowUserToDeleteRows = False
        Me.dgLetters.AllowUserToOrderColumns = True
        Me.dgLetters.AllowUserToResizeRows = False
        Me.dgLetters.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgLetters.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgLetters.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.dgLetters.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colDateGenerated, Me.colFill})
        Me.dgLetters.Location = New System.Drawing.Point(12, 30)
        Me.dgLetters.MultiSelect = False
        Me.dgLetters.Name = "dgLetters"
        Me.dgLetters.RowHeadersVisible = False
        Me.dgLetters.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgLetters.Size = New System.Drawing.Size(475, 205)
        Me.dgLetters.TabIndex = 72
        '
        'colDateGenerated
        '
        Me.colDateGenerated.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colDateGenerated.HeaderText = "Date Generated"
        Me.colDateGenerated.Name = "colDateGenerated"
        Me.colDateGenerated.Width = 113
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = " "
        Me.colFill.Name = "colFill"
        '
        'frmSelectDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(499, 280)
        Me.Controls.Add(Me.lblOwner)
        Me.Controls.Add(Me.dgLetters)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnFinish)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectDocument"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Document"
        CType(Me.dgLetters, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnFinish As ControlsLib.DJButton
    Friend WithEvents lblOwner As System.Windows.Forms.Label
    Friend WithEvents dgLetters As System.Windows.Forms.DataGridView
    Friend WithEvents colDateGenerated As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
