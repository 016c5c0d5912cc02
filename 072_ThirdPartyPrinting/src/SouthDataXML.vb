''' <summary>
''' Two plain property holders, one for a statement's recipient, payment schedule and balances and
''' one for a single statement line item; neither has any logic, so callers fill them and read them
''' back.
''' </summary>
Public Class SouthDataXMLStatementInfo
    Property SDINumber As String = ""
    Property AccountNumber As String = ""
    Property DisplayName1 As String = ""
    Property DisplayName2 As String = ""
    Property RecipientAddress1 As String = ""
    Property RecipientAddress2 As String = ""
    Property RecipientCity As String = ""
    Property RecipientState As String = ""
    Property RecipientZip As String = ""
    Property RecipientCountry As String = ""
    Property Interval As String = "M"
    Property FirstPaymentNumber As String = "1"
    Property NumberOfPays As Integer = 1
    Property PaymentAmount As Decimal = 0
    ''' <summary>
    ''' Both dates here start at a fixed value rather than Date's zero value.
    ''' </summary>
    Property DueDate As Date = #1/1/2000#
    Property MailCode As String = ""
    Property InputType As String = "N"
    Property CurrentCredits As Decimal = 0
    Property CurrentDebits As Decimal = 0
    Property BeginningBalance As Decimal = 0
    Property RELine As String = ""
    Property StatementDate As Date = #1/1/2000#
End Class

Public Class SouthDataXMLStatementLineItem
    ''' <summary>
    ''' Date is a Visual Basic keyword, so the property name needs brackets; having no initializer,
    ''' an unset item holds Date.MinValue.
    ''' </summary>
    Property [Date] As Date
    Property Reference As String = ""
    Property Quantity As Integer = 0
    Property Description As String = ""
    Property Price As Decimal = 0
    Property Amount As Decimal = 0
End Class
