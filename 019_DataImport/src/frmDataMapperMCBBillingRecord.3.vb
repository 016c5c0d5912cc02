' Sets up and runs the column mapping for importing a spreadsheet or delimited file as MCB billing
' records. The constructor loads the import definitions and import types for the billing-record
' import type, then loads the chosen import definition and hands off to LoadImportProcess and
' EnableForm. The Fill and Load methods fill the combos and the client grid, and the Fill methods
' preselect values from mMasterClientDefaults, so FillClientDefaults has to set that field before
' they run. Evaluate reads the file into mExDS and builds one source-grid row per column.
' ReconcileSourcesAndDests then relinks the saved destination columns and transforms to those new
' Column objects by SystemColName and recounts mLinkCount.
Imports CaliberData
Imports ControlsLib
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports AlmeVo
Imports AlmeVo.Globals
Imports MCBClasses
Imports SharedObjects.Classes

Partial Public Class frmDataMapperMCBBillingRecord
    Inherits DevExpress.XtraEditors.XtraForm

    Private isFirstTimeLoad As Object = True

    Public Sub New(clientid As Integer, importDefID As Integer, multipleimport As Boolean)

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        ' The client id is kept for the posting-code, transaction-account and cost-center queries,
        ' which pass it into their EXEC strings.
        mCorporateAccountingClient = clientid
        mMultipleImportBilling = multipleimport
        Dim ssql As String = ""
        ' Both the ImportDefinitions and ImportTypes queries below filter on this import type.
        mBaseImportType = Globals.ImportTypes.MCBBillingRecords
        Try
            ' A plain 32x32 magenta image is added to imgLocks, which is later passed when the
            ' source-grid rows are built. Any error here is swallowed so the constructor carries
            ' on.
            Dim img As New Bitmap(32, 32)
            Dim g As Graphics = Graphics.FromImage(img)
            g.FillRectangle(Brushes.Magenta, 0, 0, img.Width, img.Height)
            g.Dispose()
            imgLocks.Images.Add(img)
        Catch ex As Exception

        End Try
        Dim sError As String = ""

        Dim dt As New DataTable
        ' A NULL IsDeleted counts as not deleted, the same as 0.
        ssql = "SELECT ImportDefinitionID,DefinitionName FROM ImportDefinitions WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1, True)
        If Not Globals.DT.SelectFillTable(ssql, dt, sError, "ImportDefinitions") Then
            ' Each failed load in the constructor shows the error and returns early, so the later
            ' steps, including LoadImportProcess and EnableForm, do not run.
            MsgBox(sError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If

        ' Each definition row becomes an ImportDefinition with only its name and id set, and is
        ' added to mArImportDefinitions.
        For Each dr As DataRow In dt.Rows
            Dim p As New ImportDefinition
            p.ImportDefinitionName = (xNullFunctions.sNull(dr("DefinitionName"), 0, True))
            p.ImportDefinitionID = xNullFunctions.iNull(dr("ImportDefinitionID"), 0, True)
            mArImportDefinitions.Add(p)
        Next

        ssql = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum FROM ImportTypes WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1, True)
        If Not Globals.DT.SelectFillTable(ssql, mDTType, sError, "ImportTypes") Then
            MsgBox(sError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If

        ' With no import-type row for this type, initial import data is seeded and the same query
        ' is run again. The flag passed evaluates to False here, because the base type is
        ' MCBBillingRecords and not Vendors.
        If mDTType.Rows.Count = 0 Then
            If Not Globals.DT.InsertInitialImportData(sError, mBaseImportType = Globals.ImportTypes.Vendors) Then
                MsgBox(sError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
                Return
            End If

            ssql = "SELECT ImportTypeID,ImportTypeName,TableName,IdentityField,ImportTypeEnum FROM ImportTypes WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1, True)

            If Not Globals.DT.SelectFillTable(ssql, mDTType, sError, "ImportTypes") Then
                MsgBox(sError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
                Return
            End If
        End If
        ' An empty filter with a sort on ImportTypeName returns every row in name order, so the
        ' combo lists the types alphabetically.
        For Each dr As DataRow In mDTType.Select("", "ImportTypeName")
            Dim it As New ImportTypeObject(xNullFunctions.sNull(dr("ImportTypeName"), 0, True), xNullFunctions.iNull(dr("ImportTypeID"), 0, True), xNullFunctions.sNull(dr("TableName"), 0, True), xNullFunctions.sNull(dr("IdentityField"), 0, True), CType(xNullFunctions.iNull(dr("ImportTypeEnum"), 0, True), Globals.ImportTypes))
            cmbImporttype.Items.Add(it)
        Next
        mbForceSelect = False
        ' A new ImportDefinition is given the requested id, and LoadProcess is called only when it
        ' does not already report Loaded. A failed load stops before LoadImportProcess runs.
        mImportProcess = New ImportDefinition()
        mImportProcess.ImportDefinitionID = importDefID
        If Not mImportProcess.Loaded Then
            If Not mImportProcess.LoadProcess(sError) Then
                MsgBox(sError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
                Return
            End If
        End If

        LoadImportProcess()
        EnableForm(True)

    End Sub

    ''' <summary>
    ''' With a positive importDefID, defaults are loaded for the current user and that definition,
    ''' and Floor is copied into txtFloor only when it is above zero. With zero or a negative id,
    ''' defaults are loaded for the user alone and txtFloor is left unchanged.
    ''' </summary>
    Public Sub FillClientDefaults(Optional ByVal importDefID As Integer = 0)

        If importDefID > 0 Then
            mMasterClientDefaults = New BillingImport.McbMasterClientDefaults(Globals.DT, SharedObjects.Globals.gUsr.RefID, importDefID)
            If mMasterClientDefaults.Floor > 0 Then
                txtFloor.Text = mMasterClientDefaults.Floor
            End If
        Else
            mMasterClientDefaults = New BillingImport.McbMasterClientDefaults(Globals.DT, SharedObjects.Globals.gUsr.RefID)
        End If

    End Sub

    Private Sub FillMcbBillingTypes()
        Dim sError As String = ""
        Dim ds As New DataSet
        Dim sProc As String = "MCB_LoadBillingTypes"

        ' The stored procedure fills a table named BillingTypes, and the loop below reads that
        ' same name.
        If Not Globals.DT.ExecuteSPFill(sProc, "BillingTypes", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If

        ' Each row is wrapped in an MCBBillingType and added in order. The item whose id matches
        ' the saved default is selected, and if several match, the last one wins.
        For Each dr As DataRow In ds.Tables("BillingTypes").Rows
            Dim bt As New MCBClasses.MCBBillingType(dr, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr)
            cmbBillingTypes.Items.Add(bt)
            If mMasterClientDefaults.BillingTypeId = bt.BillingTypeID Then
                cmbBillingTypes.SelectedIndex = cmbBillingTypes.Items.Count - 1
            End If
        Next
        ' A default id of 0 selects the first item. A nonzero id with no matching item leaves
        ' whatever selection the loop made.
        If mMasterClientDefaults.BillingTypeId = 0 Then
            cmbBillingTypes.SelectedIndex = 0
        End If
    End Sub

    Private Sub LoadMcbClientBillingItems()
        Dim sError As String = ""
        Dim ds As New DataSet
        Dim sProc As String = "MCB_LoadClientBillingItemsFull"

        If Not Globals.DT.ExecuteSPFill(sProc, "BillingItems", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If

        ' The full billing-item result is kept in mBillingItemsTable for later lookups, while the
        ' grid is fed from the separate table built below.
        mBillingItemsTable = ds.Tables("BillingItems")

        ' we create a separate dataview/datatable to feed our grid - that way we can make sure our necessary columns exist and can be filtered for proper field names and data
        ' then using found values from the actual billing item lookup list, we can fill in the Matrix ID column
        Dim table As New DataTable("Clients")
        table.Columns.Add("ClientID", GetType(String))
        table.Columns.Add("ClientName", GetType(String))
        table.Columns.Add(BILLING_MATRIX_ID_COLUMN_NAME, GetType(String))
        table.Columns.Add("AccountName", GetType(String))
        table.Columns.Add("CostCenterName", GetType(String))

        Dim dv = New DataView(mBillingItemsTable)
        ' ToTable with distinct set to True keeps one row per ClientID and ClientName pair. For
        ' example, three billing-item rows for the same client give one grid row.
        Dim dt As DataTable = dv.ToTable(True, "ClientID", "ClientName")

        For Each dr As DataRow In dt.Rows
            Dim newRow As DataRow = table.NewRow()
            newRow("ClientID") = dr("ClientID")
            newRow("ClientName") = dr("ClientName")
            ' we leave empty for now, our validator routine will populate this field if we find the client
            newRow(BILLING_MATRIX_ID_COLUMN_NAME) = DBNull.Value
            ' The account and cost-center cells also start as DBNull, matching the matrix column.
            newRow("AccountName") = DBNull.Value
            newRow("CostCenterName") = DBNull.Value
            table.Rows.Add(newRow)
        Next

        clientDefaultsdgv.DataSource = table

        ' we populate the repo item to allow for lookups of billing items
        Dim repoItem As New RepositoryItemLookUpEdit() With {
            .TextEditStyle = TextEditStyles.HideTextEditor
        }

        ' These column lookups go by name, so the names must match the columns added to the table
        ' above, or the indexer finds no column.
        clientDefaultsgv.Columns(BILLING_MATRIX_ID_COLUMN_NAME).ColumnEdit = repoItem
        clientDefaultsgv.Columns(BILLING_MATRIX_ID_COLUMN_NAME).Caption = "Billing Matrix Item"
        clientDefaultsgv.Columns("AccountName").Caption = "Expense GL Account"
        clientDefaultsdgv.SetProperties()
    End Sub

    Public Sub FillMcbPostingCodes()

        Dim sError As String = ""
        Dim ds As New DataSet

        ' The client id is placed directly into the EXEC text, and the result goes into a table
        ' named PC.
        Dim ssql As Object = "EXEC LoadPostingCodes " & xNullFunctions.iNull(mCorporateAccountingClient, 1, True)

        If Not Globals.DT.SelectFill(ssql, "PC", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If
        ' Selection follows the billing-type pattern: the last posting code whose ID matches the
        ' saved default is selected, and a default of 0 selects the first item.
        For Each dr As DataRow In ds.Tables("PC").Rows
            Dim t As New CaliberData.PostingCode(dr)
            cmbPostingCodes.Items.Add(t)
            If mMasterClientDefaults.PostingCodeId = t.ID Then
                cmbPostingCodes.SelectedIndex = cmbPostingCodes.Items.Count - 1
            End If
        Next
        If mMasterClientDefaults.PostingCodeId = 0 Then
            cmbPostingCodes.SelectedIndex = 0
        End If
    End Sub

    Public Sub FillMcbTransactionAccounts()

        Dim sError As String = ""
        Dim ds As New DataSet

        Dim ssql As Object = "EXEC MCB_LoadClientTransactionAccountsLinking " & xNullFunctions.iNull(mCorporateAccountingClient, 1, True)

        If Not Globals.DT.SelectFill(ssql, "TA", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If

        For Each dr As DataRow In ds.Tables("TA").Rows
            Dim t As New Common_Objects.TransactionAccount(dr)
            cmbTransactionAccount.Items.Add(t)
            ' When a saved account id exists, only an exact TAcctID match is selected, and
            ' IsDefault is ignored. Without a saved id, the last account flagged IsDefault is
            ' selected.
            If mMasterClientDefaults.TransactionAccountId > 0 Then
                If mMasterClientDefaults.TransactionAccountId = t.TAcctID Then
                    cmbTransactionAccount.SelectedIndex = cmbTransactionAccount.Items.Count - 1
                End If
            ElseIf t.IsDefault Then
                cmbTransactionAccount.SelectedIndex = cmbTransactionAccount.Items.Count - 1
            End If
        Next
        ' If nothing was chosen, for example when the saved id matched no account, the first
        ' account is selected.
        If cmbTransactionAccount.SelectedIndex = -1 Then
            cmbTransactionAccount.SelectedIndex = 0
        End If
    End Sub

    Public Sub FillMcbCostCenters()

        Dim sError As String = ""
        Dim ds As New DataSet

        Dim ssql As Object = "EXEC MCB_LoadCostCenters " & xNullFunctions.iNull(mCorporateAccountingClient, 1, True)

        If Not Globals.DT.SelectFill(ssql, "CC", ds, sError) Then
            MsgBox(sError, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
            Return
        End If
        For Each dr As DataRow In ds.Tables("CC").Rows
            Dim t As New MCBClasses.MCBCostCenter(dr)
            cmbCorporateCostCenter.Items.Add(t)
            ' Unlike transaction accounts, cost centers have no IsDefault fallback, so an unset or
            ' unmatched id falls through to the first item below.
            If mMasterClientDefaults.CorporateCostCenterId > 0 Then
                If mMasterClientDefaults.CorporateCostCenterId = t.CostCenterId Then
                    cmbCorporateCostCenter.SelectedIndex = cmbCorporateCostCenter.Items.Count - 1
                End If
            End If
        Next
        If cmbCorporateCostCenter.SelectedIndex = -1 Then
            cmbCorporateCostCenter.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        ofd.Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls|Comma Delimited File (*.csv)|*.csv|Text File (*.txt)|*.txt|All Files *|*.*"

        ' The chosen path goes into txtExcelPath only when the dialog returns OK. Cancelling keeps
        ' the previous path.
        If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtExcelPath.Text = ofd.FileName
        End If
    End Sub

    Private Sub btnEvaluate_Click(sender As Object, e As EventArgs) Handles btnEvaluate.Click
        ' The link count is reset here, and ReconcileSourcesAndDests recomputes it later.
        mLinkCount = 0
        If txtExcelPath.Text.Trim = "" Then
            MsgBox("You have not entered a path to a file to evaluate.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, gBrandName)
            Return
        End If
        Dim ed As New Common_Objects.ExcelData(txtExcelPath.Text.Trim)

        Dim sError As String = ""
        ' The grid is cleared before the file is read, so a failed read leaves it empty.
        dgExcelSource.Rows.Clear()

        mExDS = New DataSet
        ' On failure the message is shown and evaluation stops.
        If Not ed.GetDataSet(mExDS, sError) Then
            MsgBox(sError)
            Return
        End If
        With dgExcelSource
            For Each dt As DataTable In mExDS.Tables
                ' The header, first-data-row and row-range options are applied to the table before
                ' its columns are read, so the grid reflects those settings.
                mImportProcess.ConfigureTableBasedOnOptions(chkIncludesHeader.Checked, ndHeaderRow.Value, ndFirstDataRow.Value, chkImportSpecific.Checked, ndStartingRow.Value, ndEndingRow.Value, False, 0, dt)
                If dt.Rows.Count > 0 Then
                    For Each col As DataColumn In dt.Columns
                        Dim c As New Column
                        c.DataType = Globals.DataTypes.dtString
                        ' The display name joins the table and column names. For example, table T
                        ' with column Amount shows as "T:Amount", while SystemColName keeps just
                        ' "Amount" for matching.
                        c.DisplayColumnName = dt.TableName & ":" & col.ColumnName
                        c.IsRequired = False
                        c.SystemColName = col.ColumnName
                        c.TableName = dt.TableName
                        c.IsUnique = False
                        Dim dr As New DataGridViewRow
                        ' The row's Tag holds its Column, and ReconcileSourcesAndDests and the
                        ' destination matching read it back from there.
                        dr.Tag = c
                        dr.CreateCells(dgExcelSource, c(imgLocks, True))
                        dgExcelSource.Rows.Add(dr)
                    Next
                End If
                ' Exit For leaves after the first table, so only the first table in mExDS is used,
                ' even when it has no rows.
                Exit For
            Next
        End With
        ' we set the original info = the current way after reconciling the source and dest columns from eval
        ReconcileSourcesAndDests()

        ' The scroll handler is called directly with a First event at position 0, so its handling
        ' runs once after the rows are rebuilt.
        dgExcelSource_Scroll(dgExcelSource, New ScrollEventArgs(ScrollEventType.First, 0))
    End Sub

    Private Sub ReconcileSourcesAndDests()
        mLinkCount = 0
        ' we set the original info = the current way after reconciling the source and dest columns from eval
        If mImportProcess IsNot Nothing Then
            ' go through our destination cols that we have (they represent our new configuration - first we will loop 
            ' how many outbound colums there are.
            For Each c As Column In mImportProcess.DestinationCols
                ' mLinkCount becomes the total number of source links across all destination
                ' columns. For example, destinations with 1 and 2 sources give 3.
                mLinkCount += c.SourceCols.Count
                For Each dgSourceRow As DataGridViewRow In dgExcelSource.Rows
                    ' take indexes of our outbound column dests and synch them to our new source cols
                    Dim col As Column = dgSourceRow.Tag
                    For ii As Integer = 0 To c.SourceCols.Count - 1
                        ' the source col for this iteration is equal to the name or "" in our col
                        If DirectCast(c.SourceCols(ii), Column).SystemColName = col.SystemColName Then
                            ' A saved source entry is swapped for the grid row's Column object
                            ' with the same SystemColName. Later Contains checks then compare
                            ' against the objects actually shown in the grid.
                            c.SourceCols(ii) = col
                        End If
                    Next
                    ' imagine a series of transforms that references the same dest col 
                    For Each trans As Transform In c.DestinationTransforms
                        ' Each transform is pointed back at the destination column that owns it,
                        ' on every pass of the source loop.
                        trans.DestCol = c
                        ' Every transform is bound to the grid row's Column object whose
                        ' SystemColName matches its SourceColName.
                        If trans.SourceColName = col.SystemColName Then
                            'or intializing the source col.
                            trans.SourceCol = col
                        End If
                    Next
                Next
            Next
        End If
        ' go through all the dgsource columns and match up the destcolumns in the destcols collection with the dgdestcols, matching contents by name
        For Each dgSourceRow As DataGridViewRow In dgExcelSource.Rows
            ' This pass walks the destination grid's Column objects rather than
            ' mImportProcess.DestinationCols.
            Dim col As Column = dgSourceRow.Tag
            For Each tgh As DataGridViewRow In dgDestination.Rows
                Dim dest As Column = tgh.Tag
                ' These two checks make each link two-way. A link recorded on either the source or
                ' the destination side is added to the other side, and the Contains guards stop
                ' duplicates.
                If col.DestinationCols.Contains(dest) AndAlso Not dest.SourceCols.Contains(col) Then
                    dest.SourceCols.Add(col)
                End If
                If dest.SourceCols.Contains(col) AndAlso Not col.DestinationCols.Contains(dest) Then
                    col.DestinationCols.Add(dest)
                End If
                'try and find a doubleup of base col
                For Each trans As Transform In dest.DestinationTransforms
                    ' Only transforms still missing a SourceCol are bound here, so a binding made
                    ' earlier is never overwritten.
                    If trans.SourceCol Is Nothing Then
                        If trans.SourceColName = col.SystemColName Then
                            'or intializing the source col.
                            trans.SourceCol = col
                        End If
                    End If
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' The .NET type's full name is mapped to Globals.DataTypes. Any other type, such as
    ''' System.Double or System.Decimal, falls back to dtString.
    ''' </summary>
    Private Function SetDataType(col As DataColumn) As Globals.DataTypes
        Select Case col.DataType.FullName
            Case "System.String"
                Return Globals.DataTypes.dtString
            Case "System.Int32"
                Return Globals.DataTypes.dtInt
            Case "System.Boolean"
                Return Globals.DataTypes.dtBool
            Case "System.DateTime"
                Return Globals.DataTypes.dtDate
            Case Else
                Return Globals.DataTypes.dtString
        End Select
    End Function

#Region "RemapCancel"

    Private Sub cmbImporttype_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbImporttype.SelectedIndexChanged
        ' With no selected item nothing happens. Otherwise the link count is reset before the
        ' destination properties are reloaded for the chosen type.
        If cmbImporttype.SelectedItem IsNot Nothing Then
            mLinkCount = 0
            Dim iton As ImportTypeObject = cmbImporttype.SelectedItem
            Dim ssql As String = ""
            ' The ssql variable carries the error text back from LoadDestinationImportProperties,
            ' and that text is what the message box shows.
            If Not LoadDestinationImportProperties(iton, ssql) Then
                MsgBox(ssql, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, gBrandName)
                Return
            End If
        End If
    End Sub

#End Region

End Class
