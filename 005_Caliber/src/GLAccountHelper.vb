' Answers whether an account in the Accounts table is inactive, caching each answer per helper
' instance so an account is queried once.
Imports CaliberData
Public Class GLAccountHelper

    Private mAccountCache As Dictionary(Of Integer, Boolean)

    Public Sub New()
        mAccountCache = New Dictionary(Of Integer, Boolean)()
    End Sub

    Public Function IsGLAccountInactive(accountId As Integer) As Boolean

        If mAccountCache.ContainsKey(accountId) Then
            Return mAccountCache(accountId)
        End If

        ' Check for account id
        Dim sql As String = "SELECT" & vbTab & "Inactive FROM Accounts WHERE AccountID=" & accountId
        Dim inactive As Boolean
        Dim erMsg As String

        ' Only successful lookups are cached; a failed query returns False and is retried on the
        ' next call.
        If Globals.DT.SelectScalarObject(sql, inactive, "b", erMsg) Then
            mAccountCache.Add(accountId, inactive)
            Return inactive
        Else
            Return False
        End If

    End Function

End Class
