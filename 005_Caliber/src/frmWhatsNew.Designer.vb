<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWhatsNew
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWhatsNew))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.chkDoNotShowAgain = New DevExpress.XtraEditors.CheckEdit()
        Me.btnOK = New DevExpress.XtraEditors.SimpleButton()
        Me.lblWhatsNew = New DevExpress.XtraEditors.LabelControl()
        Me.lblVersion = New DevExpress.XtraEditors.LabelControl()
        Me.lblReleaseNotes = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.WB2Main = New Microsoft.Web.WebView2.WinForms.WebView2()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDoNotShowAgain.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WB2Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.ErrorImage = Nothing
        Me.PictureBox1.Image = My.Resources.Resources.CaliberSplash
        Me.PictureBox1.InitialImage = CType(resources.GetObject("PictureBox1.InitialImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(40, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(877, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 29
        Me.PictureBox1.TabStop = False
        '
        'chkDoNotShowAgain
        '
        Me.chkDoNotShowAgain.Location = New System.Drawing.Point(40, 544)
        Me.chkDoNotShowAgain.Name = "chkDoNotShowAgain"
        Me.chkDoNotShowAgain.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDoNotShowAgain.Properties.Appearance.Options.UseFont = True
        Me.chkDoNotShowAgain.Properties.Caption = "Please don't show again until next version"
        Me.chkDoNotShowAgain.Size = New System.Drawing.Size(377, 27)
        Me.chkDoNotShowAgain.TabIndex = 30
        '
        'btnOK
        '
        Me.btnOK.Appearance.BackColor = System.Drawing.Color.White
        Me.btnOK.Appearance.BackColor2 = System.Drawing.Color.White
        Me.btnOK.Appearance.BorderColor = System.Drawing.Color.Black
        Me.btnOK.Appearance.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Appearance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Appearance.Options.UseBackColor = True
        Me.btnOK.Appearance.Options.UseBorderColor = True
        Me.btnOK.Appearance.Options.UseFont = True
        Me.btnOK.Appearance.Options.UseForeColor = True
        Me.btnOK.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.btnOK.Location = New System.Drawing.Point(780, 538)
        Me.btnOK.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Flat
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(137, 37)
        Me.btnOK.TabIndex = 31
        Me.btnOK.Text = "OK"
        '
        'lblWhatsNew
        '
        Me.lblWhatsNew.Appearance.Font = New System.Drawing.Font("Tahoma", 25.0!)
        Me.lblWhatsNew.Appearance.Options.UseFont = True
        Me.lblWhatsNew.Location = New System.Drawing.Point(40, 69)
        Me.lblWhatsNew.Name = "lblWhatsNew"
        Me.lblWhatsNew.Size = New System.Drawing.Size(188, 40)
        Me.lblWhatsNew.TabIndex = 32
        Me.lblWhatsNew.Text = "What's New?"
        '
        'lblVersion
        '
        Me.lblVersion.Appearance.Font = New System.Drawing.Font("Tahoma", 15.0!)
        Me.lblVersion.Appearance.Options.UseFont = True
        Me.lblVersion.Location = New System.Drawing.Point(588, 80)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(156, 24)
        Me.lblVersion.TabIndex = 33
        Me.lblVersion.Text = "Version XX.XX.XX"
        '
        'lblReleaseNotes
        '
        Me.lblReleaseNotes.Appearance.Font = New System.Drawing.Font("Tahoma", 15.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
        Me.lblReleaseNotes.Appearance.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblReleaseNotes.Appearance.Options.UseFont = True
        Me.lblReleaseNotes.Appearance.Options.UseForeColor = True
        Me.lblReleaseNotes.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblReleaseNotes.Location = New System.Drawing.Point(775, 78)
        Me.lblReleaseNotes.Name = "lblReleaseNotes"
        Me.lblReleaseNotes.Size = New System.Drawing.Size(142, 24)
        Me.lblReleaseNotes.TabIndex = 34
        Me.lblReleaseNotes.Text = "Release Notes"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 15.0!)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(750, 78)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(20, 24)
        Me.LabelControl4.TabIndex = 35
        Me.LabelControl4.Text = " | "
        '
        'WB2Main
        '
        Me.WB2Main.AllowExternalDrop = True
        Me.WB2Main.CreationProperties = Nothing
        Me.WB2Main.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WB2Main.Location = New System.Drawing.Point(40, 115)
        Me.WB2Main.Name = "WB2Main"
        Me.WB2Main.Size = New System.Drawing.Size(877, 417)
        Me.WB2Main.TabIndex = 37
        Me.WB2Main.ZoomFactor = 1.0R
        '
        'frmWhatsNew
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(953, 587)
        Me.Controls.Add(Me.WB2Main)
        Me.Controls.Add(Me.LabelControl4)
        Me.Controls.Add(Me.lblReleaseNotes)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblWhatsNew)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkDoNotShowAgain)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWhatsNew"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "What's New"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDoNotShowAgain.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WB2Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents chkDoNotShowAgain As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents btnOK As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblWhatsNew As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblVersion As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblReleaseNotes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents WB2Main As Microsoft.Web.WebView2.WinForms.WebView2
End Class
