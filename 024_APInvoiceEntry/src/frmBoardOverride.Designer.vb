<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBoardOverride
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {disposing}, False)
        Dim WatchMeNow As Stopwatch = Stopwatch.StartNew
        Try
            Try
                If disposing AndAlso components IsNot Nothing Then
                    components.Dispose()
                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            WatchMeNow.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), WatchMeNow.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBoardOverride))
        Me.btnSave = New ControlsLib.DJButton
        Me.ImageList1 = New System.Windows.Forms.ImageList
        Me.btnClose = New ControlsLib.DJButton
        Me.chkEnableBoard = New ControlsLib.TGCheckBox
        Me.nudBoardApproved = New ControlsLib.DJNumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableBoard, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkEnableBoard.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBoardApproved, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudBoardApproved.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.ImageIndex = 0
        Me.btnSave.ImageKey = ""
        Me.btnSave.ImageList = Me.ImageList1
        Me.btnSave.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnSave.Location = New System.Drawing.Point(115, 90)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(74, 27)
        Me.btnSave.TabIndex = 6
        Me.btnSave.Text = " Save"
        Me.btnSave.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnSave.UseVisualStyleBackColor = False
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
        Me.ImageList1.Images.SetKeyName(9, "dollar_sign.bmp")
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.ImageIndex = 8
        Me.btnClose.ImageKey = ""
        Me.btnClose.ImageList = Me.ImageList1
        Me.btnClose.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.LeftCenter
        Me.btnClose.Location = New System.Drawing.Point(195, 90)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(74, 27)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Cancel"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'chkEnableBoard
        '
        Me.chkEnableBoard.AutoCheck = False
        Me.chkEnableBoard.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableBoard.Location = New System.Drawing.Point(12, 12)
        Me.chkEnableBoard.Name = "chkEnableBoard"
        Me.chkEnableBoard.Properties.Appearance.BackColor = System.Drawing.Color.Transparent
        Me.chkEnableBoard.Properties.Appearance.Options.UseBackColor = True
        Me.chkEnableBoard.Properties.Caption = "Enable Board Approval for this Invoice"
        Me.chkEnableBoard.Size = New System.Drawing.Size(223, 19)
        Me.chkEnableBoard.TabIndex = 5
        Me.chkEnableBoard.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.chkEnableBoard.UseVisualStyleBackColor = False
        '
        'nudBoardApproved
        '
        Me.nudBoardApproved.DecimalPlaces = 0
        Me.nudBoardApproved.EditValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBoardApproved.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudBoardApproved.Location = New System.Drawing.Point(149, 35)
        Me.nudBoardApproved.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBoardApproved.Minimum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.nudBoardApproved.Name = "nudBoardApproved"
        Me.nudBoardApproved.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.nudBoardApproved.Size = New System.Drawing.Size(43, 20)
        Me.nudBoardApproved.TabIndex = 32
        Me.nudBoardApproved.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nudBoardApproved.ThousandsSeparator = ","
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(28, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 33
        Me.Label1.Text = "Number of Approvers:"
        '
        'frmBoardOverride
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(273, 122)
        Me.Controls.Add(Me.nudBoardApproved)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.chkEnableBoard)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBoardOverride"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Board Override"
        CType(Me.btnSave, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnClose, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableBoard.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkEnableBoard, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBoardApproved.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudBoardApproved, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSave As ControlsLib.DJButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents btnClose As ControlsLib.DJButton
    Friend WithEvents chkEnableBoard As ControlsLib.TGCheckBox
    Friend WithEvents nudBoardApproved As ControlsLib.DJNumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
