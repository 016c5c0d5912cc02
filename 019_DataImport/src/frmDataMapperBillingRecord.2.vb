' Lets the user pick an import definition and type for billing records, open a spreadsheet or text
' file, and list its columns as source rows for mapping. Both constructors fix the base import
' type to BillingRecords and then load the non-deleted definitions and import types for that type.
' If no types exist, they seed the initial import data and query again, then fill the import-type
' combo sorted by name. The second constructor also loads one given definition into mImportProcess
' and enables the form. Evaluate calls ConfigureTableBasedOnOptions on mImportProcess, so that
' object must exist before the Evaluate button is used.
Option Explicit On
Imports System.Data.SqlClient
Imports CommonObjects.Globals
Imports Common_Objects
Imports DataImport.Const_Renamed
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DataCore.Const_Renamed
Imports SharedObjects.CommonClasses.Globals
Imports SharedObjects.Const_Renamed
Imports DataCore
Imports AlmeVo
Imports AlmeVo.Globals

Partial Public Class frmDataMapperBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"
    Private ThisForm As Form
    Private mRectWid As Short = 6
    Private mRectHt As Short = 16
    Private mCenterX As Integer = 0
    Private mCenterIncrement As Integer = 0
    Private mLinkCount As Integer = 0
    Private mHighlightPen As New Pen(Color.Blue, 2)
    Private mSelCenterX As Integer = 0
    ''' <summary>
    ''' Holds one ImportDefinition, with only its ID and name set, for each non-deleted
    ''' billing-record definition the constructor found.
    ''' </summary>
    Private mArImportDefinitions As New ArrayList
    Private mClientID As Integer = 0
    Private mbForceSelect As Boolean = True 'forces the selction of an import config
    ''' <summary>
    ''' Both constructors overwrite this with BillingRecords before any query is built, so the
    ''' definition and type queries filter on billing records.
    ''' </summary>
    Private mBaseImportType As ImportTypes = ImportTypes.StandardData
    ''' <summary>
    ''' Set only by the first constructor; the second leaves it False.
    ''' </summary>
    Private mSingleUse As Boolean = False
    Private mMultipleImportBilling As Boolean = False

#End Region


#Region "Methods"

    ''' <summary>
    ''' Sets mBaseImportType before building any SQL, because every query embeds it. If a query
    ''' fails, a message is shown and the constructor returns early, leaving the combo partly or
    ''' wholly empty.
    ''' </summary>
    Public Sub New(ByRef dc As Core, ByVal SingleUse As Boolean, ByVal multipleimport As Boolean)
        Dim sSQL As String = ""
        mSingleUse = SingleUse
        mMultipleImportBilling = multipleimport
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mBaseImportType = ImportTypes.BillingRecords
        Try
            ' Builds a solid magenta 32x32 image and adds it to imgLocks. Any error here is
            ' swallowed so the form still opens.
            Dim maskedIcon As New Bitmap(32, 32)
            Dim g As Graphics = Graphics.FromImage(maskedIcon)
            g.FillRectangle(Brushes.Magenta, 0, 0, maskedIcon.Width, maskedIcon.Height)
            g.Dispose()
            imgLocks.Images.Add(maskedIcon)
        Catch ex As Exception

        End Try

        Dim errStr As String = ""
        Dim dtDefs As New DataTable
        ' A NULL IsDeleted counts as not deleted. The enum is written into the filter as its
        ' integer value.
        sSQL = "SELECT ImportDefinitionID,DefinitionName FROM ImportDefinitions WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1, True)
        If Not DT.SelectFillTable(sSQL, dtDefs, errStr, "ImportDefinitions") Then
            MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        ' Each row becomes an ImportDefinition with null-safe name and ID conversions. Other
        ' properties stay at their defaults.
        For Each dr As DataRow In dtDefs.Rows
            Dim pr As New ImportDefinition
            pr.ImportDefinitionName = xNullFunctions.sNull(dr("DefinitionName"), 0, True)
            pr.ImportDefinitionID = xNullFunctions.iNull(dr("ImportDefinitionID"), 0, True)

            mArImportDefinitions.Add(pr)

        Next

        'now we need to download the import types
        sSQL = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum FROM ImportTypes WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1, True)
        If Not DT.SelectFillTable(sSQL, mDTType, errStr, "ImportTypes") Then
            MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        ' An empty type list triggers seeding of the initial import data. The flag passed is False
        ' here, because the base type is BillingRecords rather than Vendors.
        If mDTType.Rows.Count = 0 Then
            If Not DT.InsertInitialImportData(errStr, mBaseImportType = ImportTypes.Vendors) Then '14.0.4935 called for vendor initial setup
                MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            'now reload the types
            sSQL = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum FROM ImportTypes WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1, True)
            If Not DT.SelectFillTable(sSQL, mDTType, errStr, "ImportTypes") Then
                MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        End If

        ' An empty filter with the sort "ImportTypeName" returns every row in name order, so the
        ' combo lists types alphabetically.
        Dim drarr As DataRow() = mDTType.Select("", "ImportTypeName")
        For Each dr As DataRow In drarr
            Dim r As New ImportTypeObject(xNullFunctions.sNull(dr("ImportTypeName"), 0, True), _
                                          xNullFunctions.iNull(dr("ImportTypeID"), 0, True), xNullFunctions.sNull(dr("TableName"), 0, True) _
                                          , xNullFunctions.sNull(dr("IdentityField"), 0, True), xNullFunctions.iNull(dr("ImportTypeEnum"), 0, True))
            ' The combo holds ImportTypeObject instances built from name, ID, table name, identity
            ' field and enum value, not plain strings.
            cmbImporttype.Items.Add(r)
        Next
    End Sub

    ''' <summary>
    ''' Repeats the first constructor's loading and then opens the definition whose ID is
    ''' importDefID.
    ''' </summary>
    Public Sub New(ByRef dc As Core, ByVal importDefID As Integer, ByVal multipleimport As Boolean)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        mMultipleImportBilling = multipleimport
        Dim sSQL As String = ""
        Dim errStr As String = ""
        mBaseImportType = ImportTypes.BillingRecords
        Try
            Dim maskedIcon As New Bitmap(32, 32)
            Dim g As Graphics = Graphics.FromImage(maskedIcon)
            g.FillRectangle(Brushes.Magenta, 0, 0, maskedIcon.Width, maskedIcon.Height)
            g.Dispose()
            imgLocks.Images.Add(maskedIcon)
        Catch ex As Exception

        End Try


        Dim dtDefs As New DataTable
        sSQL = "SELECT ImportDefinitionID,DefinitionName FROM ImportDefinitions WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1, True)
        If Not DT.SelectFillTable(sSQL, dtDefs, errStr, "ImportDefinitions") Then
            MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        For Each dr As DataRow In dtDefs.Rows
            Dim pr As New ImportDefinition
            pr.ImportDefinitionName = xNullFunctions.sNull(dr("DefinitionName"), 0, True)
            pr.ImportDefinitionID = xNullFunctions.iNull(dr("ImportDefinitionID"), 0, True)

            mArImportDefinitions.Add(pr)

        Next

        'now we need to download the import types
        sSQL = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum FROM ImportTypes WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1, True)
        If Not DT.SelectFillTable(sSQL, mDTType, errStr, "ImportTypes") Then
            MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        If mDTType.Rows.Count = 0 Then
            If Not DT.InsertInitialImportData(errStr, mBaseImportType = ImportTypes.Vendors) Then '14.0.4935 called for vendor initial setup
                MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If

            'now reload the types
            sSQL = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum FROM ImportTypes WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1, True)
            If Not DT.SelectFillTable(sSQL, mDTType, errStr, "ImportTypes") Then
                MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        End If

        Dim drarr As DataRow() = mDTType.Select("", "ImportTypeName")
        For Each dr As DataRow In drarr
            Dim r As New ImportTypeObject(xNullFunctions.sNull(dr("ImportTypeName"), 0, True), _
                                          xNullFunctions.iNull(dr("ImportTypeID"), 0, True), xNullFunctions.sNull(dr("TableName"), 0, True) _
                                          , xNullFunctions.sNull(dr("IdentityField"), 0, True), xNullFunctions.iNull(dr("ImportTypeEnum"), 0, True))
            cmbImporttype.Items.Add(r)
        Next


        ' No forced selection is needed, because the definition is supplied by the caller.
        mbForceSelect = False
        mImportProcess = New ImportDefinition
        mImportProcess.ImportDefinitionID = importDefID
        ' LoadProcess runs only when the definition is not already loaded. On failure the
        ' constructor returns before LoadImportProcess and EnableForm(True) run.
        If Not mImportProcess.Loaded Then
            If Not mImportProcess.LoadProcess(errStr) Then
                MsgBox(errStr, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        End If
        LoadImportProcess()
        EnableForm(True)

    End Sub

    Private Sub btnBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' The order of the filter entries decides the filter index, so .xlsx is offered first.
        ofd.Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls|Comma Delimited File (*.csv)|*.csv|Text File (*.txt)|*.txt|All Files *|*.*"
        If ofd.ShowDialog = DialogResult.OK Then
            txtExcelPath.Text = ofd.FileName
        End If
    End Sub


    Private Sub btnEvaluate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEvaluate.Click
        ' Resets the link count on every evaluation, even when the path is empty and nothing is
        ' loaded.
        mLinkCount = 0
        If txtExcelPath.Text.Trim = "" Then
            MsgBox("You have not entered a path to a file to evaluate.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If
        ' On failure the message is shown and evaluation stops. The DataSet was just
        ' replaced, so a load that adds no tables leaves the source grid empty.
        Dim ed As New ExcelData(txtExcelPath.Text.Trim)
        Dim errStr As String = ""
        ' Clears the grid rows before loading so that evaluating again does not append to the
        ' previous columns.
        dgExcelSource.Rows.Clear()
        mExDS = New DataSet
        If Not ed.GetDataSet(mExDS, errStr) Then
            MsgBox(errStr)
            Exit Sub
        End If

        Dim dgv As DataGridView = dgExcelSource
        ' Header row, first data row and row-range choices come from the checkbox and numeric
        ' editors, converted to Int32, and are applied to the table before its rows are counted.
        For Each dt As DataTable In mExDS.Tables
            mImportProcess.ConfigureTableBasedOnOptions(chkIncludesHeader.Checked, _
                                               Convert.ToInt32(ndHeaderRow.Value), Convert.ToInt32(ndFirstDataRow.Value), chkImportSpecific.Checked, Convert.ToInt32(ndStartingRow.Value), Convert.ToInt32(ndEndingRow.Value), False, 0, dt)

            ' If the first table has no rows after configuration, no source rows are added.
            ' ReconcileSourcesAndDests and the scroll refresh still run.
            If dt.Rows.Count <= 0 Then
                Exit For
            End If
            ' Each source column is typed as string and marked neither required nor unique. A
            ' table "Sheet1" with column "Amount" shows as "Sheet1:Amount", while SystemColName
            ' keeps "Amount".
            For Each dc As DataColumn In dt.Columns
                Dim c As New Column
                c.DataType = DataTypes.dtString
                c.DisplayColumnName = dt.TableName & ":" & dc.ColumnName
                c.IsRequired = False
                c.SystemColName = dc.ColumnName
                c.TableName = dt.TableName
                c.IsUnique = False
                Dim r As New DataGridViewRow
                ' The row's Tag keeps the Column object, so other code can read the mapping
                ' details back from a selected row.
                r.Tag = c
                ' ColArray builds the row's cell values and uses imgLocks for its images.
                r.CreateCells(dgv, c.ColArray(imgLocks, True))
                dgv.Rows.Add(r)
            Next
            ' Only the first table of the DataSet is ever listed; any later sheets are skipped.
            Exit For                                 'Done - can only use one table
        Next
        ' Runs after the source grid is rebuilt, so it works with the new set of source columns.
        ReconcileSourcesAndDests()
        ' Calls the scroll handler directly with ScrollEventType.First at offset 0, so whatever it
        ' redraws starts from the top of the grid.
        dgExcelSource_Scroll(dgv, New System.Windows.Forms.ScrollEventArgs(ScrollEventType.First, 0))
    End Sub

#End Region

End Class
