<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTaskAgentPreviewMalformedLockboxTransactions
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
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
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskAgentPreviewMalformedLockboxTransactions))
Me.gcTransactions = New DevExpress.XtraGrid.GridControl()
Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
Me.LineNumberColumn = New DevExpress.XtraGrid.Columns.GridColumn()
Me.TransactionColumn = New DevExpress.XtraGrid.Columns.GridColumn()
Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
Me.lblTitle = New DevExpress.XtraEditors.LabelControl()
CType(Me.gcTransactions, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'gcTransactions
'
Me.gcTransactions.Location = New System.Drawing.Point(12, 31)
Me.gcTransactions.MainView = Me.GridView1
Me.gcTransactions.Name = "gcTransactions"
Me.gcTransactions.Size = New System.Drawing.Size(484, 200)
Me.gcTransactions.TabIndex = 0
Me.gcTransactions.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
'
'GridView1
'
Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.LineNumberColumn, Me.TransactionColumn})
Me.GridView1.GridControl = Me.gcTransactions
Me.GridView1.Name = "GridView1"
Me.GridView1.OptionsView.ShowGroupPanel = False
'
'LineNumberColumn
'
Me.LineNumberColumn.Caption = "Line Number"
Me.LineNumberColumn.FieldName = "Key"
Me.LineNumberColumn.Name = "LineNumberColumn"
Me.LineNumberColumn.Visible = True
Me.LineNumberColumn.VisibleIndex = 0
Me.LineNumberColumn.Width = 85
'
'TransactionColumn
'
Me.TransactionColumn.Caption = "Transaction"
Me.TransactionColumn.FieldName = "Value"
Me.TransactionColumn.Name = "TransactionColumn"
Me.TransactionColumn.Visible = True
Me.TransactionColumn.VisibleIndex = 1
Me.TransactionColumn.Width = 381
'
'btnClose
'
Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.btnClose.Location = New System.Drawing.Point(421, 308)
Me.btnClose.Name = "btnClose"
Me.btnClose.Size = New System.Drawing.Size(75, 23)
Me.btnClose.TabIndex = 1
Me.btnClose.Text = "Close"
'
'lblTitle
'
Me.lblTitle.Location = New System.Drawing.Point(12, 12)
Me.lblTitle.Name = "lblTitle"
Me.lblTitle.Size = New System.Drawing.Size(434, 13)
Me.lblTitle.TabIndex = 2
Me.lblTitle.Text = "The lockbox file could not be imported because the following transactions were ma" &
    "lformed:"
'
'frmTaskAgentPreviewMalformedLockboxTransactions
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.CancelButton = Me.btnClose
Me.ClientSize = New System.Drawing.Size(508, 343)
Me.Controls.Add(Me.lblTitle)
Me.Controls.Add(Me.btnClose)
Me.Controls.Add(Me.gcTransactions)
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmTaskAgentPreviewMalformedLockboxTransactions"
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "Malformed Lockbox Transactions"
CType(Me.gcTransactions, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub

    Friend WithEvents gcTransactions As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents LineNumberColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TransactionColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblTitle As DevExpress.XtraEditors.LabelControl
End Class
