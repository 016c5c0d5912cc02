<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatusFilter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStatusFilter))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkBypassed = New ControlsLib.TGCheckBox()
        Me.chkPrint = New ControlsLib.TGCheckBox()
        Me.rSelected = New System.Windows.Forms.RadioButton()
        Me.rAll = New System.Windows.Forms.RadioButton()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.chkServiceRequests = New ControlsLib.TGCheckBox()
        Me.chkMonitoredItems = New ControlsLib.TGCheckBox()
        Me.chkClosed = New ControlsLib.TGCheckBox()
        Me.chkPastDue = New ControlsLib.TGCheckBox()
        Me.chkOpen = New ControlsLib.TGCheckBox()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.btnSave = New ControlsLib.DJButton()
        Me.lblReload = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.chkBypassed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBypassed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        CType(Me.chkServiceRequests, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkServiceRequests.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonitoredItems, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkMonitoredItems.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClosed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClosed.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPastDue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPastDue.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOpen.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.chkBypassed)
        Me.Panel1.Controls.Add(Me.chkPrint)
        Me.Panel1.Location = New System.Drawing.Point(12, 180)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(310, 98)
        Me.Panel1.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(1, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Other Options:"
        '
        'chkBypassed
        '
        Me.chkBypassed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.chkBypassed.AutoCheck = False
        Me.chkBypassed.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBypassed.Location = New System.Drawing.Point(4, 46)
        Me.chkBypassed.Name = "chkBypassed"
        Me.chkBypassed.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkBypassed.Properties.Appearance.Options.UseBackColor = True
        Me.chkBypassed.Properties.Appearance.Options.UseTextOptions = True
        Me.chkBypassed.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBypassed.Properties.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
        Me.chkBypassed.Properties.AutoHeight = False
        Me.chkBypassed.Properties.Caption = "Show only violations where default notification process was bypassed by the inspe" & _
            "ctor"
        Me.chkBypassed.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkBypassed.Size = New System.Drawing.Size(303, 49)
        Me.chkBypassed.TabIndex = 9
        Me.chkBypassed.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBypassed.UseVisualStyleBackColor = False
        '
        'chkPrint
        '
        Me.chkPrint.AutoCheck = False
        Me.chkPrint.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrint.Location = New System.Drawing.Point(4, 23)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkPrint.Properties.Appearance.Options.UseBackColor = True
        Me.chkPrint.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPrint.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrint.Properties.Caption = "Awaiting Printing"
        Me.chkPrint.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPrint.Size = New System.Drawing.Size(104, 19)
        Me.chkPrint.TabIndex = 8
        Me.chkPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPrint.UseVisualStyleBackColor = False
        '
        'rSelected
        '
        Me.rSelected.AutoSize = True
        Me.rSelected.BackColor = System.Drawing.Color.Transparent
        Me.rSelected.Location = New System.Drawing.Point(12, 35)
        Me.rSelected.Name = "rSelected"
        Me.rSelected.Size = New System.Drawing.Size(111, 17)
        Me.rSelected.TabIndex = 12
        Me.rSelected.Text = "Selected Statuses"
        Me.rSelected.UseVisualStyleBackColor = False
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.BackColor = System.Drawing.Color.Transparent
        Me.rAll.Checked = True
        Me.rAll.Location = New System.Drawing.Point(12, 12)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(81, 17)
        Me.rAll.TabIndex = 11
        Me.rAll.TabStop = True
        Me.rAll.Text = "All Statuses"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Transparent
        Me.pnlMain.Controls.Add(Me.chkServiceRequests)
        Me.pnlMain.Controls.Add(Me.chkMonitoredItems)
        Me.pnlMain.Controls.Add(Me.chkClosed)
        Me.pnlMain.Controls.Add(Me.chkPastDue)
        Me.pnlMain.Controls.Add(Me.chkOpen)
        Me.pnlMain.Enabled = False
        Me.pnlMain.Location = New System.Drawing.Point(32, 57)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(150, 117)
        Me.pnlMain.TabIndex = 13
        '
        'chkServiceRequests
        '
        Me.chkServiceRequests.AutoCheck = False
        Me.chkServiceRequests.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkServiceRequests.Location = New System.Drawing.Point(3, 72)
        Me.chkServiceRequests.Name = "chkServiceRequests"
        Me.chkServiceRequests.Properties.Appearance.Options.UseTextOptions = True
        Me.chkServiceRequests.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkServiceRequests.Properties.Caption = "Service Requests"
        Me.chkServiceRequests.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkServiceRequests.Size = New System.Drawing.Size(110, 19)
        Me.chkServiceRequests.TabIndex = 6
        Me.chkServiceRequests.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkServiceRequests.UseVisualStyleBackColor = False
        '
        'chkMonitoredItems
        '
        Me.chkMonitoredItems.AutoCheck = False
        Me.chkMonitoredItems.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMonitoredItems.Location = New System.Drawing.Point(3, 49)
        Me.chkMonitoredItems.Name = "chkMonitoredItems"
        Me.chkMonitoredItems.Properties.Appearance.Options.UseTextOptions = True
        Me.chkMonitoredItems.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMonitoredItems.Properties.Caption = "Monitored Items"
        Me.chkMonitoredItems.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkMonitoredItems.Size = New System.Drawing.Size(101, 19)
        Me.chkMonitoredItems.TabIndex = 5
        Me.chkMonitoredItems.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkMonitoredItems.UseVisualStyleBackColor = False
        '
        'chkClosed
        '
        Me.chkClosed.AutoCheck = False
        Me.chkClosed.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClosed.Location = New System.Drawing.Point(3, 95)
        Me.chkClosed.Name = "chkClosed"
        Me.chkClosed.Properties.Appearance.Options.UseTextOptions = True
        Me.chkClosed.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClosed.Properties.Caption = "Closed Violations"
        Me.chkClosed.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkClosed.Size = New System.Drawing.Size(106, 19)
        Me.chkClosed.TabIndex = 7
        Me.chkClosed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkClosed.UseVisualStyleBackColor = False
        '
        'chkPastDue
        '
        Me.chkPastDue.AutoCheck = False
        Me.chkPastDue.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPastDue.Location = New System.Drawing.Point(3, 26)
        Me.chkPastDue.Name = "chkPastDue"
        Me.chkPastDue.Properties.Appearance.Options.UseTextOptions = True
        Me.chkPastDue.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPastDue.Properties.Caption = "Past Due Violations"
        Me.chkPastDue.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkPastDue.Size = New System.Drawing.Size(118, 19)
        Me.chkPastDue.TabIndex = 4
        Me.chkPastDue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkPastDue.UseVisualStyleBackColor = False
        '
        'chkOpen
        '
        Me.chkOpen.AutoCheck = False
        Me.chkOpen.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.Location = New System.Drawing.Point(3, 3)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Properties.Appearance.Options.UseTextOptions = True
        Me.chkOpen.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOpen.Properties.Caption = "Open Violations"
        Me.chkOpen.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkOpen.Size = New System.Drawing.Size(100, 19)
        Me.chkOpen.TabIndex = 3
        Me.chkOpen.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkOpen.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnCancel.Location = New System.Drawing.Point(247, 284)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 39
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSave.Location = New System.Drawing.Point(166, 284)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 38
        Me.btnSave.Text = "Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'lblReload
        '
        Me.lblReload.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblReload.AutoSize = True
        Me.lblReload.BackColor = System.Drawing.Color.Transparent
        Me.lblReload.Location = New System.Drawing.Point(9, 289)
        Me.lblReload.Name = "lblReload"
        Me.lblReload.Size = New System.Drawing.Size(144, 13)
        Me.lblReload.TabIndex = 40
        Me.lblReload.Text = "*** RELOAD REQUIRED ***"
        Me.lblReload.Visible = False
        '
        'frmStatusFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 311)
        Me.Controls.Add(Me.lblReload)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.rSelected)
        Me.Controls.Add(Me.rAll)
        Me.Controls.Add(Me.pnlMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(350, 350)
        Me.Name = "frmStatusFilter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Status Filter"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.chkBypassed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBypassed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        CType(Me.chkServiceRequests.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkServiceRequests, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonitoredItems.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkMonitoredItems, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClosed.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClosed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPastDue.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPastDue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOpen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkBypassed As ControlsLib.TGCheckBox
    Friend WithEvents chkPrint As ControlsLib.TGCheckBox
    Friend WithEvents rSelected As System.Windows.Forms.RadioButton
    Friend WithEvents rAll As System.Windows.Forms.RadioButton
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents chkServiceRequests As ControlsLib.TGCheckBox
    Friend WithEvents chkMonitoredItems As ControlsLib.TGCheckBox
    Friend WithEvents chkClosed As ControlsLib.TGCheckBox
    Friend WithEvents chkPastDue As ControlsLib.TGCheckBox
    Friend WithEvents chkOpen As ControlsLib.TGCheckBox
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents lblReload As Label
End Class
