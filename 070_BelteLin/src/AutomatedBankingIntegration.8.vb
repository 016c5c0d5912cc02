Imports AlmeVo
Imports AlmeVo.Enums
Imports talbero.datavault.sdk
Imports System.Math
Imports System.IO
Imports Common_Objects

Partial Public Class AutomatedBankingIntegration
    Implements IDisposable



    ''' <summary>
    ''' The filtered list replaces the caller's object through ByRef. Lists of any other type
    ''' are returned unchanged.
    ''' </summary>
    Private Sub RemovePreviouslyProcessedBatches(ByRef batches As Object, ByRef ldt As CaliberData.Data)
        Dim erMsg As String = "", sqlstring As String = ""

        If TypeOf batches Is List(Of TALBERO.DataVault.Sdk.Batch) Then

            Dim bs As List(Of TALBERO.DataVault.Sdk.Batch) = New List(Of TALBERO.DataVault.Sdk.Batch)


            For Each b As TALBERO.DataVault.Sdk.Batch In batches
                'Remove batches that can be identified as already having successfully entered the system
                'BAnk ID + Batch ID + item count

                Dim bSuccess As Boolean = False
                ' A batch counts as already imported by batch ID plus item count. A resent
                ' batch with a different item count is treated as new.
                sqlstring = "EXEC [AUTO_IsThisBankBatchSuccessful] " & xNullFunctions.iNull(b.BatchID) & ", " & xNullFunctions.iNull(b.AttributeDataCount)

                ' bSuccess starts False on every pass, so the batch is kept unless the
                ' procedure returns a true value.
                ldt.SelectScalarObject(sqlstring, bSuccess, "b", erMsg)

                If Not bSuccess Then
                    'This is a new batch
                    bs.Add(b)

                End If
            Next
            batches = bs

        ElseIf TypeOf batches Is List(Of ZalnoTia.Batch) Then

            Dim bs As List(Of ZalnoTia.Batch) = New List(Of ZalnoTia.Batch)


            For Each b As ZalnoTia.Batch In batches
                'Remove batches that can be identified as already having successfully entered the system
                'BAnk ID + Batch ID + item count

                Dim bSuccess As Boolean = False
                ' The Alliance batch ID is passed through sNull rather than iNull. The skip
                ' rule (batch ID plus item count) is otherwise the same as for the DataVault
                ' batches.
                sqlstring = "EXEC [AUTO_IsThisBankBatchSuccessful] " + xNullFunctions.sNull(b.BatchID) + ", " & xNullFunctions.iNull(b.AttributeDataCount)

                ldt.SelectScalarObject(sqlstring, bSuccess, "b", erMsg)

                If Not bSuccess Then
                    'This is a new batch
                    bs.Add(b)

                End If
            Next
            batches = bs
        End If
    End Sub

    ''' <summary>
    ''' Validates that the QUAVENO API Setings needed for Advanced Lockbox Integration have been entered on the IMS server for the TALBERO.DataVault.Sdk.
    ''' </summary>
    ''' <returns>True if settings exist, otherwise FALSE will be returned</returns>
    ''' <remarks></remarks>
    Private Function ValidatePPBIAPISettings(ByRef errCount As Integer, ByRef ldt As CaliberData.Data) As Boolean
        Dim erMsg As String = "", sqlstring As String = "", ds As DataSet = New DataSet

        errCount = 0
        Dim cnt As Integer = 0
        ' The list is rebuilt on every call, so banks from an earlier run never carry over.
        listQUAVENOVault = New List(Of Common_Objects.PPBIAPISetting)
        sqlstring = ""


        sqlstring = "SELECT BankID, PPBIAPICode, PPBIPWD FROM Banks WHERE UseAdvancedIntegration = 1 AND IsDeleted = 0"

        If ldt.SelectFill(sqlstring, "B", ds, erMsg) Then

            For Each r As DataRow In ds.Tables("B").Rows
                Dim bnk As New PPBIAPISetting(r)
                cnt = cnt + 1
                ' A bank needs both the API code and the password to be listed. One without
                ' the other only raises errCount.
                If bnk.PPBIAPICode <> "" And bnk.QUAVENOPassword <> "" Then ' have to make sure these are filled otherwise QUAVENO gets hung 
                    listQUAVENOVault.Add(bnk) ' pbbi credentials are left out or not in bank table record .. correspondent bank, should not have to worry about.

                Else
                    errCount = errCount + 1

                End If
            Next
        Else
            Return False
        End If

        ' errCount survives only when every returned bank lacked credentials. If at least one
        ' bank is usable, the count is cleared. When no bank rows exist, errCount stays 0 and
        ' the function returns False.
        If cnt > errCount Then
            errCount = 0
        End If

        Return (listQUAVENOVault.Count > 0)
    End Function

    Private Function ValidateAABAPISettings(ByRef errCount As Integer, ByRef ldt As CaliberData.Data) As Boolean
        Dim erMsg As String = "", sqlstring As String = "", ds As DataSet = New DataSet

        errCount = 0
        Dim cnt As Integer = 0
        listELMENIABanks = New List(Of Common_Objects.AABAPISetting)

        sqlstring = ""

        ' The ELMENIA banks are the rows with flag value 2. The QUAVENO banks are the rows with flag
        ' value 1.
        sqlstring = "SELECT BankID, ELMENIAMgmtCoAuthKey, MgmtCoId FROM Banks WHERE UseAdvancedIntegration = 2 AND IsDeleted = 0"

        If ldt.SelectFill(sqlstring, "B", ds, erMsg) Then

            For Each r As DataRow In ds.Tables("B").Rows
                Dim bnk As New AABAPISetting(r)
                cnt = cnt + 1
                If bnk.ELMENIAMgmtCoAuthKey <> "" Then ' have to make sure this is filled
                    listELMENIABanks.Add(bnk)

                Else
                    errCount = errCount + 1

                End If
            Next
        Else
            Return False
        End If

        ' Same rule as the QUAVENO check. A nonzero errCount means every returned bank lacked an
        ' auth key.
        If cnt > errCount Then
            errCount = 0
        End If

        Return (listELMENIABanks.Count > 0)
    End Function

    Private Function IsValidBankID(ByVal BankID As Integer, ByRef ldt As CaliberData.Data) As BankValidTypes
        Dim erMsg As String = ""
        Dim bt As BankValidTypes = BankValidTypes.Invalid
        Dim sqlstring As String = ""

        sqlstring = "EXEC GetIsValidLockboxBank " & iNull(BankID)

        ' bt stays Invalid unless the procedure returns a value.
        ldt.SelectScalarInteger(sqlstring, bt, erMsg)


        Return bt
    End Function

    Private Function GetLastRunDate(ByVal BankID As Integer, ByRef ldt As CaliberData.Data) As Date
        Dim erMsg As String = "", bDate As Date
        Dim sqlstring As String = ""

        sqlstring = "EXEC GetLastLockboxRunDateForBank " & iNull(BankID)

        ' This fallback also applies when the lookup itself fails, not only when no date is
        ' stored.
        If Not ldt.SelectScalarObject(sqlstring, bDate, "d", erMsg) Then
            'Date Not found - set a goback limit of 3 months
            bDate = DateAdd(DateInterval.Day, -90, Today)
        End If

        Return bDate
    End Function

    Private Sub ConstructDataTable(ByRef dt As DataTable)
        ' A new table replaces whatever the caller passed in. The column names, including
        ' those with spaces, are what readers of this table look up.
        dt = New DataTable
        Dim dc As DataColumn = New DataColumn("AccountNumber", GetType(System.String))

        dt.Columns.Add(dc)

        dc = New DataColumn("CreditAmount", GetType(System.String))
        dt.Columns.Add(dc)

        dc = New DataColumn("PostingDate", GetType(System.DateTime))
        dt.Columns.Add(dc)

        dc = New DataColumn("Description", GetType(System.String))
        dt.Columns.Add(dc)

        dc = New DataColumn("RefNumber", GetType(System.String))
        dt.Columns.Add(dc)

        dc = New DataColumn("PostingCode", GetType(System.String))
        dt.Columns.Add(dc)

        dc = New DataColumn("GroupID", GetType(System.String))
        dt.Columns.Add(dc)

        dc = New DataColumn("ClientID", GetType(System.Int32))
        dt.Columns.Add(dc)

        dc = New DataColumn("Client", GetType(System.String))
        dt.Columns.Add(dc)

        dc = New DataColumn("Posting Code ID", GetType(System.String))
        dt.Columns.Add(dc)

        dc = New DataColumn("TAcctID", GetType(Integer))
        dt.Columns.Add(dc)

        dc = New DataColumn("Unit Account Number", GetType(System.String))
        dt.Columns.Add(dc)

        dc = New DataColumn("DisplayName", GetType(System.String))
        dt.Columns.Add(dc)

        dc = New DataColumn("LockboxCheckID", GetType(Long))
        dt.Columns.Add(dc)

        dc = New DataColumn("LockboxCheckType", GetType(System.Int32))
        dt.Columns.Add(dc)

        dc = New DataColumn("AttributeData", GetType(System.String))
        dt.Columns.Add(dc)

        dc = New DataColumn("Grouped", GetType(Boolean))
        dt.Columns.Add(dc)

        dc = New DataColumn("RecordID", GetType(System.Int32))
        dt.Columns.Add(dc)

        ' The table starts empty, with no pending changes.
        dt.AcceptChanges()

    End Sub

    Private Sub AddLog(ByVal msg As String)
        Try
            ' Logging happens only when a path is set and verbose mode is on. Write errors are
            ' swallowed so logging can never stop processing.
            If mlogPath <> "" And bVerbose Then
                Dim sw As New StreamWriter(mlogPath, True)
                sw.WriteLine(String.Format("[{0}]: {1}", Date.Now, msg))
                sw.Flush()
                sw.Close()
                sw.Dispose()
            End If


        Catch ex As Exception
            'just try to write as much as we can
        End Try

    End Sub

#Region " UnionBank Functions "


    ''' <summary>
    ''' Runs the automated lockbox process for the UnionBank.
    ''' </summary>
    ''' <param name="cnString"></param>
    ''' <param name="wsURL"></param>
    ''' <param name="cnType"></param>
    ''' <param name="iBankID"></param>
    ''' <value>ID of the bank to be processed</value>
    ''' <param name="directoryname"></param>
    ''' <value>Directory to put the downloaded file</value>
    ''' <param name="bALLOWPRIORACCOUNTNUMBERS"></param>
    ''' <value>Indicates whether or not closed accounts should be included in case no account match is made</value>
    ''' <param name="sDescription"></param>
    ''' <value>Description of the batch</value>
    ''' <param name="dharddate"></param>
    ''' <value>Date to process from</value>
    ''' <param name="ermsg"></param>
    ''' <value>String to contain returned error message</value>
    ''' <returns></returns>
    ''' <remarks>UT0186 - Automated Lockbox Integration For Other Banks Using a Similar Process</remarks>
    Public Function RunUnionBankAutomatedLockbox(ByVal cnstring As String, ByVal wsurl As String, ByVal cntype As ConnectionTypes, ByVal iBankID As Integer, ByVal directoryname As String, ByVal bALLOWPRIORACCOUNTNUMBERS As Boolean, ByVal sDescription As String, ByVal dharddate As Date, ByVal bProcessAutoRec As Boolean, ByRef ermsg As String) As Boolean
        Dim sqlstring As String = ""
        Dim bAllFilesSuccessful As Boolean = True ' assume that all files are successful until one fails
        AddLog("UB101 - Processing auto lockbox for Union bank.")

        ' Subfolder names such as "Lockbox\" are appended directly, so the path must end with
        ' a separator.
        If Not directoryname.EndsWith("\") Then
            directoryname += ("\")
        End If


        sqlstring = "SELECT * FROM Banks WHERE BAnkID = " & iNull(iBankID) ' get username and password values for current bank


        Dim ldt As New CaliberData.Data(cnstring, wsurl, cntype)
        Dim ds As New DataSet

        ' If the bank lookup fails, nothing is downloaded and ermsg holds the data layer
        ' message.
        If Not ldt.SelectFill(sqlstring, "B", ds, ermsg) Then
            Return False
        Else

            Dim Bank As Bank = Nothing
            ' Only the last row read is used. If no row matches, Bank stays Nothing and sname
            ' and spassword stay unset when passed to the downloads below.
            For Each r As DataRow In ds.Tables("B").Rows
                Bank = New Bank(r)

            Next

            Dim sname As String, spassword As String

            If Bank IsNot Nothing Then
                sname = Bank.CABMOHuname
                spassword = Bank.CABMOHpword
            Else
                AddLog(String.Format("Unable to load bank credentials for bank ID {0}. Auto-Lockbox will probably fail for Union.", iBankID))
            End If

            Dim ds2 As New DataSet
            If bProcessAutoRec Then
                If Not ldt.SelectFill("EXEC GetClientIDsPerBank " & iNull(iBankID), "Clients", ds2, ermsg) Then
                    AddLog(ermsg)
                End If
            End If


            ' The bounds are inclusive, so up to 8 days are processed starting at dharddate.
            ' For example, a date 3 days before today runs i = 0 to 3, covering 4 days ending
            ' today. Abs makes a future dharddate also count forward from that date.
            For i As Integer = 0 To Min(7, System.Math.Abs(DateDiff(DateInterval.Day, Date.Today, dharddate)))

                Dim dCurrentProcessingDate As Date = dharddate.AddDays(i) ' we want to import for each day from the date filled on UI to the current date when this option is enabled .. i represents the days to add up to 7 .. 
                Dim filename As String = "", fileext As String = ""
                ' A failed download is logged and the loop moves on without changing the
                ' result. Only a failed import sets bAllFilesSuccessful to False.
                If Not GetUnionBankLockboxFile(cnstring, wsurl, cntype, directoryname & "Lockbox\", sname, spassword, dCurrentProcessingDate, filename, fileext, ermsg) Then
                    AddLog(ermsg)
                Else

                    If Not ProcessUnionBankLockboxFile(cnstring, wsurl, cntype, iBankID, directoryname & "Lockbox\" & filename, bALLOWPRIORACCOUNTNUMBERS, sDescription, dCurrentProcessingDate, ermsg) Then
                        bAllFilesSuccessful = False ' doing all files and returning failure at end
                        AddLog(ermsg)
                    End If
                End If


                Try
                    ' Auto rec runs once per processing day with client ID 0. Errors here are
                    ' logged and never change the lockbox result.
                    If bProcessAutoRec Then
                        'some smartstreet associations use auto rec via this file
                        If Not RunUnionBankAutoRecFile(cnstring, wsurl, cntype, directoryname & "AutoRec\", sname, spassword, dCurrentProcessingDate, 0, ermsg) Then
                            AddLog(ermsg)
                        End If
                    End If
                Catch ex As Exception
                    AddLog("UB AutoRec Failure: " & ermsg)
                    AddLog(FormatErrorMessage(ex, 1))
                End Try

            Next

            ' False means at least one downloaded file failed to import. A day with no file
            ' available does not cause False.
            Return bAllFilesSuccessful

        End If
    End Function

    Private Function RunUnionBankAutoRecFile(ByVal cnString As String, ByVal wsURL As String, ByVal cnType As ConnectionTypes, ByVal filePath As String, ByVal username As String, ByVal pword As String, ByVal processdate As Date, ByVal clientid As Integer, ByRef erMsg As String) As Boolean
        'Automates the SmartStreet account reconciliation with the daily process
        Dim myDate As String
        Try
            Dim hoadts As BelteLin.com.mysmartstreet.www.HOADTS = New BelteLin.com.mysmartstreet.www.HOADTS
            'Get the string for the date to send to the webservice
            myDate = Ensure2Digits(processdate.Month).ToString() + "/" + Ensure2Digits(processdate.Day).ToString() + "/" + processdate.Year.ToString()
            'Check for directory and create it if it doesnt exist
            Dim sFilePath As String = filePath
            ' Created here so the FileStream below can open a path inside it.
            If Not Directory.Exists(filePath) Then
                Directory.CreateDirectory(filePath)
            End If
            'Get data with webservice
            Dim data As String = ""
            data = hoadts.TranRq(username, pword, myDate)
            'Save the file with the needed filename
            If sNull(data, 0) <> "" Then
                If Not sFilePath.EndsWith("\") Then
                    sFilePath += "\"
                End If
                sFilePath += ("AutoRec" & myDate.Replace("/", "-") & ".xml")
                ' The file is deleted first because FileMode.CreateNew throws when the file
                ' already exists. A new download replaces any earlier file for the same date.
                If System.IO.File.Exists(sFilePath) Then
                    System.IO.File.Delete(sFilePath)
                End If
                Dim fs As FileStream = New FileStream(sFilePath, FileMode.CreateNew)
                Dim myStream As StreamWriter = New StreamWriter(fs)
                myStream.Write(data)
                myStream.Flush()
                fs.Flush()
                myStream.Close()
                myStream.Dispose()
                fs.Close()
                fs.Dispose()

            Else
                Return False
                'exit because no data returned for that day
            End If

            'Process the Auto Rec file:
            Dim user As SharedObjects.Usr = New SharedObjects.Usr
            user.RefID = 999
            Dim AutoRecs As AutoReconciliation = New AutoReconciliation(user)

            ' A failed import is only logged. The function still returns True once the file
            ' was saved.
            If Not AutoRecs.ProcessAutoRecFile(sFilePath,
                                               AutoReconciliation.AutoRecFileType.SmartStreetUnionBank, clientid, 0, processdate, cnString, wsURL, cnType, -1, New List(Of Integer)(), erMsg) Then
                AddLog(erMsg)
            Else
                AddLog("Processed auto rec file:" & sFilePath) ' info
            End If


        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Public Function GetUnionBankLockboxFile(ByVal cnString As String, ByVal wsURL As String, ByVal cnType As ConnectionTypes, ByVal filePath As String, ByVal username As String, ByVal pword As String, ByVal processdate As Date, ByRef filename As String, ByRef fileext As String, ByRef erMsg As String) As Boolean
        Dim myDate As String
        Try
            Dim hoadts As BelteLin.com.mysmartstreet.www.HOADTS = New BelteLin.com.mysmartstreet.www.HOADTS

            myDate = Ensure2Digits(processdate.Month).ToString() + "/" + Ensure2Digits(processdate.Day).ToString() + "/" + processdate.Year.ToString()


            ' Created here so the FileStream below can open a path inside it.
            If Not Directory.Exists(filePath) Then
                Directory.CreateDirectory(filePath)
            End If

            'Save the file with the needed filename
            Dim data As Byte() = hoadts.DownloadPaymentFile(username, pword, myDate, erMsg, filename, fileext)
            If data IsNot Nothing Then

                ' Any nonzero length counts as True. A zero-length array means the bank had no
                ' file for that date.
                If data.Length Then ' a valid file was actually returned.

                    If Not filePath.EndsWith("\") Then
                        filePath += "\"
                    End If
                    ' The file name comes back from DownloadPaymentFile. The caller builds the
                    ' import path from this ByRef value.
                    filePath += filename


                    If System.IO.File.Exists(filePath) Then
                        System.IO.File.Delete(filePath)
                    End If
                    Dim fs As FileStream = New FileStream(filePath, FileMode.CreateNew)

                    fs.Write(data, 0, data.Length)
                    fs.Flush()

                    fs.Close()
                    fs.Dispose()
                    data = Nothing
                Else
                    Return False ' No file returned from the webservice
                End If
            Else ' nothing 
                ' A Nothing result returns False without setting erMsg here. Any message comes
                ' from the service call.
                AddLog("Payment file does not exist or could not be downloaded from the bank.")
                Return False
            End If

        Catch ex As Exception
            ' Any exception, including one from file IO, turns into False with the exception
            ' message in erMsg.
            erMsg = ex.Message
            AddLog("Error processing lockbox file from Union bank.")
            AddLog(FormatErrorMessage(ex, 1))
            Return False

        End Try

        Return True
    End Function

    ''' <summary>
    ''' Copies the Statement pdf for a given statement date from the UnionBank to the local specified
    ''' folder.
    ''' 
    ''' Returns True on successful payload retrieval by webservice, otherwise returns False to
    ''' indicate failure. Calling procedure should handle when files were not received on the
    ''' date specified.
    ''' 
    ''' All parameters are mandatory and are used to ensure that the files are getting processed
    ''' under various conditions. Validation checking condition requirement should be checked and handled
    ''' in the calling procedure before calling this one to meet the minimum condition requirements.
    ''' </summary>
    ''' <param name="cnString">Specifies the WINFTP txn connection string to log in with</param>
    ''' <param name="wsURL">Specifies the URL to the webservice for WebService Transaction logging</param>
    ''' <param name="cnType">Specifies whether or not to transact via WEBSERVICE or WINFTP</param>
    ''' <param name="filePath">Specifies the location to write the files received from the bank</param>
    ''' <param name="username">Specifies the BANK given Username for webservice transactions</param>
    ''' <param name="pword">Specifies the BANK given password for webservice transactions</param>
    ''' <param name="statementdate">Specifies the date to collect the statement files on</param>
    ''' <param name="assoccode">Specifies the Mgmt Co code or BANK management ID for the Association of accounts</param>
    ''' <param name="filename">Byref return value for a referenced caller variable to receive the file name processed</param>
    ''' <param name="fileext">Byref return value for reference caller variable to receive the file extension processed</param>
    ''' <param name="fullfilename">Byref return value for a referenced caller variable to receive the full path of the written file</param>
    ''' <param name="erMsg">Byref return value for a referenced callar variable to receive error messages from the function</param>
    ''' <returns>Returns True on success processing, otherwise returns False to indicate processing error or failure</returns>
    ''' <remarks>All parameters are fully explained in the <PARAM></PARAM> sections</remarks>
    Public Function GetUnionBankStatementFile(ByVal cnString As String, ByVal wsURL As String,
                                             ByVal cnType As ConnectionTypes, ByVal filePath As String,
                                             ByVal username As String, ByVal pword As String, ByVal statementdate As Date,
                                             ByVal assoccode As String, ByRef filename As String, ByRef fileext As String,
                                             ByRef fullfilename As String, ByRef erMsg As String) As Boolean
        Try

            Dim hoadts As BelteLin.com.mysmartstreet.www.HOADTS = New BelteLin.com.mysmartstreet.www.HOADTS

            'Check for directory and create it if it doesnt exist
            If Not Directory.Exists(filePath) Then
                Directory.CreateDirectory(filePath)
            End If
            ' smartstreet sends a daily statement file that needs to be processed everyday. 
            ' Date FTP pages typically hold the files for two days before they get deleted 
            Dim myDate As String = Ensure2Digits(statementdate.Month).ToString() + "/" + Ensure2Digits(statementdate.Day).ToString() + "/" + statementdate.Year.ToString()


            Dim result As String = ""
            Dim doLoop As Boolean = False

            Dim outputfileExt As String = ".pdf"
            Dim fileCount As Integer = 1
            For i As Integer = 0 To 7 ' giving us a seven day window to look for the statement files. If errors occur from us not finding the files when FTP server is done holding them then we need to increase the day count.

                ' Each pass after the first moves one day back, so the offsets from the
                ' requested date are 0 through 7 days.
                statementdate = statementdate.AddDays(-Min(i, 1))
                myDate = Ensure2Digits(statementdate.Month).ToString() + "/" + Ensure2Digits(statementdate.Day).ToString() + "/" + statementdate.Year.ToString()
                Dim f As Byte() = Nothing
                result = hoadts.GetStatementFileData(username, pword, myDate, assoccode, f, filename, fileext)


                ' A missing or empty payload stops the search unless the message starts with
                ' "error 8 - system error". In that case the next earlier date is tried. erMsg
                ' keeps the last service message either way.
                If f Is Nothing Then
                    doLoop = False ' got to an empty file
                    erMsg = result
                    If result.Trim().ToLower().StartsWith("error 8 - system error") Then
                        ' Only this message moves the search back another day. Any other error
                        ' ends the search below.
                        Continue For ' When the internet is down .. then the ftp will return error 8 which turns all the first loops to false and will mess up the processing .. thus leading to all data not being collected from bank to server

                    End If

                    Exit For
                ElseIf f.Length = 0 Then
                    doLoop = False ' got to an empty file
                    erMsg = result

                    If result.Trim().ToLower().StartsWith("error 8 - system error") Then
                        Continue For ' When the internet is down .. then the ftp will return error 8 which turns all the first loops to false and will mess up the processing .. thus leading to all data not being collected from bank to server

                    End If

                    Exit For
                    'Exit loop when error no more files to download or error message

                Else


                    'write the file to the smartstreet directory for the association.

                    Dim targetName As String = filePath
                    ' The saved name is built from the date that actually returned the file, with
                    ' the month and day padded to two digits like myDate.
                    Dim basefilename As String = "Statement-" + assoccode + "-" & statementdate.Year & Ensure2Digits(statementdate.Month).ToString() & Ensure2Digits(statementdate.Day).ToString()
                    Dim inputFileName As String = basefilename
                    If Not targetName.EndsWith("\") Then
                        targetName += "\"

                    End If

                    ' An existing file of the same name is deleted so that CreateNew below can
                    ' succeed. If the delete throws, the name switches to basefilename with
                    ' "(1)", "(2)" and so on until a free name is found. A later pass then
                    ' tries the numbered name again, not the base name.
                    Do While System.IO.File.Exists(targetName + inputFileName + outputfileExt)

                        Try ' Problem with this is maus files end up with non sequential name thus kills the iteration .. prompting for file to be written on the first file just to match
                            System.IO.File.Delete(targetName + inputFileName + outputfileExt)

                        Catch ex As Exception
                            inputFileName = basefilename + "(" + fileCount.ToString + ")"
                            fileCount += 1
                        End Try

                    Loop

                    targetName += inputFileName + outputfileExt
                    ' Set before the write, so if the write throws, the caller may still hold
                    ' this path even though False is returned.
                    fullfilename = targetName ' return to caller
                    Dim fs As New FileStream(targetName, FileMode.CreateNew)

                    fs.Write(f, 0, f.Length)
                    fs.Flush()
                    fs.Close()
                    fs.Dispose()
                    f = Nothing

                    ' Only the first date that returns a file is saved. The search stops here.
                    doLoop = True
                    Exit For


                End If
            Next
            ' True only when a file was actually written. fullfilename is set only in that
            ' case.
            Return doLoop

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
    End Function

#End Region


End Class
