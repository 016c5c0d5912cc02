' Links the import definition's destination columns to the runtime source columns and exposes the
' import's tables. ReconcileSourcesAndDests matches columns by SystemColName, makes each
' source/destination link two-way, and fills in transforms whose source column is still unset.
' LogRowAsError copies a failed row, with its message, into mDTErrors, which ErrorTable returns.
' Both private methods log their elapsed time in a Finally block, so timing is recorded even when
' they throw.
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic.FileIO
Imports System.Windows.Forms
Imports System.Reflection
Imports CommonObjects
Imports CaliberData
Imports DataCore
Imports LoggingService

Partial Public Class Import


    Public Delegate Sub SBTextChangedEventHandler(ByVal strText As String)
    Public Delegate Sub StepPBEventHandler()

    Private Sub ReconcileSourcesAndDests()
        Dim methodTimeLogger As Stopwatch
        methodTimeLogger = Stopwatch.StartNew()
        Try
            'Set up links between columns
            Dim desCol As Column
            ' First pass: each entry in a destination's SourceCols is replaced by the arSourceCols
            ' object with the same SystemColName, so later steps work on shared instances.
            For Each desCol In mImportDef.DestinationCols
                For Each sourceCol As Column In arSourceCols
                    For i As Integer = 0 To desCol.SourceCols.Count - 1
                        If CType(desCol.SourceCols.Item(i), Column).SystemColName = sourceCol.SystemColName Then
                            desCol.SourceCols.Item(i) = sourceCol
                        End If
                    Next
                    ' Every transform gets DestCol set to its destination, but SourceCol is only
                    ' filled while still Nothing, so the first match is kept.
                    For Each trn As Transform In desCol.DestinationTransforms
                        'This loop is for when we dont know the source column until runtime
                        'and we create a destination directly and do not actually know which source column it is until runtime
                        trn.DestCol = desCol
                        If trn.SourceCol Is Nothing AndAlso trn.SourceColName = sourceCol.SystemColName Then
                            trn.SourceCol = sourceCol
                        End If
                    Next
                Next
            Next
            'we have two loops here to cast a nice wide net, this loop was not catching everything
            For Each sourceCol As Column In arSourceCols
                ' Second pass makes the links symmetric: if either side lists the other, the
                ' missing reverse entry is added, and the Contains checks prevent duplicates.
                For Each desCol In mImportDef.DestinationCols
                    '' convert the Dest/Source cols and Vice/Versa
                    If sourceCol.DestinationCols.Contains(desCol) AndAlso desCol.SourceCols.Contains(sourceCol) = False Then
                        desCol.SourceCols.Add(sourceCol)
                    End If
                    If desCol.SourceCols.Contains(sourceCol) AndAlso sourceCol.DestinationCols.Contains(desCol) = False Then
                        sourceCol.DestinationCols.Add(desCol)
                    End If
                    For Each trn As Transform In desCol.DestinationTransforms

                        If trn.SourceCol Is Nothing AndAlso trn.SourceColName = sourceCol.SystemColName Then
                            trn.SourceCol = sourceCol
                        End If
                    Next
                Next
            Next
        Finally
            methodTimeLogger.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimeLogger.ElapsedMilliseconds, "AR.Data Import")
        End Try

    End Sub
    Public Property ImportFileLocation() As String
        Get
            ' The location is stored on the definition as ExcelPath, so mImportDef must be
            ' assigned before this property is used.
            Return mImportDef.ExcelPath
        End Get
        Set(ByVal value As String)
            mImportDef.ExcelPath = value
        End Set
    End Property
    Public ReadOnly Property FilledImportDataTable() As DataTable
        Get
            Return CType(mLockBoxDT, DataTable)
        End Get
    End Property
    Public Property ImportProc() As ImportDefinition
        Get
            Return mImportDef
        End Get
        Set(ByVal value As ImportDefinition)
            mImportDef = value
        End Set
    End Property
    Private Sub LogRowAsError(ByVal dr As DataRow, ByVal SQL As String, ByVal erMsg As String)
        Dim methodTimeLogger As Stopwatch
        methodTimeLogger = Stopwatch.StartNew()
        Try

            ' The error table is replaced by an empty clone of the row's schema unless the column
            ' counts match, or it is that schema plus ErrorMsg. For example, a 5-column row keeps
            ' a 6-column table that has ErrorMsg, but a 4-column table is replaced and its earlier
            ' error rows are lost.
            If dr.Table.Columns.Count <> mDTErrors.Columns.Count AndAlso Not (mDTErrors.Columns.Contains("ErrorMsg") And mDTErrors.Columns.Count = dr.Table.Columns.Count + 1) Then
                mDTErrors = dr.Table.Clone
            End If
            ' A new row is added from dr's values, so dr stays in its own table. ErrorMsg is
            ' created after the first add and then set on the newest row.
            mDTErrors.Rows.Add(dr.ItemArray)
            If Not mDTErrors.Columns.Contains("ErrorMsg") Then
                mDTErrors.Columns.Add("ErrorMsg")
            End If

            mDTErrors.Rows(mDTErrors.Rows.Count - 1)("ErrorMsg") = erMsg
        Finally
            methodTimeLogger.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), methodTimeLogger.ElapsedMilliseconds, "AR.Data Import")
        End Try

    End Sub
    Public ReadOnly Property DTResults() As DataTable
        Get
            Return mDTInput
        End Get
    End Property
    Public ReadOnly Property ErrorTable() As DataTable
        Get
            ' An empty table is created on first access, so callers never receive Nothing.
            If mDTErrors Is Nothing Then mDTErrors = New DataTable
            Return mDTErrors
        End Get
    End Property
End Class
