Imports Caliber
Namespace Global.Telmevia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailtoSupport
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmailtoSupport))
        Me.btnSend = New ControlsLib.DJButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnClose = New ControlsLib.DJButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblSendTo = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtSubject = New ControlsLib.DJTextBox
        Me.lblFrom = New System.Windows.Forms.Label
        Me.txtFrom = New ControlsLib.DJTextBox
        Me.txtBody = New System.Windows.Forms.RichTextBox
        Me.chkCC = New ControlsLib.TGCheckBox
        Me.ofd = New System.Windows.Forms.OpenFileDialog
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.pnlAttachments = New System.Windows.Forms.Panel()
        Me.ucAttachments = New CaliberDocuments.ucDocumentsGeneral()
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFrom.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCC.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlAttachments.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnSend
        '
        Me.btnSend.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSend.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSend.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.ImageKey = ""
        Me.btnSend.ImageOptions.ImageIndex = 10
        Me.btnSend.ImageOptions.ImageList = Me.ImageList1
        Me.btnSend.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSend.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnSend.Location = New System.Drawing.Point(591, 527)
        Me.btnSend.Name = "btnSend"
        Me.btnSend.Size = New System.Drawing.Size(101, 27)
        Me.btnSend.TabIndex = 3
        Me.btnSend.Text = " Send Email"
        Me.btnSend.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSend.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSend.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        Me.ImageList1.Images.SetKeyName(5, "DoubleLeftArrowHS.png")
        Me.ImageList1.Images.SetKeyName(6, "DoubleRightArrowHS.png")
        Me.ImageList1.Images.SetKeyName(7, "Webcontrol_ConnectionsZone.bmp")
        Me.ImageList1.Images.SetKeyName(8, "ClosePreviewHS.bmp")
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.bmp")
        Me.ImageList1.Images.SetKeyName(10, "EnvelopeHS.png")
        Me.ImageList1.Images.SetKeyName(11, "Help.png")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 1
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = DevExpress.XtraEditors.ImageLocation.MiddleLeft
        Me.btnClose.Location = New System.Drawing.Point(698, 527)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 4
        Me.btnClose.Text = " Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 120
        Me.Label1.Text = "From:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(10, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(23, 13)
        Me.Label2.TabIndex = 121
        Me.Label2.Text = "To:"
        '
        'lblSendTo
        '
        Me.lblSendTo.AutoSize = True
        Me.lblSendTo.BackColor = System.Drawing.Color.Transparent
        Me.lblSendTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSendTo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.lblSendTo.Location = New System.Drawing.Point(43, 29)
        Me.lblSendTo.Name = "lblSendTo"
        Me.lblSendTo.Size = New System.Drawing.Size(273, 13)
        Me.lblSendTo.TabIndex = 122
        Me.lblSendTo.Text = "Telmevia Support (support@helpdesk.example)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Location = New System.Drawing.Point(10, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 123
        Me.Label4.Text = "Subject:"
        '
        'txtSubject
        '
        Me.txtSubject.AcceptsReturn = False
        Me.txtSubject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSubject.AutoCompleteCustomSource = Nothing
        Me.txtSubject.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtSubject.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtSubject.Location = New System.Drawing.Point(62, 58)
        Me.txtSubject.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtSubject.Name = "txtSubject"
        Me.txtSubject.PasswordChar = ""
        Me.txtSubject.ShortCutsEnabled = False
        Me.txtSubject.Size = New System.Drawing.Size(710, 20)
        Me.txtSubject.TabIndex = 1
        Me.txtSubject.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'lblFrom
        '
        Me.lblFrom.AutoSize = True
        Me.lblFrom.BackColor = System.Drawing.Color.Transparent
        Me.lblFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrom.ForeColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(159, Byte), Integer))
        Me.lblFrom.Location = New System.Drawing.Point(43, 9)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.Size = New System.Drawing.Size(47, 13)
        Me.lblFrom.TabIndex = 126
        Me.lblFrom.Text = "lblFrom"
        '
        'txtFrom
        '
        Me.txtFrom.AcceptsReturn = False
        Me.txtFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFrom.AutoCompleteCustomSource = Nothing
        Me.txtFrom.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtFrom.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtFrom.Location = New System.Drawing.Point(46, 6)
        Me.txtFrom.mTextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.txtFrom.Name = "txtFrom"
        Me.txtFrom.PasswordChar = ""
        Me.txtFrom.ShortCutsEnabled = False
        Me.txtFrom.Size = New System.Drawing.Size(726, 20)
        Me.txtFrom.TabIndex = 0
        Me.txtFrom.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        '
        'txtBody
        '
        Me.txtBody.AcceptsTab = True
        Me.txtBody.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtBody.Location = New System.Drawing.Point(10, 84)
        Me.txtBody.Name = "txtBody"
        Me.txtBody.Size = New System.Drawing.Size(762, 437)
        Me.txtBody.TabIndex = 2
        Me.txtBody.Text = ""
        '
        'chkCC
        '
        Me.chkCC.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkCC.AutoCheck = False
        Me.chkCC.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkCC.EditValue = True
        Me.chkCC.Location = New System.Drawing.Point(13, 533)
        Me.chkCC.Name = "chkCC"
        Me.chkCC.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkCC.Properties.Appearance.Options.UseBackColor = True
        Me.chkCC.Properties.Appearance.Options.UseTextOptions = True
        Me.chkCC.Properties.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCC.Properties.Caption = "Send copy to me"
        Me.chkCC.Properties.GlyphVAlignment = DevExpress.Utils.VertAlignment.Top
        Me.chkCC.Size = New System.Drawing.Size(106, 19)
        Me.chkCC.TabIndex = 127
        Me.chkCC.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkCC.UseVisualStyleBackColor = False
        '
        'BarManager1
        '
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.Form = Me
        Me.BarManager1.MaxItemId = 0
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.BarManager1
        Me.barDockControlTop.Size = New System.Drawing.Size(784, 0)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 561)
        Me.barDockControlBottom.Manager = Me.BarManager1
        Me.barDockControlBottom.Size = New System.Drawing.Size(784, 0)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlLeft.Manager = Me.BarManager1
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 561)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(784, 0)
        Me.barDockControlRight.Manager = Me.BarManager1
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 561)
        '
        'pnlAttachments
        '
        Me.pnlAttachments.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAttachments.Controls.Add(Me.ucAttachments)
        Me.pnlAttachments.Location = New System.Drawing.Point(495, 5)
        Me.pnlAttachments.Name = "pnlAttachments"
        Me.pnlAttachments.Size = New System.Drawing.Size(277, 108)
        Me.pnlAttachments.TabIndex = 128
        Me.pnlAttachments.Visible = False
        '
        'ucAttachments
        '
        Me.ucAttachments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ucAttachments.Location = New System.Drawing.Point(0, 0)
        Me.ucAttachments.Name = "ucAttachments"
        Me.ucAttachments.Size = New System.Drawing.Size(277, 108)
        Me.ucAttachments.TabIndex = 0
        '
        'frmEmailtoSupport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.pnlAttachments)
        Me.Controls.Add(Me.chkCC)
        Me.Controls.Add(Me.txtBody)
        Me.Controls.Add(Me.lblFrom)
        Me.Controls.Add(Me.txtSubject)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblSendTo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSend)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtFrom)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmEmailtoSupport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Telmevia Support Email"
        CType(Me.btnSend, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubject.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFrom.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlAttachments.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents btnSend As ControlsLib.DJButton
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents btnClose As ControlsLib.DJButton
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents lblSendTo As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents txtSubject As ControlsLib.DJTextBox
    Private WithEvents lblFrom As System.Windows.Forms.Label
    Private WithEvents txtFrom As ControlsLib.DJTextBox
    Private WithEvents txtBody As System.Windows.Forms.RichTextBox
    Private WithEvents chkCC As ControlsLib.TGCheckBox
    Friend WithEvents ofd As System.Windows.Forms.OpenFileDialog
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents pnlAttachments As Panel
    Friend WithEvents ucAttachments As CaliberDocuments.ucDocumentsGeneral
End Class
End Namespace
