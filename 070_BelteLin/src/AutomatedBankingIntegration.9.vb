' Imports an incoming bank lockbox file into the receivables system and looks up posting details
' for single lockbox accounts. ProcessUnionBankLockboxFile loads the bank's lockbox import
' definition and refuses files already recorded as used. It then reads the file into a DataTable,
' derives a bank batch ID from the file name, and loads or creates that batch. Next it records the
' file as used, stores its bytes, normalizes posting dates and hands the table to
' ARAutomation.RunLockboxImportProc. After that it alerts on failed rows, saves batch totals and
' flags each LockboxRecords row as posted or not. GetLockboxExtraData is a separate lookup from
' account number and lockbox code to a LockboxRecord.
Imports CaliberData
Imports AlmeVo
Imports Rect = System.Drawing.Rectangle
Imports Common_Objects
Imports System.Text.RegularExpressions
Imports System.Data.OleDb
Imports Common_Objects.BankBatch
Imports BelteLin.AutomatedBankingIntegration
Imports iTextSharp.text.pdf

Partial Public Class AutomatedBankingIntegration
    Implements IDisposable

    ''' <summary>
    ''' Every failure path sets ermsg (or only logs) and returns False; True is returned only after
    ''' the final success alert has been sent or logged, including when the file produced no rows.
    ''' </summary>
    Public Function ProcessUnionBankLockboxFile(cnstring As String, wsurl As String, cntype As AlmeVo.Enums.ConnectionTypes, iBankID As Integer, filename As String, bALLOWPRIORACCOUNTNUMBERS As Boolean, sDescription As String, batchdate As Date, ByRef ermsg As String) As Boolean
        Try
            Dim sql As String = ""
            Dim sqlex As String = ""
            Dim oImport As New DataImport.Import(cnstring, wsurl, cntype)
            Dim dt As DataTable = Nothing
            Dim oData As New CaliberData.Data(cnstring, wsurl, cntype)
            Dim ds As New DataSet
            Dim params() As OleDb.OleDbParameter
            ' Import type 1 is the only filter passed to LoadLockboxImports; rows are narrowed to
            ' this bank afterwards in memory.
            params = New ArrayList From {
                (AlmeVo.BuildParam.BuildParam(OleDbType.Integer, 1, "@ImportTypeEnum", ParameterDirection.Input, 0))
            }.ToArray(GetType(OleDb.OleDbParameter))

            Dim LockBoxPassed As Integer = 0
            Dim UnionPassed As Integer = 0
            Dim UnionFailed As Integer = 0

            If Not oData.ExecuteSPFill("[LoadLockboxImports]", params, "IMP", ds, ermsg) Then
                Return False
            End If

            Dim r As DataRow = Nothing

            ' The loop body is empty on purpose: after a For Each over an outer variable, r keeps
            ' the last element visited, so the last matching definition row is used, and r stays
            ' Nothing when no row has this BankID.
            For Each r In ds.Tables("IMP").Select("BankID = " & xNullFunctions.iNull(iBankID, 0, True))

            Next

            If r Is Nothing Then
                ermsg = "Unable to find lockbox import definition."
                Return False
            End If

            If Not oImport.LoadImportProcessForLockboxTransactionsAddExtraData(r, ermsg) Then
                ermsg = "The existing import process failed to load for the following reason: " & vbCrLf & ermsg
                Return False
            End If

            Dim bFixDates As Boolean = False
            Dim dFixedDate As Date
            Dim sfile As String = filename

            If Not IO.File.Exists(sfile) Then
                ermsg = "The selected file could not be found: " & filename
                Return False
            End If

            Dim iLBFileID As Integer = 0
            ' A positive ID means the file path is already recorded, which stops the import before
            ' any data is read.
            sqlex = "EXEC CheckForUsedLockboxFile " & xNullFunctions.sNull(sfile, 1, True)
            If Not oData.SelectScalarInteger(sqlex, iLBFileID, ermsg) Then
                Return False
            End If

            If iLBFileID > 0 Then
                AddLog("The specified lockbox import file has previously been used: " & filename)
                Return False
            End If

            oImport.ImportFileLocation = filename
            ' The flag passed here lets account numbers that are no longer current still be
            ' matched while the source rows load.
            If Not oImport.LoadSourceDataForLockbox(ermsg, bALLOWPRIORACCOUNTNUMBERS) Then
                ermsg = "The source data failed to load for the following reason: " & vbCrLf & ermsg
                Return False
            End If

            dt = oImport.FilledImportDataTable

            ' DisplayName is added unconditionally, so the loaded table must not already contain
            ' that column; the other three are added only when absent.
            dt.Columns.Add("DisplayName", GetType(String))
            If Not dt.Columns.Contains("PostingDate") Then dt.Columns.Add("PostingDate", GetType(Date))
            If Not dt.Columns.Contains("ExtraData") Then dt.Columns.Add("ExtraData", GetType(String))
            If Not dt.Columns.Contains("RecordID") Then dt.Columns.Add("RecordID", GetType(String))
            dt.AcceptChanges()
            Dim oBankBatch As Common_Objects.BankBatch = Nothing
            ' The batch ID joins the first two dash-separated digit runs found in the path, e.g.
            ' "77-105-x.csv" gives prefix 77 and datefix 105, so batchid 77105. The lazy datefix
            ' still takes all digits because a dash must follow.
            Dim m As Match = Regex.Match(filename, "(?<prefix>\d+)-(?<datefix>\d+?)-")
            Dim batchid As Integer = xNullFunctions.iNull(m.Groups("prefix").Value & m.Groups("datefix").Value, 0, True)

            ' When the joined value converts to 0 the datefix digits alone are tried; with no
            ' regex match both groups are empty and the batch ID stays 0.
            If batchid = 0 Then batchid = xNullFunctions.iNull(m.Groups("datefix").Value, 0, True)

            params = New ArrayList From {
                AlmeVo.BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(batchid, 0, True), "@BankBatchID", ParameterDirection.Input, 0)
            }.ToArray(GetType(OleDb.OleDbParameter))

            ds = New DataSet
            If Not oData.ExecuteSPFill("[LoadBankBatch]", params, "BB", ds, ermsg) Then
                Return False
            End If

            ' If LoadBankBatch returns several rows the last one wins; with none, a new batch is
            ' built below from the derived ID and the supplied date.
            For Each bbr As DataRow In ds.Tables("BB").Rows
                oBankBatch = New Common_Objects.BankBatch(bbr, -1)
            Next

            If oBankBatch Is Nothing Then
                oBankBatch = New Common_Objects.BankBatch(-1)
                oBankBatch.BankBatchID = batchid
                oBankBatch.BatchDate = batchdate
            End If

            '************* Step 1a: For each unique client in the data, run their client import process ******************************'

            Dim oBatch As New UnionBankBatch
            If dt.Rows.Count > 0 Then
                Dim rf As Integer = 0
                Dim oLBImport As New ARAutomation(SharedObjects.Globals.gUsr)
                oLBImport.LogPath = mlogPath
                oLBImport.VerboseLogging = bVerbose

                Dim processName As String = "Union Bank - Auto-Lockbox"
                Dim iProcPostCount As Integer = 0
                params = New ArrayList From {
                    (AlmeVo.BuildParam.BuildParam(OleDbType.VarChar, filename, "@FileName", ParameterDirection.Input, 1024)),
                    (AlmeVo.BuildParam.BuildParam(OleDbType.Integer, 998, "@UserID", ParameterDirection.Input, 0))
                }.ToArray(GetType(OleDb.OleDbParameter))
                ' The file is recorded as used before the import runs, so a later failure still
                ' causes CheckForUsedLockboxFile to reject the same path on a rerun. 998 is passed
                ' as the user ID.
                If Not oData.ExecuteSPScalarInteger("[WriteUsedLockboxFile]", params, rf, ermsg) Then
                    ermsg = "Failed to Write LB File: " & ermsg
                    AddLog($"205 - {ermsg}")
                    Return False
                End If
                If rf > 0 And IO.File.Exists(filename) Then
                    ' The returned ID keys both the stored file bytes and the link row below; with
                    ' rf at 0 neither gets a valid file ID.
                    oData.UploadObject(IO.File.ReadAllBytes(oImport.ImportFileLocation), "LockboxFiles", "ID", "FileBLOB", rf, ermsg)
                End If
                ' Any exception from linking the batch to the file is swallowed, so this step can
                ' never stop the import.
                Try
                    sqlex = "INSERT INTO LinkBankBatchToLockboxFile (LBFileID, BBID) VALUES (" & xNullFunctions.iNull(rf, 1, True) & ", " & xNullFunctions.iNull(oBankBatch.BankBatchID, 1, True) & ")"
                    oData.ExecuteSQL(sqlex, ermsg, Nothing)
                Catch
                End Try
                ' The used-file ID doubles as the process ID passed to the lockbox import run.
                Dim processid As Integer = rf
                Dim includedRecords As New List(Of LockboxRecord)
                Dim currentRows = dt.Select("", "ClientID")
                For Each crr As DataRow In currentRows
                    Try
                        ' The time part is dropped so postings carry only a date. A row whose
                        ' value cannot be converted keeps its original value, because the
                        ' exception is caught per row.
                        Dim oldDate As Date = xNullFunctions.dNull(crr("PostingDate"), 0, True)
                        If bFixDates Then
                            crr("PostingDate") = dFixedDate
                        Else
                            crr("PostingDate") = New Date(oldDate.Year, oldDate.Month, oldDate.Day, 0, 0, 0).ToShortDateString
                        End If


                    Catch ex As Exception

                    End Try
                Next

                Dim sFolder As String = ""
                Dim ofi As New IO.FileInfo(filename)
                sFolder = ofi.DirectoryName
                ' Counts are saved before the import runs, so the batch record exists with its
                ' totals even if the run fails below.
                oBankBatch.BatchDate = batchdate
                oBankBatch.AttributeDataCount = dt.Rows.Count
                oBankBatch.TransactionCount = oBankBatch.AttributeDataCount
                oBankBatch.LockboxCheckCount = oBankBatch.AttributeDataCount
                oBankBatch.Source = Common_Objects.BankBatch.BankBatchSources.AR_Automator
                oBankBatch.Save(oData, ermsg)
                ' On success iProcPostCount holds the rows posted and LockBoxPassed is filled for
                ' the final alert; on failure a failure alert is sent and the method returns False
                ' without the per-row updates.
                If Not oLBImport.RunLockboxImportProc(processName, dt, iProcPostCount, sDescription, oData.ConnectionString, oData.URL, oData.ConnectionType, False, processid, Enums.LockboxSources.UnionBank, LockBoxPassed, oBankBatch.BankBatchID, ermsg) Then
                    Try
                        If Not SendAlert(Enums.AlertEventTypes.BatchLockboxFailed, "Lockbox for this batch (" & oBankBatch.BatchDate.ToShortDateString & ") failed for the following reason:  " & ermsg, oBatch.BatchID, 0, Enums.AlertSourceTypes.BatchProcessing, oData.ConnectionString, oData.URL, oData.ConnectionType, ermsg, mlogPath, False) Then
                            AddLog(ermsg)
                        End If
                    Catch ex As Exception
                        ermsg = "Alert Failed: " & ex.Message
                        AddLog("206 - Alert Failed")
                        AddLog(FormatErrorMessage(ex, 1))
                        Return False
                    End Try
                    Return False
                Else
                    oBankBatch.LockboxSuccess = True
                    oBankBatch.RecordsPosted += iProcPostCount
                    If IO.Directory.Exists(sFolder) Then
                        ' The report is written next to the source file; a failed report is only
                        ' logged and does not stop posting.
                        If Not SaveReport(oLBImport, iBankID, iProcPostCount, rf, sFolder, oData, ermsg) Then
                            AddLog(ermsg)
                        End If
                    End If

                    'send alerts for failed lockbox items
                    If dt.Columns.Contains("FailedReason") Then
                        'Posted = 1, unmatched = 2, duplicate = 3
                        'no posted column so need to check against the select statement
                        If dt.Select("Failed = 1").Count > 0 Then
                            For Each rw As DataRow In dt.Select("Failed = 1")
                                ' Each failed row is taken off the posted count, e.g. 10 posted
                                ' with 2 rows where Failed = 1 leaves 8 saved in RecordsPosted.
                                iProcPostCount -= 1
                                If Not SendAlert(Enums.AlertEventTypes.LockboxDataFailed, "Lockbox for this record " & xNullFunctions.sNull(rw("extraData"), 0, True) & " in batch (" & oBankBatch.BatchDate.ToShortDateString & ") failed for the following reason:  " & rw("FailedReason"), oBatch.BatchID, rf, Enums.AlertSourceTypes.BatchProcessing, oData.ConnectionString, oData.URL, oData.ConnectionType, ermsg, mlogPath, False) Then
                                    AddLog(ermsg)
                                End If
                            Next
                        End If
                    End If

                    oBankBatch.RecordsPosted = iProcPostCount
                    oBankBatch.Success = True
                    oBankBatch.Save(oData, ermsg)

                    params = New ArrayList From {
                        (AlmeVo.BuildParam.BuildParam(OleDbType.Integer, xNullFunctions.iNull(batchid, 0, True), "@BankBatchID", ParameterDirection.Input, 0))
                    }.ToArray(GetType(OleDb.OleDbParameter))

                    ds = New DataSet
                    ' The stored procedure is called with the batch ID derived from the file name,
                    ' not the ID on the loaded batch object, and its result is not checked.
                    oData.ExecuteSP("[AUTO_UpdateBBTransactions]", params, ermsg)

                    For Each r In dt.Rows
                        ' Rows whose Failed value converts to False are flagged Posted = 1 and all
                        ' others Posted = 0, so every row's RecordID gets exactly one update.
                        If xNullFunctions.bNull(r("Failed"), 0, True) = False Then
                            sql = "UPDATE LockboxRecords SET Posted = 1 WHERE RecordID = " & xNullFunctions.iNull(r("RecordID"), 1, True)
                            oData.ExecuteSQL(sql, ermsg, Nothing)
                        Else
                            sql = "UPDATE LockboxRecords SET Posted = 0 WHERE RecordID = " & xNullFunctions.iNull(r("RecordID"), 1, True)
                            oData.ExecuteSQL(sql, ermsg, Nothing)
                        End If
                    Next

                    ' Runs after the Posted flags are set, so it sees the final posted state of
                    ' this file's records.
                    sqlex = "EXEC FixLockboxRecordARTransactionMisMatches"
                    oData.ExecuteSQL(sqlex, ermsg, Nothing)

                    WriteToLockboxDocumentsTable(Enums.LockboxSources.UnionBank, dt, Nothing, oData)

                    oBankBatch.RecordsPosted = iProcPostCount
                    UnionPassed = iProcPostCount
                End If
            Else
                UnionPassed = 0
            End If

            Try
                ' The pluralized message reads e.g. "1 record posted" or "3 records posted"; the
                ' unmatched clause appears only when UnionFailed is above 0. An empty file still
                ' sends this alert with 0 records.
                If Not SendAlert(Enums.AlertEventTypes.BatchLockboxSuccess, "Processing Lockbox (checks) for this batch (" & oBankBatch.BatchDate.ToShortDateString & ") was successful (" & UnionPassed & " record" & IIf(UnionPassed = 1, "", "s") & " posted" & IIf(UnionFailed > 0, ", " & UnionFailed & " record" & IIf(UnionFailed = 1, " was", "s were") & " unmatched", "") & ").", oBatch.BatchID, LockBoxPassed, Enums.AlertSourceTypes.BatchProcessing, oData.ConnectionString, oData.URL, oData.ConnectionType, ermsg, mlogPath, False) Then
                    AddLog(ermsg)
                End If
            Catch ex As Exception
                ermsg = "Alert Failed: " & ex.Message
                AddLog("209 - Alert Failed")
                AddLog(FormatErrorMessage(ex, 1))
                Return False
            End Try

        Catch ex As Exception
            ermsg = ex.Message
            AddLog(FormatErrorMessage(ex, 1))
            Return False
        End Try

        Return True
    End Function
    ''' <summary>
    ''' Returns Nothing when the query fails, an empty LockboxRecord when no row matches, and
    ''' otherwise fills the record from the first row only.
    ''' </summary>
    Public Function GetLockboxExtraData(homeownerAcctNumber As String, usePriorAccts As Boolean, lockboxCode As String, description As String) As Common_Objects.LockboxRecord
        Dim rec As New Common_Objects.LockboxRecord
        ' Single quotes in the account number and lockbox code are doubled to keep the literals
        ' intact; String.Format writes the Boolean as True or False, and null strings become
        ' empty.
        Dim sql As String = String.Format("EXEC LoadPostingInfoByAcctNumAndLockboxCode '{0}', '{1}', {2}", If(homeownerAcctNumber, "").Replace("'", "''"), If(lockboxCode, "").Replace("'", "''"), usePriorAccts)
        Dim ds As New DataSet
        Dim ermsg As String = ""
        Using oData As New CaliberData.Data(mCNString, mWSURL, mCNType)
            If Not oData.SelectFill(sql, "LB", ds, ermsg) Then Return Nothing
        End Using


        If ds.Tables("LB").Rows.Count > 0 Then
            Dim r As DataRow = ds.Tables("LB").Rows(0)
            rec.UnitAccountID = xNullFunctions.iNull(r("UnitAccountID"), 0, True)
            ' A non-empty description from the caller overrides the one stored for the account.
            If Not String.IsNullOrEmpty(description) Then
                rec.Description = description
            Else
                rec.Description = xNullFunctions.sNull(r("Description"), 0, True)
            End If

            rec.PostingCodeID = xNullFunctions.iNull(r("PostingCodeID"), 0, True)
            rec.GroupID = xNullFunctions.iNull(r("GroupID"), 0, True)
            rec.ClientID = xNullFunctions.iNull(r("ClientID"), 0, True)
            rec.ClientName = xNullFunctions.sNull(r("ClientName"), 0, True)
            rec.TAcctID = xNullFunctions.iNull(r("TAcctID"), 0, True)
            rec.DisplayName = xNullFunctions.sNull(r("DisplayName"), 0, True)
        End If

        Return rec

    End Function


End Class
