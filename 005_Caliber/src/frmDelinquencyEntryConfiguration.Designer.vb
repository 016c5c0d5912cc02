<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelinquencyEntryConfiguration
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmDelinquencyEntryConfiguration))
        Label2 = New Label()
        nudFont = New ControlsLib.DJNumericUpDown()
        ImageList1 = New ImageList()
        Label1 = New Label()
        lstFields = New ControlsLib.TGListBox()
        chkClientName = New ControlsLib.TGCheckBox()
        chkClientCode = New ControlsLib.TGCheckBox()
        chkAccountNum = New ControlsLib.TGCheckBox()
        chkOwner = New ControlsLib.TGCheckBox()
        chkAddress = New ControlsLib.TGCheckBox()
        Panel1 = New Panel()
        Panel2 = New Panel()
        btnSaveExit = New ControlsLib.DJButton()
        btnCancel = New ControlsLib.DJButton()
        btnDown = New ControlsLib.DJButton()
        btnUp = New ControlsLib.DJButton()
        CType(nudFont, ComponentModel.ISupportInitialize).BeginInit()
        CType(nudFont.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(lstFields, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkClientName, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkClientName.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkClientCode, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkClientCode.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkAccountNum, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkAccountNum.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOwner, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkOwner.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkAddress, ComponentModel.ISupportInitialize).BeginInit()
        CType(chkAddress.Properties, ComponentModel.ISupportInitialize).BeginInit()
        Panel1.SuspendLayout()
        Panel2.SuspendLayout()
        CType(btnSaveExit, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnCancel, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnDown, ComponentModel.ISupportInitialize).BeginInit()
        CType(btnUp, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Label2
        ' 
        Label2.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Label2.AutoSize = True
        Label2.BackColor = Color.Transparent
        Label2.Location = New Point(4, 301)
        Label2.Name = "Label2"
        Label2.Size = New Size(55, 13)
        Label2.TabIndex = 63
        Label2.Text = "Font Size:"
        ' 
        ' nudFont
        ' 
        nudFont.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        nudFont.DecimalPlaces = 0
        nudFont.EditValue = New Decimal(New Integer() {8, 0, 0, 0})
        nudFont.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        nudFont.Location = New Point(64, 297)
        nudFont.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        nudFont.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        nudFont.Name = "nudFont"
        nudFont.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        nudFont.Size = New Size(44, 20)
        nudFont.TabIndex = 64
        nudFont.TextAlign = HorizontalAlignment.Left
        nudFont.ThousandsSeparator = ","
        ' 
        ' ImageList1
        ' 
        ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), ImageListStreamer)
        ImageList1.TransparentColor = Color.Magenta
        ImageList1.Images.SetKeyName(0, "Save.bmp")
        ImageList1.Images.SetKeyName(1, "delete.bmp")
        ImageList1.Images.SetKeyName(2, "Search.bmp")
        ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.BackColor = Color.Transparent
        Label1.Location = New Point(4, 6)
        Label1.Name = "Label1"
        Label1.Size = New Size(161, 13)
        Label1.TabIndex = 59
        Label1.Text = "Data Entry Fields Display Order:"
        ' 
        ' lstFields
        ' 
        lstFields.FormattingEnabled = False
        lstFields.Location = New Point(7, 22)
        lstFields.Name = "lstFields"
        lstFields.Size = New Size(252, 121)
        lstFields.Sorted = False
        lstFields.TabIndex = 65
        ' 
        ' chkClientName
        ' 
        chkClientName.AutoCheck = False
        chkClientName.CheckAlign = ContentAlignment.MiddleLeft
        chkClientName.EditValue = True
        chkClientName.Location = New Point(7, 5)
        chkClientName.Name = "chkClientName"
        chkClientName.Properties.Appearance.BackColor = Color.Transparent
        chkClientName.Properties.Appearance.Options.UseBackColor = True
        chkClientName.Properties.Caption = "Client Name"
        chkClientName.Size = New Size(88, 19)
        chkClientName.TabIndex = 66
        chkClientName.TextAlign = ContentAlignment.MiddleLeft
        chkClientName.UseVisualStyleBackColor = False
        ' 
        ' chkClientCode
        ' 
        chkClientCode.AutoCheck = False
        chkClientCode.CheckAlign = ContentAlignment.MiddleLeft
        chkClientCode.EditValue = True
        chkClientCode.Location = New Point(7, 28)
        chkClientCode.Name = "chkClientCode"
        chkClientCode.Properties.Appearance.BackColor = Color.Transparent
        chkClientCode.Properties.Appearance.Options.UseBackColor = True
        chkClientCode.Properties.Caption = "Client Code"
        chkClientCode.Size = New Size(86, 19)
        chkClientCode.TabIndex = 67
        chkClientCode.TextAlign = ContentAlignment.MiddleLeft
        chkClientCode.UseVisualStyleBackColor = False
        ' 
        ' chkAccountNum
        ' 
        chkAccountNum.AutoCheck = False
        chkAccountNum.CheckAlign = ContentAlignment.MiddleLeft
        chkAccountNum.EditValue = True
        chkAccountNum.Location = New Point(7, 5)
        chkAccountNum.Name = "chkAccountNum"
        chkAccountNum.Properties.Appearance.BackColor = Color.Transparent
        chkAccountNum.Properties.Appearance.Options.UseBackColor = True
        chkAccountNum.Properties.Caption = "Account #"
        chkAccountNum.Size = New Size(78, 19)
        chkAccountNum.TabIndex = 68
        chkAccountNum.TextAlign = ContentAlignment.MiddleLeft
        chkAccountNum.UseVisualStyleBackColor = False
        ' 
        ' chkOwner
        ' 
        chkOwner.AutoCheck = False
        chkOwner.CheckAlign = ContentAlignment.MiddleLeft
        chkOwner.EditValue = True
        chkOwner.Location = New Point(7, 28)
        chkOwner.Name = "chkOwner"
        chkOwner.Properties.Appearance.BackColor = Color.Transparent
        chkOwner.Properties.Appearance.Options.UseBackColor = True
        chkOwner.Properties.Caption = "Owner"
        chkOwner.Size = New Size(61, 19)
        chkOwner.TabIndex = 69
        chkOwner.TextAlign = ContentAlignment.MiddleLeft
        chkOwner.UseVisualStyleBackColor = False
        ' 
        ' chkAddress
        ' 
        chkAddress.AutoCheck = False
        chkAddress.CheckAlign = ContentAlignment.MiddleLeft
        chkAddress.EditValue = True
        chkAddress.Location = New Point(7, 50)
        chkAddress.Name = "chkAddress"
        chkAddress.Properties.Appearance.BackColor = Color.Transparent
        chkAddress.Properties.Appearance.Options.UseBackColor = True
        chkAddress.Properties.Caption = "Address"
        chkAddress.Size = New Size(67, 19)
        chkAddress.TabIndex = 70
        chkAddress.TextAlign = ContentAlignment.MiddleLeft
        chkAddress.UseVisualStyleBackColor = False
        ' 
        ' Panel1
        ' 
        Panel1.BackColor = Color.Transparent
        Panel1.BorderStyle = BorderStyle.FixedSingle
        Panel1.Controls.Add(chkOwner)
        Panel1.Controls.Add(chkAccountNum)
        Panel1.Controls.Add(chkAddress)
        Panel1.Location = New Point(4, 211)
        Panel1.Name = "Panel1"
        Panel1.Size = New Size(130, 72)
        Panel1.TabIndex = 74
        ' 
        ' Panel2
        ' 
        Panel2.BackColor = Color.Transparent
        Panel2.BorderStyle = BorderStyle.FixedSingle
        Panel2.Controls.Add(chkClientCode)
        Panel2.Controls.Add(chkClientName)
        Panel2.Location = New Point(4, 151)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(130, 50)
        Panel2.TabIndex = 75
        ' 
        ' btnSaveExit
        ' 
        btnSaveExit.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnSaveExit.ContentAlignment = ContentAlignment.MiddleLeft
        btnSaveExit.FlatStyle = FlatStyle.Flat
        btnSaveExit.ImageAlign = ContentAlignment.MiddleLeft
        btnSaveExit.ImageIndex = 0
        btnSaveExit.ImageKey = ""
        btnSaveExit.ImageList = ImageList1
        btnSaveExit.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        btnSaveExit.Location = New Point(134, 294)
        btnSaveExit.Name = "btnSaveExit"
        btnSaveExit.Size = New Size(74, 27)
        btnSaveExit.TabIndex = 57
        btnSaveExit.Text = " Save"
        btnSaveExit.TextAlign = ContentAlignment.MiddleLeft
        btnSaveExit.TextAlignment = ContentAlignment.MiddleLeft
        btnSaveExit.TextImageRelation = TextImageRelation.ImageBeforeText
        btnSaveExit.UseVisualStyleBackColor = False
        ' 
        ' btnCancel
        ' 
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnCancel.ContentAlignment = ContentAlignment.MiddleLeft
        btnCancel.DialogResult = DialogResult.Cancel
        btnCancel.FlatStyle = FlatStyle.Flat
        btnCancel.ImageAlign = ContentAlignment.MiddleLeft
        btnCancel.ImageIndex = 1
        btnCancel.ImageKey = ""
        btnCancel.ImageList = ImageList1
        btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        btnCancel.Location = New Point(214, 294)
        btnCancel.Name = "btnCancel"
        btnCancel.Size = New Size(74, 27)
        btnCancel.TabIndex = 58
        btnCancel.Text = " Cancel"
        btnCancel.TextAlign = ContentAlignment.MiddleLeft
        btnCancel.TextAlignment = ContentAlignment.MiddleLeft
        btnCancel.TextImageRelation = TextImageRelation.ImageBeforeText
        btnCancel.UseVisualStyleBackColor = False
        ' 
        ' btnDown
        ' 
        btnDown.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnDown.BackgroundImageLayout = ImageLayout.Center
        btnDown.ContentAlignment = ContentAlignment.MiddleLeft
        btnDown.Enabled = False
        btnDown.FlatStyle = FlatStyle.Flat
        btnDown.Image = CType(resources.GetObject("btnDown.Image"), Image)
        btnDown.ImageAlign = ContentAlignment.MiddleLeft
        btnDown.ImageKey = ""
        btnDown.Location = New Point(265, 53)
        btnDown.Name = "btnDown"
        btnDown.Size = New Size(23, 25)
        btnDown.TabIndex = 77
        btnDown.TextAlign = ContentAlignment.MiddleLeft
        btnDown.TextAlignment = ContentAlignment.MiddleLeft
        btnDown.TextImageRelation = TextImageRelation.Overlay
        btnDown.UseVisualStyleBackColor = False
        ' 
        ' btnUp
        ' 
        btnUp.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnUp.BackgroundImageLayout = ImageLayout.Center
        btnUp.ContentAlignment = ContentAlignment.MiddleLeft
        btnUp.Enabled = False
        btnUp.FlatStyle = FlatStyle.Flat
        btnUp.Image = CType(resources.GetObject("btnUp.Image"), Image)
        btnUp.ImageAlign = ContentAlignment.MiddleLeft
        btnUp.ImageKey = ""
        btnUp.Location = New Point(265, 24)
        btnUp.Name = "btnUp"
        btnUp.Size = New Size(23, 25)
        btnUp.TabIndex = 76
        btnUp.TextAlign = ContentAlignment.MiddleLeft
        btnUp.TextAlignment = ContentAlignment.MiddleLeft
        btnUp.TextImageRelation = TextImageRelation.Overlay
        btnUp.UseVisualStyleBackColor = False
        ' 
        ' frmDelinquencyEntryConfiguration
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(292, 327)
        Controls.Add(btnDown)
        Controls.Add(btnUp)
        Controls.Add(Panel2)
        Controls.Add(Label2)
        Controls.Add(nudFont)
        Controls.Add(Label1)
        Controls.Add(btnSaveExit)
        Controls.Add(btnCancel)
        Controls.Add(lstFields)
        Controls.Add(Panel1)
        Name = "frmDelinquencyEntryConfiguration"
        SizeGripStyle = SizeGripStyle.Hide
        StartPosition = FormStartPosition.CenterParent
        Text = "Delinquency Entry Configuration"
        CType(nudFont.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(nudFont, ComponentModel.ISupportInitialize).EndInit()
        CType(lstFields, ComponentModel.ISupportInitialize).EndInit()
        CType(chkClientName.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkClientName, ComponentModel.ISupportInitialize).EndInit()
        CType(chkClientCode.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkClientCode, ComponentModel.ISupportInitialize).EndInit()
        CType(chkAccountNum.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkAccountNum, ComponentModel.ISupportInitialize).EndInit()
        CType(chkOwner.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkOwner, ComponentModel.ISupportInitialize).EndInit()
        CType(chkAddress.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(chkAddress, ComponentModel.ISupportInitialize).EndInit()
        Panel1.ResumeLayout(False)
        Panel2.ResumeLayout(False)
        CType(btnSaveExit, ComponentModel.ISupportInitialize).EndInit()
        CType(btnCancel, ComponentModel.ISupportInitialize).EndInit()
        CType(btnDown, ComponentModel.ISupportInitialize).EndInit()
        CType(btnUp, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudFont As ControlsLib.DJNumericUpDown
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSaveExit As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents lstFields As ControlsLib.TGListBox
    Friend WithEvents chkClientName As ControlsLib.TGCheckBox
    Friend WithEvents chkClientCode As ControlsLib.TGCheckBox
    Friend WithEvents chkAccountNum As ControlsLib.TGCheckBox
    Friend WithEvents chkOwner As ControlsLib.TGCheckBox
    Friend WithEvents chkAddress As ControlsLib.TGCheckBox
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
End Class
