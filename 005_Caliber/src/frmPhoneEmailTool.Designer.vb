<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhoneEmailTool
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPhoneEmailTool))
		Me.clbClients = New ControlsLib.TGCheckedListBox()
		Me.clbPhoneTypes = New ControlsLib.TGCheckedListBox()
		Me.chkPhoneSetPrimary = New ControlsLib.TGCheckBox()
		Me.chkPhoneNotPrimary = New ControlsLib.TGCheckBox()
		Me.rdoAllContacts = New System.Windows.Forms.RadioButton()
		Me.rdoOwnersOnly = New System.Windows.Forms.RadioButton()
		Me.rdoNonOwnersOnly = New System.Windows.Forms.RadioButton()
		Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
		Me.chkUncheckAllClients = New ControlsLib.TGCheckBox()
		Me.chkCheckAllClients = New ControlsLib.TGCheckBox()
		Me.chkUncheckMatrix = New ControlsLib.TGCheckBox()
		Me.chkChkAllMatrix = New ControlsLib.TGCheckBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
		Me.btnCancel = New ControlsLib.DJButton()
		Me.btnProcess = New ControlsLib.DJButton()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.chkEmailClearPrimary = New ControlsLib.TGCheckBox()
		Me.chkEmailSetPrimary = New ControlsLib.TGCheckBox()
		Me.chkEmailClearMailMatrix = New ControlsLib.TGCheckBox()
		Me.chkEmailSetMM = New ControlsLib.TGCheckBox()
		CType(Me.clbClients, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.clbPhoneTypes, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkPhoneSetPrimary, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkPhoneSetPrimary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkPhoneNotPrimary, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkPhoneNotPrimary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkUncheckAllClients, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkUncheckAllClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkCheckAllClients, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkCheckAllClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkUncheckMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkUncheckMatrix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkChkAllMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkChkAllMatrix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.SuspendLayout()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.btnProcess, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel1.SuspendLayout()
		CType(Me.chkEmailClearPrimary, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkEmailClearPrimary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkEmailSetPrimary, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkEmailSetPrimary.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkEmailClearMailMatrix, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkEmailClearMailMatrix.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkEmailSetMM, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.chkEmailSetMM.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'clbClients
		'
		Me.clbClients.CheckOnClick = True
		Me.clbClients.FormattingEnabled = False
		Me.clbClients.IntegralHeight = False
		Me.clbClients.Location = New System.Drawing.Point(12, 27)
		Me.clbClients.Name = "clbClients"
		Me.clbClients.Size = New System.Drawing.Size(300, 388)
		Me.clbClients.Sorted = False
		Me.clbClients.TabIndex = 0
		Me.clbClients.ThreeDCheckBoxes = False
		'
		'clbPhoneTypes
		'
		Me.clbPhoneTypes.CheckOnClick = True
		Me.clbPhoneTypes.FormattingEnabled = False
		Me.clbPhoneTypes.IntegralHeight = False
		Me.clbPhoneTypes.Location = New System.Drawing.Point(332, 26)
		Me.clbPhoneTypes.Name = "clbPhoneTypes"
		Me.clbPhoneTypes.Size = New System.Drawing.Size(300, 123)
		Me.clbPhoneTypes.Sorted = False
		Me.clbPhoneTypes.TabIndex = 1
		Me.clbPhoneTypes.ThreeDCheckBoxes = False
		'
		'chkPhoneSetPrimary
		'
		Me.chkPhoneSetPrimary.AutoCheck = False
		Me.chkPhoneSetPrimary.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkPhoneSetPrimary.Location = New System.Drawing.Point(638, 31)
		Me.chkPhoneSetPrimary.Name = "chkPhoneSetPrimary"
		Me.chkPhoneSetPrimary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkPhoneSetPrimary.Properties.Appearance.Options.UseBackColor = True
		Me.chkPhoneSetPrimary.Properties.Caption = "Set Primary"
		Me.chkPhoneSetPrimary.Size = New System.Drawing.Size(82, 19)
		Me.chkPhoneSetPrimary.TabIndex = 2
		Me.chkPhoneSetPrimary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkPhoneSetPrimary.UseVisualStyleBackColor = False
		'
		'chkPhoneNotPrimary
		'
		Me.chkPhoneNotPrimary.AutoCheck = False
		Me.chkPhoneNotPrimary.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkPhoneNotPrimary.Location = New System.Drawing.Point(638, 54)
		Me.chkPhoneNotPrimary.Name = "chkPhoneNotPrimary"
		Me.chkPhoneNotPrimary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkPhoneNotPrimary.Properties.Appearance.Options.UseBackColor = True
		Me.chkPhoneNotPrimary.Properties.Caption = "Clear Primary"
		Me.chkPhoneNotPrimary.Size = New System.Drawing.Size(92, 19)
		Me.chkPhoneNotPrimary.TabIndex = 3
		Me.chkPhoneNotPrimary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkPhoneNotPrimary.UseVisualStyleBackColor = False
		'
		'rdoAllContacts
		'
		Me.rdoAllContacts.AutoSize = True
		Me.rdoAllContacts.Checked = True
		Me.rdoAllContacts.Location = New System.Drawing.Point(19, 22)
		Me.rdoAllContacts.Name = "rdoAllContacts"
		Me.rdoAllContacts.Size = New System.Drawing.Size(82, 17)
		Me.rdoAllContacts.TabIndex = 5
		Me.rdoAllContacts.TabStop = True
		Me.rdoAllContacts.Text = "All Contacts"
		Me.rdoAllContacts.UseVisualStyleBackColor = False
		'
		'rdoOwnersOnly
		'
		Me.rdoOwnersOnly.AutoSize = True
		Me.rdoOwnersOnly.Location = New System.Drawing.Point(19, 45)
		Me.rdoOwnersOnly.Name = "rdoOwnersOnly"
		Me.rdoOwnersOnly.Size = New System.Drawing.Size(87, 17)
		Me.rdoOwnersOnly.TabIndex = 6
		Me.rdoOwnersOnly.Text = "Owners Only"
		Me.rdoOwnersOnly.UseVisualStyleBackColor = False
		'
		'rdoNonOwnersOnly
		'
		Me.rdoNonOwnersOnly.AutoSize = True
		Me.rdoNonOwnersOnly.Location = New System.Drawing.Point(19, 68)
		Me.rdoNonOwnersOnly.Name = "rdoNonOwnersOnly"
		Me.rdoNonOwnersOnly.Size = New System.Drawing.Size(109, 17)
		Me.rdoNonOwnersOnly.TabIndex = 7
		Me.rdoNonOwnersOnly.Text = "Non Owners Only"
		Me.rdoNonOwnersOnly.UseVisualStyleBackColor = False
		'
		'ImageList1
		'
		Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
		Me.ImageList1.TransparentColor = System.Drawing.Color.Black
		Me.ImageList1.Images.SetKeyName(0, "delete.bmp")
		Me.ImageList1.Images.SetKeyName(1, "RightArrow.bmp")
		'
		'chkUncheckAllClients
		'
		Me.chkUncheckAllClients.AutoCheck = False
		Me.chkUncheckAllClients.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkUncheckAllClients.Location = New System.Drawing.Point(15, 453)
		Me.chkUncheckAllClients.Name = "chkUncheckAllClients"
		Me.chkUncheckAllClients.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkUncheckAllClients.Properties.Appearance.Options.UseBackColor = True
		Me.chkUncheckAllClients.Properties.Caption = "Uncheck All"
		Me.chkUncheckAllClients.Size = New System.Drawing.Size(86, 19)
		Me.chkUncheckAllClients.TabIndex = 21
		Me.chkUncheckAllClients.TabStop = False
		Me.chkUncheckAllClients.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkUncheckAllClients.UseVisualStyleBackColor = False
		'
		'chkCheckAllClients
		'
		Me.chkCheckAllClients.AutoCheck = False
		Me.chkCheckAllClients.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkCheckAllClients.EditValue = True
		Me.chkCheckAllClients.Location = New System.Drawing.Point(15, 437)
		Me.chkCheckAllClients.Name = "chkCheckAllClients"
		Me.chkCheckAllClients.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkCheckAllClients.Properties.Appearance.Options.UseBackColor = True
		Me.chkCheckAllClients.Properties.Caption = "Check All"
		Me.chkCheckAllClients.Size = New System.Drawing.Size(73, 19)
		Me.chkCheckAllClients.TabIndex = 20
		Me.chkCheckAllClients.TabStop = False
		Me.chkCheckAllClients.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkCheckAllClients.UseVisualStyleBackColor = False
		'
		'chkUncheckMatrix
		'
		Me.chkUncheckMatrix.AutoCheck = False
		Me.chkUncheckMatrix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkUncheckMatrix.Location = New System.Drawing.Point(334, 168)
		Me.chkUncheckMatrix.Name = "chkUncheckMatrix"
		Me.chkUncheckMatrix.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkUncheckMatrix.Properties.Appearance.Options.UseBackColor = True
		Me.chkUncheckMatrix.Properties.Caption = "Uncheck All"
		Me.chkUncheckMatrix.Size = New System.Drawing.Size(86, 19)
		Me.chkUncheckMatrix.TabIndex = 23
		Me.chkUncheckMatrix.TabStop = False
		Me.chkUncheckMatrix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkUncheckMatrix.UseVisualStyleBackColor = False
		'
		'chkChkAllMatrix
		'
		Me.chkChkAllMatrix.AutoCheck = False
		Me.chkChkAllMatrix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkChkAllMatrix.EditValue = True
		Me.chkChkAllMatrix.Location = New System.Drawing.Point(334, 152)
		Me.chkChkAllMatrix.Name = "chkChkAllMatrix"
		Me.chkChkAllMatrix.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkChkAllMatrix.Properties.Appearance.Options.UseBackColor = True
		Me.chkChkAllMatrix.Properties.Caption = "Check All"
		Me.chkChkAllMatrix.Size = New System.Drawing.Size(73, 19)
		Me.chkChkAllMatrix.TabIndex = 22
		Me.chkChkAllMatrix.TabStop = False
		Me.chkChkAllMatrix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkChkAllMatrix.UseVisualStyleBackColor = False
		'
		'GroupBox1
		'
		Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
		Me.GroupBox1.Controls.Add(Me.rdoAllContacts)
		Me.GroupBox1.Controls.Add(Me.rdoOwnersOnly)
		Me.GroupBox1.Controls.Add(Me.rdoNonOwnersOnly)
		Me.GroupBox1.Location = New System.Drawing.Point(334, 334)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(434, 102)
		Me.GroupBox1.TabIndex = 24
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Apply To"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Location = New System.Drawing.Point(12, 10)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(188, 13)
		Me.Label1.TabIndex = 25
		Me.Label1.Text = "Check clients to apply this process to."
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Location = New System.Drawing.Point(329, 9)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(218, 13)
		Me.Label2.TabIndex = 26
		Me.Label2.Text = "Check phone types to apply this process to."
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.ImageIndex = 0
		Me.btnCancel.ImageKey = ""
		Me.btnCancel.ImageList = Me.ImageList1
		Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
		Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnCancel.Location = New System.Drawing.Point(694, 461)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(74, 27)
		Me.btnCancel.TabIndex = 9
		Me.btnCancel.Text = "Close"
		Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnCancel.UseVisualStyleBackColor = False
		'
		'btnProcess
		'
		Me.btnProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnProcess.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.btnProcess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnProcess.ImageIndex = 1
		Me.btnProcess.ImageKey = ""
		Me.btnProcess.ImageList = Me.ImageList1
		Me.btnProcess.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
		Me.btnProcess.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
		Me.btnProcess.Location = New System.Drawing.Point(553, 461)
		Me.btnProcess.Name = "btnProcess"
		Me.btnProcess.Size = New System.Drawing.Size(135, 27)
		Me.btnProcess.TabIndex = 8
		Me.btnProcess.Text = "Process Selections"
		Me.btnProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnProcess.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
		Me.btnProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
		Me.btnProcess.UseVisualStyleBackColor = False
		'
		'Panel1
		'
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel1.Controls.Add(Me.Label3)
		Me.Panel1.Location = New System.Drawing.Point(334, 205)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(298, 98)
		Me.Panel1.TabIndex = 27
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.Location = New System.Drawing.Point(3, 3)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(84, 13)
		Me.Label3.TabIndex = 0
		Me.Label3.Text = "Email Addresses"
		'
		'chkEmailClearPrimary
		'
		Me.chkEmailClearPrimary.AutoCheck = False
		Me.chkEmailClearPrimary.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkEmailClearPrimary.Location = New System.Drawing.Point(638, 232)
		Me.chkEmailClearPrimary.Name = "chkEmailClearPrimary"
		Me.chkEmailClearPrimary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkEmailClearPrimary.Properties.Appearance.Options.UseBackColor = True
		Me.chkEmailClearPrimary.Properties.Caption = "Clear Primary"
		Me.chkEmailClearPrimary.Size = New System.Drawing.Size(92, 19)
		Me.chkEmailClearPrimary.TabIndex = 29
		Me.chkEmailClearPrimary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkEmailClearPrimary.UseVisualStyleBackColor = False
		'
		'chkEmailSetPrimary
		'
		Me.chkEmailSetPrimary.AutoCheck = False
		Me.chkEmailSetPrimary.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkEmailSetPrimary.Location = New System.Drawing.Point(638, 209)
		Me.chkEmailSetPrimary.Name = "chkEmailSetPrimary"
		Me.chkEmailSetPrimary.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkEmailSetPrimary.Properties.Appearance.Options.UseBackColor = True
		Me.chkEmailSetPrimary.Properties.Caption = "Set Primary"
		Me.chkEmailSetPrimary.Size = New System.Drawing.Size(82, 19)
		Me.chkEmailSetPrimary.TabIndex = 28
		Me.chkEmailSetPrimary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkEmailSetPrimary.UseVisualStyleBackColor = False
		'
		'chkEmailClearMailMatrix
		'
		Me.chkEmailClearMailMatrix.AutoCheck = False
		Me.chkEmailClearMailMatrix.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkEmailClearMailMatrix.Location = New System.Drawing.Point(638, 278)
		Me.chkEmailClearMailMatrix.Name = "chkEmailClearMailMatrix"
		Me.chkEmailClearMailMatrix.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkEmailClearMailMatrix.Properties.Appearance.Options.UseBackColor = True
		Me.chkEmailClearMailMatrix.Properties.Caption = "Clear Mail Matrix"
		Me.chkEmailClearMailMatrix.Size = New System.Drawing.Size(112, 19)
		Me.chkEmailClearMailMatrix.TabIndex = 31
		Me.chkEmailClearMailMatrix.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkEmailClearMailMatrix.UseVisualStyleBackColor = False
		'
		'chkEmailSetMM
		'
		Me.chkEmailSetMM.AutoCheck = False
		Me.chkEmailSetMM.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkEmailSetMM.Location = New System.Drawing.Point(638, 255)
		Me.chkEmailSetMM.Name = "chkEmailSetMM"
		Me.chkEmailSetMM.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
		Me.chkEmailSetMM.Properties.Appearance.Options.UseBackColor = True
		Me.chkEmailSetMM.Properties.Caption = "Set Mail Matrix"
		Me.chkEmailSetMM.Size = New System.Drawing.Size(102, 19)
		Me.chkEmailSetMM.TabIndex = 30
		Me.chkEmailSetMM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.chkEmailSetMM.UseVisualStyleBackColor = False
		'
		'frmPhoneEmailTool
		'
		Me.AcceptButton = Me.btnCancel
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(780, 500)
		Me.Controls.Add(Me.chkEmailClearMailMatrix)
		Me.Controls.Add(Me.chkEmailSetMM)
		Me.Controls.Add(Me.chkEmailClearPrimary)
		Me.Controls.Add(Me.chkEmailSetPrimary)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.GroupBox1)
		Me.Controls.Add(Me.chkUncheckMatrix)
		Me.Controls.Add(Me.chkChkAllMatrix)
		Me.Controls.Add(Me.chkUncheckAllClients)
		Me.Controls.Add(Me.chkCheckAllClients)
		Me.Controls.Add(Me.btnProcess)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.chkPhoneNotPrimary)
		Me.Controls.Add(Me.chkPhoneSetPrimary)
		Me.Controls.Add(Me.clbPhoneTypes)
		Me.Controls.Add(Me.clbClients)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmPhoneEmailTool"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Phone / Email Options Tool"
		CType(Me.clbClients, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.clbPhoneTypes, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkPhoneSetPrimary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkPhoneSetPrimary, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkPhoneNotPrimary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkPhoneNotPrimary, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkUncheckAllClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkUncheckAllClients, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkCheckAllClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkCheckAllClients, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkUncheckMatrix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkUncheckMatrix, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkChkAllMatrix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkChkAllMatrix, System.ComponentModel.ISupportInitialize).EndInit()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.btnProcess, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel1.ResumeLayout(False)
		Me.Panel1.PerformLayout()
		CType(Me.chkEmailClearPrimary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkEmailClearPrimary, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkEmailSetPrimary.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkEmailSetPrimary, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkEmailClearMailMatrix.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkEmailClearMailMatrix, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkEmailSetMM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.chkEmailSetMM, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents clbClients As ControlsLib.TGCheckedListBox
    Friend WithEvents clbPhoneTypes As ControlsLib.TGCheckedListBox
    Friend WithEvents chkPhoneSetPrimary As ControlsLib.TGCheckBox
    Friend WithEvents chkPhoneNotPrimary As ControlsLib.TGCheckBox
    Friend WithEvents rdoAllContacts As System.Windows.Forms.RadioButton
    Friend WithEvents rdoOwnersOnly As System.Windows.Forms.RadioButton
    Friend WithEvents rdoNonOwnersOnly As System.Windows.Forms.RadioButton
    Friend WithEvents btnProcess As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents chkUncheckAllClients As ControlsLib.TGCheckBox
    Friend WithEvents chkCheckAllClients As ControlsLib.TGCheckBox
    Friend WithEvents chkUncheckMatrix As ControlsLib.TGCheckBox
    Friend WithEvents chkChkAllMatrix As ControlsLib.TGCheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkEmailClearPrimary As ControlsLib.TGCheckBox
    Friend WithEvents chkEmailSetPrimary As ControlsLib.TGCheckBox
    Friend WithEvents chkEmailClearMailMatrix As ControlsLib.TGCheckBox
    Friend WithEvents chkEmailSetMM As ControlsLib.TGCheckBox
End Class
