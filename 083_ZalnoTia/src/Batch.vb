''' <summary>
''' Holds one batch's identifiers, date, counts and success flags, together with its lockbox
''' document records and the records that failed. Two counts are derived from LockboxRecords each
''' time they are read rather than stored. They therefore follow whatever the list holds at that
''' moment, including after the whole list is replaced.
''' </summary>
Public Class Batch
    Private mAttributeDataCount As Integer
    Private mLockboxCheckCount As Integer
    ''' <summary>
    ''' Both lists start empty, so counting and adding work before any assignment.
    ''' </summary>
    Private mLockboxRecords As List(Of LockboxDocumentTransaction) = New List(Of LockboxDocumentTransaction)
    Private mFailedLockboxRecords As List(Of LockboxDocumentTransaction) = New List(Of LockboxDocumentTransaction)

    Public Property BatchID As Integer
    Public Property BankBatchID As Integer
    Public Property BatchDate As Date
    Public Property BankID As Integer
    Public Property Success As Boolean

    Public Property AttributeDataCount As Integer
        Get
            ' Refreshed from the list on every read: three records give 3, whatever value was
            ' assigned before.
            mAttributeDataCount = mLockboxRecords.Count
            Return mAttributeDataCount
        End Get
        Set(value As Integer)
            mAttributeDataCount = value
        End Set
    End Property

    Public Property TransactionCount As Integer

    Public Property LockboxCheckCount As Integer
        Get
            Dim count As Integer = 0
            For Each record As LockboxDocumentTransaction In mLockboxRecords
                ' Case-insensitive match: types "Check", "deposit" and "CHECK" give a count of 2.
                If record.DocumentType.ToLower = "check" Then
                    count += 1
                End If
            Next
            Return count
        End Get
        Set(value As Integer)
            mLockboxCheckCount = value
        End Set
    End Property

    Public Property CheckCount As Integer
    Public Property PaymentCount As Integer
    Public Property StatementCount As Integer
    Public Property LockboxSuccess As Boolean
    Public Property TransactionSuccess As Boolean
    Public Property StatementAlertSent As Boolean
    Public Property Source As Integer

    ''' <summary>
    ''' Returns the live list, so callers' additions show up in the derived counts.
    ''' </summary>
    Public Property LockboxRecords As List(Of LockboxDocumentTransaction)
        Get
            Return mLockboxRecords
        End Get
        Set(value As List(Of LockboxDocumentTransaction))
            mLockboxRecords = value
        End Set
    End Property

    Public Property FailedLockboxRecords As List(Of LockboxDocumentTransaction)
        Get
            Return mFailedLockboxRecords
        End Get
        Set(value As List(Of LockboxDocumentTransaction))
            mFailedLockboxRecords = value
        End Set
    End Property
End Class
