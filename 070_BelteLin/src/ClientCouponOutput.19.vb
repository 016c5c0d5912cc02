' Builds a client's coupon output in one of several bank and print-vendor formats and returns a
' tuple of success flag, message and final file name. OutputFile groups the billing records held
' in mBRS and loads coupon data, either from the client's coupon queue or through GetCouponData.
' It then adds validation posting codes and, when needed, ACH definitions and scheduled payments
' to the shared data set mDS. The coupon type of the last billing record picks one BuildFile
' method, which reads mDS together with precomputed indexes and optional QR responses. Queued runs
' then mark their queue rows as output, and each call is timed and logged through
' MethodTimeLogger.
Imports System.IO
Imports Common_Objects
Imports AlmeVo
Imports LoggingService
Imports SharedObjects

Partial Public Class ClientCouponOutput

    ''' <summary>
    ''' Errors are reported through the returned tuple rather than through erMsg, which is passed by
    ''' value. The returned file name can differ from sFileName because some formats build their own
    ''' path. Builders that write through sw depend on the caller having opened that writer.
    ''' </summary>
    Public Async Function OutputFile(erMsg As String, fileFolder As String, sFileName As String, sw As StreamWriter, IncludeACH As Boolean, CoupDate As Date, bOuputQueuedCoupons As Boolean) As Task(Of (Boolean, String, String))
        Dim sSQL As String = ""
        Dim sSQLCnt As String
        Dim params() As OleDb.OleDbParameter
        Dim cpParams As ArrayList
        Dim DataForBACFile As DataSet

        ' The Type array has to match this method's parameter list exactly, or GetMethod finds
        ' nothing and the logger gets Nothing. Update it whenever the signature changes.
        Dim outputFileMethod As System.Reflection.MethodBase = GetType(ClientCouponOutput).GetMethod("OutputFile", New Type() {GetType(String), GetType(String), GetType(String), GetType(StreamWriter), GetType(Boolean), GetType(Date), GetType(Boolean)})
        MethodTimeLogger.Enter(outputFileMethod, "AR.Create Coupons", True)
        ' The stopwatch covers the whole call, including the awaited scheduled-payment request,
        ' and is read in the Finally block.
        Dim qosStopwatch = Stopwatch.StartNew()

        Try
            Try
                ' Preprocess the recordsets... combine similar records into single billing records
                ' a billing record is similar if the TA cd, frequency, amount, start date, end date all match.
                Dim consolidatedBRS As New ArrayList
                ' After the loop this variable holds the last record of mBRS. Its CouponType and
                ' BAC numbers then drive the format choice and the file names for the whole run.
                Dim brConsolidated As SharedObjects.ClientBillingRecord = Nothing
                For Each br As SharedObjects.ClientBillingRecord In mBRS
                    brConsolidated = br
                    For Each brCur As SharedObjects.ClientBillingRecord In mBRS
                        ' Records are grouped on TAcctID, Frequency, StartDate and EndDate only. A
                        ' record also matches itself, so its own ID is added to its list here
                        ' unless the list already has it.
                        If brCur.TAcctID = br.TAcctID AndAlso brCur.Frequency = br.Frequency _
                            AndAlso brCur.StartDate = br.StartDate AndAlso brCur.EndDate = br.EndDate _
                            AndAlso Not consolidatedBRS.Contains(brCur) AndAlso Not brConsolidated.BillingRecordIDs.Contains(brCur.BillingRecordID) Then
                            brConsolidated.BillingRecordIDs.Add(brCur.BillingRecordID)
                        End If
                    Next
                    ' Contains uses reference equality on the ArrayList, so a record is appended
                    ' once even if mBRS yields the same object twice.
                    If Not consolidatedBRS.Contains(brConsolidated) Then
                        consolidatedBRS.Add(brConsolidated)
                    End If
                Next

                cpParams = New ArrayList 'clear the array
                ' The same single @ClientID parameter serves the queue load below. The ACH load
                ' later rebuilds its own list.
                cpParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
                params = cpParams.ToArray(GetType(OleDb.OleDbParameter))
                ' Queued runs read "CD" from the coupon queue stored procedure. Other runs build
                ' it through GetCouponData from the test billing records.
                If bOuputQueuedCoupons Then
                    If Common_Objects.Globals.DT.ExecuteSPFill("[LoadClientQueueCouponData]", params, "CD", mDS, erMsg) = False Then
                        Return (False, erMsg, sFileName)
                    End If
                    mIncludeACH = True 'Because we include ACH, we don't need to ask the end user about including checks.
                    ' An empty queue result is reported as a missing primary bank link. The client
                    ' name is looked up only to make the message specific, and the generic text is
                    ' used when the lookup returns an empty string.
                    If mDS.Tables("CD").Rows.Count = 0 Then
                        sSQL = "SELECT ClientName FROM Clients WHERE ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
                        Dim cname As String = ""
                        Common_Objects.Globals.DT.SelectScalarString(sSQL, cname, "")
                        If cname <> "" Then
                            erMsg = "There is no Primary Bank Link configured for '" & cname & "'.  Coupons cannot be created."
                        Else
                            erMsg = "There is no Primary Bank Link configured for this Client.  Coupons cannot be created."
                        End If
                        Return (False, erMsg, sFileName)
                    Else
                        ' Every queued row must carry a lockbox code. The first row with an empty
                        ' one aborts the whole run before any file is written.
                        For Each row As DataRow In mDS.Tables("CD").Rows
                            If xNullFunctions.sNull(row.Item("LockboxCode"), 0, True) = "" Then
                                sSQL = "SELECT ClientName FROM Clients WHERE ClientID = " & xNullFunctions.iNull(mClientID, 1, True)
                                Dim cname2 As String = ""
                                Common_Objects.Globals.DT.SelectScalarString(sSQL, cname2, "")
                                If cname2 <> "" Then
                                    erMsg = "There is no Posting Code designated as lockbox posting code configured for '" & cname2 & "'.  Coupons cannot be created."
                                Else
                                    erMsg = "There is no Posting Code designated as lockbox posting code configured for this Client.  Coupons cannot be created."
                                End If
                                Return (False, erMsg, sFileName)
                            End If
                        Next
                        'find the billing record for each queued record
                        For Each row As DataRow In mDS.Tables("CD").Rows
                            ' The first billing record that matches on unit account, frequency,
                            ' amount, start date and end date lends its ID to the queue row. Rows
                            ' with no match keep whatever BillingRecordID the stored procedure
                            ' returned.
                            For Each br As SharedObjects.ClientBillingRecord In mBRS
                                If br.UnitAccountID = xNullFunctions.iNull(row.Item("UnitAccountID"), 0, True) _
                                    AndAlso br.Frequency = xNullFunctions.iNull(row.Item("BRFrequency"), 0, True) Then 'OK this is the best we can do
                                    If br.Amount = xNullFunctions.decNull(row.Item("BRAmount"), 0, True, Nothing) _
                                        AndAlso br.StartDate = xNullFunctions.dNull(row.Item("BRStartDate"), 0, True) _
                                        AndAlso br.EndDate = xNullFunctions.dNull(row.Item("BREndDate"), 0, True) Then
                                        row.Item("BillingRecordID") = br.BillingRecordID
                                        Exit For
                                    End If
                                End If
                            Next
                        Next
                    End If
                Else
                    ' Get the rest of the coupon data, including each test billing record
                    If Not GetCouponData(mBRS, erMsg) Then Return (False, erMsg, sFileName)
                End If

                ' The posting-code table is fetched only when mDS does not already hold one, so
                ' repeated calls on the same instance reuse it.
                If Not mDS.Tables.Contains("VPC") Then
                    sSQLCnt = "EXEC GetValidationPostingCodesWithGroupAndTAcct"
                    If Common_Objects.Globals.DT.SelectFill(sSQLCnt, "VPC", mDS, erMsg) = False Then
                        Return (False, erMsg, sFileName)
                    End If
                End If
                ' The caller's IncludeACH choice is what stays in the field for the rest of the
                ' run.
                mIncludeACH = IncludeACH

                ' load BAC-specific data...
                ' BAC FI Code, Client Number, Suffix, File Format
                If Not IncludeACH OrElse ShouldGenerateAchData() Then
                    ' ACH definitions are loaded when ACH is excluded or when
                    ' ShouldGenerateAchData says it is needed. For partial runs, @ValidDate is
                    ' mPartialStartDate; otherwise it is the coupon date.
                    cpParams = New ArrayList 'clear the array
                    cpParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
                    If mPartial = True Then
                        cpParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, mPartialStartDate, "@ValidDate", ParameterDirection.Input, 0))
                    Else
                        cpParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Date, CoupDate, "@ValidDate", ParameterDirection.Input, 0))
                    End If
                    params = cpParams.ToArray(GetType(OleDb.OleDbParameter))
                    DataForBACFile = New DataSet()

                    If Common_Objects.Globals.DT.ExecuteSPFill("[LoadClientACHDefinitions]", params, "ACH", DataForBACFile, erMsg) = False Then Return (False, erMsg, sFileName)

                    Dim bacACH As DataTable = DataForBACFile.Tables("ACH")
                    ' A DataTable can belong to only one DataSet, so it must be removed from the
                    ' temporary set before mDS.Tables.Add. A second "ACH" table already in mDS
                    ' would make Add throw, and the inner Catch would turn that into a failed
                    ' result.
                    DataForBACFile.Tables.Remove(bacACH)
                    ' Move the data that we retrieved so it matches other data (such as CouponData)
                    mDS.Tables.Add(bacACH)
                    ' Scheduled payments are fetched only in this branch. Otherwise the field
                    ' keeps its earlier value.
                    mCynoViaScheduledPayments = Await CynoViaApi.GetScheduledPaymentsAsync(Globals.gMgmtCo.CustomerID, mClientID)
                End If

                ' This management-company setting is passed to most builders as the logo/PDF flag.
                Dim bPrintLogoCouponPDF As Boolean = Globals.gMgmtCo.DoubleNamesForCouponsAndStatements

                ' With no billing records nothing is built, yet the method still reaches the
                ' success return. This also keeps brConsolidated, which is Nothing in that case,
                ' from being dereferenced.
                If (consolidatedBRS.Count > 0) Then
                    ' Item1 says whether the last record's format allows QR URLs, and Item2 is
                    ' handed to GetQrUrlResponse.
                    Dim qrUrl = QRGenerator.IsFormatTypeAllowedForQrUrl(brConsolidated.CouponType)
                    Dim qrUrlResponses As New List(Of QRRequest)
                    ' Only the first "CD" row's IncludeQRCodeStatements value is checked, compared
                    ' case-insensitively with "true". When any condition fails, the builders get
                    ' an empty list.
                    If mDS.Tables("CD").Rows.Count > 0 AndAlso mDS.Tables("CD").Rows(0)("IncludeQRCodeStatements").ToString.ToLower() = "true" AndAlso qrUrl.Item1 Then
                        qrUrlResponses = GetQrUrlResponse(qrUrl.Item2, QRGenerator.GetQrUrlTtlByFormat(brConsolidated.CouponType), consolidatedBRS, QRGenerator.GetCampaignByCouponFormat(brConsolidated.CouponType))
                    End If
                    ' New code is calculating data for different formats :-)
                    Dim billingRecordsByClientId = GetBillingRecordsIndexed(consolidatedBRS)
                    ' The per-account totals are computed before the format check below. Their
                    ' erMsg is not inspected here.
                    Dim couponRowsByTracctID = GetCouponTotalByClientBillingRecords(consolidatedBRS, erMsg)

                    ' The check runs on the last record's format only. A refused format ends the
                    ' run before any builder is called.
                    If Not CouponOutputRules.IsProducibleByCouponRun(brConsolidated.CouponType) Then
                        erMsg = "Coupons cannot be produced for the '" & brConsolidated.CouponType.ToString & "' output format. If it is a statement format, use AR > Statements > Create Statements instead."
                        Return (False, erMsg, sFileName)
                    End If

                    ' Formats missing from this Select pass through with no output and still
                    ' return success. Builders taking sw write to the caller's stream, while the
                    ' others write to a path in fileFolder.
                    Select Case brConsolidated.CouponType
                        Case AlmeVo.Enums.CouponTypes.SouthDataStyleCSV
                            If Not BuildFileSouthDataStyleCSV(consolidatedBRS, bPrintLogoCouponPDF, fileFolder, sFileName, erMsg, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.SouthDataStyleQrCode
                            If Not BuildFileSouthDataStyleQrCode(consolidatedBRS, bPrintLogoCouponPDF, fileFolder, sFileName, erMsg, couponRowsByTracctID, billingRecordsByClientId, qrUrlResponses) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.OptimalOutsourcingStyle
                            If Not BuildFileOptimalOutsourcingStyle(consolidatedBRS, bPrintLogoCouponPDF, sw, erMsg, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.HoaMailersStyle
                            If Not BuildFileHoaMailersStyle(consolidatedBRS, bPrintLogoCouponPDF, sw, erMsg, qrUrlResponses, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.LetterStreamStyle
                            If Not BuildFileLetterStreamStyle(consolidatedBRS, bPrintLogoCouponPDF, sw, erMsg, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.BankACountBAM08005
                            ' BAC CSV names come from the client number and suffix, so client
                            ' number 123 with suffix 4 gives fileFolder\123-4.csv. The caller's
                            ' sFileName is replaced.
                            sFileName = fileFolder & "\" & brConsolidated.BACClientNumber & "-" & brConsolidated.BACSuffixNumber & ".csv"
                            If Not BuildFileBankACountBAM08005(consolidatedBRS, bPrintLogoCouponPDF, sFileName, erMsg, qrUrlResponses, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.BankACountBAM080056
                            sFileName = fileFolder & "\" & brConsolidated.BACClientNumber & "-" & brConsolidated.BACSuffixNumber & ".csv"
                            If Not BuildFileBankACountBAM080056(consolidatedBRS, bPrintLogoCouponPDF, sFileName, erMsg, qrUrlResponses, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.BankACountBAM080051
                            sFileName = fileFolder & "\" & brConsolidated.BACClientNumber & "-" & brConsolidated.BACSuffixNumber & ".csv"
                            If Not BuildFileBankACountBAM080051(consolidatedBRS, bPrintLogoCouponPDF, sFileName, erMsg, qrUrlResponses, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.OptimalOutsourcingStyleAdvanced
                            If Not BuildFileOptimalOutsourcingStyleAdvanced(consolidatedBRS, bPrintLogoCouponPDF, sw, erMsg, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.SouthDataStylePAN
                            If Not BuildFileSouthDataStylePAN(consolidatedBRS, bPrintLogoCouponPDF, fileFolder, sFileName, erMsg, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.SouthDataStylePanAlt
                            If Not BuildFileSouthDataStylePANAlternate(consolidatedBRS, bPrintLogoCouponPDF, fileFolder, sFileName, erMsg, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.PagePerPageStyle
                            If Not BuildFilePagePerPageStyle(consolidatedBRS, fileFolder, sFileName, erMsg, qrUrlResponses, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.BBT_Style
                            ' BB&T and Centennial formats keep the caller's file name but place it
                            ' under fileFolder.
                            sFileName = fileFolder & "\" & sFileName
                            If Not BuildFileBBTStyle(consolidatedBRS, bPrintLogoCouponPDF, sFileName, erMsg, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.BankACountBAM08008_009, AlmeVo.Enums.CouponTypes.CsvCityNationalBank
                            ' Both of these formats share the BAM080081 builder and write a .PAN
                            ' file named like the BAC CSV files.
                            sFileName = fileFolder & "\" & brConsolidated.BACClientNumber & "-" & brConsolidated.BACSuffixNumber & ".PAN"
                            If Not BuildFileBankACountBAM080081(consolidatedBRS, bPrintLogoCouponPDF, sFileName, erMsg, qrUrlResponses, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                        Case AlmeVo.Enums.CouponTypes.CentennialBankStyle
                            sFileName = fileFolder & "\" & sFileName
                            If Not BuildFileCentennialBankStyle(consolidatedBRS, bPrintLogoCouponPDF, sFileName, erMsg, couponRowsByTracctID, billingRecordsByClientId) Then
                                Return (False, erMsg, sFileName)
                            End If
                    End Select

                    ' Queue rows are flagged only after the selected builder has succeeded,
                    ' because a builder failure returns earlier.
                    If bOuputQueuedCoupons Then  ' Set Output=1 only in the CouponQueue table
                        For Each row As DataRow In mDS.Tables("CD").Rows
                            For Each br As SharedObjects.ClientBillingRecord In consolidatedBRS
                                ' A queue row is updated once for every consolidated record
                                ' sharing its UnitAccountID. Repeats set the same values again,
                                ' and the result of ExecuteSQL does not affect the returned tuple.
                                If br.UnitAccountID = xNullFunctions.iNull(row.Item("UnitAccountID"), 0, True) Then
                                    sSQL = "UPDATE CouponQueue SET Output = 1, LastModified = GetDATE(), ModifiedBy = " & xNullFunctions.iNull(SharedObjects.Globals.gUsr.RefID, 1, True) & " WHERE ID = " & xNullFunctions.iNull(row.Item("CouponQueueID"), 1, True)
                                    Common_Objects.Globals.DT.ExecuteSQL(sSQL, erMsg, Nothing)
                                End If
                            Next
                        Next
                    End If

                End If

            Catch ex As Exception
                ' Any exception inside the work becomes a failed tuple carrying its message, so
                ' callers normally never see a throw from this method.
                erMsg = ex.Message
                Return (False, erMsg, sFileName)
            End Try

            Return (True, erMsg, sFileName)

        Catch faultEx As Exception
            ' The fault is logged and rethrown unchanged, keeping the original stack trace.
            MethodTimeLogger.Fault(outputFileMethod, faultEx)
            Throw
        Finally
            ' Finally runs on every exit, including the early Return statements, so each call logs
            ' its elapsed time exactly once.
            qosStopwatch.Stop()
            MethodTimeLogger.Log(outputFileMethod, qosStopwatch.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

End Class
