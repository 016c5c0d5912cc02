<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectBudgets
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectBudgets))
        Me.chkShowDollar = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowPercent = New DevExpress.XtraEditors.CheckEdit()
        Me.chkShowMonthly = New DevExpress.XtraEditors.CheckEdit()
        Me.lblCurrentBudget = New DevExpress.XtraEditors.LabelControl()
        Me.lblProjectionBudget = New DevExpress.XtraEditors.LabelControl()
        Me.cmbCurrentBudget = New ControlsLib.BMComboBox()
        Me.cmbProjectionBudgets = New ControlsLib.BMComboBox()
        Me.btnOK = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.chkShowYTD = New DevExpress.XtraEditors.CheckEdit()
        CType(Me.chkShowDollar.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowPercent.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowMonthly.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCurrentBudget, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbCurrentBudget.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjectionBudgets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbProjectionBudgets.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowYTD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkShowDollar
        '
        Me.chkShowDollar.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowDollar.Location = New System.Drawing.Point(12, 100)
        Me.chkShowDollar.Name = "chkShowDollar"
        Me.chkShowDollar.Properties.Caption = "Show Money Difference"
        Me.chkShowDollar.Size = New System.Drawing.Size(153, 19)
        Me.chkShowDollar.TabIndex = 70
        '
        'chkShowPercent
        '
        Me.chkShowPercent.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowPercent.Location = New System.Drawing.Point(12, 117)
        Me.chkShowPercent.Name = "chkShowPercent"
        Me.chkShowPercent.Properties.Caption = "Show Percent Difference"
        Me.chkShowPercent.Size = New System.Drawing.Size(153, 19)
        Me.chkShowPercent.TabIndex = 71
        '
        'chkShowMonthly
        '
        Me.chkShowMonthly.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowMonthly.Location = New System.Drawing.Point(12, 134)
        Me.chkShowMonthly.Name = "chkShowMonthly"
        Me.chkShowMonthly.Properties.Caption = "Show Monthly Difference"
        Me.chkShowMonthly.Size = New System.Drawing.Size(153, 19)
        Me.chkShowMonthly.TabIndex = 72
        '
        'lblCurrentBudget
        '
        Me.lblCurrentBudget.Location = New System.Drawing.Point(12, 12)
        Me.lblCurrentBudget.Name = "lblCurrentBudget"
        Me.lblCurrentBudget.Size = New System.Drawing.Size(74, 13)
        Me.lblCurrentBudget.TabIndex = 73
        Me.lblCurrentBudget.Text = "Current Budget"
        '
        'lblProjectionBudget
        '
        Me.lblProjectionBudget.Location = New System.Drawing.Point(12, 56)
        Me.lblProjectionBudget.Name = "lblProjectionBudget"
        Me.lblProjectionBudget.Size = New System.Drawing.Size(85, 13)
        Me.lblProjectionBudget.TabIndex = 74
        Me.lblProjectionBudget.Text = "Projection Budget"
        '
        'cmbCurrentBudget
        '
        Me.cmbCurrentBudget.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbCurrentBudget.AutoCompleteCustomSource = CType(resources.GetObject("cmbCurrentBudget.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cmbCurrentBudget.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbCurrentBudget.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbCurrentBudget.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbCurrentBudget.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCurrentBudget.DropDownWidth = 0
        Me.cmbCurrentBudget.DroppedDown = False
        Me.cmbCurrentBudget.FormattingEnabled = False
        Me.cmbCurrentBudget.Location = New System.Drawing.Point(12, 28)
        Me.cmbCurrentBudget.MaxDropDownItems = 7
        Me.cmbCurrentBudget.Name = "cmbCurrentBudget"
        Me.cmbCurrentBudget.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbCurrentBudget.Size = New System.Drawing.Size(298, 20)
        Me.cmbCurrentBudget.Sorted = False
        Me.cmbCurrentBudget.TabIndex = 69
        '
        'cmbProjectionBudgets
        '
        Me.cmbProjectionBudgets.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbProjectionBudgets.AutoCompleteCustomSource = CType(resources.GetObject("cmbProjectionBudgets.AutoCompleteCustomSource"), System.Windows.Forms.AutoCompleteStringCollection)
        Me.cmbProjectionBudgets.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cmbProjectionBudgets.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cmbProjectionBudgets.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cmbProjectionBudgets.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProjectionBudgets.DropDownWidth = 0
        Me.cmbProjectionBudgets.DroppedDown = False
        Me.cmbProjectionBudgets.FormattingEnabled = False
        Me.cmbProjectionBudgets.Location = New System.Drawing.Point(12, 72)
        Me.cmbProjectionBudgets.MaxDropDownItems = 7
        Me.cmbProjectionBudgets.Name = "cmbProjectionBudgets"
        Me.cmbProjectionBudgets.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbProjectionBudgets.Size = New System.Drawing.Size(298, 20)
        Me.cmbProjectionBudgets.Sorted = False
        Me.cmbProjectionBudgets.TabIndex = 67
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnOK.Location = New System.Drawing.Point(203, 147)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 63
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnCancel.Location = New System.Drawing.Point(252, 147)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 64
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'chkShowYTD
        '
        Me.chkShowYTD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkShowYTD.Location = New System.Drawing.Point(12, 151)
        Me.chkShowYTD.Name = "chkShowYTD"
        Me.chkShowYTD.Properties.Caption = "Show YTD Actual"
        Me.chkShowYTD.Size = New System.Drawing.Size(153, 19)
        Me.chkShowYTD.TabIndex = 75
        '
        'frmSelectBudgets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(322, 182)
        Me.Controls.Add(Me.chkShowYTD)
        Me.Controls.Add(Me.lblProjectionBudget)
        Me.Controls.Add(Me.lblCurrentBudget)
        Me.Controls.Add(Me.chkShowMonthly)
        Me.Controls.Add(Me.chkShowPercent)
        Me.Controls.Add(Me.chkShowDollar)
        Me.Controls.Add(Me.cmbCurrentBudget)
        Me.Controls.Add(Me.cmbProjectionBudgets)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectBudgets"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Report Options"
        CType(Me.chkShowDollar.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowPercent.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowMonthly.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCurrentBudget.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCurrentBudget, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjectionBudgets.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbProjectionBudgets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowYTD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents btnOK As ControlsLib.DJButton
    Public WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents cmbProjectionBudgets As ControlsLib.BMComboBox
    Friend WithEvents cmbCurrentBudget As ControlsLib.BMComboBox
    Friend WithEvents chkShowDollar As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowPercent As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents chkShowMonthly As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents lblCurrentBudget As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblProjectionBudget As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chkShowYTD As DevExpress.XtraEditors.CheckEdit
End Class
