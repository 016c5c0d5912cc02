' Sets up the report definition form by applying the shared icon, switching off sorting and the
' popup menu on the columns grid, creating a new UserReportDefinition, and then calling
' LoadBaseTypes.
Imports SharedObjects

Partial Public Class frmReportDefinition
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents dgColumns As ControlsLib.DJDataGridView
    Public WithEvents chkUseCondensedCurrency As ControlsLib.TGCheckBox

    Private bChecked As Boolean = True

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        Me.Icon = Globals.Favicon

        dgColumns.CustomSort = True
        dgColumns.DisableSorting()

        dgColumns.AllowGridPopupMenu = False

        mURD = New UserReportDefinition
        LoadBaseTypes()

        ' Runs after LoadBaseTypes, so every column the grid holds at this point is set to
        ' NotSortable and header clicks cannot reorder rows.
        For i As Integer = 0 To dgColumns.Columns.Count - 1

            dgColumns.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

End Class
