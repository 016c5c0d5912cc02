' Produces the VendorPay vendors report. RunReport runs the parameterless RPT_MutualPayVendors
' procedure into a Vendors table in mDS and then calls RunHTMLReport, which renders that table
' with DataTableReport and keeps the markup in mHTML. RunHTMLReport depends on mDS already being
' filled, so RunReport is the entry point. Errors come back as False with the exception message in
' erMsg, while MethodTimeLogger records entry, elapsed time and faults.
Imports CaliberData
Imports CommonClasses
Imports AlmeVo.BuildParam
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports LoggingService
Imports SharedObjects

Public Class MutualPayVendorsReport
    Inherits ReportBase
    Dim mURD As UserReportDefinition = Nothing
    Dim mDS As DataSet
    Dim cp As CaliberData.ConnectionParameters

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "MutualPayVendorsReport"
        End Get
    End Property
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal sReportName As String)
        MyBase.New(_cp, ReportTypes.MUTUALPAYBANKACCOUNTSREPORT)
        cp = _cp
        MyBase.ReportTitle = sReportName
        ' This assignment comes after the one from sReportName, so this fixed text is the title
        ' DataTableReport receives.
        MyBase.ReportTitle = "Sample Bank VendorPay Vendors Report"
    End Sub

    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(MutualPayVendorsReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                mDS = New DataSet

                ' A failed fill leaves its message in erMsg and stops before any HTML is built.
                If Not DT.ExecuteSPFill("[RPT_MutualPayVendors]", "Vendors", mDS, erMsg) Then Return False
                If Not RunHTMLReport(erMsg) Then Return False

                Return True

            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try
        Catch ex As Exception
            ' Only exceptions thrown outside the inner Try reach this point. They are logged as
            ' faults and rethrown rather than turned into False.
            MethodTimeLogger.Fault(GetType(MutualPayVendorsReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(MutualPayVendorsReport).GetMethod("RunReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(GetType(MutualPayVendorsReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), "Shared.Report Execution", True)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' With no user report definition, the Vendors table is rendered directly. Otherwise
            ' the method returns False and leaves mHTML as it was.
            If mURD Is Nothing Then
                Try
                    Dim dtr As New DataTableReport(cp, mDS.Tables("Vendors"), MyBase.ReportTitle, "")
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
            MethodTimeLogger.Fault(GetType(MutualPayVendorsReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), ex)
            Throw
        Finally
            sw.Stop()
            MethodTimeLogger.Log(GetType(MutualPayVendorsReport).GetMethod("RunHTMLReport", New Type() {GetType(String).MakeByRefType()}), sw.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
