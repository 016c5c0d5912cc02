<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class usMCBChargesDashboard
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnAddCharge = New System.Windows.Forms.Button()
        Me.pnlMain = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.pnlPendingCharges = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblTotalAmountPending = New System.Windows.Forms.Label()
        Me.lblTotalItemsPending = New System.Windows.Forms.Label()
        Me.pnlReadyToPost = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblReadyTitle = New System.Windows.Forms.Label()
        Me.lblReadyAmount = New System.Windows.Forms.Label()
        Me.lblReadyItems = New System.Windows.Forms.Label()
        Me.pnlInfo = New System.Windows.Forms.Panel()
        Me.imageinfo = New System.Windows.Forms.PictureBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnAddChargeInfo = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlMain.SuspendLayout()
        Me.pnlPendingCharges.SuspendLayout()
        Me.pnlReadyToPost.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        CType(Me.imageinfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAddCharge
        '
        Me.btnAddCharge.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddCharge.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAddCharge.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddCharge.FlatAppearance.BorderSize = 0
        Me.btnAddCharge.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddCharge.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnAddCharge.ForeColor = System.Drawing.Color.White
        Me.btnAddCharge.Location = New System.Drawing.Point(16, 16)
        Me.btnAddCharge.Name = "btnAddCharge"
        Me.btnAddCharge.Size = New System.Drawing.Size(121, 34)
        Me.btnAddCharge.TabIndex = 4
        Me.btnAddCharge.Text = "Add Charge →"
        Me.ToolTip1.SetToolTip(Me.btnAddCharge, "Click here to add a new charge.")
        Me.btnAddCharge.UseVisualStyleBackColor = False
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlMain.Controls.Add(Me.Label8)
        Me.pnlMain.Controls.Add(Me.pnlPendingCharges)
        Me.pnlMain.Controls.Add(Me.pnlReadyToPost)
        Me.pnlMain.Controls.Add(Me.btnAddCharge)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMain.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(380, 1000)
        Me.pnlMain.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.pnlMain, "Did you know that you can use Caliber to track charges you incur on behalf of yo" & _
        "ur clients throughout the month?")
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label8.Location = New System.Drawing.Point(12, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(0, 19)
        Me.Label8.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Label8, "Did you know that you can use Caliber to track charges you incur on behalf of yo" & _
        "ur clients throughout the month?")
        '
        'pnlPendingCharges
        '
        Me.pnlPendingCharges.BackColor = System.Drawing.Color.MediumTurquoise
        Me.pnlPendingCharges.Controls.Add(Me.Label3)
        Me.pnlPendingCharges.Controls.Add(Me.Label4)
        Me.pnlPendingCharges.Controls.Add(Me.Label5)
        Me.pnlPendingCharges.Controls.Add(Me.lblTotalAmountPending)
        Me.pnlPendingCharges.Controls.Add(Me.lblTotalItemsPending)
        Me.pnlPendingCharges.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlPendingCharges.Location = New System.Drawing.Point(16, 169)
        Me.pnlPendingCharges.Name = "pnlPendingCharges"
        Me.pnlPendingCharges.Size = New System.Drawing.Size(349, 85)
        Me.pnlPendingCharges.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Bauhaus 93", 38.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(267, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 58)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "→"
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Arial", 13.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label4.Location = New System.Drawing.Point(91, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(14, 21)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "|"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Arial", 13.0!, System.Drawing.FontStyle.Bold)
        Me.Label5.Location = New System.Drawing.Point(10, 13)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(153, 21)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Pending Review"
        '
        'lblTotalAmountPending
        '
        Me.lblTotalAmountPending.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalAmountPending.AutoSize = True
        Me.lblTotalAmountPending.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblTotalAmountPending.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTotalAmountPending.Location = New System.Drawing.Point(11, 55)
        Me.lblTotalAmountPending.Name = "lblTotalAmountPending"
        Me.lblTotalAmountPending.Size = New System.Drawing.Size(43, 16)
        Me.lblTotalAmountPending.TabIndex = 1
        Me.lblTotalAmountPending.Text = "$0.00"
        Me.lblTotalAmountPending.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTotalItemsPending
        '
        Me.lblTotalItemsPending.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblTotalItemsPending.AutoSize = True
        Me.lblTotalItemsPending.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblTotalItemsPending.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTotalItemsPending.Location = New System.Drawing.Point(112, 55)
        Me.lblTotalItemsPending.Name = "lblTotalItemsPending"
        Me.lblTotalItemsPending.Size = New System.Drawing.Size(52, 16)
        Me.lblTotalItemsPending.TabIndex = 2
        Me.lblTotalItemsPending.Text = "0 Items"
        Me.lblTotalItemsPending.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlReadyToPost
        '
        Me.pnlReadyToPost.BackColor = System.Drawing.Color.LightGreen
        Me.pnlReadyToPost.Controls.Add(Me.Label2)
        Me.pnlReadyToPost.Controls.Add(Me.Label1)
        Me.pnlReadyToPost.Controls.Add(Me.lblReadyTitle)
        Me.pnlReadyToPost.Controls.Add(Me.lblReadyAmount)
        Me.pnlReadyToPost.Controls.Add(Me.lblReadyItems)
        Me.pnlReadyToPost.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pnlReadyToPost.Location = New System.Drawing.Point(16, 66)
        Me.pnlReadyToPost.Name = "pnlReadyToPost"
        Me.pnlReadyToPost.Size = New System.Drawing.Size(349, 85)
        Me.pnlReadyToPost.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Bauhaus 93", 38.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(267, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 58)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "→"
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 13.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Location = New System.Drawing.Point(91, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(14, 21)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "|"
        '
        'lblReadyTitle
        '
        Me.lblReadyTitle.AutoSize = True
        Me.lblReadyTitle.Font = New System.Drawing.Font("Arial", 13.0!, System.Drawing.FontStyle.Bold)
        Me.lblReadyTitle.Location = New System.Drawing.Point(10, 11)
        Me.lblReadyTitle.Name = "lblReadyTitle"
        Me.lblReadyTitle.Size = New System.Drawing.Size(132, 21)
        Me.lblReadyTitle.TabIndex = 0
        Me.lblReadyTitle.Text = "Ready to Post"
        '
        'lblReadyAmount
        '
        Me.lblReadyAmount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblReadyAmount.AutoSize = True
        Me.lblReadyAmount.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblReadyAmount.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblReadyAmount.Location = New System.Drawing.Point(9, 51)
        Me.lblReadyAmount.Name = "lblReadyAmount"
        Me.lblReadyAmount.Size = New System.Drawing.Size(43, 16)
        Me.lblReadyAmount.TabIndex = 1
        Me.lblReadyAmount.Text = "$0.00"
        '
        'lblReadyItems
        '
        Me.lblReadyItems.AutoSize = True
        Me.lblReadyItems.Font = New System.Drawing.Font("Arial", 10.0!)
        Me.lblReadyItems.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblReadyItems.Location = New System.Drawing.Point(112, 51)
        Me.lblReadyItems.Name = "lblReadyItems"
        Me.lblReadyItems.Size = New System.Drawing.Size(52, 16)
        Me.lblReadyItems.TabIndex = 2
        Me.lblReadyItems.Text = "0 Items"
        '
        'pnlInfo
        '
        Me.pnlInfo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.pnlInfo.Controls.Add(Me.imageinfo)
        Me.pnlInfo.Controls.Add(Me.Label7)
        Me.pnlInfo.Controls.Add(Me.btnAddChargeInfo)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlInfo.Location = New System.Drawing.Point(0, 0)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(380, 1000)
        Me.pnlInfo.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.pnlInfo, "Did you know that you can use Caliber to track charges you incur on behalf of yo" & _
        "ur clients throughout the month?")
        '
        'imageinfo
        '
        Me.imageinfo.Image = My.Resources.Resources.infoIcon
        Me.imageinfo.Location = New System.Drawing.Point(226, 16)
        Me.imageinfo.Name = "imageinfo"
        Me.imageinfo.Size = New System.Drawing.Size(29, 23)
        Me.imageinfo.TabIndex = 5
        Me.imageinfo.TabStop = False
        Me.ToolTip1.SetToolTip(Me.imageinfo, "Did you know that you can use Caliber to track charges you incur on behalf of yo" & _
        "ur clients throughout the month?")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label7.Location = New System.Drawing.Point(12, 14)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(0, 19)
        Me.Label7.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Label7, "Did you know that you can use Caliber to track charges you incur on behalf of yo" & _
        "ur clients throughout the month?")
        '
        'btnAddChargeInfo
        '
        Me.btnAddChargeInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddChargeInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.btnAddChargeInfo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnAddChargeInfo.FlatAppearance.BorderSize = 0
        Me.btnAddChargeInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnAddChargeInfo.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnAddChargeInfo.ForeColor = System.Drawing.Color.White
        Me.btnAddChargeInfo.Location = New System.Drawing.Point(302, 5)
        Me.btnAddChargeInfo.Name = "btnAddChargeInfo"
        Me.btnAddChargeInfo.Size = New System.Drawing.Size(140, 35)
        Me.btnAddChargeInfo.TabIndex = 4
        Me.btnAddChargeInfo.Text = "Add Charge →"
        Me.btnAddChargeInfo.UseVisualStyleBackColor = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 50000
        Me.ToolTip1.InitialDelay = 800
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 50000
        Me.ToolTip1.ShowAlways = True
        '
        'usMCBChargesDashboard
        '
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlInfo)
        Me.Name = "usMCBChargesDashboard"
        Me.Size = New System.Drawing.Size(380, 1000)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.pnlPendingCharges.ResumeLayout(False)
        Me.pnlPendingCharges.PerformLayout()
        Me.pnlReadyToPost.ResumeLayout(False)
        Me.pnlReadyToPost.PerformLayout()
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlInfo.PerformLayout()
        CType(Me.imageinfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents pnlMain As Panel
    Private WithEvents pnlReadyToPost As Panel
    Private WithEvents lblReadyItems As Label
    Private WithEvents lblReadyAmount As Label
    Private WithEvents lblReadyTitle As Label
    Private WithEvents Label2 As Label
    Private WithEvents Label1 As Label
    Private WithEvents Label8 As Label
    Private WithEvents pnlPendingCharges As Panel
    Private WithEvents Label3 As Label
    Private WithEvents Label4 As Label
    Private WithEvents Label5 As Label
    Private WithEvents lblTotalAmountPending As Label
    Private WithEvents lblTotalItemsPending As Label
    Private WithEvents btnAddCharge As Button
    Private WithEvents pnlInfo As Panel
    Private WithEvents Label7 As Label
    Private WithEvents btnAddChargeInfo As Button
    Friend WithEvents imageinfo As PictureBox
    Private WithEvents ToolTip1 As ToolTip
End Class
