<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBVHierarchy
    Inherits DevExpress.XtraEditors.XtraUserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tvMain = New ControlsLib.DJTreeView()
        Me.colDisplayName = New DevExpress.XtraTreeList.Columns.TreeListColumn()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.gcMain = New DevExpress.XtraGrid.GridControl()
        Me.gvMain = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.colBatchDescription = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBType = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBatchDate = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBatchID = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.colBatchType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDescription = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBatchNum = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvMain
        '
        Me.tvMain.AllowDragDrop = False
        Me.tvMain.Columns.AddRange(New DevExpress.XtraTreeList.Columns.TreeListColumn() {Me.colDisplayName})
        Me.tvMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvMain.Location = New System.Drawing.Point(0, 0)
        Me.tvMain.Name = "tvMain"
        Me.tvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.tvMain.OptionsSelection.SelectNodesOnRightClick = True
        Me.tvMain.OptionsView.EnableAppearanceOddRow = True
        Me.tvMain.OptionsView.FocusRectStyle = DevExpress.XtraTreeList.DrawFocusRectStyle.RowFullFocus
        Me.tvMain.OptionsView.ShowColumns = False
        Me.tvMain.OptionsView.ShowIndicator = False
        Me.tvMain.RowHeight = 22
        Me.tvMain.SelectedNode = Nothing
        Me.tvMain.SelectedNodes = Nothing
        Me.tvMain.Size = New System.Drawing.Size(304, 271)
        Me.tvMain.TabIndex = 0
        '
        'colDisplayName
        '
        Me.colDisplayName.FieldName = "Display Name"
        Me.colDisplayName.MinWidth = 34
        Me.colDisplayName.Name = "colDisplayName"
        Me.colDisplayName.Visible = True
        Me.colDisplayName.VisibleIndex = 0
        Me.colDisplayName.Width = 34
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.tvMain)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.gcMain)
        Me.SplitContainer1.Size = New System.Drawing.Size(304, 543)
        Me.SplitContainer1.SplitterDistance = 271
        Me.SplitContainer1.TabIndex = 1
        '
        'gcMain
        '
        Me.gcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gcMain.Location = New System.Drawing.Point(0, 0)
        Me.gcMain.MainView = Me.gvMain
        Me.gcMain.Name = "gcMain"
        Me.gcMain.Size = New System.Drawing.Size(304, 268)
        Me.gcMain.TabIndex = 3
        Me.gcMain.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvMain})
        '
        'gvMain
        '
        Me.gvMain.AutoFillColumn = Me.colBatchDescription
        Me.gvMain.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.colBType, Me.colBatchDescription, Me.colBatchDate, Me.colBatchID})
        Me.gvMain.FocusRectStyle = DevExpress.XtraGrid.Views.Grid.DrawFocusRectStyle.None
        Me.gvMain.GridControl = Me.gcMain
        Me.gvMain.Name = "gvMain"
        Me.gvMain.OptionsBehavior.AllowAddRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.AllowDeleteRows = DevExpress.Utils.DefaultBoolean.[False]
        Me.gvMain.OptionsBehavior.Editable = False
        Me.gvMain.OptionsDetail.EnableMasterViewMode = False
        Me.gvMain.OptionsSelection.EnableAppearanceFocusedCell = False
        Me.gvMain.OptionsView.BestFitMode = DevExpress.XtraGrid.Views.Grid.GridBestFitMode.Full
        Me.gvMain.OptionsView.ColumnAutoWidth = False
        Me.gvMain.OptionsView.EnableAppearanceEvenRow = True
        Me.gvMain.OptionsView.ShowGroupPanel = False
        Me.gvMain.OptionsView.ShowIndicator = False
        '
        'colBatchDescription
        '
        Me.colBatchDescription.Caption = "Description"
        Me.colBatchDescription.FieldName = "BatchDescription"
        Me.colBatchDescription.Name = "colBatchDescription"
        Me.colBatchDescription.Visible = True
        Me.colBatchDescription.VisibleIndex = 1
        '
        'colBType
        '
        Me.colBType.Caption = "Batch Type"
        Me.colBType.FieldName = "BatchType"
        Me.colBType.Name = "colBType"
        Me.colBType.Visible = True
        Me.colBType.VisibleIndex = 0
        '
        'colBatchDate
        '
        Me.colBatchDate.Caption = "Date"
        Me.colBatchDate.DisplayFormat.FormatString = "MM/dd/yyyy hh:mm:ss tt"
        Me.colBatchDate.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
        Me.colBatchDate.FieldName = "BatchDate"
        Me.colBatchDate.Name = "colBatchDate"
        Me.colBatchDate.Visible = True
        Me.colBatchDate.VisibleIndex = 2
        '
        'colBatchID
        '
        Me.colBatchID.AppearanceCell.Options.UseTextOptions = True
        Me.colBatchID.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colBatchID.AppearanceHeader.Options.UseTextOptions = True
        Me.colBatchID.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.colBatchID.Caption = "Batch#"
        Me.colBatchID.FieldName = "BatchID"
        Me.colBatchID.Name = "colBatchID"
        Me.colBatchID.Visible = True
        Me.colBatchID.VisibleIndex = 3
        '
        'colBatchType
        '
        Me.colBatchType.HeaderText = "Batch Type"
        Me.colBatchType.Name = "colBatchType"
        Me.colBatchType.ReadOnly = True
        Me.colBatchType.Width = 86
        '
        'colDescription
        '
        Me.colDescription.HeaderText = "Description"
        Me.colDescription.Name = "colDescription"
        Me.colDescription.ReadOnly = True
        Me.colDescription.Width = 85
        '
        'colDate
        '
        Me.colDate.HeaderText = "Date"
        Me.colDate.Name = "colDate"
        Me.colDate.ReadOnly = True
        Me.colDate.Width = 55
        '
        'colBatchNum
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colBatchNum.DefaultCellStyle = DataGridViewCellStyle2
        Me.colBatchNum.HeaderText = "Batch#"
        Me.colBatchNum.Name = "colBatchNum"
        Me.colBatchNum.ReadOnly = True
        Me.colBatchNum.Width = 67
        '
        'frmBVHierarchy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "frmBVHierarchy"
        Me.Size = New System.Drawing.Size(304, 543)
        CType(Me.tvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.gcMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gvMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvMain As ControlsLib.DJTreeView
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents colBatchType As DataGridViewTextBoxColumn
    Friend WithEvents colDescription As DataGridViewTextBoxColumn
    Friend WithEvents colDate As DataGridViewTextBoxColumn
    Friend WithEvents colBatchNum As DataGridViewTextBoxColumn
    Friend WithEvents colDisplayName As DevExpress.XtraTreeList.Columns.TreeListColumn
    Friend WithEvents gcMain As DevExpress.XtraGrid.GridControl
    Friend WithEvents gvMain As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colBType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBatchDescription As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBatchDate As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colBatchID As DevExpress.XtraGrid.Columns.GridColumn
End Class
