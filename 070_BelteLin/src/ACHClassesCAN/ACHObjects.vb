' Builds the text of a fixed-width ACH payment file into a shared StringBuilder, one line per
' record. Record1 writes the file header line, then hands the same builder and its ByRef counters
' to each Record5 in its list. Each Record5 that has entries writes a batch header, lets every
' Record6 entry write itself, and closes with a batch control line. Counters for lines, batches,
' entries, the routing-number hash and the debit and credit totals pass by reference down this
' chain, so the caller reads the file-level totals once Record1 returns. Any failure sets ermsg
' and returns False up the chain, and the builder keeps whatever lines were already appended.
Imports System.Text
Imports SharedObjects
Imports AlmeVo
Namespace ACHClassesCAN
    ''' <summary>
    ''' Base for record types that write themselves into the shared builder, raising the line count
    ''' by reference and reporting failure through the Boolean result and ermsg.
    ''' </summary>
    Public MustInherit Class Record7
        Public MustOverride Function GenerateRecordString(ByRef nachaSB As StringBuilder, ByRef totalinecount As Integer, ByRef ermsg As String) As Boolean
    End Class
    ''' <summary>
    ''' File header record that owns the file's batches; its GenerateRecordString writes the header
    ''' line and then drives every batch in Record5s in list order.
    ''' </summary>
    Public Class Record1


        ''' <summary>
        ''' Batch list. Every item must be a Record5, because the generation loop casts each item to
        ''' Record5.
        ''' </summary>
        Private mR5s As ArrayList
        Private mr1ImmedDest As String = ""
        Private mr1ImmedOrig As String = ""
        Private mr1FileCreationDateString As String = ""
        Private mr1FileCreationTimeString As String = ""
        ''' <summary>
        ''' These fixed header values are written verbatim: modifier "A", record size "094",
        ''' blocking factor "10" and format code "1".
        ''' </summary>
        Private mr1FileModifierID As String = "A"
        Private mr1RecordSize As String = "094"
        Private mr1BlockingFactorField As String = "10"
        Private mr1FormatCodeField As String = "1"
        Private mr1ImmedDestName As String = ""
        Private mr1ImmedOrigName As String = ""
        Private mr1ReferenceCode As String = ""
        ''' <summary>
        ''' The getter creates an empty list on first read, so callers can add batches without
        ''' assigning the property, and an assigned Nothing is replaced on the next read.
        ''' </summary>
        Public Property Record5s() As ArrayList
            Get
                If mR5s Is Nothing Then
                    mR5s = New ArrayList
                End If
                Return mR5s
            End Get
            Set(ByVal value As ArrayList)
                mR5s = value
            End Set
        End Property
        Public Property R1ImmediateDestinationField() As String
            Get
                Return mr1ImmedDest
            End Get
            Set(ByVal value As String)
                mr1ImmedDest = value
            End Set
        End Property

        Public Property R1ImmediateOriginField() As String
            Get
                Return mr1ImmedOrig
            End Get
            Set(ByVal value As String)
                mr1ImmedOrig = value
            End Set
        End Property
        Public ReadOnly Property R1FileCreationDateString As String
            Get
                Return mr1FileCreationDateString
            End Get
        End Property
        Public ReadOnly Property R1FileCreationTimeString As String
            Get
                Return mr1FileCreationTimeString
            End Get
        End Property

        Public Property R1ImmediateDestionationNameField() As String
            Get
                Return mr1ImmedDestName
            End Get
            Set(ByVal value As String)
                mr1ImmedDestName = value
            End Set
        End Property

        Public Property R1ImmediateOriginNameField() As String
            Get
                Return mr1ImmedOrigName
            End Get
            Set(ByVal value As String)
                mr1ImmedOrigName = value
            End Set
        End Property

        ''' <summary>
        ''' Writes the header line, then every batch in order. FileCreationDate and FileCreationTime
        ''' are appended exactly as given, so the caller must pass them already formatted to their
        ''' field widths; the same date is passed on to each batch. The counters and totals are only
        ''' added to, never reset, so the caller must start them at the intended values. Any
        ''' exception, including an item in Record5s that is not a Record5, is caught and becomes
        ''' ermsg with a False result.
        ''' </summary>
        Public Function GenerateRecordString(ByVal curbank As Common_Objects.Bank, ByRef nachaSB As StringBuilder, ByRef TotalBatchCount As Integer, ByRef totalLineCount As Integer, ByRef TotalRoutingNumber As Long, ByRef FileDebitAmountTotal As Decimal, ByRef FileCreditAmountTotal As Decimal, ByRef TotalEntryCount As Integer, ByRef BatchNum As Integer, FileCreationDate As String, FileCreationTime As String, ByRef ermsg As String) As Boolean
            Try
                Dim s As New StringBuilder()
                s.Append("1")
                s.Append("01")
                ' The destination goes after one space with no padding, so its own length must
                ' already fit the field.
                s.Append(" " & R1ImmediateDestinationField)

                ' An origin of up to 9 characters gets a leading space plus left padding to 9, so
                ' "123456789" becomes " 123456789". Exactly 10 characters are written unchanged,
                ' and anything longer goes to PadValueLeft with width 10.
                If R1ImmediateOriginField.Length <= 9 Then
                    s.Append(" " & SharedObjects.Functions.PadValueLeft(R1ImmediateOriginField, 9))
                ElseIf R1ImmediateOriginField.Length = 10 Then
                    s.Append(R1ImmediateOriginField)
                Else
                    s.Append(SharedObjects.Functions.PadValueLeft(R1ImmediateOriginField, 10))
                End If

                s.Append(FileCreationDate)
                s.Append(FileCreationTime)

                s.Append(mr1FileModifierID)
                s.Append(mr1RecordSize)
                s.Append(mr1BlockingFactorField)
                s.Append(mr1FormatCodeField)
                ' Each name is padded to 23 positions and the reference code to 8; the reference
                ' code has no setter and keeps its initial value.
                s.Append(SharedObjects.Functions.PadValue(mr1ImmedDestName, 23))
                s.Append(SharedObjects.Functions.PadValue(mr1ImmedOrigName, 23))
                s.Append(SharedObjects.Functions.PadValue(mr1ReferenceCode, 8))
                ' The header is counted before the batches so that the caller's line total
                ' includes it.
                totalLineCount += 1
                nachaSB.AppendLine(s.ToString())
                For Each rec As Record5 In Record5s
                    ' A batch counts only when it has entries, matching Record5, which writes
                    ' nothing for an empty batch, so the batch count matches the batches actually
                    ' written.
                    If rec.Record6s.Count > 0 Then
                        TotalBatchCount += 1
                    End If

                    ' A failing batch stops the loop at once, ermsg is left as the batch set it,
                    ' and later batches are not written.
                    If rec.GenerateRecordString(curbank, nachaSB, totalLineCount, BatchNum, TotalRoutingNumber, FileDebitAmountTotal, FileCreditAmountTotal, TotalEntryCount, FileCreationDate, FileCreationTime, ermsg) = False Then Return False
                Next
            Catch nex As Exception
                ermsg = nex.Message
                Return False
            End Try
            Return True
        End Function

    End Class
    ''' <summary>
    ''' One batch: holds the batch header fields and the Record6 entries, and writes the header, the
    ''' entries and the control line as one unit.
    ''' </summary>
    Public Class Record5
        Private mR6s As ArrayList
        Private mr5ServiceClassCodeField As String = ""
        Private mr5CompanyNameField As String = ""
        Private mr5CompanyDiscretionaryDataField As String = ""
        Private mr5CompanyIDField1 As String = ""
        Private mr5StandardEntryClassCodeField As String = ""
        Private mr5CompanyDescriptionField As String = ""
        Private mr5CompanyDescriptiveDateField As String = ""
        Private mr5EffectiveEntryDateField As String = ""
        ''' <summary>
        ''' Defaults to three spaces. The header writes three literal spaces at this position, so a
        ''' value set here is visible only through R5SettlementDateFieldString.
        ''' </summary>
        Private mr5SettlementDateField As String = "   "
        Private mr5OriginatorStatusCodeField As String = "1"
        Private mr5OrginatingDFIIDField As String = ""
        Private mr5BatchNumberField As String = ""
        Private mBankAccountNumber As String = ""
        ''' <summary>
        ''' Passed unchanged to each entry's GenerateRecordString together with OneTimeEntries.
        ''' </summary>
        Private _RecordGroup As Enums.ACHRecordGroup = 0
        Private _OneTimeEntries As Boolean = False
        Public Property Record6s() As ArrayList
            Get
                If mR6s Is Nothing Then
                    mR6s = New ArrayList
                End If
                Return mR6s
            End Get
            Set(ByVal value As ArrayList)
                mR6s = value
            End Set
        End Property
        Public Property R5ServiceClassCodeField() As String
            Get
                Return mr5ServiceClassCodeField
            End Get
            Set(ByVal value As String)
                mr5ServiceClassCodeField = value
            End Set
        End Property
        Public Property R5CompanyNameField() As String
            Get
                Return mr5CompanyNameField
            End Get
            Set(ByVal value As String)
                mr5CompanyNameField = value
            End Set
        End Property
        Public Property R5CompanyDiscretionaryDateField() As String
            Get
                Return mr5CompanyDiscretionaryDataField
            End Get
            Set(ByVal value As String)
                mr5CompanyDiscretionaryDataField = value
            End Set
        End Property
        Public Property R5CompanyIDField1() As String
            Get
                Return mr5CompanyIDField1
            End Get
            Set(ByVal value As String)
                ' Stored with dashes removed, so "12-3456789" becomes "123456789" before it is
                ' padded to 10 in the header and control lines.
                mr5CompanyIDField1 = value
                mr5CompanyIDField1 = mr5CompanyIDField1.Replace("-", "")
            End Set
        End Property
        Public Property R5StandardEntryClassCodeField() As String
            Get
                Return mr5StandardEntryClassCodeField
            End Get
            Set(ByVal value As String)
                mr5StandardEntryClassCodeField = value
            End Set
        End Property
        Public Property R5CompanyDescriptionField() As String
            Get
                Return mr5CompanyDescriptionField
            End Get
            Set(ByVal value As String)
                mr5CompanyDescriptionField = value
            End Set
        End Property
        Public Property R5CompanyDescriptiveDateField() As String
            Get
                Return mr5CompanyDescriptiveDateField
            End Get
            Set(ByVal value As String)
                mr5CompanyDescriptiveDateField = value
            End Set
        End Property
        ''' <summary>
        ''' Write-only: SharedFunctions.ParseDate turns the Date into text in the backing string,
        ''' which is what the header writes and what R5EffectiveEntryDateFieldString returns.
        ''' </summary>
        Public WriteOnly Property R5EffectiveEntryDateField() As Date
            Set(ByVal value As Date)
                SharedFunctions.ParseDate(value, mr5EffectiveEntryDateField, "")
            End Set
        End Property
        Public ReadOnly Property R5EffectiveEntryDateFieldString() As String
            Get
                Return Me.mr5EffectiveEntryDateField
            End Get
        End Property
        Public WriteOnly Property R5SettlementDateField() As Date
            Set(ByVal value As Date)
                SharedFunctions.ParseDate(value, mr5SettlementDateField, "")
            End Set
        End Property
        Public ReadOnly Property R5SettlementDateFieldString() As String
            Get
                Return Me.mr5SettlementDateField
            End Get
        End Property
        Public Property R5OriginatorStatusCodeField() As String
            Get
                Return mr5OriginatorStatusCodeField
            End Get
            Set(ByVal value As String)
                mr5OriginatorStatusCodeField = value
            End Set
        End Property
        Public Property R5OrginatingDFIIDField() As String
            Get
                Return mr5OrginatingDFIIDField
            End Get
            Set(ByVal value As String)
                mr5OrginatingDFIIDField = value
            End Set
        End Property
        Public Property R5BatchNumberField() As String
            Get
                Return mr5BatchNumberField
            End Get
            Set(ByVal value As String)
                mr5BatchNumberField = value
            End Set
        End Property
        Public Property BankAccountNumber() As String
            Get
                Return mBankAccountNumber
            End Get
            Set(ByVal value As String)
                mBankAccountNumber = value
            End Set
        End Property
        Public Property RecordGroup As Enums.ACHRecordGroup
            Get
                Return _RecordGroup
            End Get
            Set(ByVal value As Enums.ACHRecordGroup)
                _RecordGroup = value
            End Set
        End Property
        Public Property OneTimeEntries() As Boolean
            Get
                Return _OneTimeEntries
            End Get
            Set(ByVal value As Boolean)
                _OneTimeEntries = value
            End Set
        End Property
        ''' <summary>
        ''' Writes the batch only when Record6s is non-empty; an empty batch returns True with no
        ''' lines and no counter changes, so it uses no batch number. BatchNum goes into both the
        ''' header and the control line and is then incremented, so consecutive non-empty batches
        ''' are numbered 1, 2, 3 when it starts at 1. The batch totals reach the file totals only
        ''' after every entry succeeds, so a failing entry leaves this batch out of the file totals,
        ''' while TotalEntryCount and totalLineCount keep what was already added.
        ''' </summary>
        Public Function GenerateRecordString(ByVal curbank As Common_Objects.Bank, ByRef nachaSB As StringBuilder, ByRef totalLineCount As Integer, ByRef BatchNum As Integer, ByRef TotalRoutingNumber As Long, ByRef FileDebitAmountTotal As Decimal, ByRef FileCreditAmountTotal As Decimal, ByRef TotalEntryCount As Integer, FileCreationDate As String, FileCreationTime As String, ByRef ermsg As String) As Boolean
            Try
                If Me.Record6s.Count > 0 Then
                    Dim s As New StringBuilder()
                    s.Append("5")
                    s.Append(mr5ServiceClassCodeField)
                    s.Append(SharedObjects.Functions.PadValue(mr5CompanyNameField, 16))
                    s.Append(SharedObjects.Functions.PadValue(mr5CompanyDiscretionaryDataField, 20))
                    s.Append(SharedObjects.Functions.PadValue(mr5CompanyIDField1, 10))
                    ' The service class code and this SEC code are appended as stored, with no
                    ' padding, so their lengths directly shift every later field.
                    s.Append(mr5StandardEntryClassCodeField)
                    s.Append(SharedObjects.Functions.PadValue(mr5CompanyDescriptionField, 10))
                    ' The file creation date fills the position right after the padded company
                    ' description.
                    s.Append(FileCreationDate)
                    s.Append(mr5EffectiveEntryDateField)
                    s.Append("   ")
                    s.Append(mr5OriginatorStatusCodeField)
                    s.Append(SharedObjects.Functions.PadValue(mr5OrginatingDFIIDField, 8))
                    ' The number comes from the ByRef BatchNum, not from R5BatchNumberField, so
                    ' numbering follows the order in which batches are written.
                    s.Append(SharedObjects.Functions.PadValueLeft(CStr(BatchNum), 7))
                    totalLineCount += 1
                    nachaSB.AppendLine(s.ToString())

                    Dim BatchEntryRoutingNumber As Long

                    Dim BatchCreditAmountTotal As Decimal = 0.00
                    Dim BatchDebitAmountTotal As Decimal = 0.00
                    Dim TotalRoutingNumStr As String
                    ' Taken after the header line was counted, so the difference used in the
                    ' control line covers only entry and addenda lines.
                    Dim entryStartLineCount As Integer = totalLineCount
                    For Each r6rec As Record6 In Me.Record6s
                        ' Only routing numbers longer than 7 characters reach the hash. The first
                        ' 8 digits after dashes are removed are added, so "123456789" adds
                        ' 12345678. A parse or Substring failure ends the write with ermsg set
                        ' and False returned.
                        If r6rec.HomeownersBankAccountRoutingNum.Length > 7 Then
                            Try
                                BatchEntryRoutingNumber += Long.Parse(r6rec.HomeownersBankAccountRoutingNum.Replace("-", "").Substring(0, 8))
                            Catch ex As Exception
                                ermsg = ex.Message
                                Return False
                            End Try
                        End If

                        ' Codes "27" and "37" are summed as debits and every other code, including
                        ' an empty one, as a credit. For example, 100.00 under code 27 and 40.00
                        ' under code 22 give debits of 100.00 and credits of 40.00.
                        If r6rec.TransactionCodeField = "27" Or r6rec.TransactionCodeField = "37" Then
                            BatchDebitAmountTotal += r6rec.DecimalAmount
                        Else
                            BatchCreditAmountTotal += r6rec.DecimalAmount
                        End If
                        ' The entry is counted before its record is generated, so a failing entry
                        ' is already included when False is returned. Its addenda are counted after.
                        TotalEntryCount += 1
                        If Not r6rec.GenerateRecordString(curbank, nachaSB, totalLineCount, FileCreationDate, FileCreationTime, RecordGroup, Me.OneTimeEntries, ermsg) Then
                            Return False
                        End If
                        TotalEntryCount += r6rec.Record7s.Count
                    Next
                    ' The file hash gets the full batch sum; only the value written in this
                    ' batch's control line is cut to 10 digits below.
                    TotalRoutingNumber += BatchEntryRoutingNumber
                    FileDebitAmountTotal += BatchDebitAmountTotal
                    FileCreditAmountTotal += BatchCreditAmountTotal
                    'Now the closing record
                    TotalRoutingNumStr = BatchEntryRoutingNumber
                    ' When the sum has more than 10 digits, only the rightmost 10 are kept:
                    ' 12345678901 becomes "2345678901" and is parsed back to 2345678901.
                    If TotalRoutingNumStr.Length > 10 Then
                        TotalRoutingNumStr = TotalRoutingNumStr.Substring(TotalRoutingNumStr.Length - 10, 10)
                        BatchEntryRoutingNumber = Long.Parse(TotalRoutingNumStr)
                    End If
                    Dim s2 As New StringBuilder()
                    s2.Append("8")
                    s2.Append(mr5ServiceClassCodeField)
                    ' The entry/addenda count is the number of entry and addenda lines written
                    ' above.
                    s2.Append(SharedObjects.Functions.PadValueLeft(CStr(totalLineCount - entryStartLineCount), 6))
                    s2.Append(SharedObjects.Functions.PadValueLeft(BatchEntryRoutingNumber, 10))

                    s2.Append(SharedObjects.Functions.PadValueMoney(BatchDebitAmountTotal, 12))
                    s2.Append(SharedObjects.Functions.PadValueMoney(BatchCreditAmountTotal, 12))
                    s2.Append(SharedObjects.Functions.PadValue(mr5CompanyIDField1, 10))
                    ' Nineteen and then six blank positions separate the company ID from the
                    ' originating DFI ID.
                    s2.Append(SharedObjects.Functions.PadValue("", 19))
                    s2.Append(SharedObjects.Functions.PadValue("", 6))
                    s2.Append(SharedObjects.Functions.PadValue(mr5OrginatingDFIIDField, 8))
                    s2.Append(SharedObjects.Functions.PadValueLeft(CStr(BatchNum), 7))
                    nachaSB.AppendLine(s2.ToString())
                    ' The control line is counted after it is appended, and BatchNum advances only
                    ' here, so a batch that fails earlier does not use up a number.
                    totalLineCount += 1
                    BatchNum += 1
                End If
            Catch nex As Exception
                ermsg = nex.Message
                Return False
            End Try
            Return True
        End Function

    End Class
End Namespace
