<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoiceLineItemConfiguration
    Inherits DevExpress.XtraEditors.XtraForm

    'XtraForm overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {disposing}, False)
        Dim maTimer As New Stopwatch : maTimer.Start()
        Try
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        Catch e As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, e)
            Throw
        Finally
            maTimer.Stop() : LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), maTimer.ElapsedMilliseconds, "AP.New Invoice Entry")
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvoiceLineItemConfiguration))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnSaveExit = New ControlsLib.DJButton()
        Me.btnCancel = New ControlsLib.DJButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnDown = New ControlsLib.DJButton()
        Me.btnUp = New ControlsLib.DJButton()
        Me.clstFields = New ControlsLib.TGCheckedListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.nudFont = New ControlsLib.DJNumericUpDown()
        Me.chkShowLineNumbers = New ControlsLib.TGCheckBox()
        CType(Me.btnSaveExit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.clstFields, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFont, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFont.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowLineNumbers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShowLineNumbers.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Magenta
        Me.ImageList1.Images.SetKeyName(0, "Save.bmp")
        Me.ImageList1.Images.SetKeyName(1, "delete.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Search.bmp")
        Me.ImageList1.Images.SetKeyName(3, "RightArrow.bmp")
        Me.ImageList1.Images.SetKeyName(4, "gear_32.bmp")
        '
        'btnSaveExit
        '
        Me.btnSaveExit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveExit.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSaveExit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.ImageIndex = 0
        Me.btnSaveExit.ImageKey = ""
        Me.btnSaveExit.ImageList = Me.ImageList1
        Me.btnSaveExit.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSaveExit.Location = New System.Drawing.Point(135, 297)
        Me.btnSaveExit.Name = "btnSaveExit"
        Me.btnSaveExit.Size = New System.Drawing.Size(74, 27)
        Me.btnSaveExit.TabIndex = 49
        Me.btnSaveExit.Text = " Save"
        Me.btnSaveExit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSaveExit.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.ImageIndex = 1
        Me.btnCancel.ImageKey = ""
        Me.btnCancel.ImageList = Me.ImageList1
        Me.btnCancel.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnCancel.Location = New System.Drawing.Point(215, 297)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(74, 27)
        Me.btnCancel.TabIndex = 50
        Me.btnCancel.Text = " Cancel"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(5, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 13)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "Line Item Fields:"
        '
        'btnDown
        '
        Me.btnDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDown.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDown.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.Enabled = False
        Me.btnDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDown.Image = CType(resources.GetObject("btnDown.Image"), System.Drawing.Image)
        Me.btnDown.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.ImageKey = ""
        Me.btnDown.Location = New System.Drawing.Point(266, 54)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(23, 25)
        Me.btnDown.TabIndex = 54
        Me.btnDown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDown.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnDown.UseVisualStyleBackColor = False
        '
        'btnUp
        '
        Me.btnUp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUp.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.Enabled = False
        Me.btnUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUp.Image = CType(resources.GetObject("btnUp.Image"), System.Drawing.Image)
        Me.btnUp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.ImageKey = ""
        Me.btnUp.Location = New System.Drawing.Point(266, 25)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(23, 25)
        Me.btnUp.TabIndex = 53
        Me.btnUp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnUp.TextImageRelation = System.Windows.Forms.TextImageRelation.Overlay
        Me.btnUp.UseVisualStyleBackColor = False
        '
        'clstFields
        '
        Me.clstFields.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.clstFields.FormattingEnabled = False
        Me.clstFields.IntegralHeight = False
        Me.clstFields.Location = New System.Drawing.Point(8, 25)
        Me.clstFields.Name = "clstFields"
        Me.clstFields.Size = New System.Drawing.Size(253, 174)
        Me.clstFields.Sorted = False
        Me.clstFields.TabIndex = 52
        Me.clstFields.ThreeDCheckBoxes = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(5, 240)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Font Size:"
        '
        'nudFont
        '
        Me.nudFont.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.nudFont.DecimalPlaces = 0
        Me.nudFont.EditValue = New Decimal(New Integer() {8, 0, 0, 0})
        Me.nudFont.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudFont.Location = New System.Drawing.Point(65, 236)
        Me.nudFont.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudFont.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudFont.Name = "nudFont"
        Me.nudFont.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudFont.Size = New System.Drawing.Size(44, 20)
        Me.nudFont.TabIndex = 56
        Me.nudFont.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudFont.ThousandsSeparator = ","
        '
        'chkShowLineNumbers
        '
        Me.chkShowLineNumbers.AutoCheck = False
        Me.chkShowLineNumbers.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowLineNumbers.EditValue = True
        Me.chkShowLineNumbers.Location = New System.Drawing.Point(8, 266)
        Me.chkShowLineNumbers.Name = "chkShowLineNumbers"
        Me.chkShowLineNumbers.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkShowLineNumbers.Properties.Appearance.Options.UseBackColor = True
        Me.chkShowLineNumbers.Properties.Caption = "Show Line Numbers"
        Me.chkShowLineNumbers.Size = New System.Drawing.Size(128, 19)
        Me.chkShowLineNumbers.TabIndex = 57
        Me.chkShowLineNumbers.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkShowLineNumbers.UseVisualStyleBackColor = False
        '
        'frmInvoiceLineItemConfiguration
        '
        Me.AcceptButton = Me.btnSaveExit
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(292, 327)
        Me.Controls.Add(Me.chkShowLineNumbers)
        Me.Controls.Add(Me.nudFont)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.clstFields)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSaveExit)
        Me.Controls.Add(Me.btnCancel)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInvoiceLineItemConfiguration"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " Invoice Line Item Configuration"
        CType(Me.btnSaveExit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCancel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnUp, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.clstFields, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFont.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFont, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowLineNumbers.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShowLineNumbers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnSaveExit As ControlsLib.DJButton
    Friend WithEvents btnCancel As ControlsLib.DJButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnDown As ControlsLib.DJButton
    Friend WithEvents btnUp As ControlsLib.DJButton
    Friend WithEvents clstFields As ControlsLib.TGCheckedListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nudFont As ControlsLib.DJNumericUpDown
    Friend WithEvents chkShowLineNumbers As ControlsLib.TGCheckBox
End Class
