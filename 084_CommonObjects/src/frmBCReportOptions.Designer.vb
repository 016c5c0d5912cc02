<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBCReportOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBCReportOptions))
        Me.dtpFrom = New ControlsLib.BMDatePicker()
        Me.dtpTo = New ControlsLib.BMDatePicker()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.lblBottom = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.rdoAmount = New ControlsLib.BMRadioButton()
        Me.rdoBoth = New ControlsLib.BMRadioButton()
        Me.rdoPercent = New ControlsLib.BMRadioButton()
        Me.chkUseCondensedCurrency = New ControlsLib.TGCheckBox()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCondensedCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCondensedCurrency.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dtpFrom
        '
        Me.dtpFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpFrom.Checked = False
        Me.dtpFrom.CustomFormat = "d"
        Me.dtpFrom.DisplayWhenDisabled = False
        Me.dtpFrom.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpFrom.Format = Nothing
        Me.dtpFrom.Location = New System.Drawing.Point(12, 29)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.OverrideParentEnabledCheck = False
        Me.dtpFrom.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpFrom.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dtpFrom.ShowCheckBox = False
        Me.dtpFrom.Size = New System.Drawing.Size(280, 20)
        Me.dtpFrom.TabIndex = 0
        Me.dtpFrom.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'dtpTo
        '
        Me.dtpTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dtpTo.Checked = False
        Me.dtpTo.CustomFormat = "d"
        Me.dtpTo.DisplayWhenDisabled = False
        Me.dtpTo.EditValue = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpTo.Format = Nothing
        Me.dtpTo.Location = New System.Drawing.Point(12, 73)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.OverrideParentEnabledCheck = False
        Me.dtpTo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpTo.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.dtpTo.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.DateTimeAdvancingCaret
        Me.dtpTo.ShowCheckBox = False
        Me.dtpTo.Size = New System.Drawing.Size(280, 20)
        Me.dtpTo.TabIndex = 1
        Me.dtpTo.Value = New Date(1900, 1, 1, 0, 0, 0, 0)
        '
        'lblTop
        '
        Me.lblTop.AutoSize = True
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Location = New System.Drawing.Point(12, 12)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(90, 13)
        Me.lblTop.TabIndex = 2
        Me.lblTop.Text = "Period Start Date"
        '
        'lblBottom
        '
        Me.lblBottom.AutoSize = True
        Me.lblBottom.BackColor = System.Drawing.Color.Transparent
        Me.lblBottom.Location = New System.Drawing.Point(9, 56)
        Me.lblBottom.Name = "lblBottom"
        Me.lblBottom.Size = New System.Drawing.Size(84, 13)
        Me.lblBottom.TabIndex = 3
        Me.lblBottom.Text = "Period End Date"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnCancel.Location = New System.Drawing.Point(234, 217)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnOK.Location = New System.Drawing.Point(185, 217)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'rdoAmount
        '
        Me.rdoAmount.AutoSize = True
        Me.rdoAmount.Checked = True
        Me.rdoAmount.Location = New System.Drawing.Point(15, 105)
        Me.rdoAmount.Name = "rdoAmount"
        Me.rdoAmount.Size = New System.Drawing.Size(150, 17)
        Me.rdoAmount.TabIndex = 2
        Me.rdoAmount.TabStop = True
        Me.rdoAmount.Text = "Show Variance As Amount"
        Me.rdoAmount.UseVisualStyleBackColor = False
        '
        'rdoBoth
        '
        Me.rdoBoth.AutoSize = True
        Me.rdoBoth.Location = New System.Drawing.Point(15, 155)
        Me.rdoBoth.Name = "rdoBoth"
        Me.rdoBoth.Size = New System.Drawing.Size(228, 17)
        Me.rdoBoth.TabIndex = 4
        Me.rdoBoth.Text = "Show Variance as Amount and Percentage"
        Me.rdoBoth.UseVisualStyleBackColor = False
        '
        'rdoPercent
        '
        Me.rdoPercent.AutoSize = True
        Me.rdoPercent.Location = New System.Drawing.Point(15, 130)
        Me.rdoPercent.Name = "rdoPercent"
        Me.rdoPercent.Size = New System.Drawing.Size(167, 17)
        Me.rdoPercent.TabIndex = 3
        Me.rdoPercent.Text = "Show Variance as Percentage"
        Me.rdoPercent.UseVisualStyleBackColor = False
        '
        'chkUseCondensedCurrency
        '
        Me.chkUseCondensedCurrency.AutoCheck = False
        Me.chkUseCondensedCurrency.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCondensedCurrency.Location = New System.Drawing.Point(14, 178)
        Me.chkUseCondensedCurrency.Margin = New System.Windows.Forms.Padding(1)
        Me.chkUseCondensedCurrency.Name = "chkUseCondensedCurrency"
        Me.chkUseCondensedCurrency.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkUseCondensedCurrency.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 8.0!)
        Me.chkUseCondensedCurrency.Properties.Appearance.Options.UseBackColor = True
        Me.chkUseCondensedCurrency.Properties.Appearance.Options.UseFont = True
        Me.chkUseCondensedCurrency.Properties.Appearance.Options.UseTextOptions = True
        Me.chkUseCondensedCurrency.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCondensedCurrency.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkUseCondensedCurrency.Properties.AutoHeight = False
        Me.chkUseCondensedCurrency.Properties.Caption = "Use Condensed Currency Formatting (no '$' or decimals)"
        Me.chkUseCondensedCurrency.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkUseCondensedCurrency.Size = New System.Drawing.Size(214, 35)
        Me.chkUseCondensedCurrency.TabIndex = 77
        Me.chkUseCondensedCurrency.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkUseCondensedCurrency.UseVisualStyleBackColor = False
        Me.chkUseCondensedCurrency.Visible = False
        '
        'frmBCReportOptions
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(304, 252)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkUseCondensedCurrency)
        Me.Controls.Add(Me.rdoPercent)
        Me.Controls.Add(Me.rdoBoth)
        Me.Controls.Add(Me.rdoAmount)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblBottom)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.dtpTo)
        Me.Controls.Add(Me.dtpFrom)
        Me.IconOptions.Icon = CType(resources.GetObject("frmBCReportOptions.IconOptions.Icon"), System.Drawing.Icon)
        Me.Name = "frmBCReportOptions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Budget Comparison Report Options"
        CType(Me.dtpFrom.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnOK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCondensedCurrency.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCondensedCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dtpFrom As ControlsLib.BMDatePicker
    Friend WithEvents dtpTo As ControlsLib.BMDatePicker
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents lblBottom As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents rdoAmount As ControlsLib.BMRadioButton
    Friend WithEvents rdoBoth As ControlsLib.BMRadioButton
    Friend WithEvents rdoPercent As ControlsLib.BMRadioButton
    Public WithEvents chkUseCondensedCurrency As ControlsLib.TGCheckBox
End Class
