<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFilterStage
    Inherits System.Windows.Forms.UserControl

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
        Me.rAll = New System.Windows.Forms.RadioButton
        Me.rSelected = New System.Windows.Forms.RadioButton
        Me.chkPrint = New ControlsLib.TGCheckBox
        Me.chkOpen = New ControlsLib.TGCheckBox
        Me.chkPastDue = New ControlsLib.TGCheckBox
        Me.chkClosed = New ControlsLib.TGCheckBox
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.chkServiceRequests = New ControlsLib.TGCheckBox
        Me.chkMonitoredItems = New ControlsLib.TGCheckBox
        Me.chkBypassed = New ControlsLib.TGCheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.pnlMain.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rAll
        '
        Me.rAll.AutoSize = True
        Me.rAll.BackColor = System.Drawing.Color.Transparent
        Me.rAll.Checked = True
        Me.rAll.Location = New System.Drawing.Point(4, 4)
        Me.rAll.Name = "rAll"
        Me.rAll.Size = New System.Drawing.Size(80, 17)
        Me.rAll.TabIndex = 0
        Me.rAll.TabStop = True
        Me.rAll.Text = "All Statuses"
        Me.rAll.UseVisualStyleBackColor = False
        '
        'rSelected
        '
        Me.rSelected.AutoSize = True
        Me.rSelected.BackColor = System.Drawing.Color.Transparent
        Me.rSelected.Location = New System.Drawing.Point(4, 27)
        Me.rSelected.Name = "rSelected"
        Me.rSelected.Size = New System.Drawing.Size(111, 17)
        Me.rSelected.TabIndex = 1
        Me.rSelected.Text = "Selected Statuses"
        Me.rSelected.UseVisualStyleBackColor = False
        '
        'chkPrint
        '
        Me.chkPrint.AutoSize = True
        Me.chkPrint.BackColor = System.Drawing.Color.Transparent
        Me.chkPrint.Location = New System.Drawing.Point(4, 23)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Size = New System.Drawing.Size(104, 17)
        Me.chkPrint.TabIndex = 8
        Me.chkPrint.Text = "Awaiting Printing"
        Me.chkPrint.UseVisualStyleBackColor = False
        '
        'chkOpen
        '
        Me.chkOpen.AutoSize = True
        Me.chkOpen.Location = New System.Drawing.Point(3, 3)
        Me.chkOpen.Name = "chkOpen"
        Me.chkOpen.Size = New System.Drawing.Size(100, 17)
        Me.chkOpen.TabIndex = 3
        Me.chkOpen.Text = "Open Violations"
        Me.chkOpen.UseVisualStyleBackColor = False
        '
        'chkPastDue
        '
        Me.chkPastDue.AutoSize = True
        Me.chkPastDue.Location = New System.Drawing.Point(3, 26)
        Me.chkPastDue.Name = "chkPastDue"
        Me.chkPastDue.Size = New System.Drawing.Size(118, 17)
        Me.chkPastDue.TabIndex = 4
        Me.chkPastDue.Text = "Past Due Violations"
        Me.chkPastDue.UseVisualStyleBackColor = False
        '
        'chkClosed
        '
        Me.chkClosed.AutoSize = True
        Me.chkClosed.Location = New System.Drawing.Point(3, 95)
        Me.chkClosed.Name = "chkClosed"
        Me.chkClosed.Size = New System.Drawing.Size(106, 17)
        Me.chkClosed.TabIndex = 7
        Me.chkClosed.Text = "Closed Violations"
        Me.chkClosed.UseVisualStyleBackColor = False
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
        Me.pnlMain.Location = New System.Drawing.Point(24, 49)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(150, 114)
        Me.pnlMain.TabIndex = 6
        '
        'chkServiceRequests
        '
        Me.chkServiceRequests.AutoSize = True
        Me.chkServiceRequests.Location = New System.Drawing.Point(3, 72)
        Me.chkServiceRequests.Name = "chkServiceRequests"
        Me.chkServiceRequests.Size = New System.Drawing.Size(110, 17)
        Me.chkServiceRequests.TabIndex = 6
        Me.chkServiceRequests.Text = "Service Requests"
        Me.chkServiceRequests.UseVisualStyleBackColor = False
        '
        'chkMonitoredItems
        '
        Me.chkMonitoredItems.AutoSize = True
        Me.chkMonitoredItems.Location = New System.Drawing.Point(3, 49)
        Me.chkMonitoredItems.Name = "chkMonitoredItems"
        Me.chkMonitoredItems.Size = New System.Drawing.Size(101, 17)
        Me.chkMonitoredItems.TabIndex = 5
        Me.chkMonitoredItems.Text = "Monitored Items"
        Me.chkMonitoredItems.UseVisualStyleBackColor = False
        '
        'chkBypassed
        '
        Me.chkBypassed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkBypassed.BackColor = System.Drawing.Color.Transparent
        Me.chkBypassed.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBypassed.Location = New System.Drawing.Point(4, 46)
        Me.chkBypassed.Name = "chkBypassed"
        Me.chkBypassed.Size = New System.Drawing.Size(170, 78)
        Me.chkBypassed.TabIndex = 9
        Me.chkBypassed.Text = "Show only violations where default notification process was bypassed by the insp" & _
            "ector"
        Me.chkBypassed.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkBypassed.UseVisualStyleBackColor = False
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
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.chkBypassed)
        Me.Panel1.Controls.Add(Me.chkPrint)
        Me.Panel1.Location = New System.Drawing.Point(0, 170)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(184, 134)
        Me.Panel1.TabIndex = 10
        '
        'frmFilterStage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.rSelected)
        Me.Controls.Add(Me.rAll)
        Me.Controls.Add(Me.pnlMain)
        Me.MinimumSize = New System.Drawing.Size(186, 312)
        Me.Name = "frmFilterStage"
        Me.Size = New System.Drawing.Size(186, 312)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rAll As System.Windows.Forms.RadioButton
    Friend WithEvents rSelected As System.Windows.Forms.RadioButton
    Friend WithEvents chkPrint As ControlsLib.TGCheckBox
    Friend WithEvents chkOpen As ControlsLib.TGCheckBox
    Friend WithEvents chkPastDue As ControlsLib.TGCheckBox
    Friend WithEvents chkClosed As ControlsLib.TGCheckBox
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents chkMonitoredItems As ControlsLib.TGCheckBox
    Friend WithEvents chkBypassed As ControlsLib.TGCheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkServiceRequests As ControlsLib.TGCheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
