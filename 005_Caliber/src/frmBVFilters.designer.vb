<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBVFilters
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBVFilters))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboBatchTypes = New ControlsLib.BMComboBox()
        Me.cboDateRanges = New ControlsLib.BMComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.dtpStart = New ControlsLib.BMDatePicker()
        Me.dtpEnd = New ControlsLib.BMDatePicker()
        Me.lblEnd = New System.Windows.Forms.Label()
        CType(Me.cboBatchTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBatchTypes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDateRanges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboDateRanges.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStart.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpEnd.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(0, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Batch Types:"
        '
        'cboBatchTypes
        '
        Me.cboBatchTypes.AutoCompleteCustomSource = resources.GetObject("cboBatchTypes.AutoCompleteCustomSource")
        Me.cboBatchTypes.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboBatchTypes.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboBatchTypes.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboBatchTypes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBatchTypes.DropDownWidth = 0
        Me.cboBatchTypes.DroppedDown = False
        Me.cboBatchTypes.FormattingEnabled = False
        Me.cboBatchTypes.Location = New System.Drawing.Point(3, 18)
        Me.cboBatchTypes.MaxDropDownItems = 7
        Me.cboBatchTypes.Name = "cboBatchTypes"
        Me.cboBatchTypes.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboBatchTypes.Size = New System.Drawing.Size(121, 20)
        Me.cboBatchTypes.Sorted = False
        Me.cboBatchTypes.TabIndex = 1
        '
        'cboDateRanges
        '
        Me.cboDateRanges.AutoCompleteCustomSource = resources.GetObject("cboDateRanges.AutoCompleteCustomSource")
        Me.cboDateRanges.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboDateRanges.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboDateRanges.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboDateRanges.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDateRanges.DropDownWidth = 0
        Me.cboDateRanges.DroppedDown = False
        Me.cboDateRanges.FormattingEnabled = False
        Me.cboDateRanges.Items.Add("All")
        Me.cboDateRanges.Items.Add("Current Month")
        Me.cboDateRanges.Items.Add("Current Quarter")
        Me.cboDateRanges.Items.Add("Current Year")
        Me.cboDateRanges.Items.Add("Previous Month")
        Me.cboDateRanges.Items.Add("Previous Quarter")
        Me.cboDateRanges.Items.Add("Previous Year")
        Me.cboDateRanges.Items.Add("Date Range")
        Me.cboDateRanges.Items.Add("Since")
        Me.cboDateRanges.Location = New System.Drawing.Point(130, 18)
        Me.cboDateRanges.MaxDropDownItems = 9
        Me.cboDateRanges.Name = "cboDateRanges"
        Me.cboDateRanges.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cboDateRanges.Properties.DropDownRows = 9
        Me.cboDateRanges.Properties.Items.AddRange(New Object() {"All", "Current Month", "Current Quarter", "Current Year", "Previous Month", "Previous Quarter", "Previous Year", "Date Range", "Since"})
        Me.cboDateRanges.Size = New System.Drawing.Size(135, 20)
        Me.cboDateRanges.Sorted = False
        Me.cboDateRanges.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(127, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(73, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Date Ranges:"
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.BackColor = System.Drawing.Color.Transparent
        Me.lblStart.Location = New System.Drawing.Point(268, 2)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(61, 13)
        Me.lblStart.TabIndex = 4
        Me.lblStart.Text = "Start Date:"
        Me.lblStart.Visible = False
        '
        'dtpStart
        '
        Me.dtpStart.Checked = False
        Me.dtpStart.CustomFormat = "d"
        Me.dtpStart.Format = Nothing
        Me.dtpStart.Location = New System.Drawing.Point(271, 18)
        Me.dtpStart.Name = "dtpStart"
        Me.dtpStart.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpStart.ShowCheckBox = False
        Me.dtpStart.Size = New System.Drawing.Size(102, 20)
        Me.dtpStart.TabIndex = 5
        Me.dtpStart.Visible = False
        '
        'dtpEnd
        '
        Me.dtpEnd.Checked = False
        Me.dtpEnd.CustomFormat = "d"
        Me.dtpEnd.Format = Nothing
        Me.dtpEnd.Location = New System.Drawing.Point(379, 18)
        Me.dtpEnd.Name = "dtpEnd"
        Me.dtpEnd.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpEnd.ShowCheckBox = False
        Me.dtpEnd.Size = New System.Drawing.Size(102, 20)
        Me.dtpEnd.TabIndex = 7
        Me.dtpEnd.Visible = False
        '
        'lblEnd
        '
        Me.lblEnd.AutoSize = True
        Me.lblEnd.BackColor = System.Drawing.Color.Transparent
        Me.lblEnd.Location = New System.Drawing.Point(376, 2)
        Me.lblEnd.Name = "lblEnd"
        Me.lblEnd.Size = New System.Drawing.Size(55, 13)
        Me.lblEnd.TabIndex = 6
        Me.lblEnd.Text = "End Date:"
        Me.lblEnd.Visible = False
        '
        'frmBVFilters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.dtpEnd)
        Me.Controls.Add(Me.lblEnd)
        Me.Controls.Add(Me.dtpStart)
        Me.Controls.Add(Me.lblStart)
        Me.Controls.Add(Me.cboDateRanges)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cboBatchTypes)
        Me.Controls.Add(Me.Label1)
        Me.Name = "frmBVFilters"
        Me.Size = New System.Drawing.Size(622, 41)
        CType(Me.cboBatchTypes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBatchTypes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDateRanges.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboDateRanges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStart.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpEnd.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboBatchTypes As ControlsLib.BMComboBox
    Friend WithEvents cboDateRanges As ControlsLib.BMComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents dtpStart As ControlsLib.BMDatePicker
    Friend WithEvents dtpEnd As ControlsLib.BMDatePicker
    Friend WithEvents lblEnd As System.Windows.Forms.Label

End Class
