''' <summary>
''' One intraday transaction. The FIELD_n comments tie each property to its numbered source field.
''' TransactionDate stays text, so any parsing is up to the caller. Only TransactionCode,
''' TransactionSource and TransactionAmount are numeric; every other field, including CheckNumber,
''' is kept as a string.
''' </summary>
Public Class IntraDayTransactionRecord
    ' FIELD_1
    Public Property CheckNumber As String

    ' FIELD_2
    Public Property TransactionCode As Integer

    ' FIELD_3 TransDate
    Public Property TransactionDate As String

    ' FIELD_4
    Public Property TransactionCodeDescription As String

    ' FIELD_5
    Public Property TimeDepositID As String

    ' FIELD_6
    Public Property PayeeName As String

    ' FIELD_7
    Public Property IndividualID As String

    ' FIELD_8 (e.g. BILL Pay)
    Public Property CompanyID As String

    ' FIELD_9 OrigStatC
    Public Property OriginatorStatusCode As String

    ' FIELD_10 SECC
    Public Property StandardEntryClassCode As String

    ' FIELD_11
    Public Property ImageCode As String

    ' FIELD_12 BPDisbT
    Public Property DisbursementType As String

    ' FIELD_13 TransT
    Public Property TransactionType As String

    ' FIELD_14 TransSource
    Public Property TransactionSource As Decimal

    ' FIELD_15 HSAaccTC
    Public Property HealthSavingsAccountCode As String

    ' FIELD_16 HSAaccTD
    Public Property HealthSavingsAccountDescription As String

    ' FIELD_17 TransC
    Public Property TransactionControl As String

    ' FIELD_18 AddInfo1
    Public Property AdditionalInfo1 As String

    ' FIELD_19 AddInfo2
    Public Property AdditionalInfo2 As String

    ' FIELD_20 AddInfo3
    Public Property AdditionalInfo3 As String

    ' FIELD_21 AddInfo4
    Public Property AdditionalInfo4 As String

    ' FIELD_22 AddInfo5
    Public Property AdditionalInfo5 As String

    ' FIELD_23 AddInfo6
    Public Property AdditionalInfo6 As String

    ' FIELD_24 TransA
    Public Property TransactionAmount As Decimal
End Class
