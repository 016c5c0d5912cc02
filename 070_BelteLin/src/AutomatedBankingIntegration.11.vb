' Handles lockbox data for bank batches. It loads lockbox records through a stored procedure,
' counts linked reports, reports with no document and distinct data sources, marks records posted
' and hands them on for document writing. It also records a used lockbox file and links it to a
' bank batch, and reads dates of processed batches. Methods here either open their own
' CaliberData.Data from the shared mCNString, mWSURL and mCNType fields or use one passed in by
' the caller. Linking a lockbox file needs the id returned by first writing the file row.
Imports CaliberData.ADODB
Imports CaliberData.Data
Imports CaliberData.IO
Imports System.Data.OleDb
Imports ICSharpCode
Imports System.IO
Imports System.Xml.Serialization
Imports AlmeVo
Imports AlmeVo.Enums
Imports Integrations
Imports Integrations.Banking
Imports Common_Objects
Imports SharedObjects
Imports CommonClasses.CommonFunctions
Imports System.ServiceModel
Imports EventFactory
Imports StaticObjects
Imports PayLeaseAPI
Imports ZalnoTia

Partial Public Class AutomatedBankingIntegration
    Implements IDisposable

#Region "Data Members"

#End Region


#Region "Matching LockBox"




    ''' <summary>
    ''' Runs LoadLockboxRecordsByBankBatchID with the batch and bank ids, fills table "LR" and
    ''' builds one LockboxRecord per row. ClientID, ClientName, DisplayName and UnitAccountNumber
    ''' are copied only when the result set has those columns, so a procedure returning fewer
    ''' columns still loads. A failed call throws with the message from sError.
    ''' </summary>
    Private Function LoadLockboxRecords(bankBatchId As Integer, bankId As Integer) As List(Of Common_Objects.LockboxRecord)
        Dim ds As New DataSet
        Dim result As New List(Of Common_Objects.LockboxRecord)

        Using ldt As New CaliberData.Data(mCNString, mWSURL, mCNType)
            Dim sError As String = ""
            Dim params(1) As OleDbParameter
            params(0) = BuildParam.BuildParam(OleDbType.Integer, bankBatchId, "@in_BankBatchID")
            params(1) = BuildParam.BuildParam(OleDbType.Integer, bankId, "@in_BankID")
            If Not ldt.ExecuteSPFill("[LoadLockboxRecordsByBankBatchID]", params, "LR", ds, sError) Then
                Throw New Exception(sError)
            End If
        End Using    'disposes the ldt object

        ' The connection is already disposed here; the rows are read from the filled DataSet held
        ' in memory.
        For Each dr As DataRow In ds.Tables("LR").Rows
            Dim lR As New Common_Objects.LockboxRecord(dr)
            If ds.Tables("LR").Columns.Contains("ClientID") Then lR.ClientID = CInt(xNullFunctions.iNull(dr("ClientID")))
            If ds.Tables("LR").Columns.Contains("ClientName") Then lR.ClientName = xNullFunctions.sNull(dr("ClientName"))
            If ds.Tables("LR").Columns.Contains("DisplayName") Then lR.DisplayName = xNullFunctions.sNull(dr("DisplayName"))
            If ds.Tables("LR").Columns.Contains("UnitAccountNumber") Then lR.UnitAccountNumber = xNullFunctions.sNull(dr("UnitAccountNumber"))
            result.Add(lR)
        Next

        Return result
    End Function

    ''' <summary>
    ''' Counts non-deleted reports linked to the batch through LinkBankBatchToLockboxFile whose
    ''' DocBlob is NULL. Any failure returns 0, so callers cannot tell an error from a batch with no
    ''' such reports.
    ''' </summary>
    Private Function GetNullDocCount(bankBatchId As Integer, ldt As CaliberData.Data) As Integer
        Dim sError As String = ""
        Dim nullDocCount As Integer
        Dim sql As String = String.Format("SELECT  COUNT(lr.ReportID) " &
                    "From LinkBankBatchToLockboxFile lnk " &
                    "INNER Join LockboxReports lr ON lr.LockboxFileID = lnk.LBFileID And lr.IsDeleted = 0 " &
                    "WHERE DocBlob IS NULL AND lnk.BBID = {0}", bankBatchId)

        Try
            ' This Throw is caught just below, which turns a query failure into a count of 0.
            If Not ldt.SelectScalarInteger(sql, nullDocCount, sError) Then Throw New Exception(sError)
        Catch ex As Exception
            nullDocCount = 0
        End Try

        Return nullDocCount
    End Function
    ''' <summary>
    ''' Counts distinct BankDataSource values among the batch's LockboxRecords; for example, three
    ''' records with sources A, A and B give 2. Errors give 0.
    ''' </summary>
    Private Function GetLockboxRecordCount(bankBatchId As Integer, ldt As CaliberData.Data) As Integer
        Dim sError As String = ""
        Dim count As Integer
        Dim sql As String = String.Format("SELECT COUNT(DISTINCT BankDataSource) FROM LockboxRecords WHERE BankBatchID = {0}", bankBatchId)

        Try
            If Not ldt.SelectScalarInteger(sql, count, sError) Then Throw New Exception(sError)
        Catch ex As Exception
            count = 0
        End Try

        Return count
    End Function
    ''' <summary>
    ''' Uses the same join and filters as GetNullDocCount but without the DocBlob test, so this
    ''' count minus that one is the number of linked reports that do have a DocBlob. Errors give 0.
    ''' </summary>
    Private Function GetLockboxReportCount(bankBatchID As Integer, ldt As CaliberData.Data) As Integer
        Dim sError As String = ""
        Dim reportCount As Integer
        Dim sql As String = String.Format("SELECT ReportCount = COUNT(lr.ReportID) " &
                    "From LinkBankBatchToLockboxFile lnk " &
                    "INNER Join LockboxReports lr ON lr.LockboxFileID = lnk.LBFileID And lr.IsDeleted = 0 " &
                    "WHERE lnk.BBID = {0}", bankBatchID)

        Try
            If Not ldt.SelectScalarInteger(sql, reportCount, sError) Then Throw New Exception(sError)
        Catch ex As Exception
            reportCount = 0
        End Try

        Return reportCount
    End Function

    ''' <summary>
    ''' Saves the lockbox report only when folderPath exists, and logs rather than rethrows a save
    ''' error. Then, whatever happened to the report, it marks every row of lbTable posted by its
    ''' RecordID column, runs FixLockboxRecordARTransactionMisMatches and writes the rows to the
    ''' documents table with source Board.
    ''' </summary>
    Private Sub CreateLockboxFile(ara As ARAutomation, bankId As Integer, tranCount As Integer, lboxFileId As Integer, folderPath As String, lbTable As DataTable)
        Dim sError As String = ""

        If Directory.Exists(folderPath) Then
            Try
                SaveLockboxReport(ara, bankId, tranCount, lboxFileId, folderPath)
            Catch ex As Exception
                AddLog(FormatErrorMessage(ex, 1))
            End Try
        End If    'still going to try to match documents

        Using ldt As New CaliberData.Data(mCNString, mWSURL, mCNType)
            For Each dr As DataRow In lbTable.Rows
                ' One UPDATE per row. A failure throws partway through, and rows already updated
                ' stay posted.
                If Not ldt.ExecuteSQL(String.Format("UPDATE LockboxRecords SET Posted = 1 WHERE RecordID = {0}", dr("RecordID")), sError) Then Throw New Exception(sError)
            Next

            ' sError is reset before the fix procedure, and that procedure's result is not
            ' checked, so its failure does not stop the document write below.
            sError = ""
            ldt.ExecuteSQL("EXEC FixLockboxRecordARTransactionMisMatches", sError)

            WriteToLockboxDocumentsTable(LockboxSources.Board, lbTable, Nothing, ldt)

        End Using    'disposes Data object
    End Sub

    ''' <summary>
    ''' Plain holder for report fields. Numbers default to 0, BankDataSource to an empty string,
    ''' UpdateCount to False, and DateCreated to the default Date value.
    ''' </summary>
    Private Class BuildReportObject
        Private mBankDataSource As String = ""
        Private mBankBatchID As Integer = 0
        Private mReportID As Integer = 0
        Private mDateCreated As Date
        Private mBankID As Integer = 0
        Private mTransCount As Integer = 0
        Private mUpdateCount As Boolean = False

        Property ReportID() As Integer
            Get
                Return mReportID
            End Get
            Set(ByVal value As Integer)
                mReportID = value
            End Set
        End Property
        Property BankDataSource() As String
            Get
                Return mBankDataSource
            End Get
            Set(ByVal value As String)
                mBankDataSource = value
            End Set
        End Property
        Property BankBatchID() As Integer
            Get
                Return mBankBatchID
            End Get
            Set(ByVal value As Integer)
                mBankBatchID = value
            End Set
        End Property
        Property BankID() As Integer
            Get
                Return mBankID
            End Get
            Set(ByVal value As Integer)
                mBankID = value
            End Set
        End Property
        Property DateCreated() As Date
            Get
                Return mDateCreated
            End Get
            Set(ByVal value As Date)
                mDateCreated = value
            End Set
        End Property

        Property TransCount() As Integer
            Get
                Return mTransCount
            End Get
            Set(ByVal value As Integer)
                mTransCount = value
            End Set
        End Property
        Property UpdateCount() As Boolean
            Get
                Return mUpdateCount
            End Get
            Set(ByVal value As Boolean)
                mUpdateCount = value
            End Set
        End Property
    End Class

#End Region

#Region "Matching ELMENIA"

    ''' <summary>
    ''' Orders lockbox document transactions by AssociationID with String.Compare, which is
    ''' case-sensitive and culture-aware and places a Nothing id before any string.
    ''' </summary>
    Private Class ELMENIALockboxRecordSorter
        Implements IComparer(Of LockboxDocumentTransaction)

        Public Function Compare(ByVal x As LockboxDocumentTransaction, ByVal y As LockboxDocumentTransaction) As Integer Implements System.Collections.Generic.IComparer(Of LockboxDocumentTransaction).Compare
            Return String.Compare(x.AssociationID, y.AssociationID)
        End Function
    End Class

    ''' <summary>
    ''' Builds a LockboxRecord from a LockboxDocumentTransaction. DocumentID supplies LockboxID,
    ''' ExternalID and BankPrimaryKey; the transaction supplies amount, posting date and check
    ''' number; ids not yet assigned are 0; and the record starts unmatched and unposted with source
    ''' ELMENIA.
    ''' </summary>
    Public Class ELMENIALockboxRecord
        Inherits Common_Objects.LockboxRecord

        Public Sub New(bBatchID As Integer, lt As LockboxDocumentTransaction)
            RecordID = 0
            BatchID = 0
            BankBatchID = bBatchID
            LockboxID = CLng(xNullFunctions.lNull(lt.DocumentID))
            UnitAccountID = 0
            ItemAmount = CDec(xNullFunctions.decNull(lt.CheckAmount))
            PostingDate = CDate(xNullFunctions.dNull(lt.ProcessDate))
            Description = ""
            RefNumber = xNullFunctions.sNull(lt.CheckNumber)
            PostingCodeID = 0
            ARTransactionID = 0
            Matched = False
            Posted = False
            DoNotProcess = False
            Source = LockboxSources.ELMENIA
            ExtraData = ""
            ExternalID = CLng(xNullFunctions.lNull(lt.DocumentID))
            BankPrimaryKey = CLng(xNullFunctions.lNull(lt.DocumentID))
            ' DocumentType "check" in any letter case gives 0, and every other value gives
            ' BankDataTypes.Coupon.
            BankDataType = CInt(IIf(lt.DocumentType.ToLower = "check", 0, BankDataTypes.Coupon))
            BankDataSource = "Lockbox"
            MatchType = ""
            BankAccountNumber = 0
        End Sub

    End Class

#End Region

#Region "BankBatch Methods"
    ''' <summary>
    ''' Holds a single batch id, defaulting to 0.
    ''' </summary>
    Private Class UnionBankBatch
        Public BatchID As Integer = 0
    End Class

    ''' <summary>
    ''' A failed query returns False; otherwise it returns the Success value read for the row
    ''' matching both the batch id and the bank id with Success = 1.
    ''' </summary>
    Private Function BankBatchDownloadedSuccessfully(bankBatch As Integrations.Banking.BankBatch) As Boolean
        Dim rval As Boolean
        Using ldt As New CaliberData.Data(mCNString, mWSURL, mCNType)
            Dim sError As String = ""

            ' NOLOCK lets this read go ahead without waiting on locks held by other writers to
            ' BankBatches.
            If Not ldt.SelectScalarObject(String.Format("SELECT Success FROM BankBatches (NOLOCK) WHERE BankBatchID = {0} AND BankID = {1} AND Success = 1", bankBatch.BankBatchId, bankBatch.BankId), rval, "b", sError) Then
                Return False
            End If
        End Using
        Return rval
    End Function

#End Region

#Region "Used LockboxFile Methods"

    ''' <summary>
    ''' Writes the used-file row first because the link insert needs the id it returns, then returns
    ''' that id. Either step throws on failure.
    ''' </summary>
    Private Function WriteUsedLockbox(filename As String, userId As Integer, bankBatchId As Integer) As Integer
        Dim lockboxFileId As Integer

        Dim ldt As New CaliberData.Data(mCNString, mWSURL, mCNType)
        lockboxFileId = WriteUsedLockboxFile(filename, userId)
        LinkBankBatchToLockboxFile(lockboxFileId, bankBatchId)

        Return lockboxFileId
    End Function

    Private Function WriteUsedLockboxFile(filename As String, userId As Integer) As Integer
        Dim retVal As Integer
        Dim sError As String = ""

        Using ldt As New CaliberData.Data(mCNString, mWSURL, mCNType)
            ' Single quotes in the file name are doubled, so a'b.txt is sent as a''b.txt and stays
            ' inside the SQL string literal. The procedure's scalar result becomes the new file
            ' id.
            If Not ldt.SelectScalarInteger(String.Format("EXEC WriteUsedLockboxFile '{0}', {1}", Replace(filename, "'", "''"), userId), retVal, sError) Then Throw New Exception("Failed to Write LB File: " & sError)
        End Using

        Return retVal
    End Function

    Private Sub LinkBankBatchToLockboxFile(lockboxFileId As Integer, bankBatchId As Integer)
        Dim sError As String = ""

        Using ldt As New CaliberData.Data(mCNString, mWSURL, mCNType)
            ' Adds one link row joining the lockbox file id to the bank batch id; failure throws
            ' with a prefixed message.
            If Not ldt.ExecuteSQL(String.Format("INSERT INTO LinkBankBatchToLockboxFile (LBFileID, BBID) VALUES ({0}, {1})", lockboxFileId, bankBatchId), sError) Then Throw New Exception("Failed to link lockbox to bank batch: " & sError)
        End Using
    End Sub

    ''' <summary>
    ''' Runs LastTenBankBatchDatesByBank for the bank and start date and returns the dates in the
    ''' order the procedure gives them. Null or unparsable BatchDate values are skipped without
    ''' error, so the list may be shorter than the rows returned or empty.
    ''' </summary>
    Private Function GetDatesForProcessedBankBatches(bankId As Integer, startDate As Date) As List(Of Date)
        Dim batchDates As New List(Of Date)

        Using ldt As New CaliberData.Data(mCNString, mWSURL, mCNType)
            Dim ds As New DataSet
            Dim sError As String = ""
            Dim params(1) As OleDbParameter    '0 based
            params(0) = BuildParam.BuildParam(OleDbType.Integer, bankId, "@in_BankID")
            params(1) = BuildParam.BuildParam(OleDbType.Date, startDate, "@in_StartDate")

            If Not ldt.ExecuteSPFill("LastTenBankBatchDatesByBank", params, "DTS", ds, sError) Then Throw New Exception(sError)

            For Each dr As DataRow In ds.Tables("DTS").Rows
                If Not IsDBNull(dr("BatchDate")) Then
                    Dim batchDate As New Date
                    ' The value is turned into text and parsed back with the current culture's
                    ' date rules.
                    If Date.TryParse(CStr(dr("BatchDate")), batchDate) Then
                        batchDates.Add(batchDate)
                    End If
                End If
            Next
        End Using    'disposes lDT object

        Return batchDates
    End Function


#End Region

#Region "ENUMS"

    ''' <summary>
    ''' Members carry fixed integer values, so any stored or compared numbers depend on them;
    ''' Invalid is the only negative value.
    ''' </summary>
    Private Enum BankValidTypes
        Invalid = -1
        non_AI = 0
        QUAVENO = 1
        Alliance = 2
        CABMOH_MutualPay = 3
        UnionBankAUTOLOCKBOX = 4
        AdvancedBankingIntegrationPartner = 5
    End Enum

#End Region

End Class
