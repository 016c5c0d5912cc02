''' <summary>
''' Delinquency score data held by the transaction account ledger (frmTransactionAccount.mScoreData).
''' No file reads or fills any member of it yet.
''' </summary>
Public Class DelinqScore_Data
End Class
