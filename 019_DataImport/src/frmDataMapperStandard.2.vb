' Sets up a mapper form. Each constructor ends in Construct, which loads the import definitions
' and import types for the chosen base import type and fills the import type combo. Browse picks a
' file. Evaluate reads that file through ExcelData into mExDS, applies the header and row-range
' options, and lists the columns of the first non-empty table as source grid rows, each row's Tag
' holding its Column. ReconcileSourcesAndDests then ties those Column objects to the destination
' columns and transforms of mImportProcess and to the destination grid rows. Each evaluation
' replaces mExDS and the source rows, so links are rebuilt against new Column objects.
Option Explicit On 
Imports System.io
Imports Common_Objects
Imports Common_Classes
Imports AlmeVo


Partial Public Class frmDataMapperStandard
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Gives the image list to every source Column when its grid cells are created; Construct seeds
    ''' it with one solid magenta 32 by 32 bitmap.
    ''' </summary>
    Private WithEvents imgLocks As System.Windows.Forms.ImageList

    Private mRectWid As Integer = 6
    Private mRectHt As Integer = 16
    Private mCenterX As Integer = 0
    Private mCenterIncrement As Integer = 0
    ''' <summary>
    ''' Total of SourceCols counts over the destination columns, recomputed by
    ''' ReconcileSourcesAndDests and reset to zero at the start of each evaluation.
    ''' </summary>
    Private mLinkCount As Integer = 0
    Private mHighlightPen As New Pen(Color.Blue, 2)
    Private mSelCenterX As Integer = 0
    ''' <summary>
    ''' Filled by Construct with one ImportDefinition per non-deleted definition of the base import
    ''' type, carrying only its name and ID.
    ''' </summary>
    Private mArImportDefinitions As New ArrayList
    Private mClientID As Integer = 0
    Private mGroupID As Integer = 0
    Private mbForceSelect As Boolean = True
    Private mBaseImportType As Globals.ImportTypes = Globals.ImportTypes.StandardData
    Private mOwnerLotImportHasBeenRun As Boolean = False
    Public ReadOnly Property OwnerLotImportHasBeenRun() As Boolean
        Get
            Return mOwnerLotImportHasBeenRun
        End Get
    End Property
    ''' <summary>
    ''' Stays 0 unless the constructor taking iCurrIMportDefID is used.
    ''' </summary>
    Private mCurrentImportDefinitionID As Integer = 0

    ''' <summary>
    ''' The two-argument constructor runs first, so Construct has already queried the database
    ''' before the client and group IDs are stored.
    ''' </summary>
    Public Sub New(ByRef dc As DataCore.Core, ByVal BaseIT As Globals.ImportTypes, ByVal iClientID As Integer, ByVal iGroupID As Integer)
        Me.New(dc, BaseIT)
        mClientID = iClientID
        mGroupID = iGroupID
    End Sub


    ''' <summary>
    ''' mClientID is set before InitializeComponent and Construct run, whereas the client/group
    ''' constructor sets it only afterwards.
    ''' </summary>
    Public Sub New(ByRef dc As DataCore.Core, ByVal BaseIT As Globals.ImportTypes, ByVal iClientID As Integer, ByVal PCImport As Boolean, ByVal x As Integer) 'creates this object without client secific stuff.
        Mybase.New()
        mClientID = iClientID
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        Me.Construct(dc, BaseIT)
    End Sub
    Public Sub New(ByRef dc As DataCore.Core, ByVal BaseIT As Globals.ImportTypes)
        MyBase.New()
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        Me.Construct(dc, BaseIT)
    End Sub
    ''' <summary>
    ''' Each query drops rows whose IsDeleted is not 0 or NULL and matches ImportTypeEnum against
    ''' the base type's integer value; a failed query shows the error and returns, skipping
    ''' everything after it, including the combo fill.
    ''' </summary>
    Private Sub Construct(ByRef dc As DataCore.Core, ByVal BaseIT As Globals.ImportTypes)
        mBaseImportType = BaseIT
        Dim sSql As String = ""



        ' Any failure creating or adding the placeholder image is swallowed so the queries below
        ' still run.
        Try

            Dim bm As New Bitmap(32, 32)
            Dim g As Graphics = Graphics.FromImage(bm)
            g.FillRectangle(Brushes.Magenta, 0, 0, bm.Width, bm.Height)
            g.Dispose()
            imgLocks.Images.Add(bm)
        Catch ex As Exception
        End Try

        Dim sError As String = ""

        Dim dtDefs As New DataTable

        sSql = "SELECT ImportDefinitionID, DefinitionName FROM ImportDefinitions " & _
                          "WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1)
        If Not Globals.DT.SelectFillTable(sSql, dtDefs, sError, "ImportDefinitions") Then
            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        For Each rw As DataRow In dtDefs.rows
            Dim impDef As New ImportDefinition
            impDef.ImportDefinitionName = xNullFunctions.sNull(rw("DefinitionName"))
            impDef.ImportDefinitionID = xNullFunctions.iNull(rw("ImportDefinitionID"))
            mArImportDefinitions.Add(impDef)
        Next

        sSql = "SELECT ImportTypeID, ImportTypeName, TableName, " & _
                          "IdentityField, ImportTypeEnum FROM ImportTypes " & _
                          "WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1)

        'Memorize the import types
        If Not Globals.DT.SelectFillTable(sSql, mDTType, sError, "ImportTypes") Then
            MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If

        If mDTType.Rows.Count = 0 Then
            sSql = "SELECT ImportTypeID, ImportTypeName, TableName, " & _
                          "IdentityField, ImportTypeEnum FROM ImportTypes " & _
                          "WHERE (IsDeleted = 0 OR IsDeleted IS NULL) AND ImportTypeEnum = " & xNullFunctions.iNull(mBaseImportType, 1)

            'Memorize the import types
            If Not Globals.DT.SelectFillTable(sSql, mDTType, sError, "ImportTypes") Then
                MsgBox(sError, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
            End If
        End If


        ' An empty filter returns every row, ordered by ImportTypeName, so the combo lists types
        ' alphabetically; each item carries the type's table name, identity field and enum value.
        For Each r As DataRow In mDTType.Select("", "ImportTypeName")
            Dim ito As New ImportTypeObject( _
                        xNullFunctions.sNull(r("ImportTypeName")), _
                        xNullFunctions.iNull(r("ImportTypeID")), _
                        xNullFunctions.sNull(r("TableName")), _
                        xNullFunctions.sNull(r("IdentityField")), _
                        xNullFunctions.iNull(r("ImportTypeEnum")) _
                        )
            cmbImporttype.Items.Add(ito)

        Next
    End Sub

    Public Sub New(ByRef dc As DataCore.Core, ByVal BaseIT As Globals.ImportTypes, ByVal iCurrIMportDefID As Integer)
        Me.New(dc, BaseIT)
        mCurrentImportDefinitionID = iCurrIMportDefID
    End Sub

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ofd.Filter = "Excel Workbook (*.xlsx)|*.xlsx|Excel 97-2003 Workbook (*.xls)|*.xls|Comma Delimited File (*.csv)|*.csv|Text File (*.txt)|*.txt|All Files *|*.*"
        Dim dr As DialogResult = ofd.ShowDialog

        ' Cancelling keeps whatever path is already in the text box.
        If dr = DialogResult.OK Then
            txtExcelPath.Text = ofd.FileName
        End If
    End Sub

    Private Sub btnEvaluate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEvaluate.Click

        ' Reset before validation, so a blank path or a failed read leaves the count at zero.
        mLinkCount = 0

        If txtExcelPath.Text.Trim = "" Then
            MsgBox("You have not entered a path to a file to evaluate.", MsgBoxStyle.Information, gBrandName)
            Return
        End If

        Dim xf As New ExcelData(txtExcelPath.Text.Trim)

        Dim sErr As String = ""
        ' The old rows and data set are discarded before reading, so a failed read leaves the
        ' source grid empty.
        dgExcelSource.Rows.Clear()
        mExDS = New DataSet

        xf.FirstRowIsHeader = chkIncludesHeader.Checked

        ' A read failure is reported and evaluation stops.
        If Not xf.GetDataSet(mExDS, sErr) Then
            MsgBox(sErr, MsgBoxStyle.OkOnly, Nothing)
            Return
        End If

        With Me.dgExcelSource


            ' Every table up to and including the first one with rows is passed to
            ' ConfigureTableBasedOnOptions with the header, first data row and start/end row
            ' settings; the loop exits after listing that table, so later tables are neither
            ' configured nor shown.
            For Each tbl As DataTable In mExDS.Tables
                mImportProcess.ConfigureTableBasedOnOptions(chkIncludesHeader.Checked, _
                                                                        CInt(ndHeaderRow.Value), _
                                                                        CInt(ndFirstDataRow.Value), _
                                                                        chkImportSpecific.Checked, _
                                                                        CInt(ndStartingRow.Value), _
                                                                        CInt(ndEndingRow.Value), _
                                                                        False, _
                                                                        0, _
                                                                        tbl)
                'before adding the first table to the datagrid, format it

                If tbl.Rows.Count > 0 Then
                    ' Each data column becomes one grid row holding a string-typed, optional,
                    ' non-unique Column whose SystemColName is the raw column name.
                    For Each col As DataColumn In tbl.Columns

                        Dim pdcolNew As New Column
                        pdcolNew.DataType = Globals.DataTypes.dtString


                        ' Tables whose trimmed name starts with sheet, in any case, show the bare
                        ' column name; any other table adds a prefix, so table Owners with column
                        ' Name shows Owners:Name.
                        If tbl.TableName.Trim.ToLower.StartsWith("sheet") Then
                            pdcolNew.DisplayColumnName = col.ColumnName
                        Else
                            pdcolNew.DisplayColumnName = tbl.TableName & ":" & col.ColumnName
                        End If
                        pdcolNew.IsRequired = False
                        pdcolNew.SystemColName = col.ColumnName
                        pdcolNew.TableName = tbl.TableName
                        pdcolNew.IsUnique = False
                        Dim dgr As New DataGridViewRow
                        ' ReconcileSourcesAndDests casts every row Tag back to Column, so a row
                        ' added without one would fail there.
                        dgr.Tag = pdcolNew
                        dgr.CreateCells(Me.dgExcelSource, pdcolNew(imgLocks, True))
                        .Rows.Add(dgr)

                    Next

                    Exit For
                End If
            Next

        End With

        ReconcileSourcesAndDests()
        ' The scroll handler is called directly with a First event at offset 0 once rows and links
        ' are rebuilt.
        dgExcelSource_Scroll(Me.dgExcelSource, New ScrollEventArgs(ScrollEventType.First, 0))

    End Sub

    Private Sub ReconcileSourcesAndDests()
        mLinkCount = 0
        If mImportProcess IsNot Nothing Then


            ' Added before entries are rebound and before the two-sided pass below, so links that
            ' pass adds from the source side are not counted.
            For Each dcolDest As Column In mImportProcess.DestinationCols
                mLinkCount += dcolDest.SourceCols.Count
                For Each dgr As DataGridViewRow In Me.dgExcelSource.Rows
                    Dim dcolSource As Column = DirectCast(dgr.Tag, Column)
                    For i As Integer = 0 To dcolDest.SourceCols.Count - 1
                        ' A matching entry is swapped for the grid row's own Column object, so the
                        ' Contains checks in the second pass and the grid refer to the same
                        ' objects.
                        If DirectCast(dcolDest.SourceCols(i), Column).SystemColName = dcolSource.SystemColName Then
                            dcolDest.SourceCols(i) = dcolSource
                        End If
                    Next
                    For Each tran As Transform In dcolDest.DestinationTransforms
                        ' Every transform of this destination is pointed back at it, whether or
                        ' not its source matches this grid row.
                        tran.DestCol = dcolDest
                        ' Every transform is bound to the grid row's Column object whose
                        ' SystemColName matches its SourceColName.
                        If tran.SourceColName = dcolSource.SystemColName Then
                            tran.SourceCol = dcolSource
                        End If
                    Next

                Next
            Next
        End If

        ' Runs even when there is no import process. For every source and destination row pair, a
        ' link recorded on only one side is added to the other; if source A lists destination X
        ' but X.SourceCols lacks A, A is appended. A transform still lacking a source is bound by
        ' name.
        For Each dgr As DataGridViewRow In Me.dgExcelSource.Rows
            Dim dcolSource As Column = DirectCast(dgr.Tag, Column)
            For Each dgrDest As DataGridViewRow In Me.dgDestination.Rows
                Dim dcolDest As Column = DirectCast(dgrDest.Tag, Column)
                If dcolSource.DestinationCols.Contains(dcolDest) AndAlso Not dcolDest.SourceCols.Contains(dcolSource) Then
                    dcolDest.SourceCols.Add(dcolSource)
                End If
                If dcolDest.SourceCols.Contains(dcolSource) AndAlso Not dcolSource.DestinationCols.Contains(dcolDest) Then
                    dcolSource.DestinationCols.Add(dcolDest)
                End If
                For Each tran As Transform In dcolDest.DestinationTransforms
                    If tran.SourceCol Is Nothing AndAlso tran.SourceColName = dcolSource.SystemColName Then
                        tran.SourceCol = dcolSource
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Picks the type by full name; only String, Int32, Boolean and DateTime are told apart, so a
    ''' Double or Int64 column falls back to dtString.
    ''' </summary>
    Private Function SetDataType(ByVal col As DataColumn) As Globals.DataTypes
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
End Class
