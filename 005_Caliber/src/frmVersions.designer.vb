<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmVersions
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmVersions))
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.txtReleaseDate = New ControlsLib.DJTextBox()
        Me.wbMain = New System.Windows.Forms.WebBrowser()
        Me.cboVersions = New ControlsLib.BMComboBox()
        Me.btnPrint = New ControlsLib.DJButton()
        Me.btnEdit = New ControlsLib.DJButton()
        Me.pdfView = New DevExpress.XtraPdfViewer.PdfViewer()
        Me.btnEmail = New ControlsLib.DJButton()
        Me.btnClose = New ControlsLib.DJButton()
        CType(Me.txtReleaseDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVersions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboVersions.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(180, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 13)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Release Date:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(8, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Version:"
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
        Me.ImageList1.Images.SetKeyName(9, "PrintHS.png")
        '
        'txtReleaseDate
        '
        Me.txtReleaseDate.AcceptsReturn = False
        Me.txtReleaseDate.AutoCompleteCustomSource = Nothing
        Me.txtReleaseDate.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.txtReleaseDate.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.txtReleaseDate.Location = New System.Drawing.Point(259, 7)
        Me.txtReleaseDate.mTextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        Me.txtReleaseDate.Name = "txtReleaseDate"
        Me.txtReleaseDate.PasswordChar = ""
        Me.txtReleaseDate.Properties.ReadOnly = True
        Me.txtReleaseDate.ShortCutsEnabled = False
        Me.txtReleaseDate.Size = New System.Drawing.Size(100, 20)
        Me.txtReleaseDate.TabIndex = 2
        Me.txtReleaseDate.TextAlign = CType(System.Windows.Forms.HorizontalAlignment.Left, Object)
        '
        'wbMain
        '
        Me.wbMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.wbMain.Location = New System.Drawing.Point(8, 43)
        Me.wbMain.MinimumSize = New System.Drawing.Size(20, 20)
        Me.wbMain.Name = "wbMain"
        Me.wbMain.Size = New System.Drawing.Size(758, 372)
        Me.wbMain.TabIndex = 3
        '
        'cboVersions
        '
        Me.cboVersions.AutoCompleteCustomSource = resources.GetObject("cboVersions.AutoCompleteCustomSource")
        Me.cboVersions.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None
        Me.cboVersions.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.None
        Me.cboVersions.DrawMode = System.Windows.Forms.DrawMode.Normal
        Me.cboVersions.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboVersions.DropDownWidth = 0
        Me.cboVersions.DroppedDown = False
        Me.cboVersions.FormattingEnabled = False
        Me.cboVersions.Location = New System.Drawing.Point(56, 7)
        Me.cboVersions.MaxDropDownItems = 7
        Me.cboVersions.Name = "cboVersions"
        Me.cboVersions.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(CType(-5, DevExpress.XtraEditors.Controls.ButtonPredefines))})
        Me.cboVersions.Size = New System.Drawing.Size(106, 20)
        Me.cboVersions.Sorted = False
        Me.cboVersions.TabIndex = 1
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.ImageKey = ""
        Me.btnPrint.ImageOptions.ImageIndex = 9
        Me.btnPrint.ImageOptions.ImageList = Me.ImageList1
        Me.btnPrint.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnPrint.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnPrint.Location = New System.Drawing.Point(612, 421)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(74, 27)
        Me.btnPrint.TabIndex = 5
        Me.btnPrint.Text = " Print"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnEdit
        '
        Me.btnEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnEdit.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEdit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEdit.ImageKey = ""
        Me.btnEdit.ImageOptions.ImageIndex = 3
        Me.btnEdit.ImageOptions.ImageList = Me.ImageList1
        Me.btnEdit.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnEdit.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnEdit.Location = New System.Drawing.Point(8, 421)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(74, 27)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = " Edit"
        Me.btnEdit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEdit.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'pdfView
        '
        Me.pdfView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pdfView.Location = New System.Drawing.Point(8, 43)
        Me.pdfView.Name = "pdfView"
        Me.pdfView.Size = New System.Drawing.Size(758, 372)
        Me.pdfView.TabIndex = 27
        '
        'btnEmail
        '
        Me.btnEmail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEmail.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEmail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.ImageKey = ""
        Me.btnEmail.ImageOptions.Image = My.Resources.Resources.email
        Me.btnEmail.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnEmail.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnEmail.Location = New System.Drawing.Point(532, 421)
        Me.btnEmail.Name = "btnEmail"
        Me.btnEmail.Size = New System.Drawing.Size(74, 27)
        Me.btnEmail.TabIndex = 26
        Me.btnEmail.Text = " Email"
        Me.btnEmail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnEmail.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnEmail.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageOptions.ImageIndex = 8
        Me.btnClose.ImageOptions.ImageList = Me.ImageList1
        Me.btnClose.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.ImageOptions.Location = CType(1, DevExpress.XtraEditors.ImageLocation)
        Me.btnClose.Location = New System.Drawing.Point(692, 421)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = " Close"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'frmVersions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(772, 453)
        Me.Controls.Add(Me.btnEmail)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.cboVersions)
        Me.Controls.Add(Me.txtReleaseDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.wbMain)
        Me.Controls.Add(Me.pdfView)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmVersions"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Versions"
        CType(Me.txtReleaseDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVersions.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboVersions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnPrint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEdit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtReleaseDate As ControlsLib.DJTextBox
    Friend WithEvents wbMain As WebBrowser
    Friend WithEvents ImageList1 As ImageList
    Friend WithEvents cboVersions As ControlsLib.BMComboBox
    Friend WithEvents btnEdit As ControlsLib.DJButton
    Friend WithEvents btnPrint As ControlsLib.DJButton
    Friend WithEvents btnEmail As ControlsLib.DJButton
    Friend WithEvents pdfView As DevExpress.XtraPdfViewer.PdfViewer
    Friend WithEvents btnClose As ControlsLib.DJButton
End Class
