<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmManualProcessReason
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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmManualProcessReason))
        cmbReasons = New ControlsLib.BMComboBox()
        btnDelete = New ControlsLib.DJButton()
        Label1 = New Label()
        btnSave = New ControlsLib.DJButton()
        ImageList2 = New ImageList(components)
        btnCancel = New ControlsLib.DJButton()
        SuspendLayout()
        ' 
        ' cmbReasons
        ' 
        cmbReasons.DropDownStyle = ComboBoxStyle.DropDownList
        cmbReasons.FormattingEnabled = True
        cmbReasons.Location = New Point(12, 35)
        cmbReasons.Name = "cmbReasons"
        cmbReasons.Size = New Size(310, 21)
        cmbReasons.TabIndex = 0
        ' 
        ' btnDelete
        ' 
        btnDelete.BackColor = Color.DarkRed
        btnDelete.Font = New Font("Microsoft Sans Serif", 6.25F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        btnDelete.ForeColor = Color.WhiteSmoke
        btnDelete.Location = New Point(328, 33)
        btnDelete.Name = "btnDelete"
        btnDelete.Size = New Size(34, 23)
        btnDelete.TabIndex = 1
        btnDelete.Text = "DEL"
        btnDelete.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = Color.Transparent
        Label1.Font = New Font("Microsoft Sans Serif", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label1.ForeColor = SystemColors.ControlText
        Label1.Location = New Point(12, 19)
        Label1.Name = "Label1"
        Label1.Size = New Size(280, 13)
        Label1.TabIndex = 2
        Label1.Text = "Enter reason for moving to a manual delinquency process."
        ' 
        ' btnSave
        ' 
        btnSave.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSave.BackColor = SystemColors.Control
        btnSave.ForeColor = SystemColors.ControlText
        btnSave.ImageKey = "saveHS.png"
        btnSave.ImageList = ImageList2
        btnSave.Location = New Point(201, 103)
        btnSave.Name = "btnSave"
        btnSave.Size = New Size(74, 27)
        btnSave.TabIndex = 36
        btnSave.Text = " Save"
        btnSave.TextImageRelation = TextImageRelation.ImageBeforeText
        btnSave.UseVisualStyleBackColor = False
        ' 
        ' ImageList2
        ' 
        ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), ImageListStreamer)
        ImageList2.TransparentColor = Color.Black
        ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        ImageList2.Images.SetKeyName(2, "saveHS.png")
        ImageList2.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        ImageList2.Images.SetKeyName(4, "RightArrowHS.png")
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnCancel.BackColor = SystemColors.Control
        btnCancel.ForeColor = SystemColors.ControlText
        btnCancel.ImageIndex = 3
        btnCancel.ImageList = ImageList2
        btnCancel.Location = New Point(281, 103)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(74, 27)
        btnCancel.TabIndex = 35
        btnCancel.Text = "Cancel"
        btnCancel.TextImageRelation = TextImageRelation.ImageBeforeText
        btnCancel.UseVisualStyleBackColor = False
        ' 
        ' frmManualProcessReason
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(367, 142)
        Controls.Add(btnSave)
        Controls.Add(btnCancel)
        Controls.Add(Label1)
        Controls.Add(btnDelete)
        Controls.Add(cmbReasons)
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Name = "frmManualProcessReason"
        ShowIcon = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Manual Process Reason"
        ResumeLayout(False)
        PerformLayout()

    End Sub
    Friend WithEvents cmbReasons As ControlsLib.BMComboBox
    Friend WithEvents btnDelete As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
End Class
