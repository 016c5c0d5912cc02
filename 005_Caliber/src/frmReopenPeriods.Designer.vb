<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReopenPeriods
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
        Dim DataGridViewCellStyle100 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle101 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle102 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReopenPeriods))
        Me.dgCC = New ControlsLib.DJWindowsDataGridView()
        Me.colClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLastAR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colChkAR = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colLastAP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCHKCloseAP = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colLastGL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCHKCloseGL = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFiller = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgCC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgCC
        '
        Me.dgCC.AllowUserToAddRows = False
        Me.dgCC.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgCC.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgCC.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgCC.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colClient, Me.colLastAR, Me.colChkAR, Me.colLastAP, Me.colCHKCloseAP, Me.colLastGL, Me.colCHKCloseGL, Me.colFiller})
        Me.dgCC.Location = New System.Drawing.Point(12, 23)
        Me.dgCC.Name = "dgCC"
        Me.dgCC.RowHeadersVisible = False
        Me.dgCC.RowTemplate.Height = 24
        Me.dgCC.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgCC.Size = New System.Drawing.Size(774, 481)
        Me.dgCC.TabIndex = 1
        '
        'colClient
        '
        Me.colClient.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colClient.HeaderText = "Client"
        Me.colClient.Name = "colClient"
        Me.colClient.ReadOnly = True
        Me.colClient.Width = 62
        '
        'colLastAR
        '
        DataGridViewCellStyle100.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colLastAR.DefaultCellStyle = DataGridViewCellStyle100
        Me.colLastAR.HeaderText = "Last AR Close"
        Me.colLastAR.Name = "colLastAR"
        Me.colLastAR.ReadOnly = True
        '
        'colChkAR
        '
        Me.colChkAR.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colChkAR.HeaderText = "Re-Open AR"
        Me.colChkAR.Name = "colChkAR"
        Me.colChkAR.Width = 76
        '
        'colLastAP
        '
        DataGridViewCellStyle101.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colLastAP.DefaultCellStyle = DataGridViewCellStyle101
        Me.colLastAP.HeaderText = "Last AP Close"
        Me.colLastAP.Name = "colLastAP"
        Me.colLastAP.ReadOnly = True
        '
        'colCHKCloseAP
        '
        Me.colCHKCloseAP.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCHKCloseAP.HeaderText = "Re-Open AP"
        Me.colCHKCloseAP.Name = "colCHKCloseAP"
        Me.colCHKCloseAP.Width = 75
        '
        'colLastGL
        '
        DataGridViewCellStyle102.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colLastGL.DefaultCellStyle = DataGridViewCellStyle102
        Me.colLastGL.HeaderText = "Last GL Close"
        Me.colLastGL.Name = "colLastGL"
        Me.colLastGL.ReadOnly = True
        '
        'colCHKCloseGL
        '
        Me.colCHKCloseGL.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colCHKCloseGL.HeaderText = "Re-Open GL"
        Me.colCHKCloseGL.Name = "colCHKCloseGL"
        Me.colCHKCloseGL.Width = 75
        '
        'colFiller
        '
        Me.colFiller.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFiller.HeaderText = ""
        Me.colFiller.Name = "colFiller"
        Me.colFiller.ReadOnly = True
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(632, 514)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 115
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
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(712, 514)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 114
        Me.btnClose.Text = " Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(9, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(240, 13)
        Me.Label1.TabIndex = 116
        Me.Label1.Text = "Check any periods that should be re-opened."
        '
        'frmReopenPeriods
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(798, 553)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.dgCC)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReopenPeriods"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Re-open Accounting Periods"
        CType(Me.dgCC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgCC As System.Windows.Forms.DataGridView
    Friend WithEvents colClient As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colLastAR As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colChkAR As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colLastAP As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCHKCloseAP As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colLastGL As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCHKCloseGL As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colFiller As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
