' Builds the image bytes for one letter coupon on a client account. It loads the client's default
' automation bank account and all coupon settings into the shared dataset mDSC, uses the first
' bank row, and picks that bank's coupon setting or else the default one. It then builds an OCR
' scan line and has the chosen CouponSetting render the coupon template. Failures return False
' with erMsg set, and exceptions are also logged as print errors.
#Region "Imports"

Imports ArcClasses
Imports Common_Objects
Imports CommonClasses
Imports CommonObjects
Imports CommonObjects.Enums
Imports DevExpress.Utils
Imports EmailFactory
Imports ErrorReporting
Imports AlmeVo
Imports AlmeVo.Enums
Imports ControlsLib
Imports LoggingService

#End Region

Partial Public Class PrintEngine

#Region "Generating"


#Region "Generating Letter Coupons"

    ''' <summary>
    ''' Returns True with b holding the rendered coupon and CoupDims holding its size, or False with
    ''' erMsg explaining why.
    ''' </summary>
    Private Function GenerateLetterCoupon(ByRef erMsg As String, ByRef b() As Byte, ByVal ClientID As Integer,
                                          ByVal ClientName As String, ByVal ClientCode As String,
                                          ByVal lName As String, ByVal fName As String, ByVal AccountNumber As String,
                                          ByVal AmountDue As Decimal, ByVal UnitAddress As String, ByVal OwnerName As String,
                                          ByVal MailingAddress As String, ByVal address1 As String,
                                          ByVal adjLeftRight As Decimal, ByVal adjUpDown As Decimal, ByVal LockboxCode As String, ByRef CoupDims As CouponSizes) As Boolean
        Try
            Dim PrintBank As Bank = Nothing
            Dim CouponSettingID As Integer = 0

            Dim BankLegalName As String = ""
            Dim BankAddress As String = ""
            Dim sql As String = ""

            'Retrieve Bank information
            If Not mCoupClient = ClientID Or ClientID = 0 Then
                ' mDSC is reloaded only when ClientID differs from mCoupClient or is 0; otherwise
                ' the Bank and CS tables already cached there are reused.
                mDSC = New DataSet
                sql = "EXEC [LoadDefaultAutomationBankAccount] " & xNullFunctions.iNull(ClientID, 1, True)
                ' If either query fails, the function stops and returns False with the erMsg that
                ' SelectFill produced.
                If Not DT.SelectFill(sql, "Bank", mDSC, erMsg) Then Return False
                sql = "EXEC LoadCouponSettings"
                If Not DT.SelectFill(sql, "CS", mDSC, erMsg) Then Return False
            End If

            Dim ManagementCompanyID As String = ""
            Dim bdr As DataRow
            For Each bdr In mDSC.Tables("Bank").Rows
                PrintBank = New Bank(bdr)
                CouponSettingID = xNullFunctions.iNull(bdr("CouponSettingID"), 0, True)
                BankLegalName = xNullFunctions.sNull(bdr("LegalName"), 0, True)
                BankAddress &= xNullFunctions.sNull(bdr("LegalName"), 0, True) & vbCrLf &
                              xNullFunctions.sNull(bdr("RemitAddress1"), 0, True) & vbCrLf &
                              IIf(xNullFunctions.sNull(bdr("RemitAddress2"), 0, True) = "", "", xNullFunctions.sNull(bdr("RemitAddress2"), 0, True) & vbCrLf) &
                              xNullFunctions.sNull(bdr("RemitCity"), 0, True) & ", " & xNullFunctions.sNull(bdr("RemitState"), 0, True) & "  " & xNullFunctions.sNull(bdr("RemitZip"), 0, True)
                ManagementCompanyID = xNullFunctions.sNull(bdr("MgmtCoID"), 0, True)
                Exit For
            Next
            ' An empty Bank table leaves PrintBank as Nothing, so no coupon can be built.
            If PrintBank Is Nothing Then
                erMsg = "No Primary Bank account is configured for this client '" & ClientName & "'"
                Return False
            End If


            'get the coupon setting for this bank account, otherwise the default coupon setting
            Dim CouponSettingDr As DataRow = Nothing
            ' The first coupon setting whose ID matches the bank's setting wins. If none matches,
            ' the row flagged IsDefault is used instead.
            For Each csDr As DataRow In mDSC.Tables("CS").Select(("CouponSettingID = " & xNullFunctions.iNull(CouponSettingID, 1, True)))
                CouponSettingDr = csDr
                Exit For
            Next
            If CouponSettingDr Is Nothing Then
                For Each csDr As DataRow In mDSC.Tables("CS").Select(("IsDefault = " & xNullFunctions.bNull(True, 1, True)))
                    CouponSettingDr = csDr
                    Exit For
                Next
            End If

            Dim OcrLine As String = ""
            ' Both date arguments are today's date, and the bank's ScanLineType selects the scan
            ' line format.
            OcrLine = SharedObjects.Functions.BuildOCRLine(ManagementCompanyID, ClientCode, LockboxCode, AccountNumber, lName, fName,
                                                          OwnerName, AmountDue, 0, Date.Today, Date.Today, PrintBank.ScanLineType)

            'create coupon
            Dim cs As New CouponSetting(CouponSettingDr, True)

            ' CoupDims is filled from the setting before rendering and is also passed into the
            ' render call.
            CoupDims = cs.CouponDimensions

            b = cs.GetCouponImageBytesForTemplate(AccountNumber, AmountDue, "Upon Receipt", "", "",
                                         BankAddress, MailingAddress, UnitAddress, LockboxCode,
                                         BankLegalName, OcrLine, OwnerName, "0001", address1, True,
                                         adjLeftRight, adjUpDown, ClientName, "", PrintBank.ScanLineType, CoupDims)
        Catch ex As Exception
            ' Exceptions are logged as not classified with id -1 and the current user's RefID, and
            ' only the message is returned to the caller.
            Dim pErr As New PrintErrors
            pErr.LogPrintError(ObjectTypes.NotClassified, -1, ErrorReporting.Enums.PrintingErrors.GeneratingStatementBlockedOut, ex.ToString(), ex.StackTrace, SharedObjects.Globals.gUsr.RefID, DT)
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

#End Region

#End Region

End Class
