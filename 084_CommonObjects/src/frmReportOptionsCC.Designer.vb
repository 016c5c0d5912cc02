<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReportOptionsCC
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmReportOptionsCC))
        Me.dtpFrom = New ControlsLib.BMDatePicker()
        Me.lblTop = New System.Windows.Forms.Label()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnOK = New ControlsLib.DJButton()
        Me.chkCC = New ControlsLib.TGCheckBox()
        Me.chkShowCounts = New ControlsLib.TGCheckBox()
        CType(Me.dtpFrom.Properties.CalendarTimeProperties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dtpFrom.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkCC.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.chkShowCounts.Properties,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'dtpFrom
        '
        Me.dtpFrom.Checked = false
        Me.dtpFrom.CustomFormat = "d"
        Me.dtpFrom.Format = Nothing
        Me.dtpFrom.Location = New System.Drawing.Point(12, 29)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Properties.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.dtpFrom.ShowCheckBox = false
        Me.dtpFrom.Size = New System.Drawing.Size(281, 20)
        Me.dtpFrom.TabIndex = 0
        '
        'lblTop
        '
        Me.lblTop.AutoSize = true
        Me.lblTop.BackColor = System.Drawing.Color.Transparent
        Me.lblTop.Location = New System.Drawing.Point(12, 12)
        Me.lblTop.Name = "lblTop"
        Me.lblTop.Size = New System.Drawing.Size(90, 13)
        Me.lblTop.TabIndex = 2
        Me.lblTop.Text = "Period Start Date"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.Location = New System.Drawing.Point(235, 96)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = false
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right),System.Windows.Forms.AnchorStyles)
        Me.btnOK.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnOK.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.ImageKey = ""
        Me.btnOK.Location = New System.Drawing.Point(186, 96)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(43, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnOK.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnOK.UseVisualStyleBackColor = false
        '
        'chkCC
        '
        Me.chkCC.Location = New System.Drawing.Point(12, 58)
        Me.chkCC.Name = "chkCC"
        Me.chkCC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCC.Properties.Appearance.Options.UseBackColor = true
        Me.chkCC.Properties.Caption = "Split Report by Cost Center"
        Me.chkCC.Size = New System.Drawing.Size(165, 19)
        Me.chkCC.TabIndex = 4
        Me.chkCC.UseVisualStyleBackColor = false
        '
        'chkShowCounts
        '
        Me.chkShowCounts.Location = New System.Drawing.Point(12, 81)
        Me.chkShowCounts.Name = "chkShowCounts"
        Me.chkShowCounts.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowCounts.Properties.Appearance.Options.UseBackColor = true
        Me.chkShowCounts.Properties.Caption = "Show counts in column header"
        Me.chkShowCounts.Size = New System.Drawing.Size(168, 19)
        Me.chkShowCounts.TabIndex = 60
        Me.chkShowCounts.UseVisualStyleBackColor = false
        '
        'frmReportOptionsCC
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(305, 131)
        Me.Controls.Add(Me.chkShowCounts)
        Me.Controls.Add(Me.chkCC)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTop)
        Me.Controls.Add(Me.dtpFrom)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "frmReportOptionsCC"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Report Options"
        CType(Me.dtpFrom.Properties.CalendarTimeProperties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dtpFrom.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkCC.Properties,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.chkShowCounts.Properties,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

    Friend WithEvents dtpFrom As ControlsLib.BMDatePicker
    Friend WithEvents lblTop As System.Windows.Forms.Label
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnOK As ControlsLib.DJButton
    Friend WithEvents chkCC As ControlsLib.TGCheckBox
    Friend WithEvents chkShowCounts As ControlsLib.TGCheckBox


End Class
