' Wraps a remote banking service's SDK behind one class. The constructor fills a single shared API
' configuration, and each public method builds a fresh SDK resource object from it, makes one call
' or a short series of calls, and turns the result into a Boolean plus a ByRef message, a list, a
' DataTable row set, bitmaps or a file path. Check-image methods turn downloaded byte arrays into
' bitmaps through memory streams and show them in a modal frmCheck dialog, raising
' CancelWaitThread first so the caller can stop any wait display. Lockbox methods parse each
' check's attribute string into QUAVENOAttributeData, strip leading zeros from account and
' association numbers, and then either raise events or append rows to a table the caller supplies.
' Many methods catch exceptions and report them through an eMsg argument, while LoadTranCodes
' records failures in the HasException and ExceptionMessage properties instead.
Imports TALBERO.DataVault.Sdk
Imports AlmeVo
Imports CommonObjects
Imports System.Runtime.InteropServices

''' <summary>
''' Holds the SDK configuration, the last loaded tran codes, the bitmaps last shown by ViewCheck or
''' ViewMultipleARChecks, a company id and an error flag. Every network call goes through
''' mAPIConfig, so Dispose, which clears it, should come after all other calls.
''' </summary>
Public Class Integration
    Implements IDisposable

    ''' <summary>
    ''' AP and AR take the implicit values 0 and 1, and the later names reuse those numbers. APCheck
    ''' and AccountsPayable therefore equal AP, and ARCheck and ARChecks equal AR, so they take the
    ''' same Case branches in ViewCheck. Lockbox, Original, Check and QUAVENOCheckTypeImage have
    ''' values of their own (2 to 5) that match no case in ViewCheck, which does nothing for them.
    ''' </summary>
    Public Enum QUAVENOCheckTypes
        AP
        AR
    ' Names the 005 (Caliber) files use.
    Lockbox = 2
        ' Names the 005 (Caliber) files use.
        Original = 3
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        ARCheck = AR
        Check = 4
        QUAVENOCheckTypeImage = 5
        ' The names the 005 payment forms use.
        APCheck = AP
        AccountsPayable = AP
        ''' <summary>
        ''' OriginalCheckFront takes Original's value, 3, so the two names are interchangeable
        ''' wherever the enum is compared.
        ''' </summary>
        OriginalCheckFront = Original
        ' Names the program (005) uses.
        ARChecks = AR
    End Enum

    ''' <summary>
    ''' Created where it is declared so the constructor only has to set its properties. Every
    ''' resource object in the class is built from this one instance.
    ''' </summary>
    Private mAPIConfig As ApiTaskConfig = New ApiTaskConfig

    ''' <summary>
    ''' Keeps the whole result object, including its HasException and AuthSucceeded flags, as
    ''' returned by the last LoadTranCodes call.
    ''' </summary>
    Private listTranCodes As ResourceListResult(Of Trancode)

    ''' <summary>
    ''' Shared between ViewCheck and ViewMultipleARChecks. Both reset these to Nothing before each
    ''' load so an earlier check's image cannot be shown with a new one.
    ''' </summary>
    Private frontBmp As Bitmap
    Private backBmp As Bitmap

    ''' <summary>
    ''' Set once by the constructor.
    ''' </summary>
    Private BEBCompanyID As String

    ''' <summary>
    ''' Raised just before a modal check dialog opens, because ShowDialog blocks until the user
    ''' closes it. Also raised on paths that show nothing and in ViewCheck's error handler.
    ''' </summary>
    Public Event CancelWaitThread()
    ''' <summary>
    ''' Raised by ViewCheck's AP branch when no returned check matches the arguments, or when the
    ''' demo images are missing.
    ''' </summary>
    Public Event ItemNotFound()

    ''' <summary>
    ''' Raised by LinkLockboxRecords once per lockbox check whose parsed attribute data has a
    ''' company id. totalCount is the number of checks returned for that one day, not for the whole
    ''' scan.
    ''' </summary>
    Public Event FindAndUpdateQUAVENOLockboxCheckID(ad As Common_Objects.QUAVENOAttributeData, LockboxCheckID As Integer, PostingDate As Date, totalCount As Integer)
    ''' <summary>
    ''' Raised by LinkLockboxRecords with the raw SDK object when a lockbox check has an empty
    ''' attribute string.
    ''' </summary>
    Public Event NoAttributeData(l As TALBERO.DataVault.Sdk.LockboxCheck)

    ''' <summary>
    ''' Written only by LoadTranCodes and the public property setters below.
    ''' </summary>
    Private mHasException As Boolean
    Private mExceptionMessage As String

    ''' <summary>
    ''' Makes no network call. Credentials are only sent when a resource method runs later.
    ''' </summary>
    Public Sub New(ByVal companyid As String, ByVal apicode As String, ByVal apipwd As String)
        ' The endpoint and API version are fixed here. Only the client id and secret come from the
        ' caller.
        mAPIConfig.BaseUrl = "https://api.northwinddata.example"
        mAPIConfig.Version = "1"
        mAPIConfig.ClientID = apicode
        mAPIConfig.ClientSecret = apipwd

        BEBCompanyID = companyid

    End Sub

    ''' <summary>
    ''' Has a public setter, so callers can clear the flag themselves between operations.
    ''' </summary>
    Public Property HasException As Boolean
        Get
            Return mHasException
        End Get
        Set(ByVal value As Boolean)
            mHasException = value
        End Set
    End Property

    Public Property ExceptionMessage As String
        Get
            Return mExceptionMessage
        End Get
        Set(ByVal value As String)
            mExceptionMessage = value
        End Set
    End Property


    ''' <summary>
    ''' Loads the tran code list into listTranCodes and reports the outcome only through
    ''' mHasException and mExceptionMessage. A service-side exception is checked first, and an
    ''' authorization failure is only reported when no exception was flagged.
    ''' </summary>
    Private Sub LoadTranCodes()
        Try
            Dim trancodes As TrancodeResource = New TrancodeResource(mAPIConfig)

            ' Cleared before the call so a failure from an earlier load is not left standing after
            ' a successful one.
            mHasException = False
            mExceptionMessage = ""

            listTranCodes = trancodes.List()
            If listTranCodes.HasException Then
                mHasException = True
                ' The "Loading Tran Codes: " prefix is used in all three failure cases, so callers
                ' can tell which operation set the message.
                mExceptionMessage = "Loading Tran Codes: " + listTranCodes.ExceptionMessage
            Else
                If Not listTranCodes.AuthSucceeded Then
                    mHasException = True
                    mExceptionMessage = "Loading Tran Codes: Authorization failed"
                End If
            End If

        Catch ex As Exception
            mHasException = True
            mExceptionMessage = "Loading Tran Codes: " + ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' Downloads the front and back images of a lockbox check into the caller's ByRef bitmaps. If
    ''' the front download fails, both outputs are left exactly as the caller passed them. If only
    ''' the back fails, the front bitmap is returned, backImage stays Nothing, and a message box is
    ''' shown.
    ''' </summary>
    Public Sub GetCheckImage(ByVal id As Integer, ByRef frontImage As Bitmap, ByRef backImage As Bitmap)
        Dim r As LockboxCheckResource

        r = New LockboxCheckResource(mAPIConfig)

        Dim i As ResourceFileResult(Of LockboxCheck) = r.File(id, CheckSide.Front)
        If i.Succeeded Then
            Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
            ' Cleared only after the front download succeeds, so a failed call does not wipe
            ' images the caller already holds.
            frontImage = Nothing
            backImage = Nothing
            ms.Write(i.File, 0, i.File.Length)
            ' The front bitmap is built directly on the memory stream, so it still relies on that
            ' stream's data.
            frontImage = New System.Drawing.Bitmap(ms)

            i = r.File(id, CheckSide.Back)
            ' A result can report success with no file, so both conditions are needed before
            ' writing the bytes.
            If i.Succeeded AndAlso i.File IsNot Nothing Then
                ms = New System.IO.MemoryStream()
                ms.Write(i.File, 0, i.File.Length)
                Using tmp As New System.Drawing.Bitmap(ms)
                    ' Copying into a new Bitmap and disposing the temporary one leaves backImage
                    ' independent of the stream, which is closed below.
                    backImage = New System.Drawing.Bitmap(tmp)
                End Using
            Else
                ' Message boxes here are modal and block the calling thread until the user
                ' dismisses them.
                MsgBox("Check image could not be located (id=" & id & "). This is most likely because the source was an ePayment or PayLease payment where no check image exists.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Image Not Found")
            End If

            ms.Close()  'this closes the stream to prevent enumerable errors so you can open and close an image more than once
            ms.Dispose()
        Else
            MsgBox("Check image could not be located (id=" & id & "). This is most likely because the source was an ePayment or PayLease payment where no check image exists.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Image Not Found")
        End If
    End Sub

    ''' <summary>
    ''' Searches checks by account number and a second value, both parsed with decNull from args(0)
    ''' and args(1). A returned check counts only when its account number equals args(0), its check
    ''' number equals args(1), and its front image downloads with data. The search stops at the
    ''' first such check. No match, no data or no front image gives False.
    ''' </summary>
    Public Function IsAPCheckAvailable(ByVal args As List(Of String)) As Boolean
        Dim acctnum, amt As Decimal
        Dim r As CheckResource
        Dim l As ResourceListResult(Of Check)

        r = New CheckResource(mAPIConfig)
        acctnum = xNullFunctions.decNull(args(0))
        amt = xNullFunctions.decNull(args(1))
        Dim checknum As Decimal = xNullFunctions.decNull(args(2))

        l = r.Find(Nothing, Nothing, acctnum, amt)
        If l.HasData Then
            For Each c As Check In l.Data
                ' The account number is turned into a string and then a Double, so it is compared
                ' as a number. For example, "00123" equals 123.
                If CDbl(CStr(c.AccountNumber)) = acctnum And c.CheckNumber = amt Then
                    Dim i As ResourceFileResult(Of Check) = r.File(c.CheckID, CheckSide.Front)
                    ' Only the front side is checked. Whether a back image exists does not affect
                    ' the result.
                    If i.Succeeded AndAlso IsNothing(i.File) = False Then
                        Return True
                    End If
                End If
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Shows a check in frmCheck. For AR, id is a lockbox check id. For AP, args must hold the
    ''' account number, the check number used for matching, and the expected amount. In demo mode
    ''' both branches read bitmaps from the Demo folder instead of calling the service. Any
    ''' exception, including a Nothing args in live AP mode, is caught below, raises
    ''' CancelWaitThread and shows a message.
    ''' </summary>
    Public Sub ViewCheck(typ As QUAVENOCheckTypes, id As Integer, bDemoMode As Boolean, Optional args As List(Of String) = Nothing)
        Dim acctnum, amt, checkamt As Decimal

        Try
            ' Only the AP and AR values, and the names that alias them, have branches here.
            Select Case typ
                Case QUAVENOCheckTypes.AR
                    If Not bDemoMode Then
                        Dim r As LockboxCheckResource

                        r = New LockboxCheckResource(mAPIConfig)

                        ' The same two-request front-then-back pattern as GetCheckImage, but the
                        ' results are stored in the class-level frontBmp and backBmp fields.
                        Dim i As ResourceFileResult(Of LockboxCheck) = r.File(id, CheckSide.Front)
                        If i.Succeeded Then
                            Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
                            frontBmp = Nothing
                            backBmp = Nothing
                            ms.Write(i.File, 0, i.File.Length)
                            frontBmp = New System.Drawing.Bitmap(ms)

                            i = r.File(id, CheckSide.Back)
                            ' The back result is not tested here. If it holds no file, Write
                            ' throws and the outer Catch reports the error.
                            ms = New System.IO.MemoryStream()
                            ms.Write(i.File, 0, i.File.Length)
                            Using tmp As New System.Drawing.Bitmap(ms)
                                backBmp = New System.Drawing.Bitmap(tmp)
                            End Using

                            ms.Close()  'this closes the stream to prevent enumerable errors so you can open and close an image more than once
                            ms.Dispose()
                        Else
                            ' Unlike GetCheckImage, this message adds the service's error code and
                            ' message from i.Error.
                            MsgBox("Check image could not be located (id=" & id & "). This is most likely because the source was an ePayment or PayLease payment where no check image exists. Error Code: " & i.Error.ErrorCode & "Error: " & i.Error.ErrorMessage, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Image Not Found")
                        End If

                    Else
                        'we don't currently have any data to demo with..
                        frontBmp = Nothing
                        backBmp = Nothing

                        ' Demo images are read from a Demo folder next to this assembly. The
                        ' folder path comes from removing the file name QUAVENO.dll from the
                        ' assembly location.
                        If System.IO.File.Exists(System.Reflection.Assembly.GetExecutingAssembly().Location.Replace("QUAVENO.dll", "") & "Demo\" & "ar_check_front.bmp") Then
                            ' Each demo side is loaded only if its file exists, but the dialog
                            ' below needs both.
                            frontBmp = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().Location.Replace("QUAVENO.dll", "") & "Demo\" & "ar_check_front.bmp")
                        End If
                        If System.IO.File.Exists(System.Reflection.Assembly.GetExecutingAssembly().Location.Replace("QUAVENO.dll", "") & "Demo\" & "ar_check_back.bmp") Then
                            backBmp = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().Location.Replace("QUAVENO.dll", "") & "Demo\" & "ar_check_back.bmp")
                        End If
                    End If

                    ' The dialog opens only when both sides are present. Otherwise the wait
                    ' indicator is released and nothing is shown.
                    If frontBmp IsNot Nothing And backBmp IsNot Nothing Then
                        ' The AR path always passes True as the third argument, where the AP path
                        ' passes the result of its amount comparison.
                        Dim f As New frmCheck(frontBmp, backBmp, True)
                        RaiseEvent CancelWaitThread()
                        f.ShowDialog()
                    Else
                        RaiseEvent CancelWaitThread()
                    End If

                Case QUAVENOCheckTypes.AP
                    If Not bDemoMode Then
                        Dim r As CheckResource

                        r = New CheckResource(mAPIConfig)
                        acctnum = xNullFunctions.decNull(args(0))
                        amt = xNullFunctions.decNull(args(1))
                        checkamt = xNullFunctions.decNull(args(2))

                        Dim bFound As Boolean = False

                        ' The extra trailing Nothing goes to a fifth Find parameter that
                        ' IsAPCheckAvailable leaves at its default.
                        Dim l As ResourceListResult(Of Check) = r.Find(Nothing, Nothing, acctnum, amt, Nothing)

                        If l.HasData Then
                            For Each c As Check In l.Data
                                ' The same match rule as IsAPCheckAvailable: numeric account
                                ' number plus check number against args(1).
                                If CDbl(CStr(c.AccountNumber)) = acctnum And c.CheckNumber = amt Then
                                    ' Neither download result is tested for success. A missing
                                    ' file makes Write throw, and the outer Catch reports it.
                                    Dim i As ResourceFileResult(Of Check) = r.File(c.CheckID, CheckSide.Front)
                                    Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()
                                    frontBmp = Nothing
                                    backBmp = Nothing
                                    ms.Write(i.File, 0, i.File.Length)
                                    frontBmp = New System.Drawing.Bitmap(ms)

                                    i = r.File(c.CheckID, CheckSide.Back)
                                    ms = New System.IO.MemoryStream()
                                    ms.Write(i.File, 0, i.File.Length)
                                    Using tmp As New System.Drawing.Bitmap(ms)
                                        backBmp = New System.Drawing.Bitmap(tmp)
                                    End Using

                                    ms.Close()  'this closes the stream to prevent enumerable errors so you can open and close an image more than once
                                    ms.Dispose()

                                    ' The third argument is whether the bank's check amount equals
                                    ' the expected amount. For example, a check for 295.00 against
                                    ' an expected 295 gives True, and against 300 gives False. The
                                    ' expected amount is passed as well.
                                    Dim f As New frmCheck(frontBmp, backBmp, c.CheckAmount = checkamt, checkamt)
                                    RaiseEvent CancelWaitThread()
                                    f.ShowDialog()
                                    bFound = True
                                    ' Only the first matching check is shown, even if later
                                    ' entries would also match.
                                    Exit For
                                End If
                            Next
                        End If
                        ' Also raised when the search returned no data at all.
                        If Not bFound Then
                            RaiseEvent ItemNotFound()
                        End If
                    Else
                        'we don't currently have any data to demo with..
                        frontBmp = Nothing
                        backBmp = Nothing

                        ' The AP demo needs both image files. If either is missing, ItemNotFound
                        ' is raised instead of showing a single side.
                        If System.IO.File.Exists(System.Reflection.Assembly.GetExecutingAssembly().Location.Replace("QUAVENO.dll", "") & "Demo\" & "ap_check_front.bmp") And System.IO.File.Exists(System.Reflection.Assembly.GetExecutingAssembly().Location.Replace("QUAVENO.dll", "") & "Demo\" & "ap_check_back.bmp") Then
                            frontBmp = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().Location.Replace("QUAVENO.dll", "") & "Demo\" & "ap_check_front.bmp")
                            backBmp = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly().Location.Replace("QUAVENO.dll", "") & "Demo\" & "ap_check_back.bmp")

                            Dim f As New frmCheck(frontBmp, backBmp, True, CDec(295))
                            RaiseEvent CancelWaitThread()
                            f.ShowDialog()
                        Else
                            RaiseEvent ItemNotFound()
                        End If
                    End If  'Not bDemoMode
            End Select
        Catch ex As Exception
            ' Raised again here so a caller's wait display closes even when the failure happened
            ' before any dialog opened.
            RaiseEvent CancelWaitThread()
            MsgBox("An unexpected error happened while retrieving the check image from Northwind Savings (id=" & id & "). Please try again later. Error: " & ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Downloads both sides for each lockbox check id and shows all complete pairs in one frmCheck
    ''' dialog. Ids whose front or back cannot be loaded are skipped without a message. The dialog
    ''' opens even when no pair was collected.
    ''' </summary>
    Public Sub ViewMultipleARChecks(ByVal listCheckID As List(Of Integer))
        Dim l As New List(Of CheckImage)
        Dim r As LockboxCheckResource = New LockboxCheckResource(mAPIConfig)
        ' Created before the loop so the Close and Dispose at the end of an iteration always have
        ' a stream, even when neither side of the first id loads.
        Dim ms As System.IO.MemoryStream = New System.IO.MemoryStream()

        For Each i As Integer In listCheckID
            ' Reset every iteration so a failed download cannot reuse the previous check's bitmap.
            frontBmp = Nothing
            backBmp = Nothing

            Dim aImage As ResourceFileResult(Of LockboxCheck) = r.File(i, CheckSide.Front)
            If aImage.Succeeded AndAlso aImage.File IsNot Nothing Then
                ms = New System.IO.MemoryStream()
                ms.Write(aImage.File, 0, aImage.File.Length)
                ' As in GetCheckImage, the front bitmap stays on its stream, while the back is
                ' copied off its stream below.
                frontBmp = New System.Drawing.Bitmap(ms)
            End If

            aImage = r.File(i, CheckSide.Back)
            If aImage.Succeeded AndAlso aImage.File IsNot Nothing Then
                ms = New System.IO.MemoryStream()
                ms.Write(aImage.File, 0, aImage.File.Length)
                Using tmp As New System.Drawing.Bitmap(ms)
                    backBmp = New System.Drawing.Bitmap(tmp)
                End Using
            End If

            ' A pair is added only when both sides loaded for this id.
            If frontBmp IsNot Nothing And backBmp IsNot Nothing Then
                l.Add(New CheckImage(frontBmp, backBmp))
            End If

            ' Only the stream last assigned is closed here: the back stream, or the front stream
            ' when the back failed.
            ms.Close()  'this closes the stream to prevent enumerable errors so you can open and close an image more than once
            ms.Dispose()
        Next
        Dim f As New frmCheck(l)
        RaiseEvent CancelWaitThread()
        f.ShowDialog()

    End Sub

    ''' <summary>
    ''' Adds pending activity to the posted balance. It starts from GetAccountBalance and adds every
    ''' pending TransactionAmount as the service signs it. For example, 1000 plus -250 plus 40 gives
    ''' 790. If the pending lookup fails, the posted balance is still returned with True, and eMsg
    ''' holds the pending error. On False, Balance is not changed.
    ''' </summary>
    Public Function GetLiveAccountBalance(AccountNumber As String, ByRef Balance As Decimal, ByRef eMsg As String) As Boolean
        Try
            Dim OrigBalance As Decimal = 0
            ' Passed ByRef, so GetAccountBalance replaces it with the record's own date. That date
            ' is not passed back to this method's caller.
            Dim BalanceAsOf As Date = Today

            If GetAccountBalance(AccountNumber, OrigBalance, BalanceAsOf, eMsg) Then
                Dim pendingTrans As New List(Of PendingTransaction)
                If GetPendingTransactions(AccountNumber, pendingTrans, eMsg) Then
                    For Each p As PendingTransaction In pendingTrans
                        OrigBalance += p.TransactionAmount
                    Next
                End If
                Balance = OrigBalance
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Requests account records from four days before BalanceAsOf through BalanceAsOf, so a
    ''' BalanceAsOf of the 10th searches the 6th to the 10th. The last record in the returned list
    ''' supplies both Balance and BalanceAsOf. Returns True only when a record was found. Every
    ''' other path ends at the final Return False, with eMsg describing why.
    ''' </summary>
    Public Function GetAccountBalance(AccountNumber As String, ByRef Balance As Decimal, ByRef BalanceAsOf As Date, ByRef eMsg As String) As Boolean
        Dim bFound As Boolean = False

        Try
            Dim r As AccountResource
            Dim l As ResourceListResult(Of Account)

            r = New AccountResource(mAPIConfig)

            ' CDec throws on a non-numeric account number, and the Catch below turns that into
            ' eMsg.
            l = r.Find(CDec(AccountNumber), DateAdd(DateInterval.Day, -4, BalanceAsOf), BalanceAsOf, Nothing)
            If l.HasData Then
                ' The loop runs from the end and exits on its first pass, so it reads only
                ' l.Data(Count - 1) and only when the list has at least one item.
                For a As Integer = l.Data.Count - 1 To 0 Step -1
                    bFound = True

                    Balance = l.Data(a).CurrentBalance  'available balance 7/14/2020
                    BalanceAsOf = l.Data(a).BalanceAsOfDate
                    Exit For
                Next
            Else
                ' With no data and valid authorization, the code falls through to the not-found
                ' message.
                If Not l.AuthSucceeded Then
                    eMsg = "DataVault credentials are invalid."
                    Return False    'this should let the end user know they need to check their credentials at DataVault
                End If
            End If

            ' Without a record, eMsg gets the not-found text and control continues to the final
            ' Return False.
            If bFound Then Return True Else eMsg = "The bank account number (" & AccountNumber & ") could not be located at Northwind Savings, so no balance could be retrieved.  Please ensure your bank account number for this GL account is accurate."   'HD# 66810
        Catch ex As Exception
            eMsg = "An error occurred while attempting to retrieve the account balance.  The error was:  " & ex.Message
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Replaces the caller's list with a new one before any call, so even on failure the caller
    ''' gets an empty list rather than stale entries. Each SDK pending transaction is wrapped in the
    ''' local PendingTransaction type. Returns True whenever no exception is thrown, including when
    ''' the service returned no data.
    ''' </summary>
    Public Function GetPendingTransactions(AccountNumber As String, ByRef PendingTransactions As List(Of PendingTransaction), ByRef eMsg As String) As Boolean
        Try
            Dim r As TransactionResource

            PendingTransactions = New List(Of PendingTransaction)

            r = New TransactionResource(mAPIConfig)

            Dim l As ResourceListResult(Of TALBERO.DataVault.Sdk.PendingTransaction) = r.Pending(AccountNumber)
            If l.HasData Then
                For Each lp As TALBERO.DataVault.Sdk.PendingTransaction In l.Data
                    Dim tmp As New PendingTransaction(lp)
                    PendingTransactions.Add(tmp)
                Next
            End If
            Return True

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Books a transfer and returns True only when the response carries a reference that is neither
    ''' empty nor "0". eMsg is set only when an exception is thrown, so a False caused by a missing
    ''' reference leaves the caller's eMsg as it was.
    ''' </summary>
    Public Function BookTransfer(fromAcctNumber As String, toAcctNumber As String, Amount As Decimal, TransactionID As Integer, ByRef eMsg As String) As Boolean
        Try
            Dim t As ResourceItemResult(Of Transfer)
            Dim r As TransferResource

            r = New TransferResource(mAPIConfig)
            t = r.Add(fromAcctNumber, toAcctNumber, Amount, TransactionID)
            If t.HasData AndAlso (t.Data.TransferReference <> "" And t.Data.TransferReference <> "0") Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Lists the statement dates and types for an account. eMsg is cleared at the start, and the
    ''' method returns Nothing on an exception. Each statement dated later than the one processed
    ''' just before it is put at the front, and any other is appended. For dates in the order 1st,
    ''' 3rd, 2nd of a month, the result is [3rd, 1st, 2nd].
    ''' </summary>
    Public Function GetAvailableStatementList(AccountNumber As String, ByRef eMsg As String) As List(Of Common_Objects.QUAVENOStatementInfo)
        Dim l As New List(Of Common_Objects.QUAVENOStatementInfo)

        eMsg = ""
        Try
            Dim t As ResourceListResult(Of Statement)
            Dim r As StatementResource

            r = New StatementResource(mAPIConfig)

            t = r.Find(Nothing, Nothing, Nothing, Nothing, AccountNumber)
            ' A starting value earlier than any expected statement date, so the first statement
            ' always goes to the front of the list.
            Dim latestReceived As Date = CDate(New Date(2000, 1, 1))
            If t.HasData Then
                For Each s As Statement In t.Data

                    If latestReceived < CDate(s.StatementDate) Then
                        l.Insert(0, New Common_Objects.QUAVENOStatementInfo(s.StatementDate, s.StatementType))
                    Else
                        l.Add(New Common_Objects.QUAVENOStatementInfo(s.StatementDate, s.StatementType))
                    End If
                    ' Holds the previous statement's date, not the latest seen so far, which is
                    ' what produces the ordering in the example above.
                    latestReceived = s.StatementDate
                Next
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return Nothing
        End Try

        Return l
    End Function

    ''' <summary>
    ''' Finds the account's statements for the given date, saves each one as a PDF in the temp
    ''' folder, and opens it with Process.Start. Returns True when nothing matches. An exception
    ''' from the download, the write or the launch stops the loop and returns False with the
    ''' message.
    ''' </summary>
    Public Function GetStatement(AccountNumber As String, StatementDate As System.DateTime, ByRef eMsg As String) As Boolean
        Dim r As StatementResource

        Try
            r = New StatementResource(mAPIConfig)
            Dim t As ResourceListResult(Of Statement) = r.Find(StatementDate, Nothing, Nothing, Nothing, AccountNumber)
            If t.HasData Then
                For Each s As Statement In t.Data
                    Dim sr As ResourceFileResult(Of Statement) = r.File(s.StatementID)

                    ' The temp path is made by appending "temp\" directly, so
                    ' gUnifiedUserSettingsPath must already end with a path separator.
                    Dim settingsPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                    Dim targetStatementFile As String = settingsPath & "temp\statement_" & s.StatementID & ".pdf"
                    Dim success As Boolean = True
                    Dim idx As Integer = 0
                    ' If writing fails (for instance when a copy with that name is still open),
                    ' the write is retried with a numeric suffix: statement_42.pdf, then
                    ' statement_42_1.pdf, statement_42_2.pdf. The loop ends when a write
                    ' succeeds; with no file data or no temp folder the error is rethrown.
                    Do
                        success = True
                        Try
                            System.IO.File.WriteAllBytes(targetStatementFile, sr.File)
                        Catch ex As Exception
                            ' A missing file or a missing temp folder would make every retry fail
                            ' the same way, so these cases are rethrown to the outer Catch instead
                            ' of looping forever.
                            If sr.File Is Nothing OrElse Not System.IO.Directory.Exists(settingsPath & "temp") Then Throw
                            idx += 1
                            targetStatementFile = settingsPath & "temp\statement_" & s.StatementID & "_" & idx & ".pdf"
                            success = False
                        End Try
                    Loop Until success

                    ' Each statement found opens as soon as it is written, so several matches open
                    ' several files.
                    System.Diagnostics.Process.Start(targetStatementFile)

                Next
            End If
            Return True
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Picks the newest statement dated within StartDate to EndDate, both ends included. It saves
    ''' that statement as a PDF and returns its path without opening it. For statements on the 10th,
    ''' 20th and 30th and a range of the 15th to the 30th, it picks the 30th. Returns an empty
    ''' string with eMsg set when nothing falls in the range or an exception occurs.
    ''' </summary>
    Public Function GetLatestStatementFromDate(AccountNumber As String, StartDate As Date, EndDate As Date, ByRef eMsg As String) As String
        Try
            Dim r As StatementResource
            r = New StatementResource(mAPIConfig)

            Dim rList As ResourceListResult(Of Statement) = r.Find(Nothing, Nothing, Nothing, Nothing, AccountNumber)
            If rList.HasData Then
                Dim latestStatement As Statement = Nothing

                For Each s As Statement In rList.Data
                    ' Uses >= and <=, so statements dated exactly on either bound are included.
                    If s.StatementDate <= EndDate And s.StatementDate >= StartDate Then
                        If latestStatement Is Nothing Then
                            latestStatement = s
                        Else
                            ' A strict comparison, so when two statements share the latest date,
                            ' the first one returned is kept.
                            If s.StatementDate > latestStatement.StatementDate Then
                                latestStatement = s
                            End If
                        End If
                    End If
                Next

                If latestStatement IsNot Nothing Then
                    Dim sr As ResourceFileResult(Of Statement) = r.File(latestStatement.StatementID)

                    Dim settingsPath As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
                    Dim targetStatementFile As String = settingsPath & "temp\statement_" & latestStatement.StatementID & ".pdf"
                    Dim success As Boolean = True
                    Dim idx As Integer = 0
                    ' The same suffix-retry write loop as GetStatement. The returned path is
                    ' whichever file name finally succeeded.
                    Do
                        success = True
                        Try
                            System.IO.File.WriteAllBytes(targetStatementFile, sr.File)
                        Catch ex As Exception
                            If sr.File Is Nothing OrElse Not System.IO.Directory.Exists(settingsPath & "temp") Then Throw
                            idx += 1
                            targetStatementFile = settingsPath & "temp\statement_" & latestStatement.StatementID & "_" & idx & ".pdf"
                            success = False
                        End Try
                    Loop Until success

                    Return targetStatementFile
                Else
                    eMsg = "No statements available for account " & AccountNumber & " between " & StartDate.ToShortDateString & " and " & EndDate.ToShortDateString & "."
                    Return ""
                End If
            Else
                eMsg = "No statements available for account " & AccountNumber & " between " & StartDate.ToShortDateString & " and " & EndDate.ToShortDateString & "."
                Return ""
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Scans lockbox checks one day at a time, from today backward through the 90th day before
    ''' today, so 91 days in all. Each check's whole attribute string is parsed without splitting on
    ''' "~". A check with attribute data raises FindAndUpdateQUAVENOLockboxCheckID, and one without
    ''' raises NoAttributeData. Results is never set, and the method always returns True unless an
    ''' exception escapes.
    ''' </summary>
    Public Function LinkLockboxRecords(ByRef Results As String) As Boolean
        Dim r As LockboxCheckResource = New LockboxCheckResource(mAPIConfig)
        Dim l As ResourceListResult(Of LockboxCheck)
        Dim dt As Date = Today

        Do
            l = r.Find(dt)

            If l.HasData Then
                For Each lc As LockboxCheck In l.Data
                    ' In Visual Basic, a Nothing string compares equal to "", so checks with no
                    ' attribute string also take the NoAttributeData path.
                    If lc.AttributeData <> "" Then
                        Dim ad As Common_Objects.QUAVENOAttributeData = New Common_Objects.QUAVENOAttributeData(lc.AttributeData)
                        CleanUpAttributeData(ad)
                        ' Parsed records without a company id raise no event at all.
                        If ad.CompanyID <> "" Then
                            RaiseEvent FindAndUpdateQUAVENOLockboxCheckID(ad, lc.LockboxCheckID, lc.CheckEffectiveDate, l.Data.Count)
                        End If
                    Else
                        RaiseEvent NoAttributeData(lc)
                    End If
                Next
            End If
            ' The loop test runs after the step back. Once the day before the 90th is reached,
            ' DateDiff returns 91 and the scan stops.
            dt = DateAdd(DateInterval.Day, -1, dt)
        Loop While DateDiff(DateInterval.Day, dt, Today) <= 90
        Return True
    End Function

    ''' <summary>
    ''' Normalizes the account and association numbers in place, so records with and without zero
    ''' padding compare equal. For example, "000452" and "452" both become "452".
    ''' </summary>
    Private Sub CleanUpAttributeData(ByRef ad As Common_Objects.QUAVENOAttributeData)
        ad.AccountNumber = RemoveLeadingZeros(ad.AccountNumber)
        ad.AssociationID = RemoveLeadingZeros(ad.AssociationID)
    End Sub

    ''' <summary>
    ''' Returns the text from the first non-zero character onward. "000123" becomes "123", but an
    ''' all-zero or empty string is returned unchanged, so "0000" stays "0000". A Nothing argument
    ''' throws at str.Length.
    ''' </summary>
    Private Function RemoveLeadingZeros(str As String) As String
        Dim s As String = ""
        For a As Integer = 0 To str.Length - 1
            If str.Substring(a, 1) <> "0" Then
                s = str.Substring(a)
                Exit For
            End If
        Next
        ' Without this line, an input made only of zeros would come back as an empty string.
        If s = "" Then s = str
        Return s

    End Function

    ''' <summary>
    ''' Appends rows for one day's lockbox checks to the caller's DataTable without clearing it, and
    ''' needs every column named below to exist. A check gives one of three shapes: no attribute
    ''' data gives one blank row; attribute tokens that all share one account number give one row
    ''' from the first token; tokens with different account numbers give one row per token. Rows
    ''' added before an exception stay in the table, and the method then returns False.
    ''' </summary>
    Public Function GetLockboxRecordsForDate(ByVal batchDate As Date, ByRef dt As DataTable, ByRef eMsg As String) As Boolean
        eMsg = ""

        Try
            Dim r As LockboxCheckResource = New LockboxCheckResource(mAPIConfig)
            Dim rList As ResourceListResult(Of LockboxCheck) = r.Find(batchDate)
            If rList.HasData Then

                For Each rLb As LockboxCheck In rList.Data
                    If rLb.AttributeData = "" Then  'no attribute data
                        Dim row As DataRow = dt.NewRow
                        row("CreditAmount") = (xNullFunctions.decNull(rLb.CheckAmount))
                        ' Falls back to the transaction id when the check number is blank. IIf
                        ' evaluates both branches before choosing one.
                        row("RefNumber") = IIf((xNullFunctions.sNull(rLb.CheckNumber)) = "", xNullFunctions.iNull(rLb.TransactionID), xNullFunctions.sNull(rLb.CheckNumber))
                        row("Unit Account Number") = ""
                        row("DisplayName") = ""
                        row("AttributeData") = ""

                        row("PostingDate") = xNullFunctions.dNull(rLb.CheckEffectiveDate)
                        ' Posting Code ID holds the lockbox check's own bank account number. The
                        ' attribute account number goes to Unit Account Number.
                        row("Posting Code ID") = xNullFunctions.sNull(rLb.AccountNumber)
                        row("LockboxCheckID") = xNullFunctions.iNull(rLb.LockboxCheckID)

                        row("AccountNumber") = ""
                        row("Description") = ""
                        row("PostingCode") = ""
                        row("GroupID") = ""
                        ' The remaining columns get blank or zero values here, matching the other
                        ' two row shapes below.
                        row("ClientID") = 0
                        row("Client") = 0
                        row("TAcctID") = 0
                        row("Grouped") = False
                        dt.Rows.Add(row)
                    Else
                        ' Records are separated by "~". For example, "A~B" gives two tokens and
                        ' sets bGrouped, and a trailing "~" gives an empty last token.
                        Dim tokens() As String = rLb.AttributeData.Split("~")
                        Dim bGrouped As Boolean = tokens.Length > 1
                        Dim bOnlyOne As Boolean = True
                        Dim strAcctNum As String = ""

                        ' Compares the cleaned account numbers of the non-empty tokens and stops
                        ' at the first difference. Tokens with "0012" and "12" both clean to "12",
                        ' so they still count as one account.
                        For i As Integer = 0 To tokens.Length - 1
                            If tokens(i) <> "" Then
                                Dim ad As New Common_Objects.QUAVENOAttributeData(tokens(i))

                                CleanUpAttributeData(ad)

                                If strAcctNum = "" Then
                                    strAcctNum = ad.AccountNumber
                                Else
                                    If strAcctNum <> ad.AccountNumber Then
                                        bOnlyOne = False
                                        Exit For
                                    End If
                                End If
                            End If
                        Next
                        ' All tokens share one account, so a single row carries the whole check
                        ' amount, and Grouped is False even when there were several tokens.
                        If bOnlyOne = True Then
                            Dim row As DataRow = dt.NewRow  'if different attributes have the same accaunt number
                            row("CreditAmount") = (xNullFunctions.decNull(rLb.CheckAmount))
                            row("RefNumber") = IIf((xNullFunctions.sNull(rLb.CheckNumber)) = "", xNullFunctions.iNull(rLb.TransactionID), xNullFunctions.sNull(rLb.CheckNumber))

                            If tokens.Length > 0 Then
                                Dim ad As New Common_Objects.QUAVENOAttributeData(tokens(0))

                                CleanUpAttributeData(ad)

                                row("Unit Account Number") = ad.AccountNumber
                                row("DisplayName") = ad.Name
                                row("AttributeData") = tokens(0)
                            Else
                                row("Unit Account Number") = ""
                                row("DisplayName") = ""
                                row("AttributeData") = ""
                            End If

                            row("PostingDate") = xNullFunctions.dNull(rLb.CheckEffectiveDate)
                            row("Posting Code ID") = xNullFunctions.sNull(rLb.AccountNumber)
                            row("LockboxCheckID") = xNullFunctions.iNull(rLb.LockboxCheckID)
                            row("Grouped") = False
                            row("AccountNumber") = ""
                            row("Description") = ""
                            row("PostingCode") = ""
                            row("GroupID") = ""
                            row("ClientID") = 0
                            row("Client") = 0
                            row("TAcctID") = 0

                            dt.Rows.Add(row)

                        Else
                            ' Each token gets its own row, and Grouped is True whenever the
                            ' attribute string had more than one token.
                            For i As Integer = 0 To tokens.Length - 1
                                Dim row As DataRow = dt.NewRow  'if different attributes have the same accaunt number
                                Dim ad As Common_Objects.QUAVENOAttributeData = Nothing
                                ' A non-empty token supplies its own amount and reference. An
                                ' empty token falls back to the check's amount and the full
                                ' attribute string.
                                If tokens(i) <> "" Then
                                    ad = New Common_Objects.QUAVENOAttributeData(tokens(i))
                                    CleanUpAttributeData(ad)

                                    'this is for lockboxcheck Ids with differnt account numbers in their attributes fields
                                    row("CreditAmount") = (xNullFunctions.decNull(ad.Amount))
                                    ' The reference is chosen in order: the token's check number,
                                    ' then the lockbox check number, then the transaction id.
                                    row("RefNumber") = IIf(ad.CheckNumber <> "", ad.CheckNumber, IIf(xNullFunctions.sNull(rLb.CheckNumber) <> "", xNullFunctions.sNull(rLb.CheckNumber), xNullFunctions.iNull(rLb.TransactionID)))
                                    row("Unit Account Number") = ad.AccountNumber
                                    row("DisplayName") = ad.Name
                                    row("AttributeData") = tokens(i)
                                Else
                                    row("CreditAmount") = (xNullFunctions.decNull(rLb.CheckAmount))
                                    row("RefNumber") = IIf((xNullFunctions.sNull(rLb.CheckNumber)) <> "", xNullFunctions.sNull(rLb.CheckNumber), xNullFunctions.iNull(rLb.TransactionID))
                                    row("Unit Account Number") = ""
                                    row("DisplayName") = ""
                                    row("AttributeData") = xNullFunctions.sNull(rLb.AttributeData)
                                End If

                                row("PostingDate") = xNullFunctions.dNull(rLb.CheckEffectiveDate)
                                row("Posting Code ID") = xNullFunctions.sNull(rLb.AccountNumber)
                                row("LockboxCheckID") = xNullFunctions.iNull(rLb.LockboxCheckID)

                                row("Grouped") = bGrouped

                                row("AccountNumber") = ""
                                row("Description") = ""
                                row("PostingCode") = ""
                                row("GroupID") = ""
                                row("ClientID") = 0
                                row("Client") = 0
                                row("TAcctID") = 0
                                dt.Rows.Add(row)
                            Next

                        End If

                        'this is for lockboxcheck Ids with differnt account numbers in their attributes fields

                    End If
                Next
            End If
            Return True

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns the transactions imported under one batch id, each copied into a QUAVENOTransaction
    ''' with its parsed attribute data. An item whose field copy throws is dropped without notice.
    ''' Any other exception ends the loop and returns the items collected so far, so the result is a
    ''' list, possibly empty, and never Nothing.
    ''' </summary>
    Public Function FindTransactionData(BatchID As Long) As List(Of Common_Objects.QUAVENOTransaction)
        Dim t As ResourceListResult(Of Transaction)
        Dim r As TransactionResource
        Dim l As List(Of Common_Objects.QUAVENOTransaction) = New List(Of Common_Objects.QUAVENOTransaction)

        Try
            r = New TransactionResource(mAPIConfig)

            t = r.Find(Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, BatchID)

            If t.HasData Then
                For Each tx As Transaction In t.Data
                    Dim trans As New Common_Objects.QUAVENOTransaction
                    ' Parsed outside the inner Try, so a parse failure goes to the outer Catch and
                    ' ends processing of the rest of the batch.
                    Dim ppbiad As New Common_Objects.QUAVENOAttributeData(tx.AttributeData)
                    Try
                        trans.AccountNumber = tx.AccountNumber
                        trans.AccountType = tx.AccountType
                        trans.AdditionalInfo = tx.AdditionalInfo
                        trans.AdditionalInfo2 = tx.AdditionalInfo2
                        trans.CheckBackFileType = xNullFunctions.sNull(tx.CheckBackFileType)
                        trans.CheckEffectiveDate = CDate(xNullFunctions.dNull(tx.CheckEffectiveDate))
                        trans.CheckFrontFileType = xNullFunctions.sNull(tx.CheckFrontFileType)
                        trans.CheckNumber = CLng(xNullFunctions.lNull(tx.CheckNumber))
                        trans.CheckProcessedDate = CDate(xNullFunctions.dNull(tx.CheckProcessedDate))
                        trans.SourceID = tx.SourceID
                        trans.TranCodeID = tx.TrancodeID
                        trans.TransactionAmount = tx.TransactionAmount
                        trans.TransactionDate = tx.TransactionDate
                        trans.TransactionDescription = tx.TransactionDescription
                        ' CInt throws for an id above Integer.MaxValue, and then this item is
                        ' skipped.
                        trans.TransactionID = CInt(tx.TransactionID)
                        trans.TransactionType = tx.TransactionType
                        trans.AttributeData = ppbiad
                        l.Add(trans)
                    Catch ex As Exception
                    End Try
                Next
            End If

        Catch ex As Exception
        End Try
        Return l
    End Function

    ''' <summary>
    ''' Gets the transactions affecting an account and/or a date range
    ''' </summary>
    ''' <param name="AccountNumber">If no accountnumber is entered (""), then all transactions for all accounts will be returned</param>
    ''' <param name="FromDate"></param>
    ''' <param name="EndDate"></param>
    ''' <param name="erMsg"></param>
    ''' <returns></returns>
    Public Function GetTransactions(AccountNumber As String, FromDate As System.DateTime, EndDate As System.DateTime, ByRef erMsg As String) As List(Of Common_Objects.QUAVENOTransaction)
        ' erMsg works as a progress marker. Each step writes a code, so after an exception the
        ' message starts with the code of the last step reached, followed by the exception text
        ' and stack trace. On success erMsg still holds a code, for example "109" when no data
        ' came back or "116" after the last item, so callers must test the return value for
        ' Nothing rather than test erMsg.
        erMsg = "101"
        Dim t(3) As ResourceListResult(Of Transaction)
        Dim r(2) As TransactionResource
        Dim l As List(Of Common_Objects.QUAVENOTransaction) = New List(Of Common_Objects.QUAVENOTransaction)

        Try
            erMsg = "102"
            r(0) = New TransactionResource(mAPIConfig)
            erMsg = "103"

            erMsg = "104"
            ' An empty account number leaves out the account filter, so the query covers only the
            ' date range.
            If AccountNumber = "" Then
                erMsg = "105"
                t(1) = r(0).Find(FromDate, EndDate)
                erMsg = "106"
            Else
                erMsg = "107"
                t(1) = r(0).Find(FromDate, EndDate, Nothing, Nothing, Nothing, AccountNumber)
                erMsg = "108"
            End If

            erMsg = "109"
            If t(1).HasData Then
                erMsg = "110"
                For Each tx As Transaction In t(1).Data
                    erMsg = "111"
                    Dim trans As New Common_Objects.QUAVENOTransaction
                    erMsg = "112"
                    ' These codes are overwritten at once unless the next line throws. A Nothing
                    ' item fails on tx.AttributeData, so the report then starts with "119".
                    If tx Is Nothing Then erMsg = "119"
                    If tx.AttributeData Is Nothing Then erMsg = "120"
                    erMsg = "122"
                    Dim ppbiad As New Common_Objects.QUAVENOAttributeData(tx.AttributeData)
                    erMsg = "113"
                    ' Unlike FindTransactionData, l.Add is outside this Try, so an item whose copy
                    ' fails partway is still added with the fields it got.
                    Try
                        erMsg = "114"
                        trans.AccountNumber = tx.AccountNumber
                        trans.AccountType = tx.AccountType
                        trans.AdditionalInfo = tx.AdditionalInfo
                        trans.AdditionalInfo2 = tx.AdditionalInfo2
                        trans.CheckBackFileType = xNullFunctions.sNull(tx.CheckBackFileType)
                        trans.CheckEffectiveDate = CDate(xNullFunctions.dNull(tx.CheckEffectiveDate))
                        trans.CheckFrontFileType = xNullFunctions.sNull(tx.CheckFrontFileType)
                        trans.CheckNumber = CLng(xNullFunctions.lNull(tx.CheckNumber))
                        trans.CheckProcessedDate = CDate(xNullFunctions.dNull(tx.CheckProcessedDate))
                        trans.SourceID = tx.SourceID
                        trans.TranCodeID = tx.TrancodeID
                        trans.TransactionAmount = tx.TransactionAmount
                        trans.TransactionDate = tx.TransactionDate
                        trans.TransactionDescription = tx.TransactionDescription
                        trans.TransactionID = CInt(tx.TransactionID)
                        trans.TransactionType = tx.TransactionType
                        trans.AttributeData = ppbiad
                    Catch ex As Exception

                    End Try
                    erMsg = "115"
                    l.Add(trans)
                    erMsg = "116"
                Next

            End If

        Catch ex As Exception
            ' erMsg always holds a progress code here, so the exception text starts on a new line
            ' after it.
            If erMsg <> "" Then erMsg = erMsg & vbCrLf
            erMsg = erMsg & (ex.ToString)
            erMsg = erMsg & vbCrLf & ex.StackTrace
            Return Nothing
        End Try


        Return l
    End Function

    ''' <summary>
    ''' Copies a PositivePayEntry into the SDK's NewPositivePay and submits it. CDec on the account
    ''' number throws for non-numeric text, which comes back in eMsg. A rejected submission returns
    ''' False with the formatted report from FormattedErrors.
    ''' </summary>
    Public Function SendPositivePayEntry(ppe As Common_Objects.PositivePayEntry, ByRef eMsg As String) As Boolean
        eMsg = ""
        Try
            Dim r As PositivePayResource = New PositivePayResource(mAPIConfig)
            Dim pp As NewPositivePay = New NewPositivePay() With {.ABANumber = ppe.ABANumber,
                                                                  .AccountNumber = CDec(ppe.AccountNumber),
                                                                  .CheckAmount = ppe.CheckAmount,
                                                                  .CheckNumber = ppe.CheckNumber,
                                                                  .IssueDate = ppe.IssueDate,
                                                                  .IsVoid = ppe.IsVoid,
                                                                  .PayeeDescription = ppe.PayeeDescription}

            ' Taken in UTC just before the request, so the error report shows when the entry was
            ' sent.
            Dim timestamp As DateTime = DateTime.UtcNow
            Dim response As ResourceItemResult(Of PositivePay) = r.Add(pp)
            If (response.Succeeded) Then
                Return True
            Else
                eMsg = FormattedErrors(response, pp, timestamp)
                Return False
            End If

        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a multi-line report in which every line starts with "[PositivePayError]". It contains
    ''' the send time, the service error block, and the check amount, number, issue date, payee and
    ''' void flag. ABANumber and AccountNumber are not included. A Nothing response gives an empty
    ''' string.
    ''' </summary>
    Private Function FormattedErrors(response As ResourceItemResult(Of PositivePay), positivePayEntry As NewPositivePay, timestamp As DateTime) As String
        If (response Is Nothing) Then
            Return String.Empty
        End If

        Const category As String = "PositivePayError"
        Dim s As Text.StringBuilder = New Text.StringBuilder


        s.AppendLine(String.Format("[{0}] An error occurred.", category))
        s.AppendLine(String.Format("[{0}] Entry sent at : {1} (UTC)", category, timestamp))
        ' Append rather than AppendLine, because each line from the nested report already ends
        ' with a newline.
        s.Append(FormattedErrors(response.Error, response.ExceptionMessage, category))
        s.AppendLine(String.Format("[{0}] CheckAmount: {1}", category, positivePayEntry.CheckAmount))
        s.AppendLine(String.Format("[{0}] CheckNumber: {1}", category, positivePayEntry.CheckNumber))
        s.AppendLine(String.Format("[{0}] IssueDate: {1}", category, positivePayEntry.IssueDate))
        s.AppendLine(String.Format("[{0}] PayeeDescription: {1}", category, positivePayEntry.PayeeDescription))
        ' IsVoid is nullable, and a missing value is written as the word null instead of an empty
        ' field.
        If positivePayEntry.IsVoid.HasValue Then
            s.AppendLine(String.Format("[{0}] IsVoid: {1}", category, positivePayEntry.IsVoid))
        Else
            s.AppendLine(String.Format("[{0}] IsVoid: null", category))
        End If

        Return s.ToString
    End Function

    ''' <summary>
    ''' Formats the service's error code, message and details, plus the exception message when it
    ''' has text. Returns an empty string when err is Nothing, even if exceptionMessage has text, so
    ''' that message only appears alongside an Error object.
    ''' </summary>
    Private Function FormattedErrors(err As [Error], exceptionMessage As String, prefix As String) As String
        If (err Is Nothing) Then
            Return String.Empty
        End If
        Dim s As Text.StringBuilder = New Text.StringBuilder
        ' A missing error code is shown as "Not Provided" rather than as an empty value.
        If (err.ErrorCode.HasValue) Then
            s.AppendLine(String.Format("[{0}] ErrorCode: {1}", prefix, err.ErrorCode))
        Else
            s.AppendLine(String.Format("[{0}] ErrorCode: Not Provided", prefix))
        End If
        s.AppendLine(String.Format("[{0}] ErrorMessage: {1}", prefix, err.ErrorMessage))
        s.AppendLine(String.Format("[{0}] ErrorDetails: {1}", prefix, err.ErrorDetails))
        If (Not String.IsNullOrEmpty(exceptionMessage)) Then
            s.AppendLine(String.Format("[{0}] ExceptionMessage: {1}", prefix, exceptionMessage))
        End If
        Return s.ToString
    End Function

    ''' <summary>
    ''' Places a stop payment on one check. Success depends only on p.Succeeded, and both HasData
    ''' outcomes return True. A failure without an exception gets a fixed message, and an exception
    ''' gets its own message.
    ''' </summary>
    Public Function StopPayment(accountNumber As String, checkNumber As Integer, checkDate As Date, amount As Decimal, reason As String, ByRef eMsg As String) As Boolean
        Try
            eMsg = ""
            Dim r As StopPaymentResource = New StopPaymentResource(mAPIConfig)
            ' The empty fifth argument leaves that AddCheck parameter at its optional default.
            Dim p As ResourceItemResult(Of StopPayment) = r.AddCheck(accountNumber, checkNumber, checkDate, amount,, reason)
            If p.Succeeded Then
                If p.HasData Then
                    Return True
                Else
                    Return True
                End If
            Else
                eMsg = "The stop payment process failed at DataVault."
                Return False
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function


    'Added 5/7/2018
    Public Function ReadyToRun(resourceName As String, LastRunDate As Date, ByRef eMsg As String) As Boolean
        ' Checks whether any batch for LastRunDate, and that single date only, has a positive
        ' count for the named resource. resourceName must be one of the six Case strings. Any
        ' other name leaves lCount at 0, so the result is False. When FindBatch returns Nothing,
        ' the result is False and eMsg may hold its error.
        Try
            eMsg = ""
            Dim listBatch = FindBatch(LastRunDate, eMsg)
            If listBatch IsNot Nothing Then
                For Each b As Batch In listBatch

                    Dim lCount As Integer = 0

                    Select Case resourceName
                        Case "AttributeData"
                            lCount = b.AttributeDataCount
                        Case "Transaction"
                            lCount = b.TransactionCount
                        Case "Payment"
                            lCount = b.PaymentCount
                        Case "Lockbox"
                            lCount = b.LockboxCheckCount
                        Case "Check"
                            lCount = b.CheckCount
                        Case "Statement"
                            lCount = b.StatementCount
                    End Select
                    If lCount > 0 Then
                        Return True
                    End If
                Next
            End If
            Return False
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Collects batches day by day, starting today and going back Min(90, |days between dHardDate
    ''' and today|) + 1 days. A date 10 days back scans 11 days, and one 200 days back scans 91.
    ''' Math.Abs makes a future date scan backward too. Daily errors build up in eMsg as "[date]:
    ''' message", separated by commas.
    ''' </summary>
    Public Function ListBatchSinceDate(dHardDate As DateTime, ByRef eMsg As String) As List(Of Batch)

        Try
            Dim r As BatchResource = New BatchResource(mAPIConfig)
            ' This initial instance is replaced by the first Find call.
            Dim lc As ResourceListResult(Of Batch) = New ResourceListResult(Of Batch)
            Dim listBatch As List(Of Batch) = New List(Of Batch)
            eMsg = ""
            For i As Integer = 0 To Math.Min(90, Math.Abs(DateDiff(DateInterval.Day, dHardDate, Today)))
                Dim dt As DateTime = DateAdd(DateInterval.Day, -i, Today)
                lc = r.Find(dt)
                If lc.HasData Then
                    listBatch.AddRange(lc.Data)
                Else
                    If lc.HasException Then
                        If eMsg = "" Then
                            eMsg = "[" & dt.ToShortDateString & "]: " & " " & lc.ExceptionMessage
                        Else
                            eMsg = eMsg & ", " & "[" & dt.ToShortDateString & "]: " & " " & lc.ExceptionMessage
                        End If
                    End If
                End If
            Next
            ' Returns Nothing only when errors occurred and no batch was found. A partial list can
            ' come back with eMsg still holding errors.
            If eMsg <> "" And listBatch.Count = 0 Then  'ninguno tuvo data y hubieron errores
                Return Nothing
            Else
                Return listBatch
            End If
        Catch ex As Exception
            eMsg = "Get Batches: " & ex.Message
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns the raw SDK result, so the caller has to check its data and error flags. Nothing is
    ''' returned only when an exception is thrown.
    ''' </summary>
    Public Function ListBatch(ByRef eMsg As String) As ResourceListResult(Of Batch)
        Try
            Dim r As BatchResource = New BatchResource(mAPIConfig)
            Dim lc As ResourceListResult(Of Batch) = New ResourceListResult(Of Batch)
            lc = r.List()
            Return lc
        Catch ex As Exception
            eMsg = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the batch, or Nothing. eMsg is set only when the result reports an error or an
    ''' exception is thrown, so on a plain "no data" eMsg keeps whatever the caller passed.
    ''' </summary>
    Public Function GetBatch(batchID As Integer, ByRef eMsg As String) As Batch
        Try
            Dim r As BatchResource = New BatchResource(mAPIConfig)
            Dim lc As ResourceItemResult(Of Batch) = New ResourceItemResult(Of Batch)
            lc = r.Get(batchID)
            If lc.HasData Then
                Return lc.Data
            Else
                If lc.HasError Then
                    eMsg = lc.ExceptionMessage
                End If
                Return Nothing
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the batch list for one date. ReadyToRun relies on this method. The Nothing and eMsg
    ''' rules are the same as in GetBatch.
    ''' </summary>
    Public Function FindBatch(batchDate As DateTime, ByRef eMsg As String) As List(Of Batch)
        Try
            Dim r As BatchResource = New BatchResource(mAPIConfig)
            Dim lc As ResourceListResult(Of Batch) = New ResourceListResult(Of Batch)
            lc = r.Find(batchDate)
            If lc.HasData Then
                Return lc.Data
            Else
                If lc.HasError Then
                    eMsg = lc.ExceptionMessage
                End If
                Return Nothing
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the result only when it has data, and Nothing otherwise. eMsg is touched only on an
    ''' exception.
    ''' </summary>
    Public Function ListAttributeData(ByRef eMsg As String) As ResourceListResult(Of AttributeData)
        Try
            Dim r As AttributeDataResource = New AttributeDataResource(mAPIConfig)
            Dim l As ResourceListResult(Of AttributeData) = r.List()
            If l.HasData Then
                Return l
            Else
                Return Nothing
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the single record or Nothing. eMsg is set only when an exception is thrown.
    ''' </summary>
    Public Function GetAttributeData(AttributeDataID As Long, ByRef eMsg As String) As AttributeData
        Try
            Dim r As AttributeDataResource = New AttributeDataResource(mAPIConfig)
            Dim l As ResourceItemResult(Of AttributeData) = r.Get(AttributeDataID)
            If l.HasData Then
                Return l.Data
            Else
                Return Nothing
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Finds the attribute data within a date range and/or Account Number
    ''' </summary>
    ''' <param name="eMsg"></param>
    ''' <param name="BatchID">BatchID that the attribute data was imported under - this is optional and is used pretty much exclusively to optimize some direct DataVault calls</param>
    ''' <param name="AttributeDataType"></param>
    ''' <param name="AttributeDataSource"></param>
    ''' <param name="StartDate"></param>
    ''' <param name="EndDate"></param>
    ''' <param name="AccountNumber"></param>
    ''' <returns></returns>
    Public Function FindAttributeData(ByRef eMsg As String, Optional BatchID As Long = 0, Optional AttributeDataType As String = Nothing, Optional AttributeDataSource As String = Nothing, Optional StartDate As Date = Nothing, Optional EndDate As Date = Nothing, Optional AccountNumber As Decimal = 0) As ResourceListResult(Of AttributeData)
        ' Zero for AccountNumber or BatchID means no filter and is sent as a null value. Default
        ' dates mean open ends: with neither date there is no date filter; with only EndDate the
        ' range starts at the year 2000; with only StartDate the range ends today. Returns Nothing
        ' when no data comes back.
        Try
            Dim r As AttributeDataResource = New AttributeDataResource(mAPIConfig)
            Dim l As ResourceListResult(Of AttributeData)
            ' IIf returns Object. A Nothing result assigned to a nullable Decimal or Long gives a
            ' value with HasValue False.
            Dim sActNum As Decimal? = IIf(AccountNumber = 0, Nothing, AccountNumber)
            Dim sBatchID As Long? = IIf(BatchID = 0, Nothing, BatchID)
            ' Date = Nothing compares against Date.MinValue, which is the default of the optional
            ' parameters.
            If StartDate = Nothing And EndDate = Nothing Then
                l = r.Find(AttributeDataType, AttributeDataSource,,, Nothing, sActNum, Nothing, sBatchID)
            ElseIf StartDate = Nothing Then
                l = r.Find(AttributeDataType, AttributeDataSource, CDate(New Date(2000, 1, 1)), EndDate, Nothing, sActNum, Nothing, sBatchID)
            ElseIf EndDate = Nothing Then
                l = r.Find(AttributeDataType, AttributeDataSource, StartDate, Today, Nothing, sActNum, Nothing, sBatchID)
            Else
                l = r.Find(AttributeDataType, AttributeDataSource, StartDate, EndDate, Nothing, sActNum, Nothing, sBatchID)
            End If
            If l.HasData Then
                Return l
            Else
                Return Nothing
            End If
        Catch ex As Exception
            eMsg = ex.Message
            Return Nothing
        End Try
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' Set after the first Dispose call, so later calls skip the cleanup.
    ''' </summary>
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' The only cleanup is dropping the shared configuration reference. Any method that builds
        ' a resource after this would pass Nothing to its constructor.
        If Not Me.disposedValue Then
            If disposing Then
                If Me.mAPIConfig IsNot Nothing Then
                    mAPIConfig = Nothing
                End If
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(disposing As Boolean) above.
        Dispose(True)
        ' Tells the garbage collector not to run a finalizer for this instance, because disposal
        ' has already run.
        GC.SuppressFinalize(Me)
    End Sub
#End Region


End Class
