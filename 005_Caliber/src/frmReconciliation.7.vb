' Reads a statement balance from one of two bank services and writes it to the form's statement
' balance field through its thread-safe setters. The same helpers also turn reconciliation items
' and deposit slips into grid rows and format amounts as signed dollar text. The QUAVENO path
' keeps its client in the form field talbero across calls. It also uses bSetStatementDateAlready
' so that the statement date is set only the first time a balance arrives. The ELMENIA path steps
' back one day at a time until it finds a positive balance. Every method runs inside a timing
' logger scope that records any exception as a fault and then rethrows it.
Imports System.Data.SqlClient
Imports ZalnoTia
Imports Common_Objects.CommonFunctions
Imports QUAVENO
Imports SharedObjects
Imports Caliber.Base
Imports Caliber.Base.Interfaces
Imports AlmeVo
Imports Delinquency
Imports System.Linq
Imports BelteLin
Imports AP
Imports ControlsLib
Imports Reports
Imports EO.Pdf
Imports MCBClasses
Imports DevExpress.XtraCharts.Native
Imports DevExpress.XtraEditors.Filtering.Templates
Imports Caliber.Components.Communication

Partial Public Class frmReconciliation
    Inherits System.Windows.Forms.Form

#Region "Subs && Functions"
#Region "Private"
    ''' <summary>
    ''' Builds the QUAVENO client on first use and asks it for the balance. Only a successful call
    ''' changes the form; a failed call leaves the date and balance as they were.
    ''' </summary>
    Private Sub GetQUAVENOStatementBalance(ByVal asofDate As Date)
        Using LoggingService.MethodTimeLogger.Init(
            Method:=LoggingService.GetMethodInfo(),
            Category:="GL.Reconciliation",
            MethodParams:=New Object() {asofDate})

            Try
                Dim bankGL As String
                Dim AcctNumber As Decimal
                Dim StmtBalance As Decimal
                Dim BankID As Integer

                ' Accounts that are not QUAVENO are left untouched by this method.
                If Common_Objects.CommonFunctions.BankIsQUAVENO(mAccountID) = True Then
                    bankGL = ""
                    BankID = mAccountID
                    StmtBalance = 0

                    Common_Objects.CommonFunctions.GetQUAVENOBankInfo(BankID, StmtBalance, AcctNumber)

                    ' The QUAVENO client is created once and reused. If the password or salt is
                    ' empty, no client exists and nothing is shown, without any message.
                    If talbero Is Nothing Then
                        Dim strPPBIPW As String = ""
                        Dim strQUAVENOLogin As String = ""
                        Dim strTALBEROImd5salt As String = ""

                        Common_Objects.CommonFunctions.GetPPBIAPIInfo(1, mAccountID, strQUAVENOLogin, strPPBIPW, strTALBEROImd5salt)

                        ' Only the password and salt decide whether the client is created; an
                        ' empty login still passes this check.
                        If strPPBIPW <> "" And strTALBEROImd5salt <> "" Then
                            talbero = New QUAVENO.Integration(strQUAVENOLogin, strPPBIPW, strTALBEROImd5salt)
                        End If
                    End If

                    If Not talbero Is Nothing Then
                        Dim bal As Decimal
                        ' The Decimal account number is passed as text, so 12345 becomes "12345".
                        ' bankGL stays empty.
                        If talbero.GetAccountBalance(CStr(AcctNumber), bal, asofDate, bankGL) = True Then

                            ' bUpdatingStatementDate is True only while the date and balance
                            ' controls are being written. Because of bSetStatementDateAlready,
                            ' later calls on this form update only the balance.
                            bUpdatingStatementDate = True
                            If bSetStatementDateAlready = False Then
                                dtpStatementDateValue_THREADSAFE(asofDate)
                                bSetStatementDateAlready = True
                            End If
                            txtStatementBalanceText_THREADSAFE(FormatCurrency(bal))
                            bUpdatingStatementDate = False
                        End If
                    End If
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(LoggingService.GetMethodInfo(), ex)
                Throw
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Tries the as-of date and then up to six earlier days, stopping at the first positive
    ''' balance. Example: with asofDate on the 10th, zero balances on the 10th and 9th, and a
    ''' positive balance on the 8th, the 8th's balance is shown after three calls.
    ''' </summary>
    Private Sub GetELMENIAStatementBalance(ByVal asofDate As Date)
        Using LoggingService.MethodTimeLogger.Init(
            Method:=LoggingService.GetMethodInfo(),
            Category:="GL.Reconciliation",
            MethodParams:=New Object() {asofDate})
            Try
                Dim StmtBalance As Decimal
                Dim BankAccountID As Decimal
                Dim AcctNumber As String
                Dim securityToken = ""

                Dim itemFound As Boolean

                AcctNumber = ""
                Dim isError As Boolean = False
                Common_Objects.CommonFunctions.GetAABAPIInfo(1, mAccountID, AcctNumber, securityToken)
                ' With an empty token no API call is made and no message is shown.
                If securityToken <> "" Then
                    Dim elmenia As New ZalnoTia.AllianceAPI(AcctNumber, securityToken, SharedObjects.Globals.gUsr.RefID)

                    Common_Objects.CommonFunctions.GetELMENIABankInfo(mAccountID, BankAccountID)
                    itemFound = False
                    Dim dtDate As Date = asofDate
                    Dim intDays As Integer = 0

                    ' itemFound is never set to True inside the loop. The loop therefore ends
                    ' either through Exit Do or after seven calls, when intDays reaches 7.
                    Do Until (itemFound = True) Or intDays = 7
                        StmtBalance = elmenia.GetAccountBalance(CLng(BankAccountID), dtDate)
                        If StmtBalance > 0 Then
                            txtStatementBalanceText_THREADSAFE(FormatCurrency(StmtBalance))
                            isError = False
                            Exit Do
                        End If
                        dtDate = DateAdd(DateInterval.Day, -1, dtDate)
                        ' A negative result sets the error, and only a later positive day clears
                        ' it. Days that return zero leave the flag unchanged, so seven zero
                        ' results show neither a balance nor a message.
                        If StmtBalance < 0 Then
                            isError = True
                        End If
                        intDays = intDays + 1

                    Loop
                End If
                If isError Then
                    MsgBox("There was an error while retrieving the statement balance from ELMENIA, the value will be set to 0. Please, check your credentials.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                End If
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(LoggingService.GetMethodInfo(), ex)
                Throw
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Returns an object array whose first cell is always False. An item gives six cells: flag,
    ''' posting date, amount, check number, description and GL id. A deposit slip gives five cells,
    ''' with an empty check number and no GL id. Any other type gives only the False cell.
    ''' </summary>
    Private Function LoadRow(ByVal obj As Object) As Object()
        Using LoggingService.MethodTimeLogger.Init(
                Method:=LoggingService.GetMethodInfo(),
                Category:="GL.Reconciliation",
                MethodParams:=New Object() {obj})
            Try
                Dim output As New ArrayList()
                output.Add(False)

                If TypeOf obj Is ReconciliationItem Then
                    Dim recItem As ReconciliationItem = DirectCast(obj, ReconciliationItem)
                    output.Add(recItem.PostingDate)
                    output.Add(xNullFunctions.decNull(recItem.Amount))
                    output.Add(recItem.CheckNumber)
                    output.Add(recItem.Description)
                    output.Add(recItem.GLID)
                ElseIf TypeOf obj Is ReconciliationDepositSlip Then
                    Dim recDep As ReconciliationDepositSlip = DirectCast(obj, ReconciliationDepositSlip)
                    ' A slip whose posting date text is "OPEN" shows its open date instead of a
                    ' posting date.
                    If recDep.PostingDateString = "OPEN" Then
                        output.Add(recDep.OpenDate)
                    Else
                        output.Add(recDep.PostingDateDate)
                    End If

                    output.Add(xNullFunctions.decNull(recDep.CalculatedAmount))
                    output.Add("")
                    output.Add(recDep.Description)
                End If
                Return output.ToArray
            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(LoggingService.GetMethodInfo(), ex)
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Prefixes a minus sign when bDebit is False, so 1234.5 as a credit gives "-$1,234.50" and as
    ''' a debit gives "$1,234.50".
    ''' </summary>
    Private Function FormatMoney(ByVal amount As Decimal, ByVal bDebit As Boolean) As String
        Using LoggingService.MethodTimeLogger.Init(
            Method:=LoggingService.GetMethodInfo(),
            Category:="GL.Reconciliation",
            MethodParams:=New Object() {amount, bDebit})

            Try
                Dim output As String = ""
                ' The group and decimal separators follow the current culture, while the dollar
                ' sign is always literal.
                output = ("$" & amount.ToString("#,##0.00"))
                If bDebit = False Then
                    output = ("-" & output)
                End If
                Return output

            Catch ex As Exception
                LoggingService.MethodTimeLogger.Fault(LoggingService.GetMethodInfo(), ex)
                Throw
            End Try
        End Using
    End Function
#End Region

#End Region

End Class
