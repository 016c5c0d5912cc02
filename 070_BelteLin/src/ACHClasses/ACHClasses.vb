' Builds the text of a fixed-width ACH (NACHA) file as a tree: a Record1 file header owns a list
' of Record5 batches, and each batch owns a list of entry records. Record1.GenerateRecordString
' writes the header line into a shared StringBuilder, then asks each batch to write itself. Each
' batch writes its 5 header, its entry lines and a closing 8 control line. Running totals (line,
' batch and entry counts, routing hash, debit and credit sums, batch number) are passed ByRef down
' the whole chain, so the caller holds file-wide figures when the call returns. Any failure sets
' ermsg and returns False, and every level passes that straight up, so writing stops at the first
' bad record.
Imports AlmeVo.Enums
Imports SharedObjects

Namespace ACHClasses
    ''' <summary>
    ''' File header record. Its fields are written in a fixed order, and Record5s holds the batches
    ''' that follow it in the output, in list order.
    ''' </summary>
    Public Class Record1
        ''' <summary>
        ''' Batches in output order. The list is created lazily by the Record5s property, so this
        ''' field stays Nothing until the property is first read.
        ''' </summary>
        Private mR5s As ArrayList
        Private mr1ImmedDest As String = ""
        Private mr1ImmedOrig As String = ""
        Private mr1FileCreationDateString As String = ""
        Private mr1FileCreationTimeString As String = ""
        ''' <summary>
        ''' Fixed header values written as-is: modifier A, record size 094, blocking factor 10 and
        ''' format code 1. Only the modifier has a setter; the other three can't be changed from
        ''' outside.
        ''' </summary>
        Private mr1FileModifierID As String = "A"
        Private mr1RecordSize As String = "094"
        Private mr1BlockingFactorField As String = "10"
        Private mr1FormatCodeField As String = "1"
        Private mr1ImmedDestName As String = ""
        Private mr1ImmedOrigName As String = ""
        Private mr1ReferenceCode As String = ""

        ''' <summary>
        ''' The getter creates an empty list on first access, so the For Each in
        ''' GenerateRecordString never meets Nothing. Assigning Nothing just yields a fresh empty
        ''' list on the next read.
        ''' </summary>
        Public Property Record5s() As ArrayList
            Get
                If mR5s Is Nothing Then
                    mR5s = New ArrayList
                End If
                Return mR5s
            End Get
            Set(ByVal Value As ArrayList)
                mR5s = Value
            End Set
        End Property

#Region " Properties "


        Public Property R1ImmediateDestinationField1() As String
            Get
                Return (mr1ImmedDest)
            End Get
            Set(ByVal Value As String)
                mr1ImmedDest = Value
            End Set
        End Property

        Public Property R1ImmediateOriginField1() As String
            Get
                Return (mr1ImmedOrig)
            End Get
            Set(ByVal Value As String)
                mr1ImmedOrig = Value
            End Set
        End Property

        Public ReadOnly Property R1FileCreationDateString() As String
            Get
                Return (mr1FileCreationDateString)
            End Get
        End Property

        Public ReadOnly Property R1FileCreationTimeString() As String
            Get
                Return (mr1FileCreationTimeString)
            End Get
        End Property

        Public Property R1ImmediateDestionationNameField1() As String
            Get
                Return (mr1ImmedDestName)
            End Get
            Set(ByVal Value As String)
                mr1ImmedDestName = Value
            End Set
        End Property

        Public Property R1ImmediateOriginNameField1() As String
            Get
                Return (mr1ImmedOrigName)
            End Get
            Set(ByVal Value As String)
                mr1ImmedOrigName = Value
            End Set
        End Property
        ''' <summary>
        ''' Written last in the header, padded to 8 characters.
        ''' </summary>
        Public Property ReferenceCode() As String
            Get
                Return mr1ReferenceCode
            End Get
            Set(value As String)
                mr1ReferenceCode = value
            End Set
        End Property

#End Region


        Public Property FileModifier() As String
            Get
                Return mr1FileModifierID
            End Get
            Set(ByVal Value As String)
                mr1FileModifierID = Value
            End Set
        End Property


        'Functions that's purpose is to create the string to be written into the file
        Public Function GenerateRecordString(ByRef nachaSB As System.Text.StringBuilder, ByRef TotalBatchCount As Integer, ByRef totalLineCount As Integer, ByRef TotalRoutingNumber As Long, _
                                             ByRef FileDebitAmountTotal As Decimal, ByRef FileCreditAmountTotal As Decimal, ByRef TotalEntryCount As Integer, ByRef BatchNum As Integer, _
                                             ByVal FileCreationDate As String, ByVal FileCreationTime As String, ByRef ermsg As String) As Boolean

            ' Writes one header line, then every batch beneath it. The ByRef totals are only ever
            ' added to, never reset, so the caller sets their starting values: zero for the sums
            ' and counts, and the first batch number for BatchNum. Returns False with ermsg set if
            ' any batch fails or an exception is raised.
            Try
                Dim stringValue As New System.Text.StringBuilder
                ' Record type 1 and priority code 01 come first, then a space before the
                ' destination. This gives a 10-character slot when the destination has 9
                ' characters.
                stringValue.Append("1")
                stringValue.Append("01")
                stringValue.Append(" " & R1ImmediateDestinationField1)
                ' The origin fills a 10-character slot. Up to 9 characters get a leading space
                ' plus PadValueLeft to 9, e.g. 123456789 becomes " 123456789". Exactly 10
                ' characters go in unchanged, and longer values are handed to PadValueLeft with
                ' width 10.
                If R1ImmediateOriginField1.Length <= 9 Then
                    stringValue.Append(" " & Functions.PadValueLeft(R1ImmediateOriginField1, 9))
                Else
                    If R1ImmediateOriginField1.Length = 10 Then
                        stringValue.Append(R1ImmediateOriginField1)
                    Else
                        stringValue.Append(Functions.PadValueLeft(R1ImmediateOriginField1, 10))
                    End If
                End If
                ' Date and time are written exactly as the caller formatted them. With a
                ' 9-character destination, a 6-character date and a 4-character time, the field
                ' widths add up to 94, matching mr1RecordSize.
                stringValue.Append(FileCreationDate)
                stringValue.Append(FileCreationTime)
                stringValue.Append(mr1FileModifierID)
                stringValue.Append(mr1RecordSize)
                stringValue.Append(mr1BlockingFactorField)
                stringValue.Append(mr1FormatCodeField)
                ' Both names are padded to 23 and the reference code to 8, which closes the header
                ' line.
                stringValue.Append(Functions.PadValue(mr1ImmedDestName, 23))
                stringValue.Append(Functions.PadValue(mr1ImmedOrigName, 23))
                stringValue.Append(Functions.PadValue(mr1ReferenceCode, 8))
                ' Every line appended anywhere in this tree increments totalLineCount once. The
                ' counter therefore ends equal to the number of lines this call wrote, plus
                ' whatever the caller started it at.
                totalLineCount += 1
                nachaSB.AppendLine(stringValue.ToString)
                ' Only batches with at least one entry count toward TotalBatchCount. This matches
                ' Record5.GenerateRecordString, which writes nothing for an empty batch. The first
                ' batch that returns False aborts the whole file, leaving partial text already
                ' appended to nachaSB.
                For Each vritem As Record5 In Record5s
                    If vritem.Record6s.Count > 0 Then TotalBatchCount += 1
                    If vritem.GenerateRecordString(nachaSB, totalLineCount, BatchNum, TotalRoutingNumber, FileDebitAmountTotal, FileCreditAmountTotal, TotalEntryCount, FileCreationDate, FileCreationTime, ermsg) = False Then Return False
                Next
            Catch ex As Exception
                ' Any exception is reported through ermsg instead of being thrown, including an
                ' InvalidCastException when an ArrayList item is not a Record5.
                ermsg = ex.Message
                Return False
            End Try
            Return True
        End Function
    End Class


    ''' <summary>
    ''' One batch: its header fields, the entry records it owns in Record6s, and two settings
    ''' (RecordGroup, OneTimeEntries) that each entry needs when it is written.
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
        ''' Defaults: three spaces for the settlement date and 1 for the originator status code.
        ''' </summary>
        Private mr5SettlementDateField As String = "   "
        Private mr5OriginatorStatusCodeField As String = "1"
        Private mr5OrginatingDFIIDField As String = ""
        Private mr5BatchNumberField As String = ""
        Private mBankAccountNumber As String = ""
        ''' <summary>
        ''' RecordGroup and OneTimeEntries are not written in the batch lines themselves. They are
        ''' passed to every entry's GenerateRecordString.
        ''' </summary>
        Private _RecordGroup As ACHRecordGroup = ACHRecordGroup.Undefined
        Private _OneTimeEntries As Boolean = False

        ''' <summary>
        ''' Lazily created, like Record1.Record5s. The Count checks in GenerateRecordString rely on
        ''' this getter never returning Nothing.
        ''' </summary>
        Public Property Record6s() As ArrayList
            Get
                If mR6s Is Nothing Then
                    mR6s = New ArrayList
                End If
                Return mR6s
            End Get
            Set(ByVal Value As ArrayList)
                mR6s = Value
            End Set
        End Property

#Region " Properties "


        Public Property R5ServiceClassCodeField() As String
            Get
                Return (mr5ServiceClassCodeField)
            End Get
            Set(ByVal Value As String)
                mr5ServiceClassCodeField = Value
            End Set
        End Property

        Public Property R5CompanyNameField() As String
            Get
                Return (mr5CompanyNameField)
            End Get
            Set(ByVal Value As String)
                mr5CompanyNameField = Value
            End Set
        End Property

        Public Property R5CompanyDiscretionaryDateField() As String
            Get
                Return (mr5CompanyDiscretionaryDataField)
            End Get
            Set(ByVal Value As String)
                mr5CompanyDiscretionaryDataField = Value
            End Set
        End Property

        Public Property R5CompanyIDField1() As String
            Get
                Return (mr5CompanyIDField1)
            End Get
            Set(ByVal Value As String)
                ' Hyphens are stripped on set, e.g. 12-3456789 is stored as 123456789. Setting
                ' Nothing throws, because Replace is called on it. The stripped value is what both
                ' the header and the control line write.
                mr5CompanyIDField1 = Value
                mr5CompanyIDField1 = mr5CompanyIDField1.Replace("-", "")
            End Set
        End Property

        Public Property R5StandardEntryClassCodeField() As String
            Get
                Return (mr5StandardEntryClassCodeField)
            End Get
            Set(ByVal Value As String)
                mr5StandardEntryClassCodeField = Value
            End Set
        End Property

        Public Property R5CompanyDescriptionField() As String
            Get
                Return (mr5CompanyDescriptionField)
            End Get
            Set(ByVal Value As String)
                mr5CompanyDescriptionField = Value
            End Set
        End Property

        Public Property R5CompanyDescriptiveDateField() As String
            Get
                Return (mr5CompanyDescriptiveDateField)
            End Get
            Set(ByVal Value As String)
                mr5CompanyDescriptiveDateField = Value
            End Set
        End Property

        ''' <summary>
        ''' Only a DateTime can be set. SharedFunctions.ParseDate is handed the backing string to
        ''' fill, and the batch header writes whatever that string holds, unpadded; it is empty by
        ''' default.
        ''' </summary>
        Public WriteOnly Property R5EffectiveEntryDateField() As DateTime
            Set(ByVal Value As DateTime)
                SharedFunctions.ParseDate(Value, mr5EffectiveEntryDateField, "")
            End Set
        End Property
        Public ReadOnly Property R5EffectiveEntryDateFieldString() As String
            Get
                Return mr5EffectiveEntryDateField
            End Get
        End Property

        ''' <summary>
        ''' Same pattern as the effective date, with three spaces as the default string.
        ''' </summary>
        Public WriteOnly Property R5SettlementDateField() As DateTime
            Set(ByVal Value As DateTime)
                SharedFunctions.ParseDate(Value, mr5SettlementDateField, "")
            End Set
        End Property
        Public ReadOnly Property R5SettlementDateFieldString() As String
            Get
                Return mr5SettlementDateField
            End Get
        End Property

        Public Property R5OriginatorStatusCodeField() As String
            Get
                Return (mr5OriginatorStatusCodeField)
            End Get
            Set(ByVal Value As String)
                mr5OriginatorStatusCodeField = Value
            End Set
        End Property

        Public Property R5OrginatingDFIIDField() As String
            Get
                Return (mr5OrginatingDFIIDField)
            End Get
            Set(ByVal Value As String)
                mr5OrginatingDFIIDField = Value
            End Set
        End Property

        Public Property R5BatchNumberField() As String
            Get
                Return (mr5BatchNumberField)
            End Get
            Set(ByVal Value As String)
                mr5BatchNumberField = Value
            End Set
        End Property
        Public Property BankAccountNumber As String
            Get
                Return mBankAccountNumber
            End Get
            Set(value As String)
                mBankAccountNumber = value
            End Set
        End Property
        Public Property RecordGroup As ACHRecordGroup
            Get
                Return _RecordGroup
            End Get
            Set(value As ACHRecordGroup)
                _RecordGroup = value
            End Set
        End Property
        Public Property OneTimeEntries As Boolean
            Get
                Return _OneTimeEntries
            End Get
            Set(value As Boolean)
                _OneTimeEntries = value
            End Set
        End Property
#End Region

        Public Function GenerateRecordString(ByRef nachaSB As System.Text.StringBuilder, ByRef totalLineCount As Integer, ByRef BatchNum As Integer, ByRef TotalRoutingNumber As Long, _
                                            ByRef FileDebitAmountTotal As Decimal, ByRef FileCreditAmountTotal As Decimal, ByRef TotalEntryCount As Integer, ByVal FileCreationDate As String, ByVal FileCreationTime As String, _
                                            ByRef ermsg As String) As Boolean

            ' Writes a batch as a 5 header, every entry line with its addenda, and an 8 control
            ' line, then advances BatchNum by one. The file totals are updated only after all
            ' entries have been written.
            Try
                Dim stringValue As New System.Text.StringBuilder
                ' An empty batch is skipped entirely. BatchNum and all totals stay unchanged, so
                ' the next non-empty batch takes this number.
                If (Record6s.Count > 0) Then
                    'Generate Record Type Code
                    stringValue.Append("5")
                    'Service Class Code "200 Mixed debits and credits"
                    stringValue.Append(mr5ServiceClassCodeField)
                    'Company Name
                    stringValue.Append(Functions.PadValue(mr5CompanyNameField, 16))
                    'Company Discretionary Data
                    stringValue.Append(Functions.PadValue(mr5CompanyDiscretionaryDataField, 20))
                    'Company ID Number
                    stringValue.Append(Functions.PadValue(mr5CompanyIDField1, 10))
                    'Standard Entery Class Code
                    stringValue.Append(mr5StandardEntryClassCodeField)
                    'Company Description
                    stringValue.Append(Functions.PadValue(mr5CompanyDescriptionField, 10))
                    'Company Descriptive Date
                    'Effective Entry Date YYMMDD
                    stringValue.Append(FileCreationDate)
                    ' The file creation date fills the company descriptive date slot, and the
                    ' effective entry date follows. With 6-character dates and a 3-character
                    ' service class and SEC code, the header adds up to 94 characters.
                    stringValue.Append(mr5EffectiveEntryDateField)
                    'Settlement Date
                    stringValue.Append("   ")
                    'Originator Status Code "Always 1 for ARC"
                    stringValue.Append(mr5OriginatorStatusCodeField)
                    'Originating  DFI Identification "first 8 digits of routing number"
                    stringValue.Append(Functions.PadValue(mr5OrginatingDFIIDField, 8))
                    'Batch Number
                    stringValue.Append(Functions.PadValueLeft(BatchNum, 7))
                    ' The header and the control line print the same BatchNum, because it is
                    ' incremented only after the control line is written.
                    totalLineCount += 1
                    Dim sLastLine As Integer = stringValue.Length
                    nachaSB.AppendLine(stringValue.ToString)

                    'Batch Conbrol Fields
                    'Service Class Code "200 Mixed debits and credits Same value as field 2"
                    'Entery Addenda Count =  number of 6 records under this 5 record
                    'Entry Hash = Sum of all of the RDFI numbers in the 6 records
                    '           if more than 10 digits, take only right-most 10
                    'Total Debits = Sum of all Amounts in 6 records where transaction code = '27' or '37'
                    'Total Credits = Sum of al Amounts in 6 records where transaction code = '22' or '32'
                    'Compnay ID = Same number as field # 4
                    'Message Authentication Code = Blank
                    Dim batchDebitTotal As Decimal = 0
                    Dim batchCreditTotal As Decimal = 0
                    ' This batch's entry hash: the sum of the first 8 characters of each routing
                    ' number, each parsed as a Long.
                    Dim TotalBatchRoutingNumber As Long = 0
                    Dim r6 As Record6
                    'Process each 6 record
                    For Each r6 In Record6s
                        ' Routing numbers of 7 characters or fewer are left out of the hash
                        ' without error; e.g. 123456789 contributes 12345678. A non-numeric prefix
                        ' stops the batch with a message naming the entry's IndividualIDField and
                        ' IndividualNameField.
                        If r6.HomeownersBankAccountRoutingNum.Length > 7 Then
                            Try
                                TotalBatchRoutingNumber += Long.Parse(r6.HomeownersBankAccountRoutingNum.Substring(0, 8))
                            Catch ex As Exception
                                ermsg = "There is an improperly formatted routing number in the system for Unit Account #" & r6.IndividualIDField & ", " & r6.IndividualNameField
                                Return False
                            End Try
                        End If
                        ' Codes 27 and 37 count as debits. Every other transaction code, not just
                        ' 22 and 32, is added to the credit total.
                        If r6.TransactionCodeField = "27" Or r6.TransactionCodeField = "37" Then
                            batchDebitTotal += r6.DecimalAmount

                        Else
                            batchCreditTotal = batchCreditTotal + r6.DecimalAmount
                        End If
                        ' Counts entry records only, not addenda. It is incremented before the
                        ' entry is written, so it also includes an entry whose writing then fails.
                        TotalEntryCount = TotalEntryCount + 1
                        ' Each entry writes its own line, and any addenda, straight into nachaSB.
                        ' Entries therefore appear between this header and the control line, in
                        ' list order.
                        If r6.GenerateRecordString(nachaSB, totalLineCount, FileCreationDate, FileCreationTime, RecordGroup, OneTimeEntries, ermsg) = False Then Return False

                    Next r6

                    '****************************************************

                    TotalRoutingNumber += TotalBatchRoutingNumber
                    Dim lTotalRtNumLen As Integer = TotalRoutingNumber.ToString.Length
                    ' Batch debit and credit totals roll into the file totals only here. A failure
                    ' inside the loop returns before this point, leaving the file sums untouched
                    ' for this batch.
                    FileDebitAmountTotal += batchDebitTotal
                    FileCreditAmountTotal += batchCreditTotal

                    Dim sTotRouteNumbr As String = CStr(TotalBatchRoutingNumber)
                    ' Keep only the rightmost 10 digits for the control line, e.g. a sum of
                    ' 12345678901 becomes 2345678901. The file-wide TotalRoutingNumber has already
                    ' received the full, untruncated sum.
                    If sTotRouteNumbr.Length > 10 Then
                        sTotRouteNumbr = sTotRouteNumbr.Substring(sTotRouteNumbr.Length - 10, 10)
                        TotalBatchRoutingNumber = Long.Parse(sTotRouteNumbr)
                    End If

                    '****************************************************

                    Dim stringValue2 As New System.Text.StringBuilder
                    ' The control line repeats the header's service class, company ID, originating
                    ' DFI and batch number. Its widths, 1+3+6+10+12+12+10+19+6+8+7, add up to 94.
                    ' The count field uses Record6s.Count, so addenda lines are not included in
                    ' it.
                    stringValue2.Append("8")
                    stringValue2.Append(mr5ServiceClassCodeField)
                    'Entery Addenda Count
                    stringValue2.Append(Functions.PadValueLeft(Record6s.Count, 6))
                    'Entry Hash Total
                    stringValue2.Append(Functions.PadValueLeft(TotalBatchRoutingNumber, 10))
                    'Total Debit Entry
                    stringValue2.Append(Functions.PadValueMoney(batchDebitTotal, 12))
                    'Total Credit Entery
                    stringValue2.Append(Functions.PadValueMoney(batchCreditTotal, 12))
                    'Company ID Number "Field 4"
                    stringValue2.Append(Functions.PadValue(mr5CompanyIDField1, 10))
                    'Message Authentication code = Blank
                    stringValue2.Append(Functions.PadValue("", 19))
                    'reserved
                    stringValue2.Append(Functions.PadValue("", 6))
                    'Originating  DFI Identification "first 8 digits of routing number"
                    stringValue2.Append(Functions.PadValue(mr5OrginatingDFIIDField, 8))
                    'Batch Number
                    stringValue2.Append(Functions.PadValueLeft(BatchNum, 7))
                    nachaSB.AppendLine(stringValue2.ToString)
                    totalLineCount += 1
                    ' Incremented after both lines are written, so the next non-empty batch gets
                    ' the next number.
                    BatchNum += 1
                End If
            Catch ex As Exception
                ' Any exception is returned as ermsg with False, like the explicit failure paths
                ' above.
                ermsg = ex.Message
                Return False
            End Try
            Return True
        End Function

    End Class
End Namespace
