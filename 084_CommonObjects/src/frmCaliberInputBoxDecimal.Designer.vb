Imports DevExpress.XtraEditors

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCaliberInputBoxDecimal
    Inherits XtraForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCaliberInputBoxDecimal))
        Me.ImageList1 = New ImageList(Me.components)
        Me.btnSave = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        Me.lblPrompt = New Label()
        Me.txtValue = New ControlsLib.DecimalTextBox()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtValue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), ImageListStreamer)
        Me.ImageList1.TransparentColor = Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "dollar_sign.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        Me.btnSave.ContentAlignment = ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = FlatStyle.Flat
        Me.btnSave.ImageAlign = ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 3
        Me.btnSave.ImageOptions.ImageList = Me.ImageList1
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnSave.Location = New Point(237, 90)
        Me.btnSave.Margin = New Padding(3, 4, 3, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New Size(75, 33)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "OK"
        Me.btnSave.TextAlign = ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        Me.btnClose.ContentAlignment = ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = DialogResult.Cancel
        Me.btnClose.FlatStyle = FlatStyle.Flat
        Me.btnClose.ImageAlign = ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnClose.Location = New Point(313, 90)
        Me.btnClose.Margin = New Padding(3, 4, 3, 4)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New Size(86, 33)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "Cancel"
        Me.btnClose.TextAlign = ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'lblPrompt
        '
        Me.lblPrompt.AutoSize = True
        Me.lblPrompt.BackColor = Color.Transparent
        Me.lblPrompt.Location = New Point(14, 11)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New Size(47, 17)
        Me.lblPrompt.TabIndex = 11
        Me.lblPrompt.Text = "Label1"
        '
        'txtValue
        '
        Me.txtValue.AcceptsReturn = False
        Me.txtValue.AllowNegative = False
        Me.txtValue.AutoCompleteCustomSource = Nothing
        Me.txtValue.AutoCompleteMode = AutoCompleteMode.None
        Me.txtValue.AutoCompleteSource = AutoCompleteSource.None
        Me.txtValue.Location = New Point(14, 31)
        Me.txtValue.Margin = New Padding(3, 4, 3, 4)
        Me.txtValue.MaximumDecimalPlaces = 2
        Me.txtValue.mTextAlign = HorizontalAlignment.Right
        Me.txtValue.Name = "txtValue"
        Me.txtValue.PasswordChar = ""
        Me.txtValue.ShortCutsEnabled = False
        Me.txtValue.Size = New Size(385, 22)
        Me.txtValue.TabIndex = 1
        Me.txtValue.TextAlign = HorizontalAlignment.Right
        '
        'frmCaliberInputBoxDecimal
        '
        Me.AutoScaleDimensions = New SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.ClientSize = New Size(413, 138)
        Me.Controls.Add(Me.lblPrompt)
        Me.Controls.Add(Me.txtValue)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Me.Margin = New Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCaliberInputBoxDecimal"
        Me.ShowIcon = False
        Me.SizeGripStyle = SizeGripStyle.Hide
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Text = "frmCaliberInputBoxDecimal"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtValue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents lblPrompt As Label
    Friend WithEvents txtValue As ControlsLib.DecimalTextBox
End Class
