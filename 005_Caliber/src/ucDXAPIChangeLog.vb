' Shows the API change log for a single record in a grid, with print and help buttons. LoadControl
' must run first, because it stores the table name, record ID, name and address that refresh and
' print read. Refresh fetches the log, binds the table named by mTableName and lays out its
' columns. Print builds an HTML report from the rows currently bound to the grid.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views
Imports SharedObjects.Globals

Public Class ucDXAPIChangeLog
    Inherits DevExpress.XtraEditors.XtraUserControl

    Dim mRefID As Integer
    Dim mName As String
    Dim mAddress As String
    Dim mTableName As String

    ''' <summary>
    ''' When bLoadData is False the fields are stored but the grid stays empty until the user clicks
    ''' refresh.
    ''' </summary>
    Public Sub LoadControl(ByVal tableName As String, ByVal RefID As Integer, ByVal Name As String, ByVal Address As String, bLoadData As Boolean)
        mRefID = RefID
        mName = Name
        mAddress = Address
        mTableName = tableName

        If bLoadData Then
            ' Clicking programmatically runs the same handler as a user click, so both paths load
            ' data the same way.
            tsbRefresh.PerformClick()
        End If
    End Sub

    Private Sub tsbRefresh_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbRefresh.ItemClick
        'Load data
        Dim dsChangeLog As DataSet = Functions.LoadAPIChangeLog(mTableName, mRefID)

        gcMain.DataSource = dsChangeLog.Tables(mTableName)

        ' Show the change fields in order, center ChangeDate, and hide everything else
        ' Format ChangeDate as a general date/time
        Dim visibleFields As String() = New String() {"ChangeDate", "FieldName", "OldValue", "NewValue", "Username"}
        Dim centeredFields As String() = New String() {"ChangeDate"}
        Dim listVisibleFields As List(Of String) = visibleFields.ToList

        For Each column As GridColumn In gvMain.Columns
            If visibleFields.Contains(column.FieldName) Then
                ' The display order comes from the array position, so FieldName gets index 1 and
                ' Username gets index 4.
                column.VisibleIndex = listVisibleFields.IndexOf(column.FieldName)
                column.Visible = True
            Else
                column.Visible = False
            End If

            ' Only visible columns show up in the column customization form
            column.OptionsColumn.ShowInCustomizationForm = column.Visible

            ' If the column is in the centered columns array, center the column's
            ' header and its cells.
            If centeredFields.Contains(column.FieldName) Then
                column.AppearanceHeader.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                column.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
            End If

            If column.FieldName = "ChangeDate" Then
                column.MaxWidth = 130
                column.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                ' "g" is the general date with short time format.
                column.DisplayFormat.FormatString = "g"
            End If
        Next

        gvMain.BestFitColumns()
        gvMain.ClearSelection()
        ' A focused row handle of -1 means no row is focused, so nothing appears selected after a
        ' reload.
        gvMain.FocusedRowHandle = -1
    End Sub

    Private Sub tsbPrint_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbPrint.ItemClick
        ' The subtitle is the name, plus a line break and the address only when the address is
        ' non-empty.
        Dim report As New Reports.DataTableReport(New CaliberData.ConnectionParameters(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), gcMain.DataSource, "API Change Log", mName & CStr(IIf(mAddress <> "", "<br />" & mAddress, "")))
        Dim strError As String = ""

        report.RunHTMLReport(strError)
        ' An empty error string means success; otherwise the error is shown and the viewer is not
        ' opened.
        If strError <> "" Then
            DevExpress.XtraEditors.XtraMessageBox.Show(strError)
            Return
        End If
        ReportGenUtility.Functions.ShowReportViewer(report, False)
    End Sub

    Private Sub tsbHelp_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tsbHelp.ItemClick
        ToolTips.ToolTipFunctions.GetNaviToolTip(sender)
    End Sub
End Class
