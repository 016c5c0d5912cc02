<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMatchOwner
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMatchOwner))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnDoNotProcess = New ControlsLib.DJButton()
        Me.btnMatch = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnRight = New ControlsLib.DJButton()
        Me.btnLeft = New ControlsLib.DJButton()
        Me.btnBack = New ControlsLib.DJButton()
        Me.btnSkip = New ControlsLib.DJButton()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.pbMain = New System.Windows.Forms.PictureBox()
        Me.dgMain = New ControlsLib.BMDataGridView()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.lblMain = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        CType(Me.btnDoNotProcess, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnMatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnBack, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnSkip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.Controls.Add(Me.btnDoNotProcess)
        Me.Panel1.Controls.Add(Me.btnMatch)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.btnRight)
        Me.Panel1.Controls.Add(Me.btnLeft)
        Me.Panel1.Controls.Add(Me.btnBack)
        Me.Panel1.Controls.Add(Me.btnSkip)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 362)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(525, 38)
        Me.Panel1.TabIndex = 1
        '
        'btnDoNotProcess
        '
        Me.btnDoNotProcess.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDoNotProcess.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDoNotProcess.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnDoNotProcess.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDoNotProcess.Image = CType(resources.GetObject("btnDoNotProcess.Image"), System.Drawing.Image)
        Me.btnDoNotProcess.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDoNotProcess.ImageKey = ""
        Me.btnDoNotProcess.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnDoNotProcess.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnDoNotProcess.Location = New System.Drawing.Point(320, 5)
        Me.btnDoNotProcess.Name = "btnDoNotProcess"
        Me.btnDoNotProcess.Size = New System.Drawing.Size(117, 27)
        Me.btnDoNotProcess.TabIndex = 2
        Me.btnDoNotProcess.Text = " Do Not Process"
        Me.btnDoNotProcess.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDoNotProcess.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDoNotProcess.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnDoNotProcess.UseVisualStyleBackColor = False
        '
        'btnMatch
        '
        Me.btnMatch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMatch.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMatch.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnMatch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMatch.Image = CType(resources.GetObject("btnMatch.Image"), System.Drawing.Image)
        Me.btnMatch.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMatch.ImageKey = ""
        Me.btnMatch.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnMatch.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnMatch.Location = New System.Drawing.Point(240, 5)
        Me.btnMatch.Name = "btnMatch"
        Me.btnMatch.Size = New System.Drawing.Size(74, 27)
        Me.btnMatch.TabIndex = 1
        Me.btnMatch.Text = " Match"
        Me.btnMatch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMatch.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnMatch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnMatch.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(54, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(47, 13)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "1 of 100"
        '
        'btnRight
        '
        Me.btnRight.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRight.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRight.Image = CType(resources.GetObject("btnRight.Image"), System.Drawing.Image)
        Me.btnRight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRight.ImageKey = ""
        Me.btnRight.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnRight.Location = New System.Drawing.Point(106, 7)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(36, 23)
        Me.btnRight.TabIndex = 5
        Me.btnRight.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRight.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnRight.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnRight.UseVisualStyleBackColor = False
        '
        'btnLeft
        '
        Me.btnLeft.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLeft.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLeft.Image = CType(resources.GetObject("btnLeft.Image"), System.Drawing.Image)
        Me.btnLeft.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLeft.ImageKey = ""
        Me.btnLeft.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnLeft.Location = New System.Drawing.Point(12, 7)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(36, 23)
        Me.btnLeft.TabIndex = 4
        Me.btnLeft.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLeft.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnLeft.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnLeft.UseVisualStyleBackColor = False
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnBack.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnBack.Enabled = False
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnBack.Image = CType(resources.GetObject("btnBack.Image"), System.Drawing.Image)
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.ImageKey = ""
        Me.btnBack.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnBack.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnBack.Location = New System.Drawing.Point(160, 5)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(74, 27)
        Me.btnBack.TabIndex = 0
        Me.btnBack.Text = " Back"
        Me.btnBack.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnBack.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'btnSkip
        '
        Me.btnSkip.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSkip.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSkip.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnSkip.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSkip.Image = CType(resources.GetObject("btnSkip.Image"), System.Drawing.Image)
        Me.btnSkip.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSkip.ImageKey = ""
        Me.btnSkip.ImageLocation = DevExpress.XtraEditors.ImageLocation.MiddleCenter
        Me.btnSkip.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSkip.Location = New System.Drawing.Point(443, 5)
        Me.btnSkip.Name = "btnSkip"
        Me.btnSkip.Size = New System.Drawing.Size(74, 27)
        Me.btnSkip.TabIndex = 3
        Me.btnSkip.Text = " Skip"
        Me.btnSkip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSkip.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSkip.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSkip.UseVisualStyleBackColor = False
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Black
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "CheckGrammarHS.bmp")
        '
        'pbMain
        '
        Me.pbMain.BackColor = System.Drawing.Color.Transparent
        Me.pbMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbMain.Location = New System.Drawing.Point(0, 151)
        Me.pbMain.Name = "pbMain"
        Me.pbMain.Size = New System.Drawing.Size(100, 50)
        Me.pbMain.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbMain.TabIndex = 1
        Me.pbMain.TabStop = False
        '
        'dgMain
        '
        Me.dgMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgMain.ExtraViewSettingsString = ""
        Me.dgMain.Location = New System.Drawing.Point(0, 0)
        Me.dgMain.MainView = Me.gvMain
        Me.dgMain.ManualLoading = False
        Me.dgMain.Name = "dgMain"
        Me.dgMain.Size = New System.Drawing.Size(525, 148)
        Me.dgMain.TabIndex = 0
        Me.dgMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        Me.dgMain.ViewSettingsFolderName = "Caliber"
        '
        'gvMain
        '
        Me.gvMain.GridControl = Me.dgMain
        Me.gvMain.Name = "gvMain"
        '
        'pnlMain
        '
        Me.pnlMain.Controls.Add(Me.lblMain)
        Me.pnlMain.Location = New System.Drawing.Point(150, 195)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(200, 100)
        Me.pnlMain.TabIndex = 2
        Me.pnlMain.Visible = False
        '
        'lblMain
        '
        Me.lblMain.BackColor = System.Drawing.Color.Transparent
        Me.lblMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMain.Location = New System.Drawing.Point(0, 0)
        Me.lblMain.Name = "lblMain"
        Me.lblMain.Size = New System.Drawing.Size(200, 100)
        Me.lblMain.TabIndex = 0
        Me.lblMain.Text = "[lblMain]"
        '
        'frmMatchOwner
        '
        Me.AcceptButton = Me.btnMatch
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnSkip
        Me.ClientSize = New System.Drawing.Size(525, 400)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pbMain)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dgMain)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "frmMatchOwner"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Match Check to Owner"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.btnDoNotProcess, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnMatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnBack, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnSkip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlMain.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnBack As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSkip As ControlsLib.DJButton
    Friend WithEvents pbMain As System.Windows.Forms.PictureBox
    Friend WithEvents btnRight As ControlsLib.DJButton
    Friend WithEvents btnLeft As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnMatch As ControlsLib.DJButton
    Friend WithEvents dgMain As ControlsLib.BMDataGridView
    Friend WithEvents btnDoNotProcess As ControlsLib.DJButton
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents lblMain As System.Windows.Forms.Label
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
End Class
