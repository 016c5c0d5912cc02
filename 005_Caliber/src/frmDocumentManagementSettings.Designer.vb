<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocumentManagementSettings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocumentManagementSettings))
        Me.rCaliber = New ControlsLib.BMRadioButton()
        Me.rOther = New ControlsLib.BMRadioButton()
        Me.rFileSystem = New ControlsLib.BMRadioButton()
        Me.rDocuWare = New ControlsLib.BMRadioButton()
        Me.pnlOther = New System.Windows.Forms.Panel()
        Me.txtDatabase = New ControlsLib.DJTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlFileSystem = New System.Windows.Forms.Panel()
        Me.txtPath = New ControlsLib.DJTextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.pnlDocuWare = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlOther.SuspendLayout()
        CType(Me.txtDatabase.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFileSystem.SuspendLayout()
        CType(Me.txtPath.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rCaliber
        '
        Me.rCaliber.AutoSize = True
        Me.rCaliber.Checked = True
        Me.rCaliber.Location = New System.Drawing.Point(12, 12)
        Me.rCaliber.Name = "rCaliber"
        Me.rCaliber.Size = New System.Drawing.Size(151, 17)
        Me.rCaliber.TabIndex = 0
        Me.rCaliber.TabStop = True
        Me.rCaliber.Text = "Caliber database (default)"
        Me.rCaliber.UseVisualStyleBackColor = False
        '
        'rOther
        '
        Me.rOther.AutoSize = True
        Me.rOther.Enabled = False
        Me.rOther.Location = New System.Drawing.Point(12, 35)
        Me.rOther.Name = "rOther"
        Me.rOther.Size = New System.Drawing.Size(101, 17)
        Me.rOther.TabIndex = 1
        Me.rOther.Text = "Other database"
        Me.rOther.UseVisualStyleBackColor = False
        '
        'rFileSystem
        '
        Me.rFileSystem.AutoSize = True
        Me.rFileSystem.Location = New System.Drawing.Point(12, 88)
        Me.rFileSystem.Name = "rFileSystem"
        Me.rFileSystem.Size = New System.Drawing.Size(187, 17)
        Me.rFileSystem.TabIndex = 2
        Me.rFileSystem.Text = "File system (hard drive on server)"
        Me.rFileSystem.UseVisualStyleBackColor = False
        '
        'rDocuWare
        '
        Me.rDocuWare.AutoSize = True
        Me.rDocuWare.Enabled = False
        Me.rDocuWare.Location = New System.Drawing.Point(12, 142)
        Me.rDocuWare.Name = "rDocuWare"
        Me.rDocuWare.Size = New System.Drawing.Size(85, 17)
        Me.rDocuWare.TabIndex = 3
        Me.rDocuWare.Text = "DocuWare®"
        Me.rDocuWare.UseVisualStyleBackColor = False
        '
        'pnlOther
        '
        Me.pnlOther.BackColor = System.Drawing.Color.Transparent
        Me.pnlOther.Controls.Add(Me.txtDatabase)
        Me.pnlOther.Controls.Add(Me.Label2)
        Me.pnlOther.Enabled = False
        Me.pnlOther.Location = New System.Drawing.Point(31, 57)
        Me.pnlOther.Name = "pnlOther"
        Me.pnlOther.Size = New System.Drawing.Size(374, 25)
        Me.pnlOther.TabIndex = 5
        '
        'txtDatabase
        '
        Me.txtDatabase.AcceptsReturn = False
        Me.txtDatabase.AutoCompleteCustomSource = Nothing
        Me.txtDatabase.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtDatabase.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtDatabase.Location = New System.Drawing.Point(59, 2)
        Me.txtDatabase.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtDatabase.Name = "txtDatabase"
        Me.txtDatabase.PasswordChar = ""
        Me.txtDatabase.ShortCutsEnabled = False
        Me.txtDatabase.Size = New System.Drawing.Size(163, 20)
        Me.txtDatabase.TabIndex = 7
        Me.txtDatabase.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(4, 5)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Database:"
        '
        'pnlFileSystem
        '
        Me.pnlFileSystem.BackColor = System.Drawing.Color.Transparent
        Me.pnlFileSystem.Controls.Add(Me.txtPath)
        Me.pnlFileSystem.Controls.Add(Me.Label9)
        Me.pnlFileSystem.Enabled = False
        Me.pnlFileSystem.Location = New System.Drawing.Point(31, 111)
        Me.pnlFileSystem.Name = "pnlFileSystem"
        Me.pnlFileSystem.Size = New System.Drawing.Size(374, 25)
        Me.pnlFileSystem.TabIndex = 7
        '
        'txtPath
        '
        Me.txtPath.AcceptsReturn = False
        Me.txtPath.AutoCompleteCustomSource = Nothing
        Me.txtPath.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtPath.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtPath.Location = New System.Drawing.Point(38, 2)
        Me.txtPath.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtPath.Name = "txtPath"
        Me.txtPath.PasswordChar = ""
        Me.txtPath.ShortCutsEnabled = False
        Me.txtPath.Size = New System.Drawing.Size(331, 20)
        Me.txtPath.TabIndex = 5
        Me.txtPath.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(4, 5)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Path:"
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.Enabled = False
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(246, 219)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 117
        Me.btnSave.Text = " Save"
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
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
        Me.ImageList1.Images.SetKeyName(11, "Help.png")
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
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(326, 219)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 116
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlDocuWare
        '
        Me.pnlDocuWare.BackColor = System.Drawing.Color.Transparent
        Me.pnlDocuWare.Enabled = False
        Me.pnlDocuWare.Location = New System.Drawing.Point(31, 165)
        Me.pnlDocuWare.Name = "pnlDocuWare"
        Me.pnlDocuWare.Size = New System.Drawing.Size(374, 38)
        Me.pnlDocuWare.TabIndex = 118
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.ForeColor = System.Drawing.Color.DarkRed
        Me.Label1.Location = New System.Drawing.Point(116, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 119
        Me.Label1.Text = "<-- coming soon"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.ForeColor = System.Drawing.Color.DarkRed
        Me.Label3.Location = New System.Drawing.Point(116, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 120
        Me.Label3.Text = "<-- coming soon"
        '
        'frmDocumentManagementSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(408, 252)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlDocuWare)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.pnlFileSystem)
        Me.Controls.Add(Me.pnlOther)
        Me.Controls.Add(Me.rDocuWare)
        Me.Controls.Add(Me.rFileSystem)
        Me.Controls.Add(Me.rOther)
        Me.Controls.Add(Me.rCaliber)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDocumentManagementSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Document Storage Options"
        Me.pnlOther.ResumeLayout(False)
        Me.pnlOther.PerformLayout()
        CType(Me.txtDatabase.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFileSystem.ResumeLayout(False)
        Me.pnlFileSystem.PerformLayout()
        CType(Me.txtPath.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rCaliber As ControlsLib.BMRadioButton
    Friend WithEvents rOther As ControlsLib.BMRadioButton
    Friend WithEvents rFileSystem As ControlsLib.BMRadioButton
    Friend WithEvents rDocuWare As ControlsLib.BMRadioButton
    Friend WithEvents pnlOther As System.Windows.Forms.Panel
    Friend WithEvents txtDatabase As ControlsLib.DJTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents pnlFileSystem As System.Windows.Forms.Panel
    Friend WithEvents txtPath As ControlsLib.DJTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents pnlDocuWare As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
