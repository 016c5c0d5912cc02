' Loads a client's reporting GL accounts into lists supplied by the caller, optionally keeping
' only accounts whose type ID is 3, and can also collect their IDs in a separate ArrayList.
Imports System
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports CommonCLasses.DateFunctions
Imports AlmeVo

Public Class RptUtil

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The lists are cleared only after the query succeeds, so on failure they keep their old
    ''' contents. arAccounts must not be Nothing, while arAccountIDS may be.
    ''' </summary>
    Public Function LoadGLAccounts(ByVal iClientID As Integer, ByVal banksOnly As Boolean, ByRef arAccountIDS As ArrayList, ByRef arAccounts As List(Of GLAccount), ByRef erMsg As String) As Boolean
        Dim sSQL As String = ""

        sSQL = "EXEC LoadAllReportingGLAccounts " & xNullFunctions.iNull(iClientID, 1)
        Dim ds As New DataSet
        If Not Globals.DT.SelectFill(sSQL, "GL", ds, erMsg) Then Return False

        arAccounts.Clear()
        If arAccountIDS IsNot Nothing Then arAccountIDS.Clear()

        Dim Act As GLAccount
        For Each dr As DataRow In ds.Tables("GL").Rows 'select the appropriate set of accounts for the banks only flag and account type
            Dim OK As Boolean = True
            ' With banksOnly False every row is kept; with it True only AccountTypeID 3 rows are
            ' kept.
            If xNullFunctions.iNull(dr("AccountTypeID")) <> 3 And banksOnly Then OK = False
            If OK Then
                Act = New GLAccount
                Act.AccountID = xNullFunctions.iNull((dr("AccountID")))
                Act.AccountNumber = xNullFunctions.sNull(dr("AccountNumber"))
                Act.AccountName = xNullFunctions.sNull(dr("AccountName"))
                Act.Inactive = xNullFunctions.bNull(dr("Inactive"))
                arAccounts.Add(Act)
                ' IDs are added in the same order as the accounts, so both lists line up by index.
                If arAccountIDS IsNot Nothing Then arAccountIDS.Add(Act.AccountID)
            End If
        Next
        Return True
    End Function

End Class
