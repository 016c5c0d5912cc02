' Writes entry (6) records and their international addenda (7) records for the CAN output. Before
' each entry line is built, Build7Records adds four addenda with type codes 10, 11, 12 and 15.
' These are filled from the receiving bank and from the management company held in
' Globals.gMgmtCo. GenerateRecordString then writes the entry line followed by each addendum in
' list order. Every line goes into the shared StringBuilder and bumps the ByRef line counter, each
' addendum class lays out fixed widths that add up to 94, and any failure comes back as False with
' ermsg set.
Imports AlmeVo.Enums
Imports BelteLin.ACHClasses
Imports SharedObjects

#Region "CAN Classes"
Namespace ACHClassesCAN
    ''' <summary>
    ''' One entry: account, amount and identity fields for a single transaction, plus the list of
    ''' addenda that are written right after it.
    ''' </summary>
    Public Class Record6
        Private mTransactionCodeField As String = ""
        Private mReceivingDFIIDField As String = ""
        Private mDFIAccountNumberField As String = ""
        Private mAmountField As String = ""
        Private mAmount As Decimal = 0
        ''' <summary>
        ''' Defaults: 15 spaces for the individual ID and two spaces for discretionary data. The
        ''' addenda indicator is 0, and it is written only when there are no addenda.
        ''' </summary>
        Private mIndividualIDField As String = "               "
        Private mIndividualNameField As String = ""
        Private mDiscDataField As String = "  "
        Private mAddendaRecordIndicator As String = "0"
        Private mTraceNumberField As String = ""
        Private mSeqNum As Integer = 0
        Private mRecord7s As List(Of Record7)

        ''' <summary>
        ''' Appends four addenda to Record7s in the order they will be written. It adds without
        ''' clearing, so each call makes the list four items longer.
        ''' </summary>
        Public Sub Build7Records(curBank As Common_Objects.Bank)
            '7
            Dim iat1 As New Record7IAT1
            ' IAT1 carries this entry's amount and the bank's name, so Amount must be set before
            ' this runs.
            iat1.Amount = mAmount
            iat1.CustomerReceiverName = curBank.Name
            Record7s.Add(iat1)
            '7
            Dim iat2 As New Record7IAT2
            iat2.OriginatorName = Globals.gMgmtCo.Name
            ' Address2 is joined with one space only when it is non-empty; e.g. A and B give "A
            ' B", while A and an empty Address2 give "A".
            iat2.ClientStreetAddress = Globals.gMgmtCo.Address.Address1 & IIf(Globals.gMgmtCo.Address.Address2 <> "", " ", "") & Globals.gMgmtCo.Address.Address2
            Record7s.Add(iat2)
            '7
            Dim iat3 As New Record7IAT3
            ' City and state are joined by an asterisk and closed with a backslash; e.g. C and S
            ' give C*S\. The country and zip below use the same pattern.
            iat3.ClientCityState = Globals.gMgmtCo.Address.City & "*" & Globals.gMgmtCo.Address.State & "\"
            ' Country defaults to CA. A trimmed, lower-cased country starting with ca stays CA,
            ' and one starting with u becomes US; anything else, including empty, also stays CA.
            ' For example, United States gives US.
            Dim country As String = "CA"
            If Globals.gMgmtCo.Address.Country.Trim.ToLower.StartsWith("ca") Then country = "CA"
            If Globals.gMgmtCo.Address.Country.Trim.ToLower.StartsWith("u") Then country = "US"
            iat3.ClientCountryZip = country & "*" & Globals.gMgmtCo.Address.Zip & "\"
            Record7s.Add(iat3)
            '7
            Dim iat6 As New Record7IAT6
            ' IAT6 takes the bank's first address line, and its MgmtCoID as the receiver number.
            iat6.CustomerReceiverAddress = curBank.Address1
            iat6.CustomerRecieverNumber = curBank.MgmtCoID
            Record7s.Add(iat6)
        End Sub

        Public Property TransactionCodeField() As String
            Get
                Return mTransactionCodeField
            End Get
            Set(ByVal Value As String)
                mTransactionCodeField = Value
            End Set
        End Property
        Public Property HomeownersBankAccountRoutingNum() As String
            Get
                Return mReceivingDFIIDField
            End Get
            Set(ByVal Value As String)
                mReceivingDFIIDField = Value
            End Set
        End Property
        Public Property HomeownersBankAccountNumber() As String
            Get
                Return mDFIAccountNumberField
            End Get
            Set(ByVal Value As String)
                mDFIAccountNumberField = Value
            End Set
        End Property
        ''' <summary>
        ''' Keeps the Decimal for DecimalAmount and the 6 line. It also builds a text form by
        ''' dropping the decimal point and left-filling with zeros to 10: 1234.56 gives 123456, then
        ''' 0000123456. The split works on Decimal.ToString, so the digits after the point follow
        ''' the value's own scale. A value with no point is used whole, and a result already longer
        ''' than 10 is not shortened.
        ''' </summary>
        Public WriteOnly Property Amount() As Decimal
            Set(ByVal Value As Decimal)
                mAmount = Value
                Dim value1 As String = Value.ToString

                Dim dollars As String = "0"
                Dim cents As String = "00"
                If value1.Contains(".") Then
                    Dim parts() As String = value1.Split("."c)
                    If parts.Length = 2 Then

                        dollars = parts(0)
                        cents = parts(1)

                    End If
                Else
                    dollars = value1
                End If
                value1 = dollars & cents
                Do While value1.Length < 10
                    value1 = "0" & value1
                Loop
                mAmountField = value1
            End Set
        End Property
        Public ReadOnly Property DecimalAmount() As Decimal
            Get
                Return mAmount
            End Get
        End Property
        Public Property IndividualIDField() As String
            Get
                Return mIndividualIDField

            End Get
            Set(ByVal Value As String)
                mIndividualIDField = Value
            End Set
        End Property
        Public Property IndividualNameField() As String
            Get
                Return mIndividualNameField
            End Get
            Set(ByVal Value As String)
                mIndividualNameField = Value
            End Set
        End Property
        Public Property TraceNumberFieldLeft() As String
            Get
                Return mTraceNumberField
            End Get
            Set(ByVal Value As String)
                mTraceNumberField = Value
            End Set
        End Property

        ''' <summary>
        ''' Written after TraceNumberFieldLeft in the trace slot, padded to 7 by PadValueLeft.
        ''' </summary>
        Public Property SequenceNumber() As Integer
            Get
                Return mSeqNum
            End Get
            Set(ByVal Value As Integer)
                mSeqNum = Value
            End Set
        End Property

        ''' <summary>
        ''' Lazily created, so Build7Records and the Count check below never meet Nothing.
        ''' </summary>
        Public Property Record7s() As List(Of Record7)
            Get
                If mRecord7s Is Nothing Then
                    mRecord7s = New List(Of Record7)
                End If
                Return mRecord7s
            End Get
            Set(ByVal Value As List(Of Record7))
                mRecord7s = Value
            End Set
        End Property

        ''' <summary>
        ''' Rebuilds the addenda first, then writes the 6 line followed by each addendum; curBank
        ''' supplies only addenda data. Returns False at the first failing addendum, leaving earlier
        ''' lines in nachaSB.
        ''' </summary>
        Public Function GenerateRecordString(curBank As Common_Objects.Bank, ByRef nachaSB As System.Text.StringBuilder, ByRef totalLineCount As Integer, ByVal FileCreationDate As String, ByVal FileCreationTime As String, r5Group As AlmeVo.Enums.ACHRecordGroup, oneTimeEntries As Boolean, ByRef ermsg As String) As Boolean
            Try
                Build7Records(curBank)
                Dim stringValue As New System.Text.StringBuilder
                stringValue.Append("6")
                stringValue.Append(mTransactionCodeField)
                ' The routing number is written without padding, so its length sets the line
                ' width. Widths 1+2+9+17+10+15+22+2+1+15 give 94 with a 2-character code and a
                ' 9-character routing number.
                stringValue.Append(mReceivingDFIIDField)
                stringValue.Append(Functions.PadValue(mDFIAccountNumberField, 17))
                stringValue.Append(Functions.PadValueMoney(mAmount, 10))
                stringValue.Append(Functions.PadValue(mIndividualIDField, 15))
                stringValue.Append(Functions.PadValue(mIndividualNameField, 22))
                ' For WEB batches, the discretionary slot holds S when oneTimeEntries is True and
                ' R otherwise. All other groups write mDiscDataField, which has no setter and so
                ' is always two spaces.
                If r5Group = ACHRecordGroup.WEB Then
                    stringValue.Append(Functions.PadValue(CStr(IIf(oneTimeEntries = True, "S", "R")), 2))
                Else
                    stringValue.Append(Functions.PadValue(mDiscDataField, 2))
                End If
                ' Build7Records has just added four addenda, so the count is never zero here and
                ' the indicator written is always 1.
                stringValue.Append(CStr(IIf(Record7s.Count > 0, "1", mAddendaRecordIndicator)))
                ' Trace number is the prefix followed by the sequence number padded to 7. For
                ' example, an 8-character prefix and sequence 42 fill the 15-character slot.
                stringValue.Append(Functions.PadValue(mTraceNumberField & Functions.PadValueLeft(CStr(mSeqNum), 7), 15))
                totalLineCount += 1
                nachaSB.AppendLine(stringValue.ToString)
                ' Addenda follow their entry immediately, in list order. Any addenda already in
                ' the list before this call therefore come before the four just added.
                For Each r7 As Record7 In Record7s
                    If r7.GenerateRecordString(nachaSB, totalLineCount, ermsg) = False Then Return False
                Next

            Catch ex As Exception
                ermsg = ex.Message
                Return False
            End Try
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Addendum type 10: transaction type MIS, the entry amount at width 18 and the receiver's name
    ''' at width 35. Widths 1+2+3+18+22+35+6+7 add up to 94.
    ''' </summary>
    Public Class Record7IAT1 : Inherits Record7

        Private mTransactionCodeField As String = "7"
        Private mAddendumTypeCode As String = "10"
        Private mTransactionTypeCode As String = "MIS"
        Private mAmount As Decimal
        Private mCustomerReceiverName As String = ""

        Public Property Amount() As Decimal
            Get
                Return mAmount
            End Get
            Set(value As Decimal)
                mAmount = value
            End Set
        End Property

        Public Property CustomerReceiverName() As String
            Get
                Return mCustomerReceiverName
            End Get
            Set(value As String)
                mCustomerReceiverName = value
            End Set
        End Property

        ''' <summary>
        ''' Writes one line and counts it. An exception comes back as ermsg with False instead of
        ''' being thrown, like the other addendum types.
        ''' </summary>
        Public Overrides Function GenerateRecordString(ByRef nachaSB As System.Text.StringBuilder, ByRef totalLineCount As Integer, ByRef ermsg As String) As Boolean
            Try
                Dim stringValue As New System.Text.StringBuilder
                stringValue.Append("7")
                stringValue.Append(mAddendumTypeCode)
                stringValue.Append(mTransactionTypeCode)
                stringValue.Append(Functions.PadValueMoney(mAmount, 18))
                stringValue.Append(Functions.PadValue("", 22))
                stringValue.Append(Functions.PadValue(mCustomerReceiverName, 35))
                stringValue.Append(Functions.PadValue("", 6))
                stringValue.Append(Functions.PadValue("", 7))
                totalLineCount += 1
                nachaSB.AppendLine(stringValue.ToString)
            Catch ex As Exception
                ermsg = ex.Message
                Return False
            End Try
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Addendum type 11: originator name then street address, each padded to 35. Widths
    ''' 1+2+35+35+14+7 add up to 94.
    ''' </summary>
    Public Class Record7IAT2 : Inherits Record7

        Private mTransactionCodeField As String = "7"
        Private mAddendumTypeCode As String = "11"
        ''' <summary>
        ''' Declared without As, so these fields are Object; the String properties convert on get.
        ''' </summary>
        Private mClientLongNameOriginatorName = ""
        Private mClientStreetAddress = ""

        Public Property OriginatorName() As String
            Get
                Return mClientLongNameOriginatorName
            End Get
            Set(value As String)
                mClientLongNameOriginatorName = value
            End Set
        End Property

        Public Property ClientStreetAddress() As String
            Get
                Return mClientStreetAddress
            End Get
            Set(value As String)
                mClientStreetAddress = value
            End Set
        End Property

        Public Overrides Function GenerateRecordString(ByRef nachaSB As System.Text.StringBuilder, ByRef totalLineCount As Integer, ByRef ermsg As String) As Boolean
            Try
                Dim stringValue As New System.Text.StringBuilder
                stringValue.Append("7")
                stringValue.Append(mAddendumTypeCode)
                stringValue.Append(Functions.PadValue(mClientLongNameOriginatorName, 35))
                stringValue.Append(Functions.PadValue(mClientStreetAddress, 35))
                stringValue.Append(Functions.PadValue("", 14))
                stringValue.Append(Functions.PadValue("", 7))
                totalLineCount += 1
                nachaSB.AppendLine(stringValue.ToString)
            Catch ex As Exception
                ermsg = ex.Message
                Return False
            End Try
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Addendum type 12: the City*State\ and Country*Zip\ strings built in Build7Records, each
    ''' padded to 35. Widths 1+2+35+35+14+7 add up to 94.
    ''' </summary>
    Public Class Record7IAT3 : Inherits Record7

        Private mTransactionCodeField As String = "7"
        Private mAddendumTypeCode As String = "12"
        Private mClientOriginatorCityState = ""
        Private mClientOriginatorCountryZip = ""

        Public Property ClientCityState() As String
            Get
                Return mClientOriginatorCityState
            End Get
            Set(value As String)
                mClientOriginatorCityState = value
            End Set
        End Property

        Public Property ClientCountryZip() As String
            Get
                Return mClientOriginatorCountryZip
            End Get
            Set(value As String)
                mClientOriginatorCountryZip = value
            End Set
        End Property

        Public Overrides Function GenerateRecordString(ByRef nachaSB As System.Text.StringBuilder, ByRef totalLineCount As Integer, ByRef ermsg As String) As Boolean
            Try
                Dim stringValue As New System.Text.StringBuilder
                stringValue.Append("7")
                stringValue.Append(mAddendumTypeCode)
                stringValue.Append(Functions.PadValue(mClientOriginatorCityState, 35))
                stringValue.Append(Functions.PadValue(mClientOriginatorCountryZip, 35))
                stringValue.Append(Functions.PadValue("", 14))
                stringValue.Append(Functions.PadValue("", 7))
                totalLineCount += 1
                nachaSB.AppendLine(stringValue.ToString)
            Catch ex As Exception
                ermsg = ex.Message
                Return False
            End Try
            Return True
        End Function

    End Class

    ''' <summary>
    ''' Addendum type 15: receiver number at width 15 and receiver address at width 35, plus 34 and
    ''' 7 blank characters, for 94 in all.
    ''' </summary>
    Public Class Record7IAT6 : Inherits Record7

        Private mTransactionCodeField As String = "7"
        Private mAddendumTypeCode As String = "15"
        Private mCustomerReceiverNumber = ""
        Private mCustomerReceiverAddress = ""
        Private mClientStreetAddress = ""

        Public Property CustomerRecieverNumber() As String
            Get
                Return mCustomerReceiverNumber
            End Get
            Set(value As String)
                mCustomerReceiverNumber = value
            End Set
        End Property

        Public Property CustomerReceiverAddress() As String
            Get
                Return mCustomerReceiverAddress
            End Get
            Set(value As String)
                mCustomerReceiverAddress = value
            End Set
        End Property

        Public Overrides Function GenerateRecordString(ByRef nachaSB As System.Text.StringBuilder, ByRef totalLineCount As Integer, ByRef ermsg As String) As Boolean
            Try
                Dim stringValue As New System.Text.StringBuilder
                stringValue.Append("7")
                stringValue.Append(mAddendumTypeCode)
                stringValue.Append(Functions.PadValue(mCustomerReceiverNumber, 15))
                stringValue.Append(Functions.PadValue(mCustomerReceiverAddress, 35))
                stringValue.Append(Functions.PadValue("", 34))
                stringValue.Append(Functions.PadValue("", 7))
                totalLineCount += 1
                nachaSB.AppendLine(stringValue.ToString)
            Catch ex As Exception
                ermsg = ex.Message
                Return False
            End Try
            Return True
        End Function

    End Class

End Namespace
#End Region
