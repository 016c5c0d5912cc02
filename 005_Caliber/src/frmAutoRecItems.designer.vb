<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoRecItems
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoRecItems))
        Me.tbMain = New System.Windows.Forms.TabControl()
        Me.tpMatched = New System.Windows.Forms.TabPage()
        Me.pnlMatchedMain = New System.Windows.Forms.Panel()
        Me.pnlMatchedCenter = New System.Windows.Forms.Panel()
        Me.pnlMatchedRightOuter = New SharedObjects.NoPaintPanel()
        Me.pnlMatchRightInner = New SharedObjects.NoPaintPanel()
        Me.pnlMatchedLeftOuter = New SharedObjects.NoPaintPanel()
        Me.pnlMatchLeftInner = New SharedObjects.NoPaintPanel()
        Me.tpUnmatched = New System.Windows.Forms.TabPage()
        Me.pnlBack = New SharedObjects.NoPaintPanel()
        Me.pnlCenter = New SharedObjects.NoPaintPanel()
        Me.pnlUnmatchedRightOuter = New SharedObjects.NoPaintPanel()
        Me.pnlUnmatchedRightInner = New SharedObjects.NoPaintPanel()
        Me.pnlUnmatchedLeftOuter = New SharedObjects.NoPaintPanel()
        Me.pnlUnmatchedLeftInner = New SharedObjects.NoPaintPanel()
        Me.tbMain.SuspendLayout()
        Me.tpMatched.SuspendLayout()
        Me.pnlMatchedMain.SuspendLayout()
        Me.pnlMatchedRightOuter.SuspendLayout()
        Me.pnlMatchedLeftOuter.SuspendLayout()
        Me.tpUnmatched.SuspendLayout()
        Me.pnlBack.SuspendLayout()
        Me.pnlUnmatchedRightOuter.SuspendLayout()
        Me.pnlUnmatchedLeftOuter.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbMain
        '
        Me.tbMain.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.tbMain.Controls.Add(Me.tpMatched)
        Me.tbMain.Controls.Add(Me.tpUnmatched)
        Me.tbMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbMain.Location = New System.Drawing.Point(0, 0)
        Me.tbMain.Name = "tbMain"
        Me.tbMain.SelectedIndex = 0
        Me.tbMain.Size = New System.Drawing.Size(950, 562)
        Me.tbMain.TabIndex = 0
        '
        'tpMatched
        '
        Me.tpMatched.Controls.Add(Me.pnlMatchedMain)
        Me.tpMatched.Location = New System.Drawing.Point(4, 25)
        Me.tpMatched.Name = "tpMatched"
        Me.tpMatched.Size = New System.Drawing.Size(942, 533)
        Me.tpMatched.TabIndex = 4
        '
        'pnlMatchedMain
        '
        Me.pnlMatchedMain.Controls.Add(Me.pnlMatchedCenter)
        Me.pnlMatchedMain.Controls.Add(Me.pnlMatchedRightOuter)
        Me.pnlMatchedMain.Controls.Add(Me.pnlMatchedLeftOuter)
        Me.pnlMatchedMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMatchedMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMatchedMain.Name = "pnlMatchedMain"
        Me.pnlMatchedMain.Size = New System.Drawing.Size(942, 533)
        Me.pnlMatchedMain.TabIndex = 0
        '
        'pnlMatchedCenter
        '
        Me.pnlMatchedCenter.Location = New System.Drawing.Point(349, 27)
        Me.pnlMatchedCenter.Name = "pnlMatchedCenter"
        Me.pnlMatchedCenter.Size = New System.Drawing.Size(200, 100)
        Me.pnlMatchedCenter.TabIndex = 2
        '
        'pnlMatchedRightOuter
        '
        Me.pnlMatchedRightOuter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlMatchedRightOuter.AutoScroll = True
        Me.pnlMatchedRightOuter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMatchedRightOuter.Controls.Add(Me.pnlMatchRightInner)
        Me.pnlMatchedRightOuter.Location = New System.Drawing.Point(512, 23)
        Me.pnlMatchedRightOuter.Name = "pnlMatchedRightOuter"
        Me.pnlMatchedRightOuter.Size = New System.Drawing.Size(418, 456)
        Me.pnlMatchedRightOuter.TabIndex = 1
        '
        'pnlMatchRightInner
        '
        Me.pnlMatchRightInner.Location = New System.Drawing.Point(0, 0)
        Me.pnlMatchRightInner.Name = "pnlMatchRightInner"
        Me.pnlMatchRightInner.Size = New System.Drawing.Size(200, 100)
        Me.pnlMatchRightInner.TabIndex = 1
        '
        'pnlMatchedLeftOuter
        '
        Me.pnlMatchedLeftOuter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlMatchedLeftOuter.AutoScroll = True
        Me.pnlMatchedLeftOuter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMatchedLeftOuter.Controls.Add(Me.pnlMatchLeftInner)
        Me.pnlMatchedLeftOuter.Location = New System.Drawing.Point(12, 23)
        Me.pnlMatchedLeftOuter.Name = "pnlMatchedLeftOuter"
        Me.pnlMatchedLeftOuter.Size = New System.Drawing.Size(325, 456)
        Me.pnlMatchedLeftOuter.TabIndex = 0
        '
        'pnlMatchLeftInner
        '
        Me.pnlMatchLeftInner.Location = New System.Drawing.Point(0, 0)
        Me.pnlMatchLeftInner.Name = "pnlMatchLeftInner"
        Me.pnlMatchLeftInner.Size = New System.Drawing.Size(200, 100)
        Me.pnlMatchLeftInner.TabIndex = 0
        '
        'tpUnmatched
        '
        Me.tpUnmatched.Controls.Add(Me.pnlBack)
        Me.tpUnmatched.Location = New System.Drawing.Point(4, 25)
        Me.tpUnmatched.Name = "tpUnmatched"
        Me.tpUnmatched.Size = New System.Drawing.Size(942, 533)
        Me.tpUnmatched.TabIndex = 6
        '
        'pnlBack
        '
        Me.pnlBack.Controls.Add(Me.pnlCenter)
        Me.pnlBack.Controls.Add(Me.pnlUnmatchedRightOuter)
        Me.pnlBack.Controls.Add(Me.pnlUnmatchedLeftOuter)
        Me.pnlBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBack.Location = New System.Drawing.Point(0, 0)
        Me.pnlBack.Name = "pnlBack"
        Me.pnlBack.Size = New System.Drawing.Size(942, 533)
        Me.pnlBack.TabIndex = 1
        '
        'pnlCenter
        '
        Me.pnlCenter.Location = New System.Drawing.Point(344, 23)
        Me.pnlCenter.Name = "pnlCenter"
        Me.pnlCenter.Size = New System.Drawing.Size(169, 460)
        Me.pnlCenter.TabIndex = 2
        '
        'pnlUnmatchedRightOuter
        '
        Me.pnlUnmatchedRightOuter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlUnmatchedRightOuter.AutoScroll = True
        Me.pnlUnmatchedRightOuter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlUnmatchedRightOuter.Controls.Add(Me.pnlUnmatchedRightInner)
        Me.pnlUnmatchedRightOuter.Location = New System.Drawing.Point(512, 23)
        Me.pnlUnmatchedRightOuter.Name = "pnlUnmatchedRightOuter"
        Me.pnlUnmatchedRightOuter.Size = New System.Drawing.Size(418, 456)
        Me.pnlUnmatchedRightOuter.TabIndex = 1
        '
        'pnlUnmatchedRightInner
        '
        Me.pnlUnmatchedRightInner.Location = New System.Drawing.Point(0, 0)
        Me.pnlUnmatchedRightInner.Name = "pnlUnmatchedRightInner"
        Me.pnlUnmatchedRightInner.Size = New System.Drawing.Size(200, 100)
        Me.pnlUnmatchedRightInner.TabIndex = 1
        '
        'pnlUnmatchedLeftOuter
        '
        Me.pnlUnmatchedLeftOuter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlUnmatchedLeftOuter.AutoScroll = True
        Me.pnlUnmatchedLeftOuter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlUnmatchedLeftOuter.Controls.Add(Me.pnlUnmatchedLeftInner)
        Me.pnlUnmatchedLeftOuter.Location = New System.Drawing.Point(12, 23)
        Me.pnlUnmatchedLeftOuter.Name = "pnlUnmatchedLeftOuter"
        Me.pnlUnmatchedLeftOuter.Size = New System.Drawing.Size(325, 456)
        Me.pnlUnmatchedLeftOuter.TabIndex = 0
        '
        'pnlUnmatchedLeftInner
        '
        Me.pnlUnmatchedLeftInner.Location = New System.Drawing.Point(0, 0)
        Me.pnlUnmatchedLeftInner.Name = "pnlUnmatchedLeftInner"
        Me.pnlUnmatchedLeftInner.Size = New System.Drawing.Size(200, 100)
        Me.pnlUnmatchedLeftInner.TabIndex = 0
        '
        'frmAutoRecItems
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(950, 562)
        Me.Controls.Add(Me.tbMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmAutoRecItems"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Auto Rec Items"
        Me.tbMain.ResumeLayout(False)
        Me.tpMatched.ResumeLayout(False)
        Me.pnlMatchedMain.ResumeLayout(False)
        Me.pnlMatchedRightOuter.ResumeLayout(False)
        Me.pnlMatchedLeftOuter.ResumeLayout(False)
        Me.tpUnmatched.ResumeLayout(False)
        Me.pnlBack.ResumeLayout(False)
        Me.pnlUnmatchedRightOuter.ResumeLayout(False)
        Me.pnlUnmatchedLeftOuter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbMain As System.Windows.Forms.TabControl
    Friend WithEvents tpMatched As System.Windows.Forms.TabPage
    Friend WithEvents tpUnmatched As System.Windows.Forms.TabPage
    Friend WithEvents pnlCenter As SharedObjects.NoPaintPanel
    Friend WithEvents pnlMatchedMain As System.Windows.Forms.Panel
    Friend WithEvents pnlMatchedRightOuter As SharedObjects.NoPaintPanel
    Friend WithEvents pnlMatchRightInner As SharedObjects.NoPaintPanel
    Friend WithEvents pnlMatchedLeftOuter As SharedObjects.NoPaintPanel
    Friend WithEvents pnlMatchLeftInner As SharedObjects.NoPaintPanel
    Friend WithEvents pnlBack As SharedObjects.NoPaintPanel
    Friend WithEvents pnlUnmatchedRightOuter As SharedObjects.NoPaintPanel
    Friend WithEvents pnlUnmatchedRightInner As SharedObjects.NoPaintPanel
    Friend WithEvents pnlUnmatchedLeftOuter As SharedObjects.NoPaintPanel
    Friend WithEvents pnlUnmatchedLeftInner As SharedObjects.NoPaintPanel
    Friend WithEvents pnlMatchedCenter As System.Windows.Forms.Panel
End Class
