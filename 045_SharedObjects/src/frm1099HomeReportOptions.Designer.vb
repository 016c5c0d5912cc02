<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frm1099HomeReportOptions
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm1099HomeReportOptions))
        Me.ccStart = New DevExpress.XtraEditors.Controls.CalendarControl()
        Me.gcClients = New DevExpress.XtraEditors.GroupControl()
        Me.chkAllClients = New ControlsLib.TGCheckBox()
        Me.clbClients = New ControlsLib.TGCheckedListBox()
        Me.gcStart = New DevExpress.XtraEditors.GroupControl()
        Me.gcEnd = New DevExpress.XtraEditors.GroupControl()
        Me.ccEnd = New DevExpress.XtraEditors.Controls.CalendarControl()
        Me.btnRunReport = New DevExpress.XtraEditors.SimpleButton()
        Me.btnCancel = New DevExpress.XtraEditors.SimpleButton()
        Me.chkTreatCDInvoiceAsStandard = New System.Windows.Forms.CheckBox()
        Me.rdoGroupByClient = New ControlsLib.BMRadioButton()
        Me.rdoGroupByVendor = New ControlsLib.BMRadioButton()
        CType(Me.ccStart.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcClients, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcClients.SuspendLayout()
        CType(Me.chkAllClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllClients.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gcStart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcStart.SuspendLayout()
        CType(Me.gcEnd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gcEnd.SuspendLayout()
        CType(Me.ccEnd.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ccStart
        '
        Me.ccStart.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ccStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ccStart.Location = New System.Drawing.Point(2, 20)
        Me.ccStart.Name = "ccStart"
        Me.ccStart.Size = New System.Drawing.Size(266, 276)
        Me.ccStart.TabIndex = 2
        '
        'gcClients
        '
        Me.gcClients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.gcClients.Controls.Add(Me.chkAllClients)
        Me.gcClients.Controls.Add(Me.clbClients)
        Me.gcClients.Location = New System.Drawing.Point(12, 12)
        Me.gcClients.Name = "gcClients"
        Me.gcClients.Size = New System.Drawing.Size(270, 298)
        Me.gcClients.TabIndex = 4
        Me.gcClients.Text = "Clients:"
        '
        'chkAllClients
        '
        Me.chkAllClients.AutoCheck = False
        Me.chkAllClients.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkAllClients.Location = New System.Drawing.Point(5, 26)
        Me.chkAllClients.Name = "chkAllClients"
        Me.chkAllClients.Properties.Appearance.Options.UseTextOptions = True
        Me.chkAllClients.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllClients.Properties.Caption = "All Clients"
        Me.chkAllClients.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkAllClients.Size = New System.Drawing.Size(72, 19)
        Me.chkAllClients.TabIndex = 1
        Me.chkAllClients.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkAllClients.UseVisualStyleBackColor = False
        '
        'clbClients
        '
        Me.clbClients.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.clbClients.CheckOnClick = True
        Me.clbClients.Cursor = System.Windows.Forms.Cursors.Default
        Me.clbClients.FormattingEnabled = False
        Me.clbClients.IntegralHeight = False
        Me.clbClients.Location = New System.Drawing.Point(5, 51)
        Me.clbClients.Name = "clbClients"
        Me.clbClients.Size = New System.Drawing.Size(260, 242)
        Me.clbClients.Sorted = False
        Me.clbClients.TabIndex = 0
        Me.clbClients.ThreeDCheckBoxes = False
        '
        'gcStart
        '
        Me.gcStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcStart.Controls.Add(Me.ccStart)
        Me.gcStart.Location = New System.Drawing.Point(288, 12)
        Me.gcStart.Name = "gcStart"
        Me.gcStart.Size = New System.Drawing.Size(270, 298)
        Me.gcStart.TabIndex = 5
        Me.gcStart.Text = "Start Date:"
        '
        'gcEnd
        '
        Me.gcEnd.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gcEnd.Controls.Add(Me.ccEnd)
        Me.gcEnd.Location = New System.Drawing.Point(564, 12)
        Me.gcEnd.Name = "gcEnd"
        Me.gcEnd.Size = New System.Drawing.Size(270, 298)
        Me.gcEnd.TabIndex = 6
        Me.gcEnd.Text = "End Date:"
        '
        'ccEnd
        '
        Me.ccEnd.CalendarTimeProperties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.ccEnd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ccEnd.Location = New System.Drawing.Point(2, 20)
        Me.ccEnd.Name = "ccEnd"
        Me.ccEnd.Size = New System.Drawing.Size(266, 276)
        Me.ccEnd.TabIndex = 2
        '
        'btnRunReport
        '
        Me.btnRunReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRunReport.Location = New System.Drawing.Point(676, 326)
        Me.btnRunReport.Name = "btnRunReport"
        Me.btnRunReport.Size = New System.Drawing.Size(75, 27)
        Me.btnRunReport.TabIndex = 7
        Me.btnRunReport.Text = "&Run Report"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(757, 326)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 27)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "&Cancel"
        '
        'chkTreatCDInvoiceAsStandard
        '
        Me.chkTreatCDInvoiceAsStandard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkTreatCDInvoiceAsStandard.AutoSize = True
        Me.chkTreatCDInvoiceAsStandard.Location = New System.Drawing.Point(17, 316)
        Me.chkTreatCDInvoiceAsStandard.Name = "chkTreatCDInvoiceAsStandard"
        Me.chkTreatCDInvoiceAsStandard.Size = New System.Drawing.Size(298, 17)
        Me.chkTreatCDInvoiceAsStandard.TabIndex = 9
        Me.chkTreatCDInvoiceAsStandard.Text = "Treat Central Disbursing Payment as Standard Payments"
        Me.chkTreatCDInvoiceAsStandard.UseVisualStyleBackColor = True
        '
        'rdoGroupByClient
        '
        Me.rdoGroupByClient.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoGroupByClient.AutoSize = True
        Me.rdoGroupByClient.Checked = True
        Me.rdoGroupByClient.Location = New System.Drawing.Point(17, 339)
        Me.rdoGroupByClient.Name = "rdoGroupByClient"
        Me.rdoGroupByClient.Size = New System.Drawing.Size(99, 17)
        Me.rdoGroupByClient.TabIndex = 10
        Me.rdoGroupByClient.TabStop = True
        Me.rdoGroupByClient.Text = "Group by Client"
        Me.rdoGroupByClient.UseVisualStyleBackColor = True
        '
        'rdoGroupByVendor
        '
        Me.rdoGroupByVendor.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.rdoGroupByVendor.AutoSize = True
        Me.rdoGroupByVendor.Location = New System.Drawing.Point(127, 339)
        Me.rdoGroupByVendor.Name = "rdoGroupByVendor"
        Me.rdoGroupByVendor.Size = New System.Drawing.Size(106, 17)
        Me.rdoGroupByVendor.TabIndex = 11
        Me.rdoGroupByVendor.Text = "Group by Vendor"
        Me.rdoGroupByVendor.UseVisualStyleBackColor = True
        '
        'frm1099HomeReportOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(844, 361)
        Me.Controls.Add(Me.rdoGroupByVendor)
        Me.Controls.Add(Me.rdoGroupByClient)
        Me.Controls.Add(Me.chkTreatCDInvoiceAsStandard)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnRunReport)
        Me.Controls.Add(Me.gcEnd)
        Me.Controls.Add(Me.gcStart)
        Me.Controls.Add(Me.gcClients)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(860, 400)
        Me.Name = "frm1099HomeReportOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Options"
        CType(Me.ccStart.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcClients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcClients.ResumeLayout(False)
        CType(Me.chkAllClients.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clbClients, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gcStart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcStart.ResumeLayout(False)
        Me.gcStart.PerformLayout()
        CType(Me.gcEnd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gcEnd.ResumeLayout(False)
        Me.gcEnd.PerformLayout()
        CType(Me.ccEnd.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents ccStart As DevExpress.XtraEditors.Controls.CalendarControl
    Private WithEvents gcClients As DevExpress.XtraEditors.GroupControl
    Private WithEvents clbClients As ControlsLib.TGCheckedListBox
    Private WithEvents gcStart As DevExpress.XtraEditors.GroupControl
    Private WithEvents gcEnd As DevExpress.XtraEditors.GroupControl
    Private WithEvents ccEnd As DevExpress.XtraEditors.Controls.CalendarControl
    Private WithEvents chkAllClients As ControlsLib.TGCheckBox
    Friend WithEvents btnRunReport As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnCancel As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents chkTreatCDInvoiceAsStandard As CheckBox
    Friend WithEvents rdoGroupByClient As ControlsLib.BMRadioButton
    Friend WithEvents rdoGroupByVendor As ControlsLib.BMRadioButton
End Class
