<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAPAutomationPaymentDetails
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
        Me.lblPaymentId = New DevExpress.XtraEditors.LabelControl()
        Me.txtPaymentId = New DevExpress.XtraEditors.TextEdit()
        Me.lblBatchId = New DevExpress.XtraEditors.LabelControl()
        Me.txtBatchId = New DevExpress.XtraEditors.TextEdit()
        Me.lblClientName = New DevExpress.XtraEditors.LabelControl()
        Me.txtClientName = New DevExpress.XtraEditors.TextEdit()
        Me.lblPayeeName = New DevExpress.XtraEditors.LabelControl()
        Me.txtPayeeName = New DevExpress.XtraEditors.TextEdit()
        Me.lblSubmissionDate = New DevExpress.XtraEditors.LabelControl()
        Me.txtSubmissionDate = New DevExpress.XtraEditors.TextEdit()
        Me.lblLastModified = New DevExpress.XtraEditors.LabelControl()
        Me.txtLastModified = New DevExpress.XtraEditors.TextEdit()
        Me.lblType = New DevExpress.XtraEditors.LabelControl()
        Me.txtType = New DevExpress.XtraEditors.TextEdit()
        Me.lblPaymentType = New DevExpress.XtraEditors.LabelControl()
        Me.txtPaymentType = New DevExpress.XtraEditors.TextEdit()
        Me.lblAvidPaymentId = New DevExpress.XtraEditors.LabelControl()
        Me.txtAvidPaymentId = New DevExpress.XtraEditors.TextEdit()
        Me.lblAvidBatchId = New DevExpress.XtraEditors.LabelControl()
        Me.txtAvidBatchId = New DevExpress.XtraEditors.TextEdit()
        Me.lblPaymentStatus = New DevExpress.XtraEditors.LabelControl()
        Me.txtPaymentStatus = New DevExpress.XtraEditors.TextEdit()
        Me.lblAmount = New DevExpress.XtraEditors.LabelControl()
        Me.txtAmount = New DevExpress.XtraEditors.TextEdit()
        Me.lblCheckNumber = New DevExpress.XtraEditors.LabelControl()
        Me.txtCheckNumber = New DevExpress.XtraEditors.TextEdit()
        Me.lblNotes = New DevExpress.XtraEditors.LabelControl()
        Me.txtNotes = New DevExpress.XtraEditors.MemoEdit()
        Me.lblPaymentHistory = New DevExpress.XtraEditors.LabelControl()
        Me.gridControlPaymentHistory = New DevExpress.XtraGrid.GridControl()
        Me.gridViewPaymentHistory = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblInvoices = New DevExpress.XtraEditors.LabelControl()
        Me.gridControlInvoices = New DevExpress.XtraGrid.GridControl()
        Me.gridViewInvoices = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.lblChildPayments = New DevExpress.XtraEditors.LabelControl()
        Me.gridControlChildPayments = New DevExpress.XtraGrid.GridControl()
        Me.gridViewChildPayments = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(Me.txtPaymentId.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBatchId.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClientName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayeeName.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSubmissionDate.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastModified.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaymentType.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAvidPaymentId.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAvidBatchId.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaymentStatus.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCheckNumber.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridControlPaymentHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridViewPaymentHistory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridControlInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridViewInvoices, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridControlChildPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridViewChildPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblPaymentId
        '
        Me.lblPaymentId.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPaymentId.Appearance.Options.UseFont = True
        Me.lblPaymentId.Location = New System.Drawing.Point(12, 12)
        Me.lblPaymentId.Name = "lblPaymentId"
        Me.lblPaymentId.Size = New System.Drawing.Size(68, 13)
        Me.lblPaymentId.TabIndex = 0
        Me.lblPaymentId.Text = "Payment ID:"
        '
        'txtPaymentId
        '
        Me.txtPaymentId.Location = New System.Drawing.Point(140, 9)
        Me.txtPaymentId.Name = "txtPaymentId"
        Me.txtPaymentId.Properties.ReadOnly = True
        Me.txtPaymentId.Size = New System.Drawing.Size(180, 20)
        Me.txtPaymentId.TabIndex = 1
        '
        'lblAvidPaymentId
        '
        Me.lblAvidPaymentId.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAvidPaymentId.Appearance.Options.UseFont = True
        Me.lblAvidPaymentId.Location = New System.Drawing.Point(340, 12)
        Me.lblAvidPaymentId.Name = "lblAvidPaymentId"
        Me.lblAvidPaymentId.Size = New System.Drawing.Size(99, 13)
        Me.lblAvidPaymentId.TabIndex = 2
        Me.lblAvidPaymentId.Text = "Avid Payment ID:"
        Me.lblAvidPaymentId.Visible = False
        '
        'txtAvidPaymentId
        '
        Me.txtAvidPaymentId.Location = New System.Drawing.Point(445, 9)
        Me.txtAvidPaymentId.Name = "txtAvidPaymentId"
        Me.txtAvidPaymentId.Properties.ReadOnly = True
        Me.txtAvidPaymentId.Size = New System.Drawing.Size(135, 20)
        Me.txtAvidPaymentId.TabIndex = 3
        Me.txtAvidPaymentId.Visible = False
        '
        'lblBatchId
        '
        Me.lblBatchId.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblBatchId.Appearance.Options.UseFont = True
        Me.lblBatchId.Location = New System.Drawing.Point(12, 38)
        Me.lblBatchId.Name = "lblBatchId"
        Me.lblBatchId.Size = New System.Drawing.Size(55, 13)
        Me.lblBatchId.TabIndex = 4
        Me.lblBatchId.Text = "Batch ID:"
        '
        'txtBatchId
        '
        Me.txtBatchId.Location = New System.Drawing.Point(140, 35)
        Me.txtBatchId.Name = "txtBatchId"
        Me.txtBatchId.Properties.ReadOnly = True
        Me.txtBatchId.Size = New System.Drawing.Size(180, 20)
        Me.txtBatchId.TabIndex = 5
        '
        'lblAvidBatchId
        '
        Me.lblAvidBatchId.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAvidBatchId.Appearance.Options.UseFont = True
        Me.lblAvidBatchId.Location = New System.Drawing.Point(340, 38)
        Me.lblAvidBatchId.Name = "lblAvidBatchId"
        Me.lblAvidBatchId.Size = New System.Drawing.Size(83, 13)
        Me.lblAvidBatchId.TabIndex = 6
        Me.lblAvidBatchId.Text = "Avid Batch ID:"
        Me.lblAvidBatchId.Visible = False
        '
        'txtAvidBatchId
        '
        Me.txtAvidBatchId.Location = New System.Drawing.Point(445, 35)
        Me.txtAvidBatchId.Name = "txtAvidBatchId"
        Me.txtAvidBatchId.Properties.ReadOnly = True
        Me.txtAvidBatchId.Size = New System.Drawing.Size(135, 20)
        Me.txtAvidBatchId.TabIndex = 7
        Me.txtAvidBatchId.Visible = False
        '
        'lblClientName
        '
        Me.lblClientName.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblClientName.Appearance.Options.UseFont = True
        Me.lblClientName.Location = New System.Drawing.Point(12, 64)
        Me.lblClientName.Name = "lblClientName"
        Me.lblClientName.Size = New System.Drawing.Size(72, 13)
        Me.lblClientName.TabIndex = 8
        Me.lblClientName.Text = "Client Name:"
        '
        'txtClientName
        '
        Me.txtClientName.Location = New System.Drawing.Point(140, 61)
        Me.txtClientName.Name = "txtClientName"
        Me.txtClientName.Properties.ReadOnly = True
        Me.txtClientName.Size = New System.Drawing.Size(440, 20)
        Me.txtClientName.TabIndex = 9
        '
        'lblPayeeName
        '
        Me.lblPayeeName.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPayeeName.Appearance.Options.UseFont = True
        Me.lblPayeeName.Location = New System.Drawing.Point(12, 90)
        Me.lblPayeeName.Name = "lblPayeeName"
        Me.lblPayeeName.Size = New System.Drawing.Size(75, 13)
        Me.lblPayeeName.TabIndex = 10
        Me.lblPayeeName.Text = "Payee Name:"
        '
        'txtPayeeName
        '
        Me.txtPayeeName.Location = New System.Drawing.Point(140, 87)
        Me.txtPayeeName.Name = "txtPayeeName"
        Me.txtPayeeName.Properties.ReadOnly = True
        Me.txtPayeeName.Size = New System.Drawing.Size(440, 20)
        Me.txtPayeeName.TabIndex = 11
        '
        'lblSubmissionDate
        '
        Me.lblSubmissionDate.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblSubmissionDate.Appearance.Options.UseFont = True
        Me.lblSubmissionDate.Location = New System.Drawing.Point(12, 116)
        Me.lblSubmissionDate.Name = "lblSubmissionDate"
        Me.lblSubmissionDate.Size = New System.Drawing.Size(96, 13)
        Me.lblSubmissionDate.TabIndex = 12
        Me.lblSubmissionDate.Text = "Submission Date:"
        '
        'txtSubmissionDate
        '
        Me.txtSubmissionDate.Location = New System.Drawing.Point(140, 113)
        Me.txtSubmissionDate.Name = "txtSubmissionDate"
        Me.txtSubmissionDate.Properties.ReadOnly = True
        Me.txtSubmissionDate.Size = New System.Drawing.Size(180, 20)
        Me.txtSubmissionDate.TabIndex = 13
        '
        'lblLastModified
        '
        Me.lblLastModified.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblLastModified.Appearance.Options.UseFont = True
        Me.lblLastModified.Location = New System.Drawing.Point(340, 116)
        Me.lblLastModified.Name = "lblLastModified"
        Me.lblLastModified.Size = New System.Drawing.Size(79, 13)
        Me.lblLastModified.TabIndex = 14
        Me.lblLastModified.Text = "Last Modified:"
        '
        'txtLastModified
        '
        Me.txtLastModified.Location = New System.Drawing.Point(445, 113)
        Me.txtLastModified.Name = "txtLastModified"
        Me.txtLastModified.Properties.ReadOnly = True
        Me.txtLastModified.Size = New System.Drawing.Size(135, 20)
        Me.txtLastModified.TabIndex = 15
        '
        'lblType
        '
        Me.lblType.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblType.Appearance.Options.UseFont = True
        Me.lblType.Location = New System.Drawing.Point(12, 142)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(32, 13)
        Me.lblType.TabIndex = 16
        Me.lblType.Text = "Type:"
        '
        'txtType
        '
        Me.txtType.Location = New System.Drawing.Point(140, 139)
        Me.txtType.Name = "txtType"
        Me.txtType.Properties.ReadOnly = True
        Me.txtType.Size = New System.Drawing.Size(440, 20)
        Me.txtType.TabIndex = 17
        '
        'lblPaymentType
        '
        Me.lblPaymentType.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPaymentType.Appearance.Options.UseFont = True
        Me.lblPaymentType.Location = New System.Drawing.Point(12, 142)
        Me.lblPaymentType.Name = "lblPaymentType"
        Me.lblPaymentType.Size = New System.Drawing.Size(83, 13)
        Me.lblPaymentType.TabIndex = 18
        Me.lblPaymentType.Text = "Payment Type:"
        Me.lblPaymentType.Visible = False
        '
        'txtPaymentType
        '
        Me.txtPaymentType.Location = New System.Drawing.Point(140, 139)
        Me.txtPaymentType.Name = "txtPaymentType"
        Me.txtPaymentType.Properties.ReadOnly = True
        Me.txtPaymentType.Size = New System.Drawing.Size(440, 20)
        Me.txtPaymentType.TabIndex = 19
        Me.txtPaymentType.Visible = False
        '
        'lblPaymentStatus
        '
        Me.lblPaymentStatus.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblPaymentStatus.Appearance.Options.UseFont = True
        Me.lblPaymentStatus.Location = New System.Drawing.Point(12, 168)
        Me.lblPaymentStatus.Name = "lblPaymentStatus"
        Me.lblPaymentStatus.Size = New System.Drawing.Size(91, 13)
        Me.lblPaymentStatus.TabIndex = 20
        Me.lblPaymentStatus.Text = "Payment Status:"
        '
        'txtPaymentStatus
        '
        Me.txtPaymentStatus.Location = New System.Drawing.Point(140, 165)
        Me.txtPaymentStatus.Name = "txtPaymentStatus"
        Me.txtPaymentStatus.Properties.ReadOnly = True
        Me.txtPaymentStatus.Size = New System.Drawing.Size(440, 20)
        Me.txtPaymentStatus.TabIndex = 21
        '
        'lblAmount
        '
        Me.lblAmount.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblAmount.Appearance.Options.UseFont = True
        Me.lblAmount.Location = New System.Drawing.Point(12, 194)
        Me.lblAmount.Name = "lblAmount"
        Me.lblAmount.Size = New System.Drawing.Size(48, 13)
        Me.lblAmount.TabIndex = 22
        Me.lblAmount.Text = "Amount:"
        '
        'txtAmount
        '
        Me.txtAmount.Location = New System.Drawing.Point(140, 191)
        Me.txtAmount.Name = "txtAmount"
        Me.txtAmount.Properties.ReadOnly = True
        Me.txtAmount.Size = New System.Drawing.Size(180, 20)
        Me.txtAmount.TabIndex = 23
        '
        'lblCheckNumber
        '
        Me.lblCheckNumber.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblCheckNumber.Appearance.Options.UseFont = True
        Me.lblCheckNumber.Location = New System.Drawing.Point(340, 194)
        Me.lblCheckNumber.Name = "lblCheckNumber"
        Me.lblCheckNumber.Size = New System.Drawing.Size(85, 13)
        Me.lblCheckNumber.TabIndex = 24
        Me.lblCheckNumber.Text = "Check Number:"
        '
        'txtCheckNumber
        '
        Me.txtCheckNumber.Location = New System.Drawing.Point(445, 191)
        Me.txtCheckNumber.Name = "txtCheckNumber"
        Me.txtCheckNumber.Properties.ReadOnly = True
        Me.txtCheckNumber.Size = New System.Drawing.Size(135, 20)
        Me.txtCheckNumber.TabIndex = 25
        '
        'lblNotes
        '
        Me.lblNotes.Appearance.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.lblNotes.Appearance.Options.UseFont = True
        Me.lblNotes.Location = New System.Drawing.Point(595, 12)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(35, 13)
        Me.lblNotes.TabIndex = 26
        Me.lblNotes.Text = "Notes:"
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(595, 31)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Properties.ReadOnly = True
        Me.txtNotes.Properties.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtNotes.Size = New System.Drawing.Size(313, 180)
        Me.txtNotes.TabIndex = 27
        '
        'lblPaymentHistory
        '
        Me.lblPaymentHistory.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblPaymentHistory.Appearance.Options.UseFont = True
        Me.lblPaymentHistory.Location = New System.Drawing.Point(12, 230)
        Me.lblPaymentHistory.Name = "lblPaymentHistory"
        Me.lblPaymentHistory.Size = New System.Drawing.Size(100, 14)
        Me.lblPaymentHistory.TabIndex = 28
        Me.lblPaymentHistory.Text = "Payment History"
        '
        'gridControlPaymentHistory
        '
        Me.gridControlPaymentHistory.Location = New System.Drawing.Point(12, 250)
        Me.gridControlPaymentHistory.MainView = Me.gridViewPaymentHistory
        Me.gridControlPaymentHistory.Name = "gridControlPaymentHistory"
        Me.gridControlPaymentHistory.Size = New System.Drawing.Size(896, 150)
        Me.gridControlPaymentHistory.TabIndex = 29
        Me.gridControlPaymentHistory.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridViewPaymentHistory})
        '
        'gridViewPaymentHistory
        '
        Me.gridViewPaymentHistory.GridControl = Me.gridControlPaymentHistory
        Me.gridViewPaymentHistory.Name = "gridViewPaymentHistory"
        Me.gridViewPaymentHistory.OptionsBehavior.Editable = False
        Me.gridViewPaymentHistory.OptionsBehavior.ReadOnly = True
        Me.gridViewPaymentHistory.OptionsView.ShowGroupPanel = False
        '
        'lblInvoices
        '
        Me.lblInvoices.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblInvoices.Appearance.Options.UseFont = True
        Me.lblInvoices.Location = New System.Drawing.Point(12, 406)
        Me.lblInvoices.Name = "lblInvoices"
        Me.lblInvoices.Size = New System.Drawing.Size(51, 14)
        Me.lblInvoices.TabIndex = 30
        Me.lblInvoices.Text = "Invoices"
        '
        'gridControlInvoices
        '
        Me.gridControlInvoices.Location = New System.Drawing.Point(12, 426)
        Me.gridControlInvoices.MainView = Me.gridViewInvoices
        Me.gridControlInvoices.Name = "gridControlInvoices"
        Me.gridControlInvoices.Size = New System.Drawing.Size(896, 130)
        Me.gridControlInvoices.TabIndex = 31
        Me.gridControlInvoices.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridViewInvoices})
        '
        'gridViewInvoices
        '
        Me.gridViewInvoices.GridControl = Me.gridControlInvoices
        Me.gridViewInvoices.Name = "gridViewInvoices"
        Me.gridViewInvoices.OptionsBehavior.Editable = False
        Me.gridViewInvoices.OptionsBehavior.ReadOnly = True
        Me.gridViewInvoices.OptionsView.ShowGroupPanel = False
        '
        'lblChildPayments
        '
        Me.lblChildPayments.Appearance.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblChildPayments.Appearance.Options.UseFont = True
        Me.lblChildPayments.Location = New System.Drawing.Point(12, 562)
        Me.lblChildPayments.Name = "lblChildPayments"
        Me.lblChildPayments.Size = New System.Drawing.Size(95, 14)
        Me.lblChildPayments.TabIndex = 32
        Me.lblChildPayments.Text = "Child Payments"
        Me.lblChildPayments.Visible = False
        '
        'gridControlChildPayments
        '
        Me.gridControlChildPayments.Location = New System.Drawing.Point(12, 582)
        Me.gridControlChildPayments.MainView = Me.gridViewChildPayments
        Me.gridControlChildPayments.Name = "gridControlChildPayments"
        Me.gridControlChildPayments.Size = New System.Drawing.Size(896, 120)
        Me.gridControlChildPayments.TabIndex = 33
        Me.gridControlChildPayments.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gridViewChildPayments})
        Me.gridControlChildPayments.Visible = False
        '
        'gridViewChildPayments
        '
        Me.gridViewChildPayments.GridControl = Me.gridControlChildPayments
        Me.gridViewChildPayments.Name = "gridViewChildPayments"
        Me.gridViewChildPayments.OptionsBehavior.Editable = False
        Me.gridViewChildPayments.OptionsBehavior.ReadOnly = True
        Me.gridViewChildPayments.OptionsView.ShowGroupPanel = False
        '
        'frmAPAutomationPaymentDetails
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(920, 700)
        Me.Controls.Add(Me.gridControlChildPayments)
        Me.Controls.Add(Me.lblChildPayments)
        Me.Controls.Add(Me.gridControlInvoices)
        Me.Controls.Add(Me.lblInvoices)
        Me.Controls.Add(Me.gridControlPaymentHistory)
        Me.Controls.Add(Me.lblPaymentHistory)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.txtCheckNumber)
        Me.Controls.Add(Me.lblCheckNumber)
        Me.Controls.Add(Me.txtAmount)
        Me.Controls.Add(Me.lblAmount)
        Me.Controls.Add(Me.txtPaymentStatus)
        Me.Controls.Add(Me.lblPaymentStatus)
        Me.Controls.Add(Me.txtPaymentType)
        Me.Controls.Add(Me.lblPaymentType)
        Me.Controls.Add(Me.txtType)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.txtLastModified)
        Me.Controls.Add(Me.lblLastModified)
        Me.Controls.Add(Me.txtSubmissionDate)
        Me.Controls.Add(Me.lblSubmissionDate)
        Me.Controls.Add(Me.txtPayeeName)
        Me.Controls.Add(Me.lblPayeeName)
        Me.Controls.Add(Me.txtClientName)
        Me.Controls.Add(Me.lblClientName)
        Me.Controls.Add(Me.txtAvidBatchId)
        Me.Controls.Add(Me.lblAvidBatchId)
        Me.Controls.Add(Me.txtBatchId)
        Me.Controls.Add(Me.lblBatchId)
        Me.Controls.Add(Me.txtAvidPaymentId)
        Me.Controls.Add(Me.lblAvidPaymentId)
        Me.Controls.Add(Me.txtPaymentId)
        Me.Controls.Add(Me.lblPaymentId)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAPAutomationPaymentDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Payment Details"
        CType(Me.txtPaymentId.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBatchId.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClientName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayeeName.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSubmissionDate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastModified.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaymentType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAvidPaymentId.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAvidBatchId.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaymentStatus.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAmount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCheckNumber.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridControlPaymentHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridViewPaymentHistory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridControlInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridViewInvoices, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridControlChildPayments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridViewChildPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblPaymentId As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPaymentId As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblBatchId As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBatchId As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblClientName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtClientName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPayeeName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPayeeName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblSubmissionDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtSubmissionDate As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLastModified As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLastModified As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtType As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPaymentType As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPaymentType As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAvidPaymentId As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAvidPaymentId As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAvidBatchId As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAvidBatchId As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPaymentStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtPaymentStatus As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblAmount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtAmount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblCheckNumber As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtCheckNumber As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblNotes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNotes As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lblPaymentHistory As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gridControlPaymentHistory As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridViewPaymentHistory As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblInvoices As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gridControlInvoices As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridViewInvoices As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblChildPayments As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gridControlChildPayments As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridViewChildPayments As DevExpress.XtraGrid.Views.Grid.GridView
End Class
