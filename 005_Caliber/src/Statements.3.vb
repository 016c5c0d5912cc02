' Builds the pieces of a periodic account statement. It formats the account number printed on
' coupons, computes the date after which a late fee applies, and gathers one unit account's
' statement data for a period. The loader runs stored procedures into a single DataSet and keeps
' only the requested contact's transactions. It decides email and mail delivery from the first
' transaction row, skips zero-balance units when asked, and then hands the DataSet to either the
' invoice or the statement renderer. Each method runs inside a timed-method scope named
' "AR.Statements.Generation", which the Using block closes on every exit path, including early
' Returns.
Imports AlmeVo

Partial Public Class Statements

    ''' <summary>
    ''' Joins the base account number with the transaction-account number from GetTAcctNumber. When
    ''' the client has AccountNumbersRun set, or in test mode, the two are concatenated directly;
    ''' otherwise a hyphen separates them. If the bank sets RemoveTAcctExtensionFromCoupons, only
    ''' AcctNum is returned.
    ''' </summary>
    Private Function GetAccountNumber(ByVal iClientID As Integer, ByVal CurBank As Common_Objects.Bank, ByVal AcctNum As String, ByVal TACCTID As Integer, Optional btestMode As Boolean = False) As String

        Using timer = LoggingService.MethodTimeLogger.StartTimedMethod("AR.Statements.Generation")
            Dim bRunAcctNumbers As Boolean
            Dim strAcctNum As String

            bRunAcctNumbers = False


            If btestMode Then
                bRunAcctNumbers = True
            Else
                ' Looks up the full client object by ID and reads its flag; a failed lookup or
                ' cast here throws out of the method.
                If DirectCast(gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, iClientID), Common_Objects.Client).AccountNumbersRun Then
                    bRunAcctNumbers = True
                End If
            End If


            strAcctNum = ""

            If bRunAcctNumbers Then
                ' IIf evaluates both of its arguments, so GetTAcctNumber is called even when the
                ' bank removes the extension and its result is discarded.
                strAcctNum = AcctNum & IIf(Not CurBank.RemoveTAcctExtensionFromCoupons, GetTAcctNumber(TACCTID, bRunAcctNumbers), "")
            Else
                strAcctNum = AcctNum & IIf(Not CurBank.RemoveTAcctExtensionFromCoupons, "-" & GetTAcctNumber(TACCTID, bRunAcctNumbers), "")
            End If

            Return strAcctNum

        End Using
    End Function

    ''' <summary>
    ''' Returns the late-fee date for a due date, reading DaysLateForFeeCharge as a day of the month
    ''' rather than a day count. A value of zero or below returns DueDate unchanged, because
    ''' DueDate.Day is always at least that value and the inner check fails.
    ''' </summary>
    Public Shared Function GetLateDate(ByVal DueDate As Date, ByVal DaysLateForFeeCharge As Integer) As Date

        Using timer = LoggingService.MethodTimeLogger.StartTimedMethod("AR.Statements.Generation")
            Dim dLateDate As Date
            Dim MonthsToAdd As Integer
            Dim DaysLater As Integer


            dLateDate = DueDate

            ' Case for a day on or before the due day, which means the next month. For example, a
            ' due date of 15 March with a value of 10 yields 10 March and then 10 April. A due day
            ' of 31 with a value of 31 builds the 31st, and AddMonths then clamps it to the next
            ' month's last day.
            If DueDate.Day >= DaysLateForFeeCharge Then
                If DaysLateForFeeCharge > 0 Then
                    dLateDate = New Date(DueDate.Year, DueDate.Month, Math.Max(DaysLateForFeeCharge, 1))
                    dLateDate = dLateDate.AddMonths(1)
                End If
            Else
                If DaysLateForFeeCharge > 0 Then
                    ' Values above 30 can only reach this point, because no due day exceeds 31.
                    If DaysLateForFeeCharge > 30 Then
                        If DaysLateForFeeCharge = 31 Then
                            ' A value of 31 means the last day of the due month, for example 28
                            ' February in a non-leap year.
                            dLateDate = New Date(DueDate.Year, DueDate.Month, Date.DaysInMonth(DueDate.Year, DueDate.Month))
                        Else
                            ' Larger values are split into whole 30-day months and a remainder
                            ' day. For 45, that gives one month and day 15, so a due date of 10
                            ' January yields 15 February. For 60, the remainder is 0, and Math.Max
                            ' turns it into day 1 of the month two months later.
                            DaysLater = DaysLateForFeeCharge Mod 30
                            MonthsToAdd = Math.Floor(DaysLateForFeeCharge / 30)

                            ' The remainder day is clamped to the target month's length, so New
                            ' Date never receives a day that does not exist.
                            If Date.DaysInMonth(DueDate.AddMonths(MonthsToAdd).Year, DueDate.AddMonths(MonthsToAdd).Month) < DaysLater Then
                                dLateDate = New Date(DueDate.AddMonths(MonthsToAdd).Year, DueDate.AddMonths(MonthsToAdd).Month, Date.DaysInMonth(DueDate.AddMonths(MonthsToAdd).Year, DueDate.AddMonths(MonthsToAdd).Month))
                            Else
                                dLateDate = New Date(DueDate.AddMonths(MonthsToAdd).Year, DueDate.AddMonths(MonthsToAdd).Month, Math.Max(DaysLater, 1))
                            End If
                        End If
                    Else
                        ' A value of 30 or less that falls after the due day stays in the due
                        ' month, clamped to its last day. For example, 5 February 2023 with a
                        ' value of 30 yields 28 February.
                        If Date.DaysInMonth(DueDate.Year, DueDate.Month) < DaysLateForFeeCharge Then
                            dLateDate = New Date(DueDate.Year, DueDate.Month, Date.DaysInMonth(DueDate.Year, DueDate.Month))
                        Else
                            dLateDate = New Date(DueDate.Year, DueDate.Month, Math.Max(DaysLateForFeeCharge, 1))
                        End If
                    End If
                End If
            End If

            Return dLateDate

        End Using
    End Function

    ''' <summary>
    ''' Loads statement data for one unit account and period, decides delivery settings, and applies
    ''' the zero-balance rule before delegating rendering. It returns True with pdfBin set to
    ''' Nothing when a zero-balance statement is suppressed. It returns False, with eMsg set where
    ''' available, when a query or any later step fails; Return Nothing in a Boolean function also
    ''' yields False.
    ''' </summary>
    Public Function PrintStatementByPeriodShort(ByVal CurBank As Common_Objects.Bank, ByVal ClientCode As String, ByVal iClientID As Integer, ByVal UnitAccountID As Integer, ByVal prevDate As Date, ByVal curDate As Date, ByVal ddueDate As Date, ByVal DaysLateForFeeCharge As Integer, ByVal LateFeeFixedAmount As Decimal, ByVal LateFeePercentage As Decimal, ByVal ZeroBalanceStatements As Boolean, ByRef iCount As Integer, ByRef pdfBin As Byte(), ByVal sClientNoteString As String, ByVal sMgmtCoNote As String, ByVal RemitTo As String, ByVal MailingAddress As String, ByVal UnitAddress As String, ByVal PayableTo As String, ByVal CoupDR As DataRow, ByVal bIncludeCoupon As Boolean, ByVal HideFeeSelection As Boolean, ByVal tAcctIDS As ArrayList, ByRef bEmailStatement As Boolean, ByRef EmailAddrSTR As String, ByRef bMailStatement As Boolean, ByVal ContactID As Integer, ByRef eMsg As String, ByVal OverrideMMSetting As Boolean, ByVal bPrintAsInvoice As Boolean, ByVal dMin As Decimal, ByVal dMax As Decimal, ByVal bLimit As Boolean, ByVal ForcedMailSetting As Boolean, ByVal ForcedEmailSetting As Boolean, ByVal CouponNote As String, ByVal bForceMailMatrixSettings As Boolean, ByRef dsTacctLockboxCode As DataSet, ByVal bDelinquencyStatement As Boolean, Optional ByVal UseLastZeroBalanceDate As Boolean = False) As Boolean

        Using timer = LoggingService.MethodTimeLogger.StartTimedMethod("AR.Statements.Generation")
            ' Loads information from the database to generate statements for the specified
            ' unit and period.

            Dim dtAccts As DataSet
            Dim sqlStr As String

            Dim thisTAcctID As Integer
            Dim tAccts As ArrayList

            Dim lstQRRequests As New List(Of Common_Objects.QRRequest)
            Dim listOfQRs As New List(Of Common_Objects.QRRequest)

            Try

                Dim dsAdj As New DataSet
                Dim sa As New Common_Objects.StatementAdjustments
                Dim adjDr As DataRow

                Dim static_tranData As DataRow = Nothing

                Dim sError As String = ""

                ' Each adjustment row replaces sa, so only the last row returned is used. If there
                ' are no rows or the query fails, the default-constructed adjustments supply the
                ' positions and fonts passed to the renderer.
                If DT.SelectFill("EXEC GetStatementAdjustments", "SA", dsAdj, sError) Then
                    For Each adjDr In dsAdj.Tables("SA").Rows
                        sa = New Common_Objects.StatementAdjustments(adjDr)
                    Next
                End If

                dtAccts = New DataSet

                '******************** MAIN STATEMENT DATA ********************
                sqlStr = "EXEC GetStatementDetails " & xNullFunctions.iNull(UnitAccountID, , True)

                If Not DT.SelectFill(sqlStr, "Data", dtAccts, eMsg) Then

                    Return Nothing
                End If

                If dtAccts.Tables("Data") IsNot Nothing Then
                    If dtAccts.Tables("Data").Rows.Count > 0 Then
                        ' Prefers the detail row belonging to the requested contact. It falls back
                        ' to the first row, so delivery settings come from some row even when no
                        ' contact matches. If the Data table is empty, the Rows(0) access throws
                        ' and the Catch returns False.
                        For Each cr As DataRow In dtAccts.Tables("Data").Rows
                            If xNullFunctions.iNull(cr("ContactID"), , True) = ContactID Then
                                static_tranData = cr
                                Exit For
                            End If
                        Next
                    End If
                    If static_tranData Is Nothing Then
                        static_tranData = dtAccts.Tables("Data").Rows(0)
                    End If
                End If

                '******************** TRANSACTION DATA ********************
                sqlStr = "EXEC [GetPeriodStatementData] " & xNullFunctions.iNull(UnitAccountID, , True) & "," & xNullFunctions.dNull(prevDate, , True) & "," & xNullFunctions.dNull(curDate, , True) & "," & xNullFunctions.bNull(UseLastZeroBalanceDate, , True)

                If Not DT.SelectFill(sqlStr, "TransactionData", dtAccts, eMsg) Then
                    Return Nothing
                End If

                ' These columns do not come from the procedure; they are filled from the chosen
                ' detail row in the transaction loop below.
                dtAccts.Tables("TransactionData").Columns.Add("Email", GetType(Boolean))
                dtAccts.Tables("TransactionData").Columns.Add("MailStatement", GetType(Boolean))
                dtAccts.Tables("TransactionData").Columns.Add("EmailAddress", GetType(String))

                sqlStr = "EXEC [GetACHUnitPaymentPlansByUnitAccountID] " & xNullFunctions.iNull(UnitAccountID, , True)

                If Not DT.SelectFill(sqlStr, "ACHDat", dtAccts, eMsg) Then

                    Return Nothing
                End If
                ' When rows for other contacts are present, the table is rebuilt with only the
                ' requested contact's rows. Clone copies the schema, including the three added
                ' columns. The new table takes the old name, so later lookups by "TransactionData"
                ' find the filtered version.
                If dtAccts.Tables("TransactionData").Select("ContactID <> " & xNullFunctions.iNull(ContactID, , True)).Length > 0 Then
                    Dim dtRem As DataTable = dtAccts.Tables("TransactionData").Clone
                    Dim arrdr() As DataRow = dtAccts.Tables("TransactionData").Select("ContactID = " & xNullFunctions.iNull(ContactID, , True))
                    For Each dr As DataRow In arrdr
                        dtRem.Rows.Add(dr.ItemArray)
                    Next
                    dtAccts.Tables.Remove("TransactionData")
                    dtRem.TableName = "TransactionData"
                    dtAccts.Tables.Add(dtRem)

                End If
                ' A unit with no transactions still gets one zero-amount row dated prevDate, so it
                ' prints and adds nothing to the balance. This step requires tAcctIDS to be
                ' non-null and non-empty, because it reads tAcctIDS(0).
                If dtAccts.Tables("TransactionData").Rows.Count = 0 Then
                    'Add a dummy row so this unit still prints but with zero transactions
                    Dim dr As DataRow = dtAccts.Tables("TransactionData").NewRow

                    dr("Date") = prevDate
                    dr("Description") = ""
                    dr("TAcctID") = tAcctIDS(0)
                    dr("TAcctName") = DBNull.Value
                    dr("Amount") = 0
                    dr("SortOrder") = 1
                    dr("DateCreated") = Date.Today
                    dr("UnitAccountID") = UnitAccountID

                    dtAccts.Tables("TransactionData").Rows.Add(dr)

                End If


                Dim bPastAutoPay As Boolean = False

                For Each cr As DataRow In dtAccts.Tables("ACHDat").Select("UnitAccountID = " & xNullFunctions.iNull(UnitAccountID, , True))
                    ' Any ACH plan for the unit counts as active autopay if its end date falls on
                    ' or after curDate, or on or before 1 January 2001.
                    If xNullFunctions.dNull(cr("EndDate"), , True) >= curDate Or xNullFunctions.dNull(cr("EndDate"), , True) <= #1/1/2001# Then
                        bPastAutoPay = True
                    End If
                Next

                ' Delinquency statements never show the account as on autopay, regardless of the
                ' ACH plans found.
                If bDelinquencyStatement = True Then
                    bPastAutoPay = False
                End If


                '******************** TACCT SELECTION ********************
                sqlStr = "EXEC LoadClientTransactionAccounts " & xNullFunctions.iNull(iClientID, , True)

                ' The result of this call is not checked, so a failure leaves eMsg set but does
                ' not stop generation.
                DT.SelectFill(sqlStr, "TAccts", dtAccts, eMsg)


                '********************** STATEMENT DETAILS ************************


                tAccts = New ArrayList


                '******************* TRANSACTION DATA ***********************
                Dim bgotFirstEmailAddResult As Boolean = False
                For Each tranrow As DataRow In dtAccts.Tables("TransactionData").Rows
                    ' Collects the distinct non-zero transaction-account IDs in row order. When
                    ' tAcctIDS is given, only IDs in that list are kept.
                    If Not tAccts.Contains(xNullFunctions.iNull(tranrow("TAcctID"), , True)) And
                       Not xNullFunctions.iNull(tranrow("TAcctID"), , True) = 0 Then
                        If tAcctIDS Is Nothing Then
                            tAccts.Add(xNullFunctions.iNull(tranrow("TAcctID"), , True))
                        Else
                            If tAcctIDS.Contains(xNullFunctions.iNull(tranrow("TAcctID"), , True)) Then
                                tAccts.Add(xNullFunctions.iNull(tranrow("TAcctID"), , True))

                            End If

                        End If
                    End If

                    ' Delivery settings are copied onto the first transaction row only, and the
                    ' ByRef outputs are taken from that row. OverrideMMSetting forces mail-only
                    ' with a blank address. bForceMailMatrixSettings runs afterwards, so its email
                    ' and mail flags win, while the blanked address from the override stays.
                    If Not bgotFirstEmailAddResult Then
                        tranrow("Email") = static_tranData("Email")
                        tranrow("MailStatement") = static_tranData("MailStatement")
                        tranrow("EmailAddress") = static_tranData("EmailAddress")
                        If OverrideMMSetting = True Then
                            tranrow("Email") = False
                            tranrow("MailStatement") = True
                            tranrow("EmailAddress") = ""
                        End If
                        If bForceMailMatrixSettings = True Then
                            tranrow("Email") = ForcedEmailSetting
                            tranrow("MailStatement") = ForcedMailSetting
                        End If
                        bEmailStatement = xNullFunctions.bNull(tranrow("Email"), , True)
                        bMailStatement = xNullFunctions.bNull(tranrow("MailStatement"), , True)
                        EmailAddrSTR = xNullFunctions.sNull(tranrow("EmailAddress"), , True)
                        bgotFirstEmailAddResult = True
                    End If

                Next


                ' Adds every requested transaction account even if it had no transactions, after
                ' those found in the data, without duplicates.
                If tAcctIDS IsNot Nothing Then
                    For Each thisTAcctID In tAcctIDS
                        If Not tAccts.Contains(thisTAcctID) Then
                            tAccts.Add(thisTAcctID)
                        End If
                    Next
                End If

                '******************************** ZERO BALANCE CHECK **************************************
                Dim balanceAmount As Decimal = 0

                ' The balance is the plain sum of all remaining transaction amounts, so offsetting
                ' entries such as +100 and -100 count as a zero balance.
                For Each dr As DataRow In dtAccts.Tables("TransactionData").Rows
                    balanceAmount += xNullFunctions.decNull(dr("Amount"))
                Next


                If Not bDelinquencyStatement Then


                    ' A zero balance with ZeroBalanceStatements off is a successful skip: no PDF
                    ' is produced and True is returned. Delinquency statements bypass this check
                    ' and always render.
                    If balanceAmount = 0 And ZeroBalanceStatements = False Then

                        pdfBin = Nothing

                        Return True
                    End If
                End If



                'Generate a QR Code for Autopay Accounts

                GenerateBatchQRCodeURL(dtAccts, iClientID, tAcctIDS, lstQRRequests, listOfQRs, AlmeVo.Enums.QrCampaigns.Statements, CurBank)

                ' Both renderers receive the same DataSet, autopay flag, ByRef delivery outputs,
                ' the adjustment offsets and fonts, and lstQRRequests as filled by the QR call
                ' above. The statement path also passes the delinquency flag and the forced-matrix
                ' flag.
                If bPrintAsInvoice Then

                    Return PrintInvoiceByPeriod(CurBank, ClientCode, UnitAccountID, iClientID, prevDate, curDate, ddueDate, DaysLateForFeeCharge, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, pdfBin, sClientNoteString, sMgmtCoNote, RemitTo, PayableTo, CoupDR, bIncludeCoupon, HideFeeSelection, tAcctIDS, dtAccts, bPastAutoPay, bEmailStatement, EmailAddrSTR, bMailStatement, ContactID, eMsg,
                                                  OverrideMMSetting, dMin, dMax,
                                                  CouponNote, dsTacctLockboxCode, bLimit, sa.RetLeftRight, sa.RetUpDown, sa.RecLeftRight, sa.RecUpDown, sa.RetFont, sa.RecFont, lstQRRequests)
                Else

                    Return PrintStatementByPeriod1(CurBank, ClientCode, UnitAccountID, iClientID, prevDate, curDate, ddueDate, DaysLateForFeeCharge, LateFeeFixedAmount, LateFeePercentage, ZeroBalanceStatements, iCount, pdfBin, sClientNoteString, sMgmtCoNote, RemitTo, PayableTo, CoupDR, bIncludeCoupon, HideFeeSelection, tAcctIDS, dtAccts, bPastAutoPay, bEmailStatement, EmailAddrSTR, bMailStatement, ContactID, eMsg,
                                                   dMin, dMax, bLimit,
                                                  CouponNote, OverrideMMSetting, bForceMailMatrixSettings, dsTacctLockboxCode,
                                                   sa.RetLeftRight, sa.RetUpDown, sa.RecLeftRight, sa.RecUpDown, sa.RetFont, sa.RecFont, lstQRRequests, False, bDelinquencyStatement)
                End If


            Catch ex As Exception
                ' Any exception, including one thrown inside either renderer, is reported through
                ' eMsg and ends the method with False.
                eMsg = ex.Message
                Return False


            End Try

        End Using
    End Function

End Class
