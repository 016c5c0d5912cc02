<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTaskAgentPreviewLockbox
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTaskAgentPreviewLockbox))
        Me.gcTransactions = New DevExpress.XtraGrid.GridControl()
        Me.GridView1 = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.PostingDateColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.LockboxCodeColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AccountNumberColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.CheckNumberColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AmountColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.gcTransactions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gcTransactions
        '
        Me.gcTransactions.Location = New System.Drawing.Point(12, 12)
        Me.gcTransactions.MainView = Me.GridView1
        Me.gcTransactions.Name = "gcTransactions"
        Me.gcTransactions.Size = New System.Drawing.Size(611, 431)
        Me.gcTransactions.TabIndex = 0
        Me.gcTransactions.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.GridView1})
        '
        'GridView1
        '
        Me.GridView1.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.PostingDateColumn, Me.LockboxCodeColumn, Me.AccountNumberColumn, Me.CheckNumberColumn, Me.AmountColumn})
        Me.GridView1.GridControl = Me.gcTransactions
        Me.GridView1.Name = "GridView1"
        Me.GridView1.OptionsView.ShowGroupPanel = False
        '
        'PostingDateColumn
        '
        Me.PostingDateColumn.Caption = "Posting Date"
        Me.PostingDateColumn.DisplayFormat.FormatString = "d"
        Me.PostingDateColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.PostingDateColumn.FieldName = "PostingDate"
        Me.PostingDateColumn.Name = "PostingDateColumn"
        Me.PostingDateColumn.Visible = True
        Me.PostingDateColumn.VisibleIndex = 0
        '
        'LockboxCodeColumn
        '
        Me.LockboxCodeColumn.Caption = "Lockbox Code"
        Me.LockboxCodeColumn.FieldName = "LockboxCode"
        Me.LockboxCodeColumn.Name = "LockboxCodeColumn"
        Me.LockboxCodeColumn.Visible = True
        Me.LockboxCodeColumn.VisibleIndex = 1
        '
        'AccountNumberColumn
        '
        Me.AccountNumberColumn.Caption = "Unit Account Number"
        Me.AccountNumberColumn.FieldName = "AccountNumber"
        Me.AccountNumberColumn.Name = "AccountNumberColumn"
        Me.AccountNumberColumn.Visible = True
        Me.AccountNumberColumn.VisibleIndex = 2
        '
        'CheckNumberColumn
        '
        Me.CheckNumberColumn.Caption = "Check Number"
        Me.CheckNumberColumn.FieldName = "CheckNumber"
        Me.CheckNumberColumn.Name = "CheckNumberColumn"
        Me.CheckNumberColumn.Visible = True
        Me.CheckNumberColumn.VisibleIndex = 3
        '
        'AmountColumn
        '
        Me.AmountColumn.Caption = "Amount"
        Me.AmountColumn.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric
        Me.AmountColumn.FieldName = "Amount"
        Me.AmountColumn.Name = "AmountColumn"
        Me.AmountColumn.Visible = True
        Me.AmountColumn.VisibleIndex = 4
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(548, 449)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        '
        'frmTaskAgentPreviewLockbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(635, 484)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.gcTransactions)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTaskAgentPreviewLockbox"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Lockbox Preview"
        CType(Me.gcTransactions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gcTransactions As DevExpress.XtraGrid.GridControl
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents PostingDateColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LockboxCodeColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AccountNumberColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents CheckNumberColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AmountColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents btnClose As DevExpress.XtraEditors.SimpleButton
End Class
