' Declares two Boolean toolbox options in a nested settings class, plus a set of delegate
' signatures for changing a WinForms DataGridView, a DevExpress grid column or data source, or a
' ToolStrip item. Each delegate takes the control as its first argument, followed by the element
' and value to change. Nothing here creates instances or makes calls.
Imports Caliber.Extensions
Imports CaliberData
Imports CaliberData.API
Imports CaliberData.TaskAgent
Imports CaliberData.TaskAgent.Providers
Imports CaliberObjects
Imports CaliberObjects.CaliberDataTransmission
Imports CaliberObjects.ExtensionMethods
Imports CaliberObjects.GLLedger
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq


Partial Public Class frmMasterChartOfAccounts
    Inherits DevExpress.XtraEditors.XtraForm


#Region "Toolbox Setting Overrides"
    Partial Private Class COAToolboxSettings
        ''' <summary>
        ''' Both options start False until a caller sets them, and the properties below read and
        ''' write these fields directly with no checks.
        ''' </summary>
        Private mHideInactiveAccounts As Boolean = False
        Private mZeroBalanceByFiscalYear As Boolean = False

        Public Property HideInactiveAccounts As Boolean
            Get
                Return mHideInactiveAccounts
            End Get
            Set(value As Boolean)
                mHideInactiveAccounts = value
            End Set
        End Property

        Public Property ZeroBalanceByFiscalYear As Boolean
            Get
                Return mZeroBalanceByFiscalYear
            End Get
            Set(value As Boolean)
                mZeroBalanceByFiscalYear = value
            End Set
        End Property
    End Class

#End Region

    Private Delegate Sub DEL_AddDGRow(dg As System.Windows.Forms.DataGridView, dgvr As System.Windows.Forms.DataGridViewRow)
    Private Delegate Sub DEL_ClearDGRows(dg As System.Windows.Forms.DataGridView)
    ''' <summary>
    ''' The row is passed ByRef, so the target method can assign a new row object back into the
    ''' caller's variable.
    ''' </summary>
    Private Delegate Sub DEL_CreateDGRow(dg As System.Windows.Forms.DataGridView, ByRef dgvr As System.Windows.Forms.DataGridViewRow, obj As Object())
    ''' <summary>
    ''' These four are Public, unlike the others, so code outside this form can declare variables of
    ''' these types.
    ''' </summary>
    Public Delegate Sub DEL_SetGridColumnCaption(gc As DevExpress.XtraGrid.GridControl, col As DevExpress.XtraGrid.Columns.GridColumn, value As String)
    Public Delegate Sub DEL_SetGridColumnVisible(gc As DevExpress.XtraGrid.GridControl, col As DevExpress.XtraGrid.Columns.GridColumn, value As Boolean)
    Public Delegate Sub DEL_SetGridColumnVisibleIndex(gc As DevExpress.XtraGrid.GridControl, col As DevExpress.XtraGrid.Columns.GridColumn, value As Integer)
    Public Delegate Sub DEL_SetGridControlDataSource(gc As DevExpress.XtraGrid.GridControl, datasource As Object)
    ''' <summary>
    ''' The row is ByRef here too, letting the target replace the caller's row reference, while the
    ''' object is passed by value.
    ''' </summary>
    Private Delegate Sub DEL_SetTag(dg As System.Windows.Forms.DataGridView, ByRef dgvr As System.Windows.Forms.DataGridViewRow, obj As Object)
    Private Delegate Sub DEL_SetToolStripItemEnabled(ts As System.Windows.Forms.ToolStrip, tsb As System.Windows.Forms.ToolStripItem, enabled As Boolean)

End Class
