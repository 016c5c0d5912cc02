<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmColumnChooser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmColumnChooser))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSaveExit = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.rdoLoadAll = New ControlsLib.BMRadioButton()
        Me.rdoCurrentYear = New ControlsLib.BMRadioButton()
        Me.rdoLoadXMonths = New ControlsLib.BMRadioButton()
        Me.nudMonths = New ControlsLib.DJNumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.btnSaveExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMonths, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudMonths.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        '
        'btnSaveExit
        '
        Me.btnSaveExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveExit.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.ImageIndex = 0
        Me.btnSaveExit.ImageKey = ""
        Me.btnSaveExit.ImageList = Me.ImageList1
        Me.btnSaveExit.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSaveExit.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveExit.Location = New System.Drawing.Point(120, 127)
        Me.btnSaveExit.Name = "btnSaveExit"
        Me.btnSaveExit.Size = New System.Drawing.Size(74, 27)
        Me.btnSaveExit.TabIndex = 51
        Me.btnSaveExit.Text = " Save"
        Me.btnSaveExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveExit.UseVisualStyleBackColor = False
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
        Me.btnCancel.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(200, 127)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 52
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'rdoLoadAll
        '
        Me.rdoLoadAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoLoadAll.AutoSize = True
        Me.rdoLoadAll.BackColor = System.Drawing.Color.Transparent
        Me.rdoLoadAll.Checked = True
        Me.rdoLoadAll.Location = New System.Drawing.Point(6, 25)
        Me.rdoLoadAll.Name = "rdoLoadAll"
        Me.rdoLoadAll.Size = New System.Drawing.Size(99, 17)
        Me.rdoLoadAll.TabIndex = 53
        Me.rdoLoadAll.TabStop = True
        Me.rdoLoadAll.Text = "Load All History"
        Me.rdoLoadAll.UseVisualStyleBackColor = False
        '
        'rdoCurrentYear
        '
        Me.rdoCurrentYear.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoCurrentYear.AutoSize = True
        Me.rdoCurrentYear.BackColor = System.Drawing.Color.Transparent
        Me.rdoCurrentYear.Location = New System.Drawing.Point(6, 48)
        Me.rdoCurrentYear.Name = "rdoCurrentYear"
        Me.rdoCurrentYear.Size = New System.Drawing.Size(138, 17)
        Me.rdoCurrentYear.TabIndex = 54
        Me.rdoCurrentYear.Text = "Load Current Year Only"
        Me.rdoCurrentYear.UseVisualStyleBackColor = False
        '
        'rdoLoadXMonths
        '
        Me.rdoLoadXMonths.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoLoadXMonths.AutoSize = True
        Me.rdoLoadXMonths.BackColor = System.Drawing.Color.Transparent
        Me.rdoLoadXMonths.Location = New System.Drawing.Point(6, 71)
        Me.rdoLoadXMonths.Name = "rdoLoadXMonths"
        Me.rdoLoadXMonths.Size = New System.Drawing.Size(95, 17)
        Me.rdoLoadXMonths.TabIndex = 55
        Me.rdoLoadXMonths.Text = "Load Previous "
        Me.rdoLoadXMonths.UseVisualStyleBackColor = False
        '
        'nudMonths
        '
        Me.nudMonths.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nudMonths.DecimalPlaces = 0
        Me.nudMonths.EditValue = New Decimal(New Integer() {12, 0, 0, 0})
        Me.nudMonths.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMonths.Location = New System.Drawing.Point(102, 70)
        Me.nudMonths.Maximum = New Decimal(New Integer() {144, 0, 0, 0})
        Me.nudMonths.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMonths.Name = "nudMonths"
        Me.nudMonths.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudMonths.Properties.DisplayFormat.FormatString = "N0"
        Me.nudMonths.Properties.EditFormat.FormatString = "N0"
        Me.nudMonths.Properties.IsFloatValue = False
        Me.nudMonths.Properties.Mask.EditMask = "N0"
        Me.nudMonths.Properties.MaxValue = New Decimal(New Integer() {144, 0, 0, 0})
        Me.nudMonths.Properties.MinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMonths.Size = New System.Drawing.Size(45, 20)
        Me.nudMonths.TabIndex = 57
        Me.nudMonths.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudMonths.ThousandsSeparator = ","
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(146, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(54, 13)
        Me.Label1.TabIndex = 58
        Me.Label1.Text = "month(s)."
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(129, 13)
        Me.Label2.TabIndex = 59
        Me.Label2.Text = "History Display Options"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.nudMonths)
        Me.Panel1.Controls.Add(Me.rdoLoadAll)
        Me.Panel1.Controls.Add(Me.rdoLoadXMonths)
        Me.Panel1.Controls.Add(Me.rdoCurrentYear)
        Me.Panel1.Location = New System.Drawing.Point(12, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(252, 93)
        Me.Panel1.TabIndex = 60
        '
        'frmColumnChooser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(276, 157)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnSaveExit)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmColumnChooser"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Options"
        CType(Me.btnSaveExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMonths.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudMonths, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSaveExit As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents rdoLoadAll As ControlsLib.BMRadioButton
    Friend WithEvents rdoCurrentYear As ControlsLib.BMRadioButton
    Friend WithEvents rdoLoadXMonths As ControlsLib.BMRadioButton
    Friend WithEvents nudMonths As ControlsLib.DJNumericUpDown
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Panel1 As Panel
End Class
