<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDelProcess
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDelProcess))
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtProcessName = New ControlsLib.DJTextBox
        Me.nudDays = New ControlsLib.DJNumericUpDown
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnClose = New ControlsLib.DJButton
        Me.ImageList2 = New System.Windows.Forms.ImageList
        Me.btnSave = New ControlsLib.DJButton
        Me.chkGroupTransactions = New DevExpress.XtraEditors.CheckEdit
        Me.txtMinimumBalance = New ControlsLib.DecimalTextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMaximumBalance = New ControlsLib.DecimalTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkSinglestepProcess = New DevExpress.XtraEditors.CheckEdit
        Me.chkCombineFees = New DevExpress.XtraEditors.CheckEdit
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDays, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDays.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupTransactions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMinimumBalance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMaximumBalance.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSinglestepProcess.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCombineFees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(12, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Process Name"
        '
        'txtProcessName
        '
        Me.txtProcessName.AcceptsReturn = False
        Me.txtProcessName.AutoCompleteCustomSource = Nothing
        Me.txtProcessName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtProcessName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtProcessName.Location = New System.Drawing.Point(15, 24)
        Me.txtProcessName.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtProcessName.Name = "txtProcessName"
        Me.txtProcessName.PasswordChar = ""
        Me.txtProcessName.ShortCutsEnabled = False
        Me.txtProcessName.Size = New System.Drawing.Size(363, 20)
        Me.txtProcessName.TabIndex = 1
        Me.txtProcessName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'nudDays
        '
        Me.nudDays.DecimalPlaces = 0
        Me.nudDays.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDays.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDays.Location = New System.Drawing.Point(211, 49)
        Me.nudDays.Maximum = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudDays.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDays.Name = "nudDays"
        Me.nudDays.Properties.MaxValue = New Decimal(New Integer() {1000000, 0, 0, 0})
        Me.nudDays.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudDays.Size = New System.Drawing.Size(60, 20)
        Me.nudDays.TabIndex = 2
        Me.nudDays.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudDays.ThousandsSeparator = ","
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(13, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(186, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Days after charge to initiate process:"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 3
        Me.btnClose.ImageOptions.ImageList = Me.ImageList2
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(307, 354)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 45
        Me.btnClose.Text = " Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'ImageList2
        '
        Me.ImageList2.ImageStream = CType(resources.GetObject("ImageList2.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList2.TransparentColor = System.Drawing.Color.Black
        Me.ImageList2.Images.SetKeyName(0, "CheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(1, "UnCheckBoxHS.png")
        Me.ImageList2.Images.SetKeyName(2, "saveHS.png")
        Me.ImageList2.Images.SetKeyName(3, "ClosePreviewHS.bmp")
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.ImageIndex = 2
        Me.btnSave.ImageOptions.ImageList = Me.ImageList2
        Me.btnSave.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.TopCenter
        Me.btnSave.Location = New System.Drawing.Point(227, 354)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 46
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'chkGroupTransactions
        '
        Me.chkGroupTransactions.Location = New System.Drawing.Point(16, 77)
        Me.chkGroupTransactions.Name = "chkGroupTransactions"
        Me.chkGroupTransactions.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkGroupTransactions.Properties.Appearance.Options.UseBackColor = True
        Me.chkGroupTransactions.Properties.Caption = "Group transactions into single process per cycle."
        Me.chkGroupTransactions.Properties.GlyphAlignment = DevExpress.Utils.HorzAlignment.Default
        Me.chkGroupTransactions.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkGroupTransactions.Properties.GlyphVerticalAlignment = DevExpress.Utils.VertAlignment.Center
        Me.chkGroupTransactions.Size = New System.Drawing.Size(258, 19)
        Me.chkGroupTransactions.TabIndex = 54
        '
        'txtMinimumBalance
        '
        Me.txtMinimumBalance.AcceptsReturn = False
        Me.txtMinimumBalance.AllowNegative = False
        Me.txtMinimumBalance.AutoCompleteCustomSource = Nothing
        Me.txtMinimumBalance.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMinimumBalance.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMinimumBalance.Location = New System.Drawing.Point(209, 99)
        Me.txtMinimumBalance.MaximumDecimalPlaces = 2
        Me.txtMinimumBalance.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMinimumBalance.Name = "txtMinimumBalance"
        Me.txtMinimumBalance.PasswordChar = ""
        Me.txtMinimumBalance.ShortCutsEnabled = False
        Me.txtMinimumBalance.Size = New System.Drawing.Size(64, 20)
        Me.txtMinimumBalance.TabIndex = 56
        Me.txtMinimumBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Location = New System.Drawing.Point(12, 103)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(179, 13)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Minimum Balance to initiate process:"
        '
        'txtMaximumBalance
        '
        Me.txtMaximumBalance.AcceptsReturn = False
        Me.txtMaximumBalance.AllowNegative = False
        Me.txtMaximumBalance.AutoCompleteCustomSource = Nothing
        Me.txtMaximumBalance.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtMaximumBalance.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtMaximumBalance.Location = New System.Drawing.Point(209, 125)
        Me.txtMaximumBalance.MaximumDecimalPlaces = 2
        Me.txtMaximumBalance.mTextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMaximumBalance.Name = "txtMaximumBalance"
        Me.txtMaximumBalance.PasswordChar = ""
        Me.txtMaximumBalance.ShortCutsEnabled = False
        Me.txtMaximumBalance.Size = New System.Drawing.Size(64, 20)
        Me.txtMaximumBalance.TabIndex = 58
        Me.txtMaximumBalance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(12, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(183, 13)
        Me.Label4.TabIndex = 57
        Me.Label4.Text = "Maximum Balance to initiate process:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(37, 147)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(171, 13)
        Me.Label5.TabIndex = 59
        Me.Label5.Text = "(Enter value of 0 for no Maximum)"
        '
        'chkSinglestepProcess
        '
        Me.chkSinglestepProcess.Location = New System.Drawing.Point(15, 177)
        Me.chkSinglestepProcess.Name = "chkSinglestepProcess"
        Me.chkSinglestepProcess.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkSinglestepProcess.Properties.Appearance.Options.UseBackColor = True
        Me.chkSinglestepProcess.Properties.Appearance.Options.UseTextOptions = True
        Me.chkSinglestepProcess.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkSinglestepProcess.Properties.AutoHeight = False
        Me.chkSinglestepProcess.Properties.Caption = "Single step process (a process of this type will only have an initial stage and wil" & _
            "l not be available in the delinquency viewer or have any type of follow-up.)"
        Me.chkSinglestepProcess.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSinglestepProcess.Properties.GlyphVerticalAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkSinglestepProcess.Size = New System.Drawing.Size(354, 42)
        Me.chkSinglestepProcess.TabIndex = 60
        '
        'chkCombineFees
        '
        Me.chkCombineFees.Location = New System.Drawing.Point(15, 225)
        Me.chkCombineFees.Name = "chkCombineFees"
        Me.chkCombineFees.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCombineFees.Properties.Appearance.Options.UseBackColor = True
        Me.chkCombineFees.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCombineFees.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkCombineFees.Properties.AutoHeight = False
        Me.chkCombineFees.Properties.Caption = "Combine delinquency fees of the same type when multiple delinquency processes are " & _
            "being initiated/advanced (The maximum fee amount from combined items will be use" & _
            "d)."
        Me.chkCombineFees.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombineFees.Properties.GlyphVerticalAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCombineFees.Size = New System.Drawing.Size(353, 38)
        Me.chkCombineFees.TabIndex = 61
        '
        'frmDelProcess
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(393, 393)
        Me.Controls.Add(Me.chkCombineFees)
        Me.Controls.Add(Me.chkSinglestepProcess)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtMaximumBalance)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtMinimumBalance)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.chkGroupTransactions)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.nudDays)
        Me.Controls.Add(Me.txtProcessName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDelProcess"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Delinquency Process"
        CType(Me.txtProcessName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDays.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDays, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupTransactions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMinimumBalance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMaximumBalance.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSinglestepProcess.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCombineFees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtProcessName As ControlsLib.DJTextBox
    Friend WithEvents nudDays As ControlsLib.DJNumericUpDown
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents ImageList2 As System.Windows.Forms.ImageList
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents chkGroupTransactions As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents txtMinimumBalance As ControlsLib.DecimalTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtMaximumBalance As ControlsLib.DecimalTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chkSinglestepProcess As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkCombineFees As DevExpress.XtraEditors.CheckEdit
End Class
