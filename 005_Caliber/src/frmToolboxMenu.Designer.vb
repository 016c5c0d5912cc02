<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToolboxMenu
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolboxMenu))
        Me.imageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.clstToolboxes = New ControlsLib.TGCheckedListBox()
        Me.pnlHolder = New DevExpress.XtraEditors.PanelControl()
        Me.Caliber_DevDataSet1 = New Caliber.Caliber_DevDataSet()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.btnCloseToolbox = New DevExpress.XtraEditors.SimpleButton()
        Me.btnSaveLayout = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.clstToolboxes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlHolder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHolder.SuspendLayout()
        CType(Me.Caliber_DevDataSet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'imageList1
        '
        Me.imageList1.ImageStream = CType(resources.GetObject("imageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imageList1.TransparentColor = System.Drawing.Color.Black
        Me.imageList1.Images.SetKeyName(0, "")
        Me.imageList1.Images.SetKeyName(1, "ClosePreviewHH.bmp")
        Me.imageList1.Images.SetKeyName(2, "ClosePreviewHS.bmp")
        '
        'clstToolboxes
        '
        Me.clstToolboxes.CheckOnClick = True
        Me.clstToolboxes.Cursor = System.Windows.Forms.Cursors.Default
        Me.clstToolboxes.FormattingEnabled = False
        Me.clstToolboxes.IntegralHeight = False
        Me.clstToolboxes.Location = New System.Drawing.Point(0, 0)
        Me.clstToolboxes.Name = "clstToolboxes"
        Me.clstToolboxes.Size = New System.Drawing.Size(216, 229)
        Me.clstToolboxes.Sorted = False
        Me.clstToolboxes.TabIndex = 1
        Me.clstToolboxes.ThreeDCheckBoxes = True
        '
        'pnlHolder
        '
        Me.pnlHolder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHolder.Controls.Add(Me.clstToolboxes)
        Me.pnlHolder.Location = New System.Drawing.Point(0, 27)
        Me.pnlHolder.Name = "pnlHolder"
        Me.pnlHolder.Padding = New System.Windows.Forms.Padding(1)
        Me.pnlHolder.Size = New System.Drawing.Size(216, 229)
        Me.pnlHolder.TabIndex = 4
        '
        'Caliber_DevDataSet1
        '
        Me.Caliber_DevDataSet1.DataSetName = "Caliber_DevDataSet"
        Me.Caliber_DevDataSet1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'PanelControl1
        '
        Me.PanelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.UltraFlat
        Me.PanelControl1.Controls.Add(Me.btnCloseToolbox)
        Me.PanelControl1.Controls.Add(Me.btnSaveLayout)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(216, 26)
        Me.PanelControl1.TabIndex = 5
        '
        'btnCloseToolbox
        '
        Me.btnCloseToolbox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCloseToolbox.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.btnCloseToolbox.Image = CType(resources.GetObject("btnCloseToolbox.Image"), System.Drawing.Image)
        Me.btnCloseToolbox.Location = New System.Drawing.Point(190, 1)
        Me.btnCloseToolbox.Name = "btnCloseToolbox"
        Me.btnCloseToolbox.Size = New System.Drawing.Size(24, 24)
        Me.btnCloseToolbox.TabIndex = 1
        '
        'btnSaveLayout
        '
        Me.btnSaveLayout.ButtonStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.btnSaveLayout.Image = CType(resources.GetObject("btnSaveLayout.Image"), System.Drawing.Image)
        Me.btnSaveLayout.Location = New System.Drawing.Point(5, 1)
        Me.btnSaveLayout.Name = "btnSaveLayout"
        Me.btnSaveLayout.Size = New System.Drawing.Size(24, 24)
        Me.btnSaveLayout.TabIndex = 0
        '
        'frmToolboxMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(216, 256)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelControl1)
        Me.Controls.Add(Me.pnlHolder)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmToolboxMenu"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FrmToolboxMenu"
        CType(Me.clstToolboxes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlHolder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHolder.ResumeLayout(False)
        CType(Me.Caliber_DevDataSet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents imageList1 As System.Windows.Forms.ImageList
    Friend WithEvents clstToolboxes As ControlsLib.TGCheckedListBox
    Friend WithEvents pnlHolder As DevExpress.XtraEditors.PanelControl
    Friend WithEvents Caliber_DevDataSet1 As Caliber.Caliber_DevDataSet
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents btnCloseToolbox As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnSaveLayout As DevExpress.XtraEditors.SimpleButton
End Class
