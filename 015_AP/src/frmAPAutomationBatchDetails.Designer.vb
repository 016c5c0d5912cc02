<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAPAutomationBatchDetails
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        lblBatchId = New DevExpress.XtraEditors.LabelControl()
        txtBatchId = New DevExpress.XtraEditors.TextEdit()
        lblClientName = New DevExpress.XtraEditors.LabelControl()
        txtClientName = New DevExpress.XtraEditors.TextEdit()
        lblBatchStatus = New DevExpress.XtraEditors.LabelControl()
        txtBatchStatus = New DevExpress.XtraEditors.TextEdit()
        lblRelatedBatchId = New DevExpress.XtraEditors.LabelControl()
        txtRelatedBatchId = New DevExpress.XtraEditors.TextEdit()
        lblDateCreated = New DevExpress.XtraEditors.LabelControl()
        txtDateCreated = New DevExpress.XtraEditors.TextEdit()
        lblLastModified = New DevExpress.XtraEditors.LabelControl()
        txtLastModified = New DevExpress.XtraEditors.TextEdit()
        lblTotalPayments = New DevExpress.XtraEditors.LabelControl()
        txtTotalPayments = New DevExpress.XtraEditors.TextEdit()
        lblTotalAmount = New DevExpress.XtraEditors.LabelControl()
        txtTotalAmount = New DevExpress.XtraEditors.TextEdit()
        lblNotes = New DevExpress.XtraEditors.LabelControl()
        txtNotes = New DevExpress.XtraEditors.MemoEdit()
        lblBatchHistory = New DevExpress.XtraEditors.LabelControl()
        gridControlBatchHistory = New DevExpress.XtraGrid.GridControl()
        gridViewBatchHistory = New DevExpress.XtraGrid.Views.Grid.GridView()
        lblPayments = New DevExpress.XtraEditors.LabelControl()
        gridControlPayments = New DevExpress.XtraGrid.GridControl()
        gridViewPayments = New DevExpress.XtraGrid.Views.Grid.GridView()
        gridViewPaymentHistory = New DevExpress.XtraGrid.Views.Grid.GridView()
        gridViewInvoices = New DevExpress.XtraGrid.Views.Grid.GridView()
        CType(txtBatchId.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtClientName.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtBatchStatus.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtRelatedBatchId.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDateCreated.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtLastModified.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTotalPayments.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTotalAmount.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtNotes.Properties, ComponentModel.ISupportInitialize).BeginInit()
        CType(gridControlBatchHistory, ComponentModel.ISupportInitialize).BeginInit()
        CType(gridViewBatchHistory, ComponentModel.ISupportInitialize).BeginInit()
        CType(gridControlPayments, ComponentModel.ISupportInitialize).BeginInit()
        CType(gridViewPayments, ComponentModel.ISupportInitialize).BeginInit()
        CType(gridViewPaymentHistory, ComponentModel.ISupportInitialize).BeginInit()
        CType(gridViewInvoices, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' lblBatchId
        ' 
        lblBatchId.Appearance.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lblBatchId.Appearance.Options.UseFont = True
        lblBatchId.Location = New Point(12, 12)
        lblBatchId.Name = "lblBatchId"
        lblBatchId.Size = New Size(55, 13)
        lblBatchId.TabIndex = 0
        lblBatchId.Text = "Batch ID:"
        ' 
        ' txtBatchId
        ' 
        txtBatchId.Location = New Point(120, 9)
        txtBatchId.Name = "txtBatchId"
        txtBatchId.Properties.ReadOnly = True
        txtBatchId.Size = New Size(250, 20)
        txtBatchId.TabIndex = 1
        ' 
        ' lblClientName
        ' 
        lblClientName.Appearance.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lblClientName.Appearance.Options.UseFont = True
        lblClientName.Location = New Point(12, 38)
        lblClientName.Name = "lblClientName"
        lblClientName.Size = New Size(72, 13)
        lblClientName.TabIndex = 2
        lblClientName.Text = "Client Name:"
        ' 
        ' txtClientName
        ' 
        txtClientName.Location = New Point(120, 35)
        txtClientName.Name = "txtClientName"
        txtClientName.Properties.ReadOnly = True
        txtClientName.Size = New Size(250, 20)
        txtClientName.TabIndex = 3
        ' 
        ' lblBatchStatus
        ' 
        lblBatchStatus.Appearance.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lblBatchStatus.Appearance.Options.UseFont = True
        lblBatchStatus.Location = New Point(12, 64)
        lblBatchStatus.Name = "lblBatchStatus"
        lblBatchStatus.Size = New Size(75, 13)
        lblBatchStatus.TabIndex = 4
        lblBatchStatus.Text = "Batch Status:"
        ' 
        ' txtBatchStatus
        ' 
        txtBatchStatus.Location = New Point(120, 61)
        txtBatchStatus.Name = "txtBatchStatus"
        txtBatchStatus.Properties.ReadOnly = True
        txtBatchStatus.Size = New Size(250, 20)
        txtBatchStatus.TabIndex = 5
        ' 
        ' lblRelatedBatchId
        ' 
        lblRelatedBatchId.Appearance.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lblRelatedBatchId.Appearance.Options.UseFont = True
        lblRelatedBatchId.Location = New Point(12, 90)
        lblRelatedBatchId.Name = "lblRelatedBatchId"
        lblRelatedBatchId.Size = New Size(99, 13)
        lblRelatedBatchId.TabIndex = 6
        lblRelatedBatchId.Text = "Related Batch ID:"
        ' 
        ' txtRelatedBatchId
        ' 
        txtRelatedBatchId.Location = New Point(120, 87)
        txtRelatedBatchId.Name = "txtRelatedBatchId"
        txtRelatedBatchId.Properties.ReadOnly = True
        txtRelatedBatchId.Size = New Size(250, 20)
        txtRelatedBatchId.TabIndex = 7
        ' 
        ' lblDateCreated
        ' 
        lblDateCreated.Appearance.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lblDateCreated.Appearance.Options.UseFont = True
        lblDateCreated.Location = New Point(12, 116)
        lblDateCreated.Name = "lblDateCreated"
        lblDateCreated.Size = New Size(77, 13)
        lblDateCreated.TabIndex = 8
        lblDateCreated.Text = "Date Created:"
        ' 
        ' txtDateCreated
        ' 
        txtDateCreated.Location = New Point(120, 113)
        txtDateCreated.Name = "txtDateCreated"
        txtDateCreated.Properties.ReadOnly = True
        txtDateCreated.Size = New Size(250, 20)
        txtDateCreated.TabIndex = 9
        ' 
        ' lblLastModified
        ' 
        lblLastModified.Appearance.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lblLastModified.Appearance.Options.UseFont = True
        lblLastModified.Location = New Point(12, 142)
        lblLastModified.Name = "lblLastModified"
        lblLastModified.Size = New Size(79, 13)
        lblLastModified.TabIndex = 10
        lblLastModified.Text = "Last Modified:"
        ' 
        ' txtLastModified
        ' 
        txtLastModified.Location = New Point(120, 139)
        txtLastModified.Name = "txtLastModified"
        txtLastModified.Properties.ReadOnly = True
        txtLastModified.Size = New Size(250, 20)
        txtLastModified.TabIndex = 11
        ' 
        ' lblTotalPayments
        ' 
        lblTotalPayments.Appearance.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lblTotalPayments.Appearance.Options.UseFont = True
        lblTotalPayments.Location = New Point(12, 168)
        lblTotalPayments.Name = "lblTotalPayments"
        lblTotalPayments.Size = New Size(90, 13)
        lblTotalPayments.TabIndex = 12
        lblTotalPayments.Text = "Total Payments:"
        ' 
        ' txtTotalPayments
        ' 
        txtTotalPayments.Location = New Point(120, 165)
        txtTotalPayments.Name = "txtTotalPayments"
        txtTotalPayments.Properties.ReadOnly = True
        txtTotalPayments.Size = New Size(250, 20)
        txtTotalPayments.TabIndex = 13
        ' 
        ' lblTotalAmount
        ' 
        lblTotalAmount.Appearance.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lblTotalAmount.Appearance.Options.UseFont = True
        lblTotalAmount.Location = New Point(12, 194)
        lblTotalAmount.Name = "lblTotalAmount"
        lblTotalAmount.Size = New Size(79, 13)
        lblTotalAmount.TabIndex = 14
        lblTotalAmount.Text = "Total Amount:"
        ' 
        ' txtTotalAmount
        ' 
        txtTotalAmount.Location = New Point(120, 191)
        txtTotalAmount.Name = "txtTotalAmount"
        txtTotalAmount.Properties.ReadOnly = True
        txtTotalAmount.Size = New Size(250, 20)
        txtTotalAmount.TabIndex = 15
        ' 
        ' lblNotes
        ' 
        lblNotes.Appearance.Font = New Font("Tahoma", 8.25F, FontStyle.Bold)
        lblNotes.Appearance.Options.UseFont = True
        lblNotes.Location = New Point(400, 12)
        lblNotes.Name = "lblNotes"
        lblNotes.Size = New Size(35, 13)
        lblNotes.TabIndex = 16
        lblNotes.Text = "Notes:"
        ' 
        ' txtNotes
        ' 
        txtNotes.Location = New Point(400, 31)
        txtNotes.Name = "txtNotes"
        txtNotes.Properties.ReadOnly = True
        txtNotes.Properties.ScrollBars = ScrollBars.Vertical
        txtNotes.Size = New Size(488, 180)
        txtNotes.TabIndex = 17
        ' 
        ' lblBatchHistory
        ' 
        lblBatchHistory.Appearance.Font = New Font("Tahoma", 9F, FontStyle.Bold)
        lblBatchHistory.Appearance.Options.UseFont = True
        lblBatchHistory.Location = New Point(12, 230)
        lblBatchHistory.Name = "lblBatchHistory"
        lblBatchHistory.Size = New Size(78, 14)
        lblBatchHistory.TabIndex = 18
        lblBatchHistory.Text = "Batch History:"
        ' 
        ' gridControlBatchHistory
        ' 
        gridControlBatchHistory.Location = New Point(12, 250)
        gridControlBatchHistory.MainView = gridViewBatchHistory
        gridControlBatchHistory.Name = "gridControlBatchHistory"
        gridControlBatchHistory.Size = New Size(876, 150)
        gridControlBatchHistory.TabIndex = 19
        gridControlBatchHistory.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {gridViewBatchHistory})
        ' 
        ' gridViewBatchHistory
        ' 
        gridViewBatchHistory.GridControl = gridControlBatchHistory
        gridViewBatchHistory.Name = "gridViewBatchHistory"
        gridViewBatchHistory.OptionsBehavior.Editable = False
        gridViewBatchHistory.OptionsView.ShowGroupPanel = False
        ' 
        ' lblPayments
        ' 
        lblPayments.Appearance.Font = New Font("Tahoma", 9F, FontStyle.Bold)
        lblPayments.Appearance.Options.UseFont = True
        lblPayments.Location = New Point(12, 415)
        lblPayments.Name = "lblPayments"
        lblPayments.Size = New Size(118, 14)
        lblPayments.TabIndex = 20
        lblPayments.Text = "Payments in Batch:"
        ' 
        ' gridControlPayments
        ' 
        gridControlPayments.Location = New Point(12, 435)
        gridControlPayments.MainView = gridViewPayments
        gridControlPayments.Name = "gridControlPayments"
        gridControlPayments.Size = New Size(876, 250)
        gridControlPayments.TabIndex = 21
        gridControlPayments.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {gridViewPayments, gridViewPaymentHistory, gridViewInvoices})
        ' 
        ' gridViewPayments
        ' 
        gridViewPayments.GridControl = gridControlPayments
        gridViewPayments.Name = "gridViewPayments"
        gridViewPayments.OptionsBehavior.Editable = False
        gridViewPayments.OptionsView.ShowGroupPanel = False
        ' 
        ' gridViewPaymentHistory
        ' 
        gridViewPaymentHistory.GridControl = gridControlPayments
        gridViewPaymentHistory.Name = "gridViewPaymentHistory"
        gridViewPaymentHistory.OptionsBehavior.Editable = False
        gridViewPaymentHistory.OptionsView.ShowGroupPanel = False
        ' 
        ' gridViewInvoices
        ' 
        gridViewInvoices.GridControl = gridControlPayments
        gridViewInvoices.Name = "gridViewInvoices"
        gridViewInvoices.OptionsBehavior.Editable = False
        gridViewInvoices.OptionsView.ShowGroupPanel = False
        ' 
        ' frmAPAutomationBatchDetails
        ' 
        AutoScaleDimensions = New SizeF(6F, 13F)
        AutoScaleMode = AutoScaleMode.Font
        AutoScroll = True
        ClientSize = New Size(920, 700)
        Controls.Add(gridControlPayments)
        Controls.Add(lblPayments)
        Controls.Add(gridControlBatchHistory)
        Controls.Add(lblBatchHistory)
        Controls.Add(txtNotes)
        Controls.Add(lblNotes)
        Controls.Add(txtTotalAmount)
        Controls.Add(lblTotalAmount)
        Controls.Add(txtTotalPayments)
        Controls.Add(lblTotalPayments)
        Controls.Add(txtLastModified)
        Controls.Add(lblLastModified)
        Controls.Add(txtDateCreated)
        Controls.Add(lblDateCreated)
        Controls.Add(txtRelatedBatchId)
        Controls.Add(lblRelatedBatchId)
        Controls.Add(txtBatchStatus)
        Controls.Add(lblBatchStatus)
        Controls.Add(txtClientName)
        Controls.Add(lblClientName)
        Controls.Add(txtBatchId)
        Controls.Add(lblBatchId)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        Name = "frmAPAutomationBatchDetails"
        StartPosition = FormStartPosition.CenterParent
        Text = "Batch Details"
        CType(txtBatchId.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtClientName.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtBatchStatus.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtRelatedBatchId.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDateCreated.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtLastModified.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTotalPayments.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTotalAmount.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(txtNotes.Properties, ComponentModel.ISupportInitialize).EndInit()
        CType(gridControlBatchHistory, ComponentModel.ISupportInitialize).EndInit()
        CType(gridViewBatchHistory, ComponentModel.ISupportInitialize).EndInit()
        CType(gridControlPayments, ComponentModel.ISupportInitialize).EndInit()
        CType(gridViewPayments, ComponentModel.ISupportInitialize).EndInit()
        CType(gridViewPaymentHistory, ComponentModel.ISupportInitialize).EndInit()
        CType(gridViewInvoices, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents lblBatchId As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBatchId As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblClientName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtClientName As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblBatchStatus As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtBatchStatus As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblRelatedBatchId As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtRelatedBatchId As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblDateCreated As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtDateCreated As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblLastModified As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtLastModified As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblTotalPayments As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTotalPayments As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblTotalAmount As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtTotalAmount As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblNotes As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtNotes As DevExpress.XtraEditors.MemoEdit
    Friend WithEvents lblBatchHistory As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gridControlBatchHistory As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridViewBatchHistory As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents lblPayments As DevExpress.XtraEditors.LabelControl
    Friend WithEvents gridControlPayments As DevExpress.XtraGrid.GridControl
    Friend WithEvents gridViewPayments As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gridViewPaymentHistory As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents gridViewInvoices As DevExpress.XtraGrid.Views.Grid.GridView
End Class
