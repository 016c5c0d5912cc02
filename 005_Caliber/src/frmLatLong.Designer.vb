<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLatLong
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLatLong))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnCancel = New ControlsLib.DJButton
        Me.btnEnter = New ControlsLib.DJButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.nLatDegrees = New ControlsLib.DJNumericUpDown
        Me.nLongDegrees = New ControlsLib.DJNumericUpDown
        Me.nLatMinutes = New ControlsLib.DJNumericUpDown
        Me.nLongMinutes = New ControlsLib.DJNumericUpDown
        Me.nLongSeconds = New ControlsLib.DJNumericUpDown
        Me.nLatSeconds = New ControlsLib.DJNumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cboLongDirection = New ControlsLib.BMComboBox
        Me.cboLatDirection = New ControlsLib.BMComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.pnlManual = New System.Windows.Forms.Panel
        Me.rManual = New System.Windows.Forms.RadioButton
        Me.rGoogle = New System.Windows.Forms.RadioButton
        Me.pnlGoogle = New System.Windows.Forms.Panel
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtGoogle = New ControlsLib.DJTextBox
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEnter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLatDegrees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLatDegrees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLongDegrees, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLongDegrees.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLatMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLatMinutes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLongMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLongMinutes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLongSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLongSeconds.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLatSeconds, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nLatSeconds.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLongDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLongDirection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLatDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboLatDirection.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlManual.SuspendLayout()
        Me.pnlGoogle.SuspendLayout()
        CType(Me.txtGoogle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(303, 43)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please enter the latitude and longitude for the point on the plat map you want to " & _
            "enter."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Latitude:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Longitude:"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.Location = New System.Drawing.Point(236, 275)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnEnter
        '
        Me.btnEnter.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnter.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnter.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnter.ImageKey = ""
        Me.btnEnter.Location = New System.Drawing.Point(155, 275)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(75, 23)
        Me.btnEnter.TabIndex = 8
        Me.btnEnter.Text = "Enter"
        Me.btnEnter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnter.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEnter.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnEnter.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(68, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Degrees:"
        '
        'nLatDegrees
        '
        Me.nLatDegrees.DecimalPlaces = 0
        Me.nLatDegrees.EditValue = New Decimal(New Integer() {33, 0, 0, 0})
        Me.nLatDegrees.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nLatDegrees.Location = New System.Drawing.Point(71, 24)
        Me.nLatDegrees.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLatDegrees.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLatDegrees.Name = "nLatDegrees"
        Me.nLatDegrees.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nLatDegrees.Size = New System.Drawing.Size(46, 20)
        Me.nLatDegrees.TabIndex = 0
        Me.nLatDegrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nLatDegrees.ThousandsSeparator = ","
        '
        'nLongDegrees
        '
        Me.nLongDegrees.DecimalPlaces = 0
        Me.nLongDegrees.EditValue = New Decimal(New Integer() {111, 0, 0, 0})
        Me.nLongDegrees.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nLongDegrees.Location = New System.Drawing.Point(71, 51)
        Me.nLongDegrees.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLongDegrees.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLongDegrees.Name = "nLongDegrees"
        Me.nLongDegrees.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nLongDegrees.Size = New System.Drawing.Size(46, 20)
        Me.nLongDegrees.TabIndex = 4
        Me.nLongDegrees.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nLongDegrees.ThousandsSeparator = ","
        '
        'nLatMinutes
        '
        Me.nLatMinutes.DecimalPlaces = 0
        Me.nLatMinutes.EditValue = New Decimal(New Integer() {27, 0, 0, 0})
        Me.nLatMinutes.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nLatMinutes.Location = New System.Drawing.Point(123, 24)
        Me.nLatMinutes.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLatMinutes.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLatMinutes.Name = "nLatMinutes"
        Me.nLatMinutes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nLatMinutes.Size = New System.Drawing.Size(46, 20)
        Me.nLatMinutes.TabIndex = 1
        Me.nLatMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nLatMinutes.ThousandsSeparator = ","
        '
        'nLongMinutes
        '
        Me.nLongMinutes.DecimalPlaces = 0
        Me.nLongMinutes.EditValue = New Decimal(New Integer() {43, 0, 0, 0})
        Me.nLongMinutes.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nLongMinutes.Location = New System.Drawing.Point(123, 51)
        Me.nLongMinutes.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLongMinutes.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLongMinutes.Name = "nLongMinutes"
        Me.nLongMinutes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nLongMinutes.Size = New System.Drawing.Size(46, 20)
        Me.nLongMinutes.TabIndex = 5
        Me.nLongMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nLongMinutes.ThousandsSeparator = ","
        '
        'nLongSeconds
        '
        Me.nLongSeconds.DecimalPlaces = 2
        Me.nLongSeconds.EditValue = New Decimal(New Integer() {4307, 0, 0, 131072})
        Me.nLongSeconds.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nLongSeconds.Location = New System.Drawing.Point(175, 51)
        Me.nLongSeconds.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLongSeconds.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLongSeconds.Name = "nLongSeconds"
        Me.nLongSeconds.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nLongSeconds.Size = New System.Drawing.Size(50, 20)
        Me.nLongSeconds.TabIndex = 6
        Me.nLongSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nLongSeconds.ThousandsSeparator = ","
        '
        'nLatSeconds
        '
        Me.nLatSeconds.DecimalPlaces = 2
        Me.nLatSeconds.EditValue = New Decimal(New Integer() {1328, 0, 0, 131072})
        Me.nLatSeconds.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nLatSeconds.Location = New System.Drawing.Point(175, 24)
        Me.nLatSeconds.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLatSeconds.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nLatSeconds.Name = "nLatSeconds"
        Me.nLatSeconds.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nLatSeconds.Size = New System.Drawing.Size(50, 20)
        Me.nLatSeconds.TabIndex = 2
        Me.nLatSeconds.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nLatSeconds.ThousandsSeparator = ","
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(120, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 13)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Minutes:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(172, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 13)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Seconds:"
        '
        'cboLongDirection
        '
        Me.cboLongDirection.AutoCompleteCustomSource = CType(resources.GetObject("cboLongDirection.AutoCompleteCustomSource"), Object)
        Me.cboLongDirection.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLongDirection.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboLongDirection.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboLongDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLongDirection.DropDownWidth = 0
        Me.cboLongDirection.DroppedDown = False
        Me.cboLongDirection.FormattingEnabled = False
        CType(Me.cboLongDirection.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("W")
        CType(Me.cboLongDirection.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("E")
        Me.cboLongDirection.Location = New System.Drawing.Point(231, 50)
        Me.cboLongDirection.MaxDropDownItems = 7
        Me.cboLongDirection.Name = "cboLongDirection"
        Me.cboLongDirection.Size = New System.Drawing.Size(47, 20)
        Me.cboLongDirection.Sorted = False
        Me.cboLongDirection.TabIndex = 7
        '
        'cboLatDirection
        '
        Me.cboLatDirection.AutoCompleteCustomSource = CType(resources.GetObject("cboLatDirection.AutoCompleteCustomSource"), Object)
        Me.cboLatDirection.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboLatDirection.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboLatDirection.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboLatDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLatDirection.DropDownWidth = 0
        Me.cboLatDirection.DroppedDown = False
        Me.cboLatDirection.FormattingEnabled = False
        CType(Me.cboLatDirection.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("N")
        CType(Me.cboLatDirection.Items, ControlsLib.ObservableRangeCollection(Of Object)).Add("S")
        Me.cboLatDirection.Location = New System.Drawing.Point(231, 23)
        Me.cboLatDirection.MaxDropDownItems = 7
        Me.cboLatDirection.Name = "cboLatDirection"
        Me.cboLatDirection.Size = New System.Drawing.Size(47, 20)
        Me.cboLatDirection.Sorted = False
        Me.cboLatDirection.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(228, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Direction:"
        '
        'pnlManual
        '
        Me.pnlManual.BackColor = System.Drawing.Color.Transparent
        Me.pnlManual.Controls.Add(Me.Label7)
        Me.pnlManual.Controls.Add(Me.cboLatDirection)
        Me.pnlManual.Controls.Add(Me.cboLongDirection)
        Me.pnlManual.Controls.Add(Me.Label6)
        Me.pnlManual.Controls.Add(Me.Label5)
        Me.pnlManual.Controls.Add(Me.nLongSeconds)
        Me.pnlManual.Controls.Add(Me.nLatSeconds)
        Me.pnlManual.Controls.Add(Me.nLongMinutes)
        Me.pnlManual.Controls.Add(Me.nLatMinutes)
        Me.pnlManual.Controls.Add(Me.nLongDegrees)
        Me.pnlManual.Controls.Add(Me.nLatDegrees)
        Me.pnlManual.Controls.Add(Me.Label4)
        Me.pnlManual.Controls.Add(Me.Label3)
        Me.pnlManual.Controls.Add(Me.Label2)
        Me.pnlManual.Location = New System.Drawing.Point(11, 159)
        Me.pnlManual.Name = "pnlManual"
        Me.pnlManual.Size = New System.Drawing.Size(290, 87)
        Me.pnlManual.TabIndex = 19
        '
        'rManual
        '
        Me.rManual.AutoSize = True
        Me.rManual.BackColor = System.Drawing.Color.Transparent
        Me.rManual.Location = New System.Drawing.Point(11, 140)
        Me.rManual.Name = "rManual"
        Me.rManual.Size = New System.Drawing.Size(164, 17)
        Me.rManual.TabIndex = 20
        Me.rManual.Text = "Enter Latitude and Longitude"
        Me.rManual.UseVisualStyleBackColor = False
        '
        'rGoogle
        '
        Me.rGoogle.AutoSize = True
        Me.rGoogle.BackColor = System.Drawing.Color.Transparent
        Me.rGoogle.Checked = True
        Me.rGoogle.Location = New System.Drawing.Point(11, 47)
        Me.rGoogle.Name = "rGoogle"
        Me.rGoogle.Size = New System.Drawing.Size(179, 17)
        Me.rGoogle.TabIndex = 21
        Me.rGoogle.TabStop = True
        Me.rGoogle.Text = "Copy && Paste from Google Maps"
        Me.rGoogle.UseVisualStyleBackColor = False
        '
        'pnlGoogle
        '
        Me.pnlGoogle.BackColor = System.Drawing.Color.Transparent
        Me.pnlGoogle.Controls.Add(Me.Label9)
        Me.pnlGoogle.Controls.Add(Me.Label8)
        Me.pnlGoogle.Controls.Add(Me.txtGoogle)
        Me.pnlGoogle.Location = New System.Drawing.Point(11, 67)
        Me.pnlGoogle.Name = "pnlGoogle"
        Me.pnlGoogle.Size = New System.Drawing.Size(290, 67)
        Me.pnlGoogle.TabIndex = 22
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(68, 38)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(138, 13)
        Me.Label9.TabIndex = 25
        Me.Label9.Text = "ex:  33.45369, -111.72863"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 13)
        Me.Label8.TabIndex = 24
        Me.Label8.Text = "Lat/Long:"
        '
        'txtGoogle
        '
        Me.txtGoogle.AcceptsReturn = False
        Me.txtGoogle.AutoCompleteCustomSource = Nothing
        Me.txtGoogle.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtGoogle.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtGoogle.Location = New System.Drawing.Point(71, 15)
        Me.txtGoogle.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtGoogle.Name = "txtGoogle"
        Me.txtGoogle.PasswordChar = Global.Microsoft.VisualBasic.ChrW(0)
        Me.txtGoogle.ShortCutsEnabled = False
        Me.txtGoogle.Size = New System.Drawing.Size(203, 20)
        Me.txtGoogle.TabIndex = 23
        Me.txtGoogle.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'frmLatLong
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(323, 309)
        Me.Controls.Add(Me.rManual)
        Me.Controls.Add(Me.pnlManual)
        Me.Controls.Add(Me.btnEnter)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlGoogle)
        Me.Controls.Add(Me.rGoogle)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLatLong"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Enter Calibration Point"
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEnter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLatDegrees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLatDegrees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLongDegrees.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLongDegrees, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLatMinutes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLatMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLongMinutes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLongMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLongSeconds.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLongSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLatSeconds.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nLatSeconds, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLongDirection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLongDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLatDirection.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboLatDirection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlManual.ResumeLayout(False)
        Me.pnlManual.PerformLayout()
        Me.pnlGoogle.ResumeLayout(False)
        Me.pnlGoogle.PerformLayout()
        CType(Me.txtGoogle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnEnter As ControlsLib.DJButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents nLatDegrees As ControlsLib.DJNumericUpDown
    Friend WithEvents nLongDegrees As ControlsLib.DJNumericUpDown
    Friend WithEvents nLatMinutes As ControlsLib.DJNumericUpDown
    Friend WithEvents nLongMinutes As ControlsLib.DJNumericUpDown
    Friend WithEvents nLongSeconds As ControlsLib.DJNumericUpDown
    Friend WithEvents nLatSeconds As ControlsLib.DJNumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cboLongDirection As ControlsLib.BMComboBox
    Friend WithEvents cboLatDirection As ControlsLib.BMComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents pnlManual As System.Windows.Forms.Panel
    Friend WithEvents rManual As System.Windows.Forms.RadioButton
    Friend WithEvents rGoogle As System.Windows.Forms.RadioButton
    Friend WithEvents pnlGoogle As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtGoogle As ControlsLib.DJTextBox
End Class
