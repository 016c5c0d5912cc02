<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecurringGLSetting
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRecurringGLSetting))
        Me.pnlBR1 = New System.Windows.Forms.Panel()
        Me.cboPostingDays = New ControlsLib.BMComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboFrequencies = New ControlsLib.BMComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dtpEnd = New ControlsLib.BMDatePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dtpStart = New ControlsLib.BMDatePicker()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDisplayName = New ControlsLib.DJTextBox()
        Me.btnSave = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton()
        Me.pnlBR1.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlBR1
        '
        Me.pnlBR1.BackColor = System.Drawing.Color.Transparent
        Me.pnlBR1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBR1.Controls.Add(Me.cboPostingDays)
        Me.pnlBR1.Controls.Add(Me.Label9)
        Me.pnlBR1.Controls.Add(Me.cboFrequencies)
        Me.pnlBR1.Controls.Add(Me.Label8)
        Me.pnlBR1.Controls.Add(Me.dtpEnd)
        Me.pnlBR1.Controls.Add(Me.Label7)
        Me.pnlBR1.Controls.Add(Me.dtpStart)
        Me.pnlBR1.Controls.Add(Me.Label6)
        Me.pnlBR1.Location = New System.Drawing.Point(9, 58)
        Me.pnlBR1.Name = "pnlBR1"
        Me.pnlBR1.Size = New System.Drawing.Size(231, 103)
        Me.pnlBR1.TabIndex = 48
        '
        'cboPostingDays
        '
        Me.cboPostingDays.AutoCompleteCustomSource.AddRange(New String() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cboPostingDays.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboPostingDays.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.cboPostingDays.FormattingEnabled = True
        Me.cboPostingDays.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"})
        Me.cboPostingDays.Location = New System.Drawing.Point(124, 70)
        Me.cboPostingDays.Name = "cboPostingDays"
        Me.cboPostingDays.Size = New System.Drawing.Size(98, 21)
        Me.cboPostingDays.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Location = New System.Drawing.Point(121, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 13)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "Posting Day:"
        '
        'cboFrequencies
        '
        Me.cboFrequencies.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.cboFrequencies.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cboFrequencies.FormattingEnabled = True
        Me.cboFrequencies.Items.AddRange(New Object() {"Monthly", "Quarterly", "Semi-Annually", "Annually"})
        Me.cboFrequencies.Location = New System.Drawing.Point(8, 70)
        Me.cboFrequencies.Name = "cboFrequencies"
        Me.cboFrequencies.Size = New System.Drawing.Size(98, 21)
        Me.cboFrequencies.TabIndex = 4
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Location = New System.Drawing.Point(5, 54)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "Frequency:"
        '
        'dtpEnd
        '
        Me.dtpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEnd.Location = New System.Drawing.Point(124, 20)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Size = New System.Drawing.Size(98, 20)
        Me.dtpEnd.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Location = New System.Drawing.Point(121, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(68, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Expire Date:"
        '
        'dtpStart
        '
        Me.dtpStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpStart.Location = New System.Drawing.Point(8, 20)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Size = New System.Drawing.Size(98, 20)
        Me.dtpStart.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Location = New System.Drawing.Point(5, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Start Date:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(6, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 13)
        Me.Label1.TabIndex = 49
        Me.Label1.Text = "Display Name:"
        '
        'txtDisplayName
        '
        Me.txtDisplayName.Location = New System.Drawing.Point(9, 22)
        Me.txtDisplayName.Name = "txtDisplayName"
        Me.txtDisplayName.Size = New System.Drawing.Size(231, 20)
        Me.txtDisplayName.TabIndex = 1
        '
        'btnSave
        '
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.Location = New System.Drawing.Point(86, 170)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = " Save"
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
        Me.ImageList1.Images.SetKeyName(4, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(5, "FillUpHS.BMP")
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.ImageIndex = 4
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.Location = New System.Drawing.Point(166, 170)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = " Close"
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'frmRecurringGLSetting
        '
        Me.AcceptButton = Me.btnSave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(248, 203)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtDisplayName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlBR1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmRecurringGLSetting"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Recurring GL Setting"
        Me.pnlBR1.ResumeLayout(False)
        Me.pnlBR1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pnlBR1 As System.Windows.Forms.Panel
    Friend WithEvents cboPostingDays As ControlsLib.BMComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboFrequencies As ControlsLib.BMComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents dtpEnd As ControlsLib.BMDatePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents dtpStart As ControlsLib.BMDatePicker
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDisplayName As ControlsLib.DJTextBox
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
End Class
