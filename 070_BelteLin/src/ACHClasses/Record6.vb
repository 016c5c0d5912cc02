' Holds the values of one ACH entry-detail record (record type 6) and writes them as one
' fixed-width line of a NACHA file. The properties only store raw values. GenerateRecordString
' pads each value to its column width, builds the line apart from the caller's builder, and
' appends it there only once the whole line is built. It also raises the caller's running line
' count. The trace field combines the stored trace prefix with the sequence number, so both must
' be set before the line is generated.
Imports BelteLin.SharedFunctions

Namespace ACHClasses
Public Class Record6
    Private mTransactionCodeField As String = ""
    Private mReceivingDFIIDField As String = ""
    Private mDFIAccountNumberField As String = ""
    Private mAmountField As String = ""
    Private mAmount As Decimal = CDec(0)
    ''' <summary>
    ''' Fifteen spaces by default, so the identification column keeps its width when no ID is set.
    ''' </summary>
    Private mIndividualIDField As String = "               "
    Private mIndividualNameField As String = ""
    ''' <summary>
    ''' The two-space default is written only for groups other than WEB.
    ''' </summary>
    Private mDiscDataField As String = "  "
    ''' <summary>
    ''' There is no setter, so each line written marks that no addenda record follows.
    ''' </summary>
    Private mAddendaRecordIndicator As String = "0"
    Private mTraceNumberField As String = ""
    Private mSeqNum As Integer = 0
    Public Property TransactionCodeField As String
        Get
            Return mTransactionCodeField
        End Get
        Set(value As String)
            mTransactionCodeField = value
        End Set
    End Property
    Public Property HomeownersBankAccountRoutingNum As String
        Get
            Return mReceivingDFIIDField
        End Get
        Set(value As String)
            mReceivingDFIIDField = value
        End Set
    End Property
    Public Property HomeownersBankAccountNumber As String
        Get
            Return mDFIAccountNumberField
        End Get
        Set(value As String)
            mDFIAccountNumberField = value
        End Set
    End Property
    ''' <summary>
    ''' Stores the decimal for the record line and also builds a ten-digit cents string. For
    ''' example, 12.50D gives "12.50", then "1250", then "0000001250". A whole value such as 7 gives
    ''' "7" plus "00", then "0000000700". The loop only pads, so a result longer than ten digits
    ''' keeps its full length.
    ''' </summary>
    Public WriteOnly Property Amount As Decimal
        Set(value As Decimal)
            mAmount = value
            Dim svalue As String = value.ToString()
            Dim ldstring As String = "0"
            Dim rdstring As String = "00"

            If svalue.Contains(".") Then
                Dim results() As String = svalue.Split(New Char() {"."c})

                If results.Length = 2 Then
                    ldstring = results(0)
                    rdstring = results(1)
                End If
            Else
                ldstring = svalue
            End If
            svalue = ldstring + rdstring

            Do While svalue.Length < 10
                svalue = "0" + svalue
            Loop
            mAmountField = svalue
        End Set
    End Property
    ''' <summary>
    ''' Returns exactly the value last given to Amount; the record line is built from this decimal
    ''' and not from the digit string.
    ''' </summary>
    Public ReadOnly Property DecimalAmount As Decimal
        Get
            Return mAmount
        End Get
    End Property
    Public Property IndividualIDField As String
        Get
            Return mIndividualIDField
        End Get
        Set(value As String)
            mIndividualIDField = value
        End Set
    End Property

    Public Property IndividualNameField As String
        Get
            Return mIndividualNameField
        End Get
        Set(value As String)
            mIndividualNameField = value
        End Set
    End Property

    Public Property TraceNumberFieldLeft As String
        Get
            Return mTraceNumberField
        End Get
        Set(value As String)
            mTraceNumberField = value
        End Set
    End Property

    Public Property SequenceNumber As Integer
        Get
            Return mSeqNum
        End Get
        Set(value As Integer)
            mSeqNum = value
        End Set
    End Property

    ''' <summary>
    ''' Returns False and sets ermsg if any step throws. The line is built in a local builder first,
    ''' so a failure leaves nachaSB and totalLineCount unchanged.
    ''' </summary>
    Public Function GenerateRecordString(ByRef nachaSB As System.Text.StringBuilder, ByRef totalLineCount As Integer, ByVal FileCreationDate As String, ByVal FileCreationTime As String, r5Group As AlmeVo.Enums.ACHRecordGroup, oneTimeEntries As Boolean, ByRef ermsg As String) As Boolean
        Try
            Dim sb As New System.Text.StringBuilder
            ' "6" is the NACHA record type code for an entry-detail record.
            sb.Append("6")
            sb.Append(mTransactionCodeField)
            sb.Append(SharedObjects.Functions.PadValueLeft(mReceivingDFIIDField, 9))
            sb.Append(SharedObjects.Functions.PadValue(mDFIAccountNumberField, 17))
            sb.Append(SharedObjects.Functions.PadValueMoney(mAmount, 10))
            sb.Append(SharedObjects.Functions.PadValue(mIndividualIDField, 15))
            sb.Append(SharedObjects.Functions.PadValue(mIndividualNameField, 22))
            ' For WEB groups this column holds payment-type control data, not the stored
            ' discretionary value.
            If r5Group = AlmeVo.Enums.ACHRecordGroup.WEB Then
                ' "S" marks a single (one-time) entry and "R" marks a recurring one.
                sb.Append(SharedObjects.Functions.PadValue(IIf(oneTimeEntries, "S", "R"), 2)) ' control data
            Else
                sb.Append(SharedObjects.Functions.PadValue(mDiscDataField, 2))
            End If
            sb.Append(mAddendaRecordIndicator)
            ' The sequence number is formatted to width 7 after the stored prefix, and the whole
            ' is fitted to the 15-character trace column.
            sb.Append(SharedObjects.Functions.PadValue(mTraceNumberField & SharedObjects.Functions.PadValueLeft(CStr(mSeqNum), 7), 15))
            totalLineCount += 1
            nachaSB.AppendLine(sb.ToString)
        Catch ex As Exception
            ermsg = ex.Message
            Return False
        End Try
        Return True
    End Function
End Class
End Namespace
