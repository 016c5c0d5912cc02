' Produces coupons for one client's billing records in one of three forms: a third-party print
' file, a PDF, or an in-house print job. The constructor must run first, because it sets up the
' shared data access, loads stubs and fetches the default QR URL. Each output method then merges
' billing records that share an account, frequency and date range, and loads coupon data into mDS
' through GetCouponData. It may also add an "ACH" definitions table. Finally it passes the merged
' records, with their coupon total, to a builder method for that output form.
Imports System.Reflection
Imports System.Windows.Forms
Imports Common_Objects
Imports Reports
Imports AlmeVo
Imports LoggingService


Partial Public Class ClientCouponOutput

    Dim mClientID As Integer = 0
    ''' <summary>
    ''' Caller's billing records; the output methods append IDs to each record's BillingRecordIDs
    ''' while grouping, so these objects are changed in place.
    ''' </summary>
    Dim mBRS As ArrayList
    ''' <summary>
    ''' Working DataSet shared by all output paths; it collects "VPC" and "ACH" tables here and is
    ''' read for a "CD" table with an IncludeQRCodeStatements column in the third-party path.
    ''' </summary>
    Dim mDS As DataSet
    ''' <summary>
    ''' Set from the IncludeACH argument of whichever output method ran last.
    ''' </summary>
    Dim mIncludeACH As Boolean = False
    Dim mARTAcctObjects As ArrayList
    Dim gCore As DataCore.Core
    ''' <summary>
    ''' In partial mode the third-party path queries ACH definitions as of mPartialStartDate instead
    ''' of the coupon date.
    ''' </summary>
    Dim mPartial As Boolean = False
    Dim mIncludeCurrentMonth As Boolean = False
    Dim mPartialStartDate As Date
    Dim mPartialEndDate As Date
    Dim mARPDFArrays As ArrayList = Nothing
    Dim taskAgentIntegrationPartnerId As Integer = 0
    ''' <summary>
    ''' Fetched once per instance in the constructor for the management company's customer ID.
    ''' </summary>
    Private qrDefaultUrl As String
    Private mCynoViaScheduledPayments As New List(Of ScheduledPayments)
    Dim mARPrintOuts As ArrayList

    ''' <summary>
    ''' The connection arguments are used only when no global data access object exists yet;
    ''' otherwise the existing Globals.DT is reused and cnString, wsURLStr and cnType have no
    ''' effect.
    ''' </summary>
    Sub New(ByVal iClientID As Integer, ByVal arBRS As ArrayList, ByVal cnString As String, ByVal wsURLStr As String, ByVal cnType As AlmeVo.Enums.ConnectionTypes, ByVal bPartial As Boolean, ByVal dPartialStartDate As Date, ByVal dPartialEndDate As Date, ByVal taskAgentPartnerId As Integer)
        mClientID = iClientID
        mBRS = arBRS
        mDS = New DataSet

        If Common_Objects.Globals.DT Is Nothing Then
            Common_Objects.Globals.DT = New CaliberData.Data(cnString, wsURLStr, cnType)
        End If

        gCore = New DataCore.Core(Common_Objects.Globals.DT)
        ' Stubs are loaded at construction so they are in place before any output method runs.
        gCore.LoadStubs()

        mPartial = bPartial
        mPartialStartDate = dPartialStartDate
        mPartialEndDate = dPartialEndDate
        taskAgentIntegrationPartnerId = taskAgentPartnerId
        qrDefaultUrl = QRGenerator.GetDefaultQrUrl(Globals.gMgmtCo.CustomerID, 10000)
    End Sub

    ''' <summary>
    ''' Returns False with erMsg filled on failure, and True otherwise, including when the provider
    ''' matches no case and nothing is written; elapsed time is logged in Finally on every exit.
    ''' </summary>
    Public Function OutputFileForThirdPartyPrinting(ByRef erMsg As String, ByVal IncludeACH As Boolean, ByVal CoupDate As Date, ByVal sw As IO.StreamWriter, ByVal pa As ThirdPartyPrinting.Assignment, Optional ByVal sFilePath As String = "") As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {erMsg, IncludeACH, CoupDate, sw, pa, sFilePath}, False)
        Dim startInfo = Stopwatch.StartNew

        Try
            Try
                ' Each record is added to arClientBillingRecords once, and its BillingRecordIDs
                ' gains the IDs of matching records not yet in the list. Example: with A (ID 1)
                ' then B (ID 2), both account 5, monthly, same dates, A's list gains 1 and 2, but
                ' B's list gains only 2 because A is already listed when B is the outer record.
                Dim arClientBillingRecords As New ArrayList
                Dim prevClientBillingRecord As SharedObjects.ClientBillingRecord = Nothing
                For Each rec As SharedObjects.ClientBillingRecord In mBRS
                    prevClientBillingRecord = rec
                    For Each currentRecord As SharedObjects.ClientBillingRecord In mBRS
                        If currentRecord.TAcctID = rec.TAcctID AndAlso currentRecord.Frequency = rec.Frequency AndAlso currentRecord.StartDate = rec.StartDate AndAlso currentRecord.EndDate = rec.EndDate AndAlso Not arClientBillingRecords.Contains(currentRecord) AndAlso Not prevClientBillingRecord.BillingRecordIDs.Contains(currentRecord.BillingRecordID) Then
                            prevClientBillingRecord.BillingRecordIDs.Add(currentRecord.BillingRecordID)
                        End If
                    Next
                    If Not arClientBillingRecords.Contains(prevClientBillingRecord) Then arClientBillingRecords.Add(prevClientBillingRecord)
                Next

                ' Coupon data is loaded for the full mBRS list, not the merged one; a False result
                ' ends the method with False.
                If Not GetCouponData(mBRS, erMsg) Then
                    Return False
                End If

                Dim sSQL As String = ""
                ' Validation posting codes are loaded only when mDS lacks them, so a repeated call
                ' reuses the table.
                If Not mDS.Tables.Contains("VPC") Then
                    sSQL = "EXEC GetValidationPostingCodesWithGroupAndTAcct"
                    If Not Common_Objects.Globals.DT.SelectFill(sSQL, "VPC", mDS, erMsg) Then Return False
                End If

                mIncludeACH = IncludeACH

                ' ACH definitions are loaded when ACH is excluded, and also always for
                ' VclProthmanFilePrint, even when ACH is included.
                If Not IncludeACH OrElse pa.Provider.PrinterProvider = Enums.PrintingProviders.VclProthmanFilePrint Then
                    Dim parameterList As New ArrayList
                    parameterList.Add(BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
                    ' Partial runs validate ACH definitions against the partial start date; full
                    ' runs use the coupon date.
                    If mPartial Then
                        parameterList.Add(BuildParam.BuildParam(Data.OleDb.OleDbType.Date, mPartialStartDate, "@ValidDate", ParameterDirection.Input, 0))
                    Else
                        parameterList.Add(BuildParam.BuildParam(Data.OleDb.OleDbType.Date, CoupDate, "@ValidDate", ParameterDirection.Input, 0))
                    End If
                    Dim params As Data.OleDb.OleDbParameter() = parameterList.ToArray(GetType(Data.OleDb.OleDbParameter))

                    Dim loadACHDefinitionData As New DataSet
                    If Not Common_Objects.Globals.DT.ExecuteSPFill("[LoadClientACHDefinitions]", params, "ACH", loadACHDefinitionData, erMsg) Then
                        Return False
                    End If

                    Dim dtACH As DataTable = loadACHDefinitionData.Tables("ACH")
                    ' A DataTable can belong to only one DataSet, so it must be removed from the
                    ' temporary set before being added to mDS.
                    loadACHDefinitionData.Tables.Remove(dtACH)
                    mDS.Tables.Add(dtACH)
                End If

                Dim doubleNames As Boolean = Globals.gMgmtCo.DoubleNamesForCouponsAndStatements

                'if the arraylist arBRS contains CBRs then we have a client specified in the task
                If arClientBillingRecords.Count > 0 Then
                    ' Each provider receives the coupon total computed from the merged records,
                    ' plus an index built from the full mBRS list.
                    Select Case pa.Provider.PrinterProvider
                        Case Enums.PrintingProviders.AmericanInhouse
                            If Not BuildFileOptimalOutsourcingStyle(arClientBillingRecords, doubleNames, sw, erMsg, GetCouponTotalByClientBillingRecords(arClientBillingRecords, erMsg), GetBillingRecordsIndexed(mBRS)) Then Return False
                        Case Enums.PrintingProviders.VclProthmanFilePrint
                            Dim bQrUrlSettingsResponse As New List(Of QRRequest)
                            Dim isCouponAllowedForQrCode = QRGenerator.IsFormatTypeAllowedForQrUrl(Enums.CouponTypes.ClientCoupon)
                            ' QR requests are built only when the first "CD" row's
                            ' IncludeQRCodeStatements reads "true" in any letter case and the
                            ' client coupon format allows QR URLs; otherwise the builder gets an
                            ' empty list.
                            If mDS.Tables("CD").Rows.Count > 0 AndAlso
                                mDS.Tables("CD").Rows(0)("IncludeQRCodeStatements").ToString.ToLower() = "true" AndAlso
                                isCouponAllowedForQrCode.Item1 Then
                                ' The second tuple item, together with the TTL and campaign for
                                ' the client coupon format, drives the QR URL requests for the
                                ' merged records.
                                bQrUrlSettingsResponse = GetQrUrlResponse(isCouponAllowedForQrCode.Item2, QRGenerator.GetQrUrlTtlByFormat(Enums.CouponTypes.ClientCoupon), arClientBillingRecords, QRGenerator.GetCampaignByCouponFormat(Enums.CouponTypes.ClientCoupon))
                            End If
                            If Not BuildFileHoaMailersStyle(arClientBillingRecords, doubleNames, sw, erMsg, bQrUrlSettingsResponse, GetCouponTotalByClientBillingRecords(arClientBillingRecords, erMsg), GetBillingRecordsIndexed(mBRS)) Then Return False
                        Case Enums.PrintingProviders.VclIntegritySystems
                            Dim bQrUrlSettingsResponse As New List(Of QRRequest)
                            Dim isCouponAllowedForQrCode = QRGenerator.IsFormatTypeAllowedForQrUrl(Enums.CouponTypes.ClientCoupon)
                            If mDS.Tables("CD").Rows.Count > 0 AndAlso
                                mDS.Tables("CD").Rows(0)("IncludeQRCodeStatements").ToString.ToLower() = "true" AndAlso
                                isCouponAllowedForQrCode.Item1 Then
                                bQrUrlSettingsResponse = GetQrUrlResponse(isCouponAllowedForQrCode.Item2, QRGenerator.GetQrUrlTtlByFormat(Enums.CouponTypes.ClientCoupon), arClientBillingRecords, QRGenerator.GetCampaignByCouponFormat(Enums.CouponTypes.ClientCoupon))
                            End If
                            ' This provider writes to a file named by sFilePath rather than to sw;
                            ' an empty path makes FileInfo throw, which the inner Catch turns into
                            ' a False return.
                            Dim fi As New IO.FileInfo(sFilePath)
                            ' The builder's Boolean result is not checked here, so this case
                            ' continues to Return True whatever it reports.
                            BuildFilePagePerPageStyle(arClientBillingRecords, fi.Directory.FullName, fi.Name, erMsg, bQrUrlSettingsResponse, GetCouponTotalByClientBillingRecords(arClientBillingRecords, erMsg), GetBillingRecordsIndexed(mBRS))
                        Case Else

                    End Select
                End If

            Catch ex As Exception
                ' The full exception text, including the stack trace, goes into erMsg; the other
                ' two output methods store only the message.
                erMsg = ex.ToString
                Return False
            End Try
            Return True

        Catch exc As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            startInfo.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), startInfo.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' Builds a PDF of coupons. It follows the same grouping and coupon-data steps as the file
    ''' output, but it never loads "VPC" and always validates ACH definitions against CoupDate, even
    ''' in partial mode.
    ''' </summary>
    Public Function OutputCouponsPDF(ByRef erMsg As String, ByVal IncludeACH As Boolean, ByVal bMultiUnitsPerPage As Boolean, ByVal CoupDate As Date, ByVal CouponNote As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {erMsg, IncludeACH, bMultiUnitsPerPage, CoupDate, CouponNote}, True)
        Dim startInfo = Stopwatch.StartNew

        Try
            Try
                Dim arClientBillingRecords As New ArrayList
                Dim prevClientBillingRecord As SharedObjects.ClientBillingRecord = Nothing
                For Each rec As SharedObjects.ClientBillingRecord In mBRS
                    prevClientBillingRecord = rec
                    For Each currentRecord As SharedObjects.ClientBillingRecord In mBRS
                        If currentRecord.TAcctID = rec.TAcctID AndAlso currentRecord.Frequency = rec.Frequency AndAlso currentRecord.StartDate = rec.StartDate AndAlso currentRecord.EndDate = rec.EndDate AndAlso Not arClientBillingRecords.Contains(currentRecord) AndAlso Not prevClientBillingRecord.BillingRecordIDs.Contains(currentRecord.BillingRecordID) Then
                            prevClientBillingRecord.BillingRecordIDs.Add(currentRecord.BillingRecordID)
                        End If
                    Next
                    If Not arClientBillingRecords.Contains(prevClientBillingRecord) Then arClientBillingRecords.Add(prevClientBillingRecord)
                Next

                If Not GetCouponData(mBRS, erMsg) Then Return False

                Dim ob As New ArrayList
                ' This first ToArray runs on an empty list; params is rebuilt after both
                ' parameters are added.
                Dim params As Data.OleDb.OleDbParameter() = ob.ToArray(GetType(Data.OleDb.OleDbParameter))
                ob.Add(BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0))
                ob.Add(BuildParam.BuildParam(Data.OleDb.OleDbType.Date, CoupDate, "@ValidDate", ParameterDirection.Input, 0))
                params = ob.ToArray(GetType(Data.OleDb.OleDbParameter))

                mIncludeACH = IncludeACH
                ' ACH definitions are loaded only when ACH is excluded from the coupons.
                If Not IncludeACH Then
                    Dim tmpDS As New DataSet
                    If Not Common_Objects.Globals.DT.ExecuteSPFill("[LoadClientACHDefinitions]", params, "ACH", tmpDS, erMsg) Then Return False
                    ' The stored procedure's result is taken as the temporary set's first table
                    ' and moved into mDS.
                    Dim tmpDT As DataTable = tmpDS.Tables(0)
                    tmpDS.Tables.RemoveAt(0)
                    mDS.Tables.Add(tmpDT)
                End If

                ' The note is passed through TruncateString with a limit of 40 before it reaches
                ' the builder.
                CouponNote = TruncateString(CouponNote, 40)

                'if the arraylist arBRS contains CBRs then we have a client specified in the task
                If arClientBillingRecords.Count > 0 Then
                    ' Nothing is built when there are no billing records, and the method still
                    ' returns True.
                    If Not BuildCouponsPDF(arClientBillingRecords, bMultiUnitsPerPage, CouponNote, erMsg, GetCouponTotalByClientBillingRecords(arClientBillingRecords, erMsg)) Then Return False
                End If

            Catch ex As Exception
                ' Only the exception message is kept in erMsg.
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch exc As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            startInfo.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), startInfo.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

    ''' <summary>
    ''' Sends coupons to the printer chosen in pd1. ACH definitions are loaded before the records
    ''' are grouped and before GetCouponData runs, unlike the PDF path, where they are loaded after.
    ''' </summary>
    Public Function OutputCoupons(ByRef erMsg As String, ByVal pd1 As PrintDialog, ByVal IncludeACH As Boolean, ByVal bMultiUnitsPerPage As Boolean, ByVal CoupDate As Date, ByVal CouponNote As String) As Boolean
        MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Create Coupons", New Object() {erMsg, pd1, IncludeACH, bMultiUnitsPerPage, CoupDate, CouponNote}, True)
        Dim startInfo = Stopwatch.StartNew
        Try
            Try
                ' The parameter array is built inline, with @ClientID and @ValidDate set from
                ' CoupDate.
                Dim params As Data.OleDb.OleDbParameter() = (New ArrayList From {
                    BuildParam.BuildParam(Data.OleDb.OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input, 0),
                    BuildParam.BuildParam(Data.OleDb.OleDbType.Date, CoupDate, "@ValidDate", ParameterDirection.Input, 0)
                    }).ToArray(GetType(Data.OleDb.OleDbParameter))

                mIncludeACH = IncludeACH
                If Not IncludeACH Then
                    Dim tmpDS As New DataSet
                    If Not Common_Objects.Globals.DT.ExecuteSPFill("[LoadClientACHDefinitions]", params, "ACH", tmpDS, erMsg) Then Return False
                    Dim tmpDT As DataTable = tmpDS.Tables(0)
                    tmpDS.Tables.RemoveAt(0)
                    mDS.Tables.Add(tmpDT)
                End If

                Dim arClientBillingRecords As New ArrayList
                Dim prevClientBillingRecord As SharedObjects.ClientBillingRecord = Nothing
                For Each rec As SharedObjects.ClientBillingRecord In mBRS
                    prevClientBillingRecord = rec
                    For Each currentRecord As SharedObjects.ClientBillingRecord In mBRS
                        ' Uses the same grouping rule as the other output paths, so records
                        ' already in the list are skipped and their IDs are not added again.
                        If currentRecord.TAcctID = rec.TAcctID AndAlso currentRecord.Frequency = rec.Frequency AndAlso currentRecord.StartDate = rec.StartDate AndAlso currentRecord.EndDate = rec.EndDate AndAlso Not arClientBillingRecords.Contains(currentRecord) AndAlso Not prevClientBillingRecord.BillingRecordIDs.Contains(currentRecord.BillingRecordID) Then
                            prevClientBillingRecord.BillingRecordIDs.Add(currentRecord.BillingRecordID)
                        End If
                    Next
                    If Not arClientBillingRecords.Contains(prevClientBillingRecord) Then arClientBillingRecords.Add(prevClientBillingRecord)
                Next

                If Not GetCouponData(mBRS, erMsg) Then Return False

                CouponNote = TruncateString(CouponNote, 40)

                'if the arraylist arBRS contains CBRs then we have a client specified in the task
                If arClientBillingRecords.Count > 0 Then
                    ' The printer settings from pd1 go straight to the in-house builder along with
                    ' the truncated note and the total for the merged records.
                    If Not BuildCouponsInHouse(arClientBillingRecords, pd1, bMultiUnitsPerPage, CouponNote, erMsg, GetCouponTotalByClientBillingRecords(arClientBillingRecords, erMsg)) Then Return False
                End If

            Catch ex As Exception
                ' Only the exception message is kept in erMsg.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        Catch exc As Exception
            MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), exc)
            Throw
        Finally
            startInfo.Stop()
            MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), startInfo.ElapsedMilliseconds, "AR.Create Coupons")
        End Try
    End Function

End Class
