<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectTAcct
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectTAcct))
        Me.clbTAccts = New ControlsLib.TGCheckedListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSave = New ControlsLib.DJButton()
        Me.components = New System.ComponentModel.Container()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.DJButton()
        Me.ImageList3 = New System.Windows.Forms.ImageList(Me.components)
        Me.chkUncheckAllClient = New ControlsLib.TGCheckBox()
        Me.chkAllClient = New ControlsLib.TGCheckBox()
        CType(Me.clbTAccts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUncheckAllClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClient.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'clbTAccts
        '
        Me.clbTAccts.CheckOnClick = True
        Me.clbTAccts.FormattingEnabled = False
        Me.clbTAccts.Location = New System.Drawing.Point(12, 46)
        Me.clbTAccts.Name = "clbTAccts"
        Me.clbTAccts.Size = New System.Drawing.Size(376, 216)
        Me.clbTAccts.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(274, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Select transaction accounts to include in statement run."
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 4
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(234, 271)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 16
        Me.btnSave.Text = " Select"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.ImageList1.Images.SetKeyName(4, "CheckGrammarHS.bmp")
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
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(315, 271)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'ImageList3
        '
        Me.ImageList3.ImageStream = CType(resources.GetObject("ImageList3.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList3.TransparentColor = System.Drawing.Color.Black
        Me.ImageList3.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList3.Images.SetKeyName(1, "UnCheckBoxHS.png")
        '
        'chkUncheckAllClient
        '
        Me.chkUncheckAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkUncheckAllClient.AutoCheck = False
        Me.chkUncheckAllClient.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllClient.Location = New System.Drawing.Point(13, 283)
        Me.chkUncheckAllClient.Name = "chkUncheckAllClient"
        Me.chkUncheckAllClient.Properties.Caption = "Uncheck All"
        Me.chkUncheckAllClient.Size = New System.Drawing.Size(80, 19)
        Me.chkUncheckAllClient.TabIndex = 80
        Me.chkUncheckAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUncheckAllClient.UseVisualStyleBackColor = False
        '
        'chkAllClient
        '
        Me.chkAllClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAllClient.AutoCheck = False
        Me.chkAllClient.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClient.EditValue = True
        Me.chkAllClient.Location = New System.Drawing.Point(13, 265)
        Me.chkAllClient.Name = "chkAllClient"
        Me.chkAllClient.Properties.Caption = "Check All"
        Me.chkAllClient.Size = New System.Drawing.Size(69, 19)
        Me.chkAllClient.TabIndex = 79
        Me.chkAllClient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClient.UseVisualStyleBackColor = False
        '
        'frmSelectTAcct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(401, 310)
        Me.Controls.Add(Me.chkUncheckAllClient)
        Me.Controls.Add(Me.chkAllClient)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.clbTAccts)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectTAcct"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Transaction Accounts"
        CType(Me.clbTAccts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUncheckAllClient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClient.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClient, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents clbTAccts As ControlsLib.TGCheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents ImageList3 As ImageList
    Friend WithEvents chkUncheckAllClient As ControlsLib.TGCheckBox
    Friend WithEvents chkAllClient As ControlsLib.TGCheckBox
End Class
