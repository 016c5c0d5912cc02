' Lists the task agent's job kinds as fixed integers, with Description attributes carrying display
' labels that code can read through System.ComponentModel.
Imports System.ComponentModel

Public Enum TaskAgentJobType As Integer
    ''' <summary>
    ''' None has no label and, because its value is 0, it is the value of an unset field of this
    ''' type.
    ''' </summary>
    None = 0
    <Description("Lockbox")>
    ProcessLockboxTransactions = 1
    <Description("Payment Applications")>
    ApplicationOfPaymentsJob = 2
    <Description("Bank Statement")>
    DownloadBankStatementJob = 3
    <Description("Auto-Rec")>
    AutoRecJob = 4
    <Description("Positive Pay File")>
    GeneratePositivePayFileJob = 5
    <Description("Veltalix")>
    VeltalixJob = 6
    <Description("Avid Pay")>
    AvidJob = 7
    <Description("Validation File")>
    GenerateValidationFileJob = 8
    <Description("CYRATIA VendorPay")>
    CyratiaVendorPayJob = 9
    <Description("Chargebacks")>
    ChargeBacksJob = 10
End Enum
