' Loads a stored bank reconciliation report for one account and date range from the database,
' along with its HTML and, if requested, its linked documents. The constructors record the
' account, range and flags. RunReport then calls one of two stored procedures, chosen by the
' outstanding-only flag, and keeps the report id, HTML and date from the returned rows. When
' attachments were requested and an id was found, it also fetches the linked documents into
' mDocuments. HasAttachments and Attachments read that list, so they show documents only after
' RunReport has filled it. RunHTMLReport returns True without querying anything.
Imports CommonClasses
Imports System.Data.OleDb
Imports AlmeVo.BuildParam
Imports xNullFunctions = AlmeVo.xNullFunctions


Public Class BankReconciliationsReport
    Inherits ReportBase
    Dim mAccountID As Integer
    Dim mStartDate As DateTime
    Dim mEndDate As DateTime
    Dim mOutstandingOnly As Boolean = False
    Dim mIncludeAttachments As Boolean = False
    ''' <summary>
    ''' Stays Nothing until RunReport fetches attachments. Each fetch replaces it with a new list.
    ''' </summary>
    Dim mDocuments As ArrayList = Nothing

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "BankReconciliationReport"
        End Get
    End Property

    Public Overrides ReadOnly Property HasAttachments As Boolean
        Get
            ' A list that is Nothing and an empty list both count as having no attachments.
            Return If(mDocuments Is Nothing, False, mDocuments.Count > 0)
        End Get
    End Property


    Public Overrides ReadOnly Property Attachments As ArrayList
        Get
            Return mDocuments
        End Get
    End Property

    ''' <summary>
    ''' This overload never includes attachments and, unlike the other one, does not set ReportID.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal cID As Integer, ByVal AccountID As Integer, ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal bOutstandingOnly As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BankReconciliationReportsFull)
        ReportTitle = "Reconciliation Report"
        mAccountID = AccountID
        ClientID = cID
        mStartDate = StartDate
        mEndDate = EndDate
        mOutstandingOnly = bOutstandingOnly
        mIncludeAttachments = False
    End Sub

    ''' <summary>
    ''' Only this overload can turn on attachment loading.
    ''' </summary>
    Public Sub New(ByVal _cp As CaliberData.ConnectionParameters, ByVal cID As Integer, ByVal AccountID As Integer, ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal bOutstandingOnly As Boolean, ByVal bIncludeAttachments As Boolean)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.BankReconciliationReportsFull)
        ReportTitle = "Reconciliation Report"
        mAccountID = AccountID
        ClientID = cID
        mStartDate = StartDate
        mEndDate = EndDate
        mOutstandingOnly = bOutstandingOnly
        mIncludeAttachments = bIncludeAttachments
        ReportID = 124
    End Sub

    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean

        ' The Finally block logs this timer on every exit, including the Return.
        Dim mt As New MethodTimeEvent("Shared.Report Execution", GetType(BankReconciliationsReport), "RunHTMLReport", Nothing)
        Try

            Return True

        Catch ex As Exception
            mt.Fault(ex)
            Throw
        Finally
            mt.Log()
        End Try
    End Function


    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean

        Dim mt As New MethodTimeEvent("Shared.Report Execution", GetType(BankReconciliationsReport), "RunReport", Nothing)
        Try

            Dim SQL As String
            Dim er As String
            Dim bRV As Boolean
            Dim iReportID As Integer = 0
            Dim dRes As DataSet
            Dim CR As DataRow
            Dim ar As ArrayList
            Dim DR As DataRow
            Dim pa() As OleDbParameter
            Dim D As Document

            mHTML = ""

            ' A zero or negative account id returns False and leaves erMsg unchanged.
            If mAccountID > 0 Then
                dRes = New DataSet
                er = ""
                If mOutstandingOnly Then
                    ' The account and dates go into the EXEC text through the null helpers rather
                    ' than as OleDb parameters.
                    SQL = "EXEC GetLatestReconciliationReportOutstandingOnly " & xNullFunctions.iNull(mAccountID, 1, True) & ", " & xNullFunctions.dNull(mStartDate, 1, True) & ", " & xNullFunctions.dNull(mEndDate, 1, True)
                    bRV = DT.SelectFill(SQL, "R", dRes, er)
                    If bRV = True Then
                        If dRes.Tables("R").Rows.Count > 0 Then
                            ' Each row overwrites the previous values, so the last row wins. With
                            ' three rows, the third row's id, HTML and date remain.
                            For Each CR In dRes.Tables("R").Rows
                                iReportID = xNullFunctions.iNull(CR("ReportID"), 0, True)
                                mHTML = xNullFunctions.sNull(CR("HTML"), 0, True)
                                ReportDate = xNullFunctions.dNull(CR("ReportDate"), 0, True)
                            Next
                        Else
                            ' No matching report gives False with erMsg untouched and mHTML left
                            ' as an empty string.
                            Return False
                        End If
                    Else
                        erMsg = er
                        Return False
                    End If
                Else
                    ' This branch matches the outstanding-only one except for the procedure name,
                    ' so keep the two in step.
                    SQL = "EXEC GetLatestReconciliationReport " & xNullFunctions.iNull(mAccountID, 1, True) & ", " & xNullFunctions.dNull(mStartDate, 1, True) & ", " & xNullFunctions.dNull(mEndDate, 1, True)
                    bRV = DT.SelectFill(SQL, "R", dRes, er)
                    If bRV = True Then
                        If dRes.Tables("R").Rows.Count > 0 Then
                            For Each DR In dRes.Tables("R").Rows
                                iReportID = xNullFunctions.iNull(DR("ReportID"), 0, True)
                                mHTML = xNullFunctions.sNull(DR("HTML"), 0, True)
                                ReportDate = xNullFunctions.dNull(DR("ReportDate"), 0, True)
                            Next
                        Else
                            Return False
                        End If
                    Else
                        erMsg = er
                        Return False
                    End If
                End If

                ' An id of zero skips the document lookup even when attachments were requested.
                ' And evaluates both operands here.
                If mIncludeAttachments = True And iReportID > 0 Then
                    ar = New ArrayList
                    ar.Add(BuildParam(OleDbType.Integer, iReportID, "@ReportID", ParameterDirection.Input, 0))
                    pa = CType(ar.ToArray(GetType(OleDbParameter)), OleDbParameter())
                    ' The "Docs" table is added to the same DataSet that already holds "R". On
                    ' failure, the error is written straight into erMsg.
                    If DT.ExecuteSPFill("[RPT_GetBankRecDocuments]", pa, "Docs", dRes, erMsg) = False Then
                        Return False
                    Else
                        mDocuments = New ArrayList
                        ' Each document row becomes one Document, in the order the procedure
                        ' returns them.
                        For Each CR In dRes.Tables("Docs").Rows
                            D = New Document(CR)
                            mDocuments.Add(D)
                        Next
                    End If
                End If
            Else
                Return False
            End If
            Return True

        Catch ex As Exception
            ' Exceptions are recorded on the timer and then rethrown unchanged, so callers still
            ' see them.
            mt.Fault(ex)
            Throw
        Finally
            mt.Log()
        End Try
    End Function

End Class
