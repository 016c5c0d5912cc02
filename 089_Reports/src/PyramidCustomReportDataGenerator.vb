' Builds a DataSet for the two Pyramid rent roll report types by running stored procedures, then
' adds a table that holds the total square footage of each billing record. GenerateDataset chooses
' its branch from the report type given to the constructor. It fills mDS and returns False, with
' erMsg set by the data layer, as soon as any query fails. The Dataset property exposes the
' result. RunReport and RunHTMLReport just log timing and return True.
Imports CommonClasses
Imports CaliberData
Imports AlmeVo
Imports AlmeVo.Enums

Imports SharedObjects
Imports LoggingService
Imports LoggingService.FaultLogger
Imports LoggingService.MethodTimeLogger

''' <summary>
''' Generate Custom Dataset for Calculations etc. based on Report Type.
''' </summary>
Public Class PyramidCustomReportDataGenerator
    Inherits ReportBase


    ''' <summary>
    ''' Replaced with a new DataSet on every GenerateDataset call, and Nothing before the first
    ''' call.
    ''' </summary>
    Private mDS As DataSet
    Private mPostingStart As DateTime
    Private mPostingEnd As DateTime
    ''' <summary>
    ''' The constructor overwrites this with its rt argument, so the initializer applies only until
    ''' construction finishes.
    ''' </summary>
    Private mReportID As ReportTypes = ReportTypes.PyramidCustomReportRentRoll 'Testing Pyramid Cust Rent.
    Private mAsOfDate As DateTime
    Private mURD As UserReportDefinition


    Public Sub New(ByVal _cp As ConnectionParameters, ByVal iClientID As Integer, ByVal sReportName As String, ByVal sClientName As String, ByVal dAsOfDate As DateTime, ByVal rt As ReportTypes)
        MyBase.New(_cp, rt)


        mReportID = rt
        Me.ClientID = iClientID
        Me.ReportTitle = sReportName
        Me.ClientName = sClientName
        mAsOfDate = dAsOfDate
    End Sub

    Public Overrides ReadOnly Property ReportName As String
        Get
            Return "PyramidReportGen"
        End Get
    End Property

    ''' <summary>
    ''' Returns True with an empty DataSet when the report type matches neither branch.
    ''' </summary>
    Function GenerateDataset(ByRef erMsg As String) As Boolean
        mDS = New DataSet
        Dim sql As String = ""
        ' Gives midnight on the first day of the as-of month; an as-of day of 17 becomes day 1 of
        ' the same month and year.
        Dim dAsOfMonth As DateTime = New Date(mAsOfDate.Year, mAsOfDate.Month, 1, 0, 0, 0)
        Dim newRow As DataRow

        If Me.mReportID = ReportTypes.PyramidCustomReportRentRoll Then
            ' Drops the time of day, so the procedure receives a midnight date whatever time the
            ' caller passed.
            mAsOfDate = New DateTime(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 0, 0, 0)
            sql = "EXEC [PyramidLoadRentRollReportData] " & xNullFunctions.iNull(Me.ClientID, 0, True) & ", " & xNullFunctions.dNull(mAsOfDate, 1, True) & "," & xNullFunctions.dNull(dAsOfMonth, 1, True)
            ' The loop below reads Tables(0) as units and Tables(1) as rates keyed by ItemID, so
            ' this fill must leave at least two tables in mDS.
            If Not Globals.DT.SelectFillDataset(sql, "data", mDS, erMsg) Then
                Return False
            End If
            ' Added after the loaded tables, so indices 0 and 1 still point at the procedure
            ' results.
            Dim dtSQ As DataTable = New DataTable("BillingRecordSquareFoot")


            dtSQ.Columns.Add("ClientID", GetType(Integer))
            dtSQ.Columns.Add("BRID", GetType(Integer))
            dtSQ.Columns.Add("TotalSQFT", GetType(Integer))
            mDS.Tables.Add(dtSQ)

            For Each dr As DataRow In mDS.Tables(0).Rows
                Dim schRates() As DataRow = mDS.Tables(1).Select("ItemID = " & xNullFunctions.iNull(dr("UnitID"), 0, True))
                For Each srdr As DataRow In schRates

                    Dim type As Integer = xNullFunctions.iNull(srdr("CalcType"), 0, True)
                    Dim BRID As Integer = xNullFunctions.iNull(srdr("BillingRecordID"), 0, True)
                    ' Only rates with CalcType -2 need the billing record's total square footage.
                    If type = -2 Then
                        Dim excField() As System.Data.DataRow = dtSQ.Select("BRID = " & xNullFunctions.iNull(BRID, 1, True))
                        ' Each BRID is queried once; if two units have rates on BRID 5, there is
                        ' one EXEC and one row.
                        If excField.Length = 0 Then
                            sql = "EXEC GetTotalSQFootage " & xNullFunctions.iNull(Me.ClientID, 1, True) & ", " & xNullFunctions.iNull(BRID, 1, True)
                            Dim DSQ As Integer = 0
                            If Not Globals.DT.SelectScalarInteger(sql, DSQ, erMsg) Then
                                ' Returns on failure and leaves mDS partly built, with whatever
                                ' rows were added so far.
                                Return False
                            End If
                            newRow = dtSQ.NewRow
                            newRow("ClientID") = Me.ClientID
                            newRow("BRID") = BRID
                            newRow("TotalSQFT") = DSQ
                            dtSQ.Rows.Add(newRow)
                        End If
                    End If
                Next

            Next

        ElseIf Me.mReportID = ReportTypes.PyramidCustomReportRentRollDetailReport Then
            mAsOfDate = New DateTime(mAsOfDate.Year, mAsOfDate.Month, mAsOfDate.Day, 0, 0, 0)
            sql = "EXEC [PyramidLoadRentRollDetailReportData] " & xNullFunctions.iNull(Me.ClientID, 0, True) & ", " & xNullFunctions.dNull(mAsOfDate, 1, True) & "," & xNullFunctions.dNull(dAsOfMonth, 1, True)
            If Not Globals.DT.SelectFillDataset(sql, "data", mDS, erMsg) Then
                Return False
            End If

            ' Adds the detail rows under the name "det". The rate lookup below still uses
            ' Tables(1), so it depends on the order in which these two fills add their tables.
            sql = "EXEC [PyramidGetRentRollReportDetails] " & xNullFunctions.iNull(Me.ClientID, 1, True)
            If Not Globals.DT.SelectFillDataset(sql, "det", mDS, erMsg) Then
                Return False
            End If

            Dim dtSQ As DataTable = New DataTable("BillingRecordSquareFoot")


            dtSQ.Columns.Add("ClientID", GetType(Integer))
            dtSQ.Columns.Add("BRID", GetType(Integer))
            dtSQ.Columns.Add("TotalSQFT", GetType(Integer))
            mDS.Tables.Add(dtSQ)


            For Each dr As DataRow In mDS.Tables(0).Rows
                ' Resets each unit's RecAmount before its rates are looked at; 0.0F is a Single
                ' zero stored into the column.
                dr("RecAmount") = 0.0F

                Dim schRates() As DataRow = mDS.Tables(1).Select("ItemID = " & xNullFunctions.iNull(dr("UnitID"), 0, True))
                For Each srdr As DataRow In schRates

                    Dim type As Integer = xNullFunctions.iNull(srdr("CalcType"), 0, True)
                    Dim BRID As Integer = xNullFunctions.iNull(srdr("BillingRecordID"), 0, True)
                    ' Same square-footage caching as the rent roll branch, one query per distinct
                    ' BRID.
                    If type = -2 Then
                        Dim excField() As System.Data.DataRow = dtSQ.Select("BRID = " & xNullFunctions.iNull(BRID, 1, True))
                        If excField.Length = 0 Then
                            sql = "EXEC GetTotalSQFootage " & xNullFunctions.iNull(Me.ClientID, 1, True) & ", " & xNullFunctions.iNull(BRID, 1, True)
                            Dim DSQ As Integer = 0
                            If Not Globals.DT.SelectScalarInteger(sql, DSQ, erMsg) Then
                                Return False
                            End If
                            newRow = dtSQ.NewRow
                            newRow("ClientID") = Me.ClientID
                            newRow("BRID") = BRID
                            newRow("TotalSQFT") = DSQ
                            dtSQ.Rows.Add(newRow)
                        End If
                    End If
                Next

            Next


        End If




        Return True
    End Function

    ''' <summary>
    ''' Holds the DataSet from the last GenerateDataset call, so read it only after that call
    ''' returns True.
    ''' </summary>
    Public ReadOnly Property Dataset() As DataSet
        Get
            Return mDS
        End Get
    End Property

    ''' <summary>
    ''' Logs entry, times the call and reports faults, but the Try block does no report work and
    ''' returns True.
    ''' </summary>
    Overrides Function RunReport(ByRef erMsg As String) As Boolean

        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Report Execution", True)

        Dim stpwatch As Stopwatch = Stopwatch.StartNew

        Try


            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            ' Rethrows after logging, so callers still see the original exception.
            Throw
        Finally
            ' Runs even when an exception is thrown, so the elapsed time is logged on success and
            ' failure.
            stpwatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpwatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try


    End Function
    ''' <summary>
    ''' Follows the same logging and timing pattern as RunReport and also returns True without
    ''' producing output.
    ''' </summary>
    Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean


        MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "Shared.Report Execution", True)

        Dim stpwatch As Stopwatch = Stopwatch.StartNew

        Try

            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            stpwatch.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, stpwatch.ElapsedMilliseconds, "Shared.Report Execution")
        End Try

    End Function

End Class
