<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDepositSettings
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDepositSettings))
        Me.btnSave = New ControlsLib.djButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnCancel = New ControlsLib.djButton()
        Me.chkUseDepositSlips = New ControlsLib.tgCheckBox()
        Me.chkAllowMultiple = New ControlsLib.tgCheckBox()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseDepositSlips, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseDepositSlips.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowMultiple, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowMultiple.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(151, 104)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = " Save"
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
        Me.btnCancel.Location = New System.Drawing.Point(231, 104)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkUseDepositSlips
        '
        Me.chkUseDepositSlips.AutoCheck = False
        Me.chkUseDepositSlips.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseDepositSlips.Location = New System.Drawing.Point(12, 12)
        Me.chkUseDepositSlips.Name = "chkUseDepositSlips"
        Me.chkUseDepositSlips.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseDepositSlips.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseDepositSlips.Properties.Caption = "Use Deposit Slips"
        Me.chkUseDepositSlips.Size = New System.Drawing.Size(109, 19)
        Me.chkUseDepositSlips.TabIndex = 7
        Me.chkUseDepositSlips.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseDepositSlips.UseVisualStyleBackColor = False
        '
        'chkAllowMultiple
        '
        Me.chkAllowMultiple.AutoCheck = False
        Me.chkAllowMultiple.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllowMultiple.Location = New System.Drawing.Point(30, 28)
        Me.chkAllowMultiple.Name = "chkAllowMultiple"
        Me.chkAllowMultiple.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkAllowMultiple.Properties.Appearance.Options.UseBackColor = True
        Me.chkAllowMultiple.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllowMultiple.Properties.Appearance.TextOptions.Trimming = DevExpress.Utils.Trimming.None
        Me.chkAllowMultiple.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Bottom
        Me.chkAllowMultiple.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.NoWrap
        Me.chkAllowMultiple.Properties.AutoHeight = False
        Me.chkAllowMultiple.Properties.Caption = "Allow multiple slips to be open for same Client and Bank Account"
        Me.chkAllowMultiple.Size = New System.Drawing.Size(241, 38)
        Me.chkAllowMultiple.TabIndex = 8
        Me.chkAllowMultiple.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllowMultiple.UseVisualStyleBackColor = False
        '
        'frmDepositSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(309, 133)
        Me.Controls.Add(Me.chkAllowMultiple)
        Me.Controls.Add(Me.chkUseDepositSlips)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDepositSettings"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Deposit Settings"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseDepositSlips.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseDepositSlips, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowMultiple.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowMultiple, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnSave As ControlsLib.djButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnCancel As ControlsLib.djButton
    Friend WithEvents chkUseDepositSlips As ControlsLib.tgCheckBox
    Friend WithEvents chkAllowMultiple As ControlsLib.tgCheckBox

End Class
