<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMailingMatrixDefaults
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMailingMatrixDefaults))
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.lstMM = New ControlsLib.TGListBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkForceMailMaster = New ControlsLib.TGCheckBox()
        Me.chkDefaultEmailMaster = New ControlsLib.TGCheckBox()
        Me.chkAllowEmailMaster = New ControlsLib.TGCheckBox()
        Me.chkDefaultMailMaster = New ControlsLib.TGCheckBox()
        Me.chkAllowMailMaster = New ControlsLib.TGCheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.chkPrimaryDefaultEmail = New ControlsLib.TGCheckBox()
        Me.chkPrimaryDefaultMail = New ControlsLib.TGCheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.chkOwnerDefaultEmail = New ControlsLib.TGCheckBox()
        Me.chkOwnerDefaultMail = New ControlsLib.TGCheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.chkNonOwnerDefaultEmail = New ControlsLib.TGCheckBox()
        Me.chkNonOwnerDefaultMail = New ControlsLib.TGCheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lstMM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        CType(Me.chkForceMailMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkForceMailMaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultEmailMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultEmailMaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowEmailMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowEmailMaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultMailMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultMailMaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowMailMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowMailMaster.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel3.SuspendLayout()
        CType(Me.chkPrimaryDefaultEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrimaryDefaultEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrimaryDefaultMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrimaryDefaultMail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        CType(Me.chkOwnerDefaultEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwnerDefaultEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwnerDefaultMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOwnerDefaultMail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel5.SuspendLayout()
        CType(Me.chkNonOwnerDefaultEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNonOwnerDefaultEmail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNonOwnerDefaultMail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkNonOwnerDefaultMail.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.ImageUri.Uri = "Save;Size16x16"
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(680, 534)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 36
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = "delete.bmp"
        Me.btnCancel.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.ImageOptions.ImageUri.Uri = "Cancel;Size16x16"
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(760, 534)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Padding = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 35
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'lstMM
        '
        Me.lstMM.FormattingEnabled = False
        Me.lstMM.Location = New System.Drawing.Point(12, 32)
        Me.lstMM.Name = "lstMM"
        Me.lstMM.Size = New System.Drawing.Size(374, 485)
        Me.lstMM.Sorted = False
        Me.lstMM.TabIndex = 37
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.BackColor = System.Drawing.Color.Transparent
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.chkForceMailMaster)
        Me.Panel2.Controls.Add(Me.chkDefaultEmailMaster)
        Me.Panel2.Controls.Add(Me.chkAllowEmailMaster)
        Me.Panel2.Controls.Add(Me.chkDefaultMailMaster)
        Me.Panel2.Controls.Add(Me.chkAllowMailMaster)
        Me.Panel2.Location = New System.Drawing.Point(412, 32)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(426, 132)
        Me.Panel2.TabIndex = 38
        '
        'chkForceMailMaster
        '
        Me.chkForceMailMaster.AutoCheck = False
        Me.chkForceMailMaster.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkForceMailMaster.Location = New System.Drawing.Point(26, 55)
        Me.chkForceMailMaster.Name = "chkForceMailMaster"
        Me.chkForceMailMaster.Properties.Caption = "Force Mail to be Mandatory for the Correspondence Type"
        Me.chkForceMailMaster.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkForceMailMaster.Size = New System.Drawing.Size(320, 19)
        Me.chkForceMailMaster.TabIndex = 4
        Me.chkForceMailMaster.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkForceMailMaster.UseVisualStyleBackColor = False
        '
        'chkDefaultEmailMaster
        '
        Me.chkDefaultEmailMaster.AutoCheck = False
        Me.chkDefaultEmailMaster.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultEmailMaster.Location = New System.Drawing.Point(26, 106)
        Me.chkDefaultEmailMaster.Name = "chkDefaultEmailMaster"
        Me.chkDefaultEmailMaster.Properties.Caption = "Set Email to Checked by Default for this Correspondence type"
        Me.chkDefaultEmailMaster.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefaultEmailMaster.Size = New System.Drawing.Size(342, 19)
        Me.chkDefaultEmailMaster.TabIndex = 3
        Me.chkDefaultEmailMaster.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDefaultEmailMaster.UseVisualStyleBackColor = False
        '
        'chkAllowEmailMaster
        '
        Me.chkAllowEmailMaster.AutoCheck = False
        Me.chkAllowEmailMaster.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowEmailMaster.Location = New System.Drawing.Point(8, 83)
        Me.chkAllowEmailMaster.Name = "chkAllowEmailMaster"
        Me.chkAllowEmailMaster.Properties.Caption = "Allow Email for this Correspondence type"
        Me.chkAllowEmailMaster.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowEmailMaster.Size = New System.Drawing.Size(238, 19)
        Me.chkAllowEmailMaster.TabIndex = 2
        Me.chkAllowEmailMaster.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllowEmailMaster.UseVisualStyleBackColor = False
        '
        'chkDefaultMailMaster
        '
        Me.chkDefaultMailMaster.AutoCheck = False
        Me.chkDefaultMailMaster.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkDefaultMailMaster.Location = New System.Drawing.Point(26, 32)
        Me.chkDefaultMailMaster.Name = "chkDefaultMailMaster"
        Me.chkDefaultMailMaster.Properties.Caption = "Set Mail to Checked by Default for this Correspondence type"
        Me.chkDefaultMailMaster.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkDefaultMailMaster.Size = New System.Drawing.Size(337, 19)
        Me.chkDefaultMailMaster.TabIndex = 1
        Me.chkDefaultMailMaster.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkDefaultMailMaster.UseVisualStyleBackColor = False
        '
        'chkAllowMailMaster
        '
        Me.chkAllowMailMaster.AutoCheck = False
        Me.chkAllowMailMaster.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllowMailMaster.Location = New System.Drawing.Point(8, 9)
        Me.chkAllowMailMaster.Name = "chkAllowMailMaster"
        Me.chkAllowMailMaster.Properties.Caption = "Allow Mail for this Correspondence type"
        Me.chkAllowMailMaster.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllowMailMaster.Size = New System.Drawing.Size(233, 19)
        Me.chkAllowMailMaster.TabIndex = 0
        Me.chkAllowMailMaster.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllowMailMaster.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(412, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 39
        Me.Label1.Text = "Master Settings"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(412, 212)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 13)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Primary Owner Defaults"
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.BackColor = System.Drawing.Color.Transparent
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.chkPrimaryDefaultEmail)
        Me.Panel3.Controls.Add(Me.chkPrimaryDefaultMail)
        Me.Panel3.Location = New System.Drawing.Point(412, 228)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(426, 79)
        Me.Panel3.TabIndex = 40
        '
        'chkPrimaryDefaultEmail
        '
        Me.chkPrimaryDefaultEmail.AutoCheck = False
        Me.chkPrimaryDefaultEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrimaryDefaultEmail.Location = New System.Drawing.Point(8, 36)
        Me.chkPrimaryDefaultEmail.Name = "chkPrimaryDefaultEmail"
        Me.chkPrimaryDefaultEmail.Properties.Caption = "Set Email to Checked by Default for this Correspondence type"
        Me.chkPrimaryDefaultEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrimaryDefaultEmail.Size = New System.Drawing.Size(342, 19)
        Me.chkPrimaryDefaultEmail.TabIndex = 3
        Me.chkPrimaryDefaultEmail.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPrimaryDefaultEmail.UseVisualStyleBackColor = False
        '
        'chkPrimaryDefaultMail
        '
        Me.chkPrimaryDefaultMail.AutoCheck = False
        Me.chkPrimaryDefaultMail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrimaryDefaultMail.Location = New System.Drawing.Point(8, 13)
        Me.chkPrimaryDefaultMail.Name = "chkPrimaryDefaultMail"
        Me.chkPrimaryDefaultMail.Properties.Caption = "Set Mail to Checked by Default for this Correspondence type"
        Me.chkPrimaryDefaultMail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrimaryDefaultMail.Size = New System.Drawing.Size(337, 19)
        Me.chkPrimaryDefaultMail.TabIndex = 1
        Me.chkPrimaryDefaultMail.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkPrimaryDefaultMail.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(412, 315)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(144, 13)
        Me.Label3.TabIndex = 43
        Me.Label3.Text = "Non-Primary Owner Defaults"
        '
        'Panel4
        '
        Me.Panel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel4.BackColor = System.Drawing.Color.Transparent
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.chkOwnerDefaultEmail)
        Me.Panel4.Controls.Add(Me.chkOwnerDefaultMail)
        Me.Panel4.Location = New System.Drawing.Point(412, 331)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(426, 79)
        Me.Panel4.TabIndex = 42
        '
        'chkOwnerDefaultEmail
        '
        Me.chkOwnerDefaultEmail.AutoCheck = False
        Me.chkOwnerDefaultEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOwnerDefaultEmail.Location = New System.Drawing.Point(8, 36)
        Me.chkOwnerDefaultEmail.Name = "chkOwnerDefaultEmail"
        Me.chkOwnerDefaultEmail.Properties.Caption = "Set Email to Checked by Default for this Correspondence type"
        Me.chkOwnerDefaultEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOwnerDefaultEmail.Size = New System.Drawing.Size(342, 19)
        Me.chkOwnerDefaultEmail.TabIndex = 3
        Me.chkOwnerDefaultEmail.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOwnerDefaultEmail.UseVisualStyleBackColor = False
        '
        'chkOwnerDefaultMail
        '
        Me.chkOwnerDefaultMail.AutoCheck = False
        Me.chkOwnerDefaultMail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOwnerDefaultMail.Location = New System.Drawing.Point(8, 13)
        Me.chkOwnerDefaultMail.Name = "chkOwnerDefaultMail"
        Me.chkOwnerDefaultMail.Properties.Caption = "Set Mail to Checked by Default for this Correspondence type"
        Me.chkOwnerDefaultMail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOwnerDefaultMail.Size = New System.Drawing.Size(337, 19)
        Me.chkOwnerDefaultMail.TabIndex = 1
        Me.chkOwnerDefaultMail.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkOwnerDefaultMail.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(412, 422)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(105, 13)
        Me.Label4.TabIndex = 45
        Me.Label4.Text = "Non-Owner Defaults"
        '
        'Panel5
        '
        Me.Panel5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel5.BackColor = System.Drawing.Color.Transparent
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel5.Controls.Add(Me.chkNonOwnerDefaultEmail)
        Me.Panel5.Controls.Add(Me.chkNonOwnerDefaultMail)
        Me.Panel5.Location = New System.Drawing.Point(412, 438)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(426, 79)
        Me.Panel5.TabIndex = 44
        '
        'chkNonOwnerDefaultEmail
        '
        Me.chkNonOwnerDefaultEmail.AutoCheck = False
        Me.chkNonOwnerDefaultEmail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNonOwnerDefaultEmail.Location = New System.Drawing.Point(8, 36)
        Me.chkNonOwnerDefaultEmail.Name = "chkNonOwnerDefaultEmail"
        Me.chkNonOwnerDefaultEmail.Properties.Caption = "Set Email to Checked by Default for this Correspondence type"
        Me.chkNonOwnerDefaultEmail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNonOwnerDefaultEmail.Size = New System.Drawing.Size(342, 19)
        Me.chkNonOwnerDefaultEmail.TabIndex = 3
        Me.chkNonOwnerDefaultEmail.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkNonOwnerDefaultEmail.UseVisualStyleBackColor = False
        '
        'chkNonOwnerDefaultMail
        '
        Me.chkNonOwnerDefaultMail.AutoCheck = False
        Me.chkNonOwnerDefaultMail.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkNonOwnerDefaultMail.Location = New System.Drawing.Point(8, 13)
        Me.chkNonOwnerDefaultMail.Name = "chkNonOwnerDefaultMail"
        Me.chkNonOwnerDefaultMail.Properties.Caption = "Set Mail to Checked by Default for this Correspondence type"
        Me.chkNonOwnerDefaultMail.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkNonOwnerDefaultMail.Size = New System.Drawing.Size(337, 19)
        Me.chkNonOwnerDefaultMail.TabIndex = 1
        Me.chkNonOwnerDefaultMail.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkNonOwnerDefaultMail.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(9, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(118, 13)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Correspondence Types"
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.ForeColor = System.Drawing.Color.Firebrick
        Me.Label6.Location = New System.Drawing.Point(412, 177)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(422, 37)
        Me.Label6.TabIndex = 47
        Me.Label6.Text = "The following sections are used to determine the default mail matrix settings upo" & _
    "n the creation of new contacts."
        '
        'frmMailingMatrixDefaults
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(846, 572)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.lstMM)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMailingMatrixDefaults"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Mailing Matrix Default Settings"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lstMM, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.chkForceMailMaster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkForceMailMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultEmailMaster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultEmailMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowEmailMaster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowEmailMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultMailMaster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultMailMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowMailMaster.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowMailMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.chkPrimaryDefaultEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrimaryDefaultEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrimaryDefaultMail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrimaryDefaultMail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel4.PerformLayout()
        CType(Me.chkOwnerDefaultEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwnerDefaultEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwnerDefaultMail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOwnerDefaultMail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel5.ResumeLayout(False)
        Me.Panel5.PerformLayout()
        CType(Me.chkNonOwnerDefaultEmail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNonOwnerDefaultEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNonOwnerDefaultMail.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkNonOwnerDefaultMail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents lstMM As ControlsLib.TGListBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents chkForceMailMaster As ControlsLib.TGCheckBox
    Friend WithEvents chkDefaultEmailMaster As ControlsLib.TGCheckBox
    Friend WithEvents chkAllowEmailMaster As ControlsLib.TGCheckBox
    Friend WithEvents chkDefaultMailMaster As ControlsLib.TGCheckBox
    Friend WithEvents chkAllowMailMaster As ControlsLib.TGCheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents chkPrimaryDefaultEmail As ControlsLib.TGCheckBox
    Friend WithEvents chkPrimaryDefaultMail As ControlsLib.TGCheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents chkOwnerDefaultEmail As ControlsLib.TGCheckBox
    Friend WithEvents chkOwnerDefaultMail As ControlsLib.TGCheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents chkNonOwnerDefaultEmail As ControlsLib.TGCheckBox
    Friend WithEvents chkNonOwnerDefaultMail As ControlsLib.TGCheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
End Class
