' Declares the state and public events of a grid control built on the DevExpress GridControl,
' holding the bound table, a virtual server-mode source, a compiled type result, cached filtered
' and sorted rows, and cell style settings.
Imports DevExpress.Data
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Layout

Partial Public Class DJDataGridView
  Inherits GridControl

  ''' <summary>
  ''' WithEvents lets Handles clauses in this class attach to the view's events, and assigning a new
  ''' GridView moves those handlers to it.
  ''' </summary>
  Private WithEvents gv As GridView
  ''' <summary>
  ''' This has no initializer, so it starts as Nothing and must be created before items are added.
  ''' </summary>
  Private mCustomSorters As ArrayList

  Private mSource As DataTable

#Region "DGR column"
#End Region

#Region "Row properties column"
#End Region

#Region "Compiled type column"
#End Region

#Region "ServerMode"

  Private mVirtualServerModeSource As VirtualServerModeSource

#End Region

#Region "FIX: Checkboxes disappeared when Hide Column was selected"
#End Region

#Region "Compiled Type"
  Private mCompiledTypeResult As CompiledTypeResult
  Private mCompiledTypeName As String
#End Region

#Region "Filter/Order"
  Private mFilteredAndSortedRows As DataRow()
  Private mTotalRowCount As Integer
#End Region

  Public Event SelectionChanged As SelectionChangedEventHandler
  Public Event SelectionChangedByUser As SelectionChangedByUserEventHandler

  Public Event CellDoubleClick As CellDoubleClickEventHandler
  Public Event CellMouseClick As CellMouseClickEventHandler
  Public Event CellClick As CellClickEventHandler
  Public Event CellValueChanged As CellValueChangedEventHandler
  Public Event CellValueChanging As CellValueChangingEventHandler

  Public Event AfterSorted As AfterSortedEventHandler

  Public Event StartSorting As StartSortingEventHandler

  Public Event CheckingAllStarted As CheckingAllStartedEventHandler
  Public Event CheckingAllEnded As CheckingAllEndedEventHandler

  Private mIsNotAdmin As Boolean

  ''' <summary>
  ''' This is typed As Object but starts as a new DataGridViewCellStyle for each control, so code
  ''' needs a cast to use its style members.
  ''' </summary>
  Private mAlternatingRowDefaultCellStyle As Object = New DataGridViewCellStyle

  Private _SelectionMode As Boolean

  Private mDGVCS As DataGridViewCellStyle

  Private _CellBorderStyle As Object
  Private _AutoSizeColumnsMode As Object

  Private arSort As ArrayList

End Class
