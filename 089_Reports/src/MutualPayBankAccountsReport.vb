' Produces the VendorPay bank accounts report. The constructor stores the client and bank ID
' filters and the inactive and training flags. RunReport passes them to the
' RPT_MutualPayBankAccounts procedure, which fills a BankAccounts table in mDS, and then calls
' RunHTMLReport, which renders that table through DataTableReport into mHTML. RunHTMLReport reads
' mDS, so it depends on RunReport having filled it first. Failures come back as False with the
' message in erMsg, and MethodTimeLogger records entry, elapsed time and faults.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports LoggingService
Imports SharedObjects

Public Class MutualPayBankAccountsReport
    Inherits ReportBase

    Dim mURD As UserReportDefinition = Nothing
    Dim mDS As DataSet
    Dim mClientIDS As List(Of Integer) = New List(Of Integer)
    Dim mBankIDS As List(Of Integer) = New List(Of Integer)
    Dim cp As CaliberData.ConnectionParameters
    Dim mShowInactiveClients As Boolean = False
    Dim mShowTrainingClients As Boolean = False

    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal sReportName As String, ByVal lClientIDS As List(Of Integer), ByVal lBankIDS As List(Of Integer), showInactiveClients As Boolean, showTrainingClients As Boolean)
        MyBase.New(_cp, ReportTypes.MUTUALPAYBANKACCOUNTSREPORT)
        cp = _cp
        MyBase.ReportTitle = sReportName

        ' An empty filter becomes a single 0 entry, so the table handed to the procedure always
        ' has at least one row. A non-empty list is kept as the caller's own List object rather
        ' than a copy, so later changes made by the caller show up here.
        If lClientIDS.Count = 0 Then
            mClientIDS.Add(0)
        Else
            mClientIDS = lClientIDS
        End If

        If lBankIDS.Count = 0 Then
            mBankIDS.Add(0)
        Else
            mBankIDS = lBankIDS
        End If

        ' This assignment comes after the one from sReportName, so this fixed text is the title
        ' handed to DataTableReport.
        MyBase.ReportTitle = "Sample Bank VendorPay Bank Accounts Report"
        mShowInactiveClients = showInactiveClients
        mShowTrainingClients = showTrainingClients
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "MutualPayBankAccountsReport"
        End Get
    End Property

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(MutualPayBankAccountsReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                mDS = New DataSet
                ' Each ID list goes in as a table input keyed by its procedure parameter name; for
                ' example, clients {3, 9} become two rows under @ClientIDs.
                Dim inlineTables As New Dictionary(Of String, DataTable) From {
                {"@ClientIDs", BuildIdIdListDatatable(mClientIDS)},
                {"@BankIDs", BuildIdIdListDatatable(mBankIDS)}}

                Dim lParams = New ArrayList From {
                    BuildParam(OleDb.OleDbType.Integer, mShowInactiveClients, "@InactiveClients", ParameterDirection.Input, 0),
                    BuildParam(OleDb.OleDbType.Integer, mShowTrainingClients, "@TrainingClients", ParameterDirection.Input, 0)
                }
                Dim prmAry() As OleDb.OleDbParameter = CType(lParams.ToArray(GetType(OleDb.OleDbParameter)), OleDb.OleDbParameter())

                ' The result set is stored under the name BankAccounts, which is the table
                ' RunHTMLReport looks up.
                If Not DT.ExecuteSPFillWithTableInputs(inlineTables, prmAry, "[RPT_MutualPayBankAccounts]", "BankAccounts", mDS, erMsg) Then Return False

                If Not RunHTMLReport(erMsg) Then Return False
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
            Return True
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(MutualPayBankAccountsReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(MutualPayBankAccountsReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(MutualPayBankAccountsReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' When no user report definition is set, the BankAccounts table is rendered as a plain
            ' table report; otherwise the method returns False and builds no HTML. If mDS was
            ' never filled, the table lookup throws, and the catch turns that into False with the
            ' message.
            If mURD Is Nothing Then
                Try
                    Dim dtr As New DataTableReport(cp, mDS.Tables("BankAccounts"), MyBase.ReportTitle, "")
                    If Not dtr.RunHTMLReport(erMsg) Then Return False
                    mHTML = dtr.ReportHTML()

                Catch ex As Exception
                    erMsg = ex.Message
                    Return False
                End Try
                Return True
            End If
            Return False
        Catch ex As Exception
            MethodTimeLogger.Fault(GetType(MutualPayBankAccountsReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(MutualPayBankAccountsReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
