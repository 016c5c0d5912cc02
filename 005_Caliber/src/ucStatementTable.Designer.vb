<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStatementTable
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
        Me.components = New System.ComponentModel.Container()
        Me.pnlHeader = New System.Windows.Forms.Panel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuFont = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuForecolor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBackcolor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBorders = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblHeader2 = New System.Windows.Forms.Label()
        Me.lblHeader1 = New System.Windows.Forms.Label()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.pnlPrevious = New System.Windows.Forms.Panel()
        Me.lblPrevious2 = New System.Windows.Forms.Label()
        Me.lblPrevious1 = New System.Windows.Forms.Label()
        Me.lblPrevious = New System.Windows.Forms.Label()
        Me.pnlLines = New System.Windows.Forms.Panel()
        Me.lblLines2 = New System.Windows.Forms.Label()
        Me.lblLines1 = New System.Windows.Forms.Label()
        Me.lblLines = New System.Windows.Forms.Label()
        Me.pnlCurrent = New System.Windows.Forms.Panel()
        Me.lblCurrent2 = New System.Windows.Forms.Label()
        Me.lblCurrent1 = New System.Windows.Forms.Label()
        Me.lblCurrent = New System.Windows.Forms.Label()
        Me.fd1 = New System.Windows.Forms.FontDialog()
        Me.cd1 = New System.Windows.Forms.ColorDialog()
        Me.pnlHeader.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.pnlPrevious.SuspendLayout()
        Me.pnlLines.SuspendLayout()
        Me.pnlCurrent.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHeader
        '
        Me.pnlHeader.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pnlHeader.Controls.Add(Me.lblHeader2)
        Me.pnlHeader.Controls.Add(Me.lblHeader1)
        Me.pnlHeader.Controls.Add(Me.lblHeader)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(600, 18)
        Me.pnlHeader.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFont, Me.mnuForecolor, Me.mnuBackcolor, Me.mnuBorders})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(131, 92)
        '
        'mnuFont
        '
        Me.mnuFont.Name = "mnuFont"
        Me.mnuFont.Size = New System.Drawing.Size(130, 22)
        Me.mnuFont.Text = "Font..."
        '
        'mnuForecolor
        '
        Me.mnuForecolor.Name = "mnuForecolor"
        Me.mnuForecolor.Size = New System.Drawing.Size(130, 22)
        Me.mnuForecolor.Text = "Forecolor"
        '
        'mnuBackcolor
        '
        Me.mnuBackcolor.Name = "mnuBackcolor"
        Me.mnuBackcolor.Size = New System.Drawing.Size(130, 22)
        Me.mnuBackcolor.Text = "Backcolor"
        '
        'mnuBorders
        '
        Me.mnuBorders.Name = "mnuBorders"
        Me.mnuBorders.Size = New System.Drawing.Size(130, 22)
        Me.mnuBorders.Text = "Borders"
        '
        'lblHeader2
        '
        Me.lblHeader2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblHeader2.AutoSize = True
        Me.lblHeader2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHeader2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader2.Location = New System.Drawing.Point(554, 2)
        Me.lblHeader2.Name = "lblHeader2"
        Me.lblHeader2.Size = New System.Drawing.Size(43, 13)
        Me.lblHeader2.TabIndex = 2
        Me.lblHeader2.Text = "Amount"
        Me.lblHeader2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblHeader1
        '
        Me.lblHeader1.AutoSize = True
        Me.lblHeader1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHeader1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader1.Location = New System.Drawing.Point(82, 2)
        Me.lblHeader1.Name = "lblHeader1"
        Me.lblHeader1.Size = New System.Drawing.Size(60, 13)
        Me.lblHeader1.TabIndex = 1
        Me.lblHeader1.Text = "Description"
        '
        'lblHeader
        '
        Me.lblHeader.AutoSize = True
        Me.lblHeader.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblHeader.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(2, 2)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(30, 13)
        Me.lblHeader.TabIndex = 0
        Me.lblHeader.Text = "Date"
        '
        'pnlPrevious
        '
        Me.pnlPrevious.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pnlPrevious.Controls.Add(Me.lblPrevious2)
        Me.pnlPrevious.Controls.Add(Me.lblPrevious1)
        Me.pnlPrevious.Controls.Add(Me.lblPrevious)
        Me.pnlPrevious.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlPrevious.Location = New System.Drawing.Point(0, 18)
        Me.pnlPrevious.Name = "pnlPrevious"
        Me.pnlPrevious.Size = New System.Drawing.Size(600, 18)
        Me.pnlPrevious.TabIndex = 1
        '
        'lblPrevious2
        '
        Me.lblPrevious2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPrevious2.AutoSize = True
        Me.lblPrevious2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrevious2.Location = New System.Drawing.Point(516, 2)
        Me.lblPrevious2.Name = "lblPrevious2"
        Me.lblPrevious2.Size = New System.Drawing.Size(81, 13)
        Me.lblPrevious2.TabIndex = 4
        Me.lblPrevious2.Text = "<prev balance>"
        Me.lblPrevious2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPrevious1
        '
        Me.lblPrevious1.AutoSize = True
        Me.lblPrevious1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrevious1.Location = New System.Drawing.Point(82, 2)
        Me.lblPrevious1.Name = "lblPrevious1"
        Me.lblPrevious1.Size = New System.Drawing.Size(133, 13)
        Me.lblPrevious1.TabIndex = 3
        Me.lblPrevious1.Text = "Previous Account Balance"
        '
        'lblPrevious
        '
        Me.lblPrevious.AutoSize = True
        Me.lblPrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblPrevious.Location = New System.Drawing.Point(2, 2)
        Me.lblPrevious.Name = "lblPrevious"
        Me.lblPrevious.Size = New System.Drawing.Size(61, 13)
        Me.lblPrevious.TabIndex = 2
        Me.lblPrevious.Text = "<prevdate>"
        '
        'pnlLines
        '
        Me.pnlLines.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pnlLines.Controls.Add(Me.lblLines2)
        Me.pnlLines.Controls.Add(Me.lblLines1)
        Me.pnlLines.Controls.Add(Me.lblLines)
        Me.pnlLines.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlLines.Location = New System.Drawing.Point(0, 36)
        Me.pnlLines.Name = "pnlLines"
        Me.pnlLines.Size = New System.Drawing.Size(600, 18)
        Me.pnlLines.TabIndex = 2
        '
        'lblLines2
        '
        Me.lblLines2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLines2.AutoSize = True
        Me.lblLines2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLines2.Location = New System.Drawing.Point(543, 2)
        Me.lblLines2.Name = "lblLines2"
        Me.lblLines2.Size = New System.Drawing.Size(54, 13)
        Me.lblLines2.TabIndex = 4
        Me.lblLines2.Text = "<amount>"
        Me.lblLines2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblLines1
        '
        Me.lblLines1.AutoSize = True
        Me.lblLines1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLines1.Location = New System.Drawing.Point(82, 2)
        Me.lblLines1.Name = "lblLines1"
        Me.lblLines1.Size = New System.Drawing.Size(70, 13)
        Me.lblLines1.TabIndex = 3
        Me.lblLines1.Text = "<description>"
        '
        'lblLines
        '
        Me.lblLines.AutoSize = True
        Me.lblLines.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLines.Location = New System.Drawing.Point(2, 2)
        Me.lblLines.Name = "lblLines"
        Me.lblLines.Size = New System.Drawing.Size(40, 13)
        Me.lblLines.TabIndex = 2
        Me.lblLines.Text = "<date>"
        '
        'pnlCurrent
        '
        Me.pnlCurrent.ContextMenuStrip = Me.ContextMenuStrip1
        Me.pnlCurrent.Controls.Add(Me.lblCurrent2)
        Me.pnlCurrent.Controls.Add(Me.lblCurrent1)
        Me.pnlCurrent.Controls.Add(Me.lblCurrent)
        Me.pnlCurrent.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlCurrent.Location = New System.Drawing.Point(0, 54)
        Me.pnlCurrent.Name = "pnlCurrent"
        Me.pnlCurrent.Size = New System.Drawing.Size(600, 18)
        Me.pnlCurrent.TabIndex = 3
        '
        'lblCurrent2
        '
        Me.lblCurrent2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCurrent2.AutoSize = True
        Me.lblCurrent2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCurrent2.Location = New System.Drawing.Point(522, 2)
        Me.lblCurrent2.Name = "lblCurrent2"
        Me.lblCurrent2.Size = New System.Drawing.Size(75, 13)
        Me.lblCurrent2.TabIndex = 4
        Me.lblCurrent2.Text = "<cur balance>"
        Me.lblCurrent2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCurrent1
        '
        Me.lblCurrent1.AutoSize = True
        Me.lblCurrent1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCurrent1.Location = New System.Drawing.Point(82, 2)
        Me.lblCurrent1.Name = "lblCurrent1"
        Me.lblCurrent1.Size = New System.Drawing.Size(126, 13)
        Me.lblCurrent1.TabIndex = 3
        Me.lblCurrent1.Text = "Current Account Balance"
        '
        'lblCurrent
        '
        Me.lblCurrent.AutoSize = True
        Me.lblCurrent.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCurrent.Location = New System.Drawing.Point(2, 2)
        Me.lblCurrent.Name = "lblCurrent"
        Me.lblCurrent.Size = New System.Drawing.Size(55, 13)
        Me.lblCurrent.TabIndex = 2
        Me.lblCurrent.Text = "<curdate>"
        '
        'ucStatementTable
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.pnlCurrent)
        Me.Controls.Add(Me.pnlLines)
        Me.Controls.Add(Me.pnlPrevious)
        Me.Controls.Add(Me.pnlHeader)
        Me.Name = "ucStatementTable"
        Me.Size = New System.Drawing.Size(600, 72)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.pnlPrevious.ResumeLayout(False)
        Me.pnlPrevious.PerformLayout()
        Me.pnlLines.ResumeLayout(False)
        Me.pnlLines.PerformLayout()
        Me.pnlCurrent.ResumeLayout(False)
        Me.pnlCurrent.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As Panel
    Friend WithEvents lblHeader1 As Label
    Friend WithEvents lblHeader As Label
    Friend WithEvents lblHeader2 As Label
    Friend WithEvents pnlPrevious As Panel
    Friend WithEvents lblPrevious2 As Label
    Friend WithEvents lblPrevious1 As Label
    Friend WithEvents lblPrevious As Label
    Friend WithEvents pnlLines As Panel
    Friend WithEvents lblLines2 As Label
    Friend WithEvents lblLines1 As Label
    Friend WithEvents lblLines As Label
    Friend WithEvents pnlCurrent As Panel
    Friend WithEvents lblCurrent2 As Label
    Friend WithEvents lblCurrent1 As Label
    Friend WithEvents lblCurrent As Label
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents mnuFont As ToolStripMenuItem
    Friend WithEvents mnuForecolor As ToolStripMenuItem
    Friend WithEvents mnuBackcolor As ToolStripMenuItem
    Friend WithEvents fd1 As FontDialog
    Friend WithEvents cd1 As ColorDialog
    Friend WithEvents mnuBorders As ToolStripMenuItem
End Class
