<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAssetEntry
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAssetEntry))
        Me.cboAssetType = New ControlsLib.BMComboBox
        Me.pnlInput = New System.Windows.Forms.Panel
        Me.txtAssetName = New ControlsLib.DJTextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.llEdit = New ControlsLib.DJLinkLabel
        Me.llDelType = New ControlsLib.DJLinkLabel
        Me.btnSaveClose = New ControlsLib.DJButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton
        Me.btnSaveNew = New ControlsLib.DJButton
        Me.SuspendLayout()
        '
        'cboAssetType
        '
        Me.cboAssetType.FormattingEnabled = True
        Me.cboAssetType.Location = New System.Drawing.Point(12, 24)
        Me.cboAssetType.Name = "cboAssetType"
        Me.cboAssetType.Size = New System.Drawing.Size(329, 21)
        Me.cboAssetType.TabIndex = 0
        '
        'pnlInput
        '
        Me.pnlInput.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlInput.AutoScroll = True
        Me.pnlInput.BackColor = System.Drawing.Color.Transparent
        Me.pnlInput.Location = New System.Drawing.Point(12, 94)
        Me.pnlInput.Name = "pnlInput"
        Me.pnlInput.Size = New System.Drawing.Size(390, 360)
        Me.pnlInput.TabIndex = 1
        '
        'txtAssetName
        '
        Me.txtAssetName.Location = New System.Drawing.Point(12, 68)
        Me.txtAssetName.Name = "txtAssetName"
        Me.txtAssetName.Size = New System.Drawing.Size(329, 20)
        Me.txtAssetName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Asset Type:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(12, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Asset Name:"
        '
        'llEdit
        '
        Me.llEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llEdit.AutoSize = True
        Me.llEdit.BackColor = System.Drawing.Color.DarkRed
        Me.llEdit.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.llEdit.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llEdit.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.llEdit.LinkColor = System.Drawing.Color.White
        Me.llEdit.Location = New System.Drawing.Point(374, 28)
        Me.llEdit.Name = "llEdit"
        Me.llEdit.Size = New System.Drawing.Size(28, 14)
        Me.llEdit.TabIndex = 85
        Me.llEdit.TabStop = True
        Me.llEdit.Text = "EDIT"
        '
        'llDelType
        '
        Me.llDelType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.llDelType.AutoSize = True
        Me.llDelType.BackColor = System.Drawing.Color.DarkRed
        Me.llDelType.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.llDelType.Font = New System.Drawing.Font("Arial", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.llDelType.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.llDelType.LinkColor = System.Drawing.Color.White
        Me.llDelType.Location = New System.Drawing.Point(347, 28)
        Me.llDelType.Name = "llDelType"
        Me.llDelType.Size = New System.Drawing.Size(25, 14)
        Me.llDelType.TabIndex = 84
        Me.llDelType.TabStop = True
        Me.llDelType.Text = "DEL"
        '
        'btnSaveClose
        '
        Me.btnSaveClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnSaveClose.ImageIndex = 0
        Me.btnSaveClose.ImageList = Me.ImageList1
        Me.btnSaveClose.Location = New System.Drawing.Point(227, 476)
        Me.btnSaveClose.Name = "btnSaveClose"
        Me.btnSaveClose.Size = New System.Drawing.Size(101, 27)
        Me.btnSaveClose.TabIndex = 201
        Me.btnSaveClose.Text = " Save && Close"
        Me.btnSaveClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveClose.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.Location = New System.Drawing.Point(334, 476)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 202
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSaveNew
        '
        Me.btnSaveNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveNew.BackColor = System.Drawing.SystemColors.Control
        Me.btnSaveNew.ImageIndex = 3
        Me.btnSaveNew.ImageList = Me.ImageList1
        Me.btnSaveNew.Location = New System.Drawing.Point(120, 476)
        Me.btnSaveNew.Name = "btnSaveNew"
        Me.btnSaveNew.Size = New System.Drawing.Size(101, 27)
        Me.btnSaveNew.TabIndex = 200
        Me.btnSaveNew.Text = " Save && New"
        Me.btnSaveNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveNew.UseVisualStyleBackColor = False
        '
        'frmAssetEntry
        '
        Me.AcceptButton = Me.btnSaveClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(414, 511)
        Me.Controls.Add(Me.btnSaveNew)
        Me.Controls.Add(Me.btnSaveClose)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.llEdit)
        Me.Controls.Add(Me.llDelType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtAssetName)
        Me.Controls.Add(Me.pnlInput)
        Me.Controls.Add(Me.cboAssetType)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAssetEntry"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Asset Entry"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboAssetType As ControlsLib.BMComboBox
    Friend WithEvents pnlInput As System.Windows.Forms.Panel
    Friend WithEvents txtAssetName As ControlsLib.DJTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents llEdit As ControlsLib.DJLinkLabel
    Private WithEvents llDelType As ControlsLib.DJLinkLabel
    Private WithEvents btnSaveClose As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnCancel As ControlsLib.DJButton
    Private WithEvents btnSaveNew As ControlsLib.DJButton
End Class
