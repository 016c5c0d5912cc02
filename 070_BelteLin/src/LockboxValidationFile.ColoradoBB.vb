Partial Public Class LockboxValidationFile

    ''' <summary>
    ''' Colorado Business Bank takes the plain comma-separated validation line of the Union Bank
    ''' layout: one line per default transaction account of each distinct client account.
    ''' </summary>
    Private Function OutputLockboxFileColoradoBBStyle(ByVal outputPath As String, ByRef dsValidations As DataSet, ByRef dsTransAccounts As DataSet, ByVal bRemoveTAcctExtension As Boolean, ByVal bIncludePrior As Boolean, ByVal bIncludeCurrent As Boolean, ByVal bIncludeAccount2 As Boolean, ByVal cnString As String, ByVal wsURLstr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByRef erMsg As String) As Boolean
        Return OutputLockboxFileUnionBankStyle(outputPath, dsValidations, dsTransAccounts, bRemoveTAcctExtension, bIncludePrior, bIncludeCurrent, bIncludeAccount2, cnString, wsURLstr, cnType, erMsg)
    End Function

End Class
