' Regenerates the stored lockbox report PDFs for one bank batch. The batch is first checked by a
' stored procedure, then candidate report rows are loaded and matched to lockbox rows so that each
' report is claimed only once. Each chosen report is rendered through LockboxReport and converted
' to PDF. Its bytes are then written into the DocBLOB column of its LockboxReports row, and that
' row's TransCount is updated. A single Data helper built from the instance connection fields runs
' every query and upload, and the first failing step ends the run.
Imports System.IO
Imports CaliberData
Imports CommonClasses
Imports AlmeVo.Enums
Imports Reports
Imports UtilityClasses
Imports AlmeVo
Imports CommonObjects
Imports CommonObjects.ClassModule

Partial Public Class AutomatedBankingIntegration
    Implements IDisposable

#Region "Class Member Variables"

#End Region

#Region "Methods and Properties"

#Region " Public "
    ''' <summary>
    ''' Returns True only if every step succeeds. On failure it returns at once, and ermsg holds
    ''' either a numeric code prefix or descriptive text. Reports handled earlier in the final loop
    ''' keep their uploaded PDFs and updated counts.
    ''' </summary>
    Public Function RebuildLockboxReports(ByVal BankBatchID As Integer, ByRef ermsg As String) As Boolean

        Try
            AddLog("Regen Reports")

            Dim cDT As Data
            Dim sql As String = ""
            ' This one helper runs both procedures, the report queries, the BLOB upload and the
            ' TransCount updates.
            cDT = New Data(mCNString, mWSURL, mCNType)
            Dim ds As New DataSet
            Dim prms() As OleDb.OleDbParameter

            prms = New ArrayList(New OleDb.OleDbParameter() {
                                BuildParam.BuildParam(OleDb.OleDbType.Integer, BankBatchID, "@BankBatchID", ParameterDirection.Input, 0)
                            }).ToArray(GetType(OleDb.OleDbParameter))

            ' The "Tot" result is never read, and ds is replaced right after. Only whether the
            ' call succeeds matters here.
            If Not cDT.ExecuteSPFill("[DAT_ValidateBBLockboxReports]", prms, "Tot", ds, ermsg) Then
                ermsg = "10550 " & ermsg
                Return False
            End If

            Dim rptList As New List(Of BuildReportObject)

            ds = New DataSet

            ' The batch ID is put into the SQL text through iNull instead of being passed as a
            ' parameter.
            sql = "EXEC [DAT_GetBBIDsForLockboxReports] " & iNull(BankBatchID, 1, True)

            If Not cDT.SelectFill(sql, "Reports", ds, ermsg) Then
                ermsg = "10551 " & ermsg
                Return False
            End If

            Dim cLockboxDT As DataTable = Nothing
            Dim cReportsDT As DataTable

            ' The column is added before the Clone below so the copied table has it too. A blank
            ' Used means the row is still unassigned, and "X" means its ReportID is already in
            ' rptList.
            ds.Tables("Reports").Columns.Add("Used", GetType(String))

            ' The report rows are narrowed only when the procedure also returns a second table of
            ' lockbox rows.
            If ds.Tables.Count = 2 Then
                cLockboxDT = ds.Tables(1)
                cReportsDT = ds.Tables("Reports").Clone()
                Dim rptidArry As New ArrayList

                ' Each lockbox row claims the first matching report whose ReportID is still
                ' unclaimed. For example, two lockbox rows with the same BankDataSource and a
                ' PostedLRCount of 5 take reports 10 and 11 from three matches, and the third
                ' match is dropped.
                For Each dr As DataRow In cLockboxDT.Rows
                    Dim rows As DataRow()

                    rows = ds.Tables("Reports").Select("BankDataSource = " & sNull(dr("BankDataSource"), 1, True) & " AND PostedLRCount = " & iNull(dr("PostedLRCount"), 1, True))

                    For Each row As DataRow In rows
                        If rptidArry.Contains(iNull(row("ReportID"), 0, True)) = False Then
                            cReportsDT.Rows.Add(row.ItemArray)
                            rptidArry.Add(iNull(row("ReportID"), 0, True))
                            Exit For
                        End If
                    Next
                Next

                ' A table cannot be added back while it is still in the set. The lockbox table is
                ' therefore removed and re-added after the new Reports table, so it stays at index
                ' 1.
                ds.Tables.Remove("Reports")
                ds.Tables.Remove(cLockboxDT)

                cReportsDT.TableName = "Reports"
                ds.Tables.Add(cReportsDT)
                ds.Tables.Add(cLockboxDT)

                ds.AcceptChanges()

            End If

            'Now find the transaction counts
            For Each r As DataRow In ds.Tables("Reports").Rows
                If sNull(r("Used"), 0, True) = "" Then
                    ' The first pass keeps only reports whose TransCount already equals
                    ' PostedLRCount.
                    If iNull(r("TransCount"), 0, True) = iNull(r("PostedLRCount"), 0, True) Then
                        Dim rpt As New BuildReportObject
                        rpt.BankDataSource = sNull(r("BankDataSource"), 0, True)
                        rpt.BankID = iNull(r("BankID"), 0, True)
                        rpt.ReportID = iNull(r("ReportID"), 0, True)
                        rpt.BankBatchID = iNull(r("BankBatchID"), 0, True)
                        rpt.DateCreated = dNull(r("DateCreated"), 0, True)
                        ' Every pass takes TransCount from PostedLRCount, and that value is later
                        ' written to LockboxReports.
                        rpt.TransCount = iNull(r("PostedLRCount"), 0, True)

                        Dim rs As DataRow() = ds.Tables("Reports").Select("ReportID = " & iNull(rpt.ReportID, 1, True))

                        For Each row As DataRow In rs
                            row("Used") = "X"
                        Next row

                        rptList.Add(rpt)
                    End If
                End If
            Next

            ' Any rows still unmarked are handled in two further passes.
            If ds.Tables("Reports").Select("Used IS NULL").Count > 0 Then

                ' Rows with TransCount 0 are selected before the general leftover pass, so they
                ' are claimed first.
                Dim rows As DataRow() = ds.Tables("Reports").Select("Used IS NULL AND TransCount = 0")

                'Process these first as they have no postedLR's
                'this is trully to set the transaction count
                For Each r As DataRow In rows
                    If sNull(r("Used"), 0, True) = "" Then
                        Dim rpt As New BuildReportObject
                        rpt.BankDataSource = sNull(r("BankDataSource"), 0, True)
                        rpt.BankID = iNull(r("BankID"), 0, True)
                        rpt.ReportID = iNull(r("ReportID"), 0, True)
                        rpt.BankBatchID = iNull(r("BankBatchID"), 0, True)
                        rpt.DateCreated = dNull(r("DateCreated"), 0, True)
                        rpt.TransCount = iNull(r("PostedLRCount"), 0, True)

                        Dim rs As DataRow() = ds.Tables("Reports").Select("ReportID = " & iNull(rpt.ReportID, 1, True))

                        For Each row As DataRow In rs
                            row("Used") = "X"
                        Next row

                        rptList.Add(rpt)
                    End If
                Next

                ' This is selected after the previous loop, so rows marked there are excluded.
                Dim rs_1 As DataRow() = ds.Tables("Reports").Select("Used IS NULL")

                For Each r As DataRow In rs_1
                    If sNull(r("Used"), 0, True) = "" Then
                        Dim rpt As New BuildReportObject
                        rpt.BankDataSource = sNull(r("BankDataSource"), 0, True)
                        rpt.BankID = iNull(r("BankID"), 0, True)
                        rpt.ReportID = iNull(r("ReportID"), 0, True)
                        rpt.BankBatchID = iNull(r("BankBatchID"), 0, True)
                        rpt.DateCreated = dNull(r("DateCreated"), 0, True)
                        rpt.TransCount = iNull(r("PostedLRCount"), 0, True)

                        Dim rs As DataRow() = ds.Tables("Reports").Select("ReportID = " & iNull(rpt.ReportID, 1, True))

                        For Each row As DataRow In rs
                            row("Used") = "X"
                        Next row

                        rptList.Add(rpt)
                    End If
                Next
            End If

            If rptList.Count > 0 Then
                For Each r As BuildReportObject In rptList
                    Dim rptid As Integer = r.ReportID
                    Dim bbid As Integer = r.BankBatchID
                    Dim bnkid As Integer = r.BankID
                    Dim createDate As Date = r.DateCreated

                    ' A report whose BankBatchID is 0 or negative is kept in the list but never
                    ' rebuilt or updated.
                    If bbid > 0 Then
                        prms = New ArrayList(New OleDb.OleDbParameter() {
                                                BuildParam.BuildParam(OleDb.OleDbType.Integer, bbid, "@BankBatchID", ParameterDirection.Input, 0)
                                            }).ToArray(GetType(OleDb.OleDbParameter))

                        ds = New DataSet

                        ' Each report reloads its own batch data into a new DataSet, which
                        ' replaces the previous one.
                        If Not cDT.ExecuteSPFill("[DAT_LoadBBDataForReport]", prms, "Report", ds, ermsg) Then
                            ermsg = "10559 " & ermsg
                            Return False
                        End If

                        'NOW See if we need to replicate for multiple bankdatasources
                        If ds.Tables.Count = 2 Then

                            Dim bdatasource As String = ""
                            Dim datasourceonly As Boolean = False
                            bdatasource = r.BankDataSource
                            ' When the first table has more than one row, the second table is
                            ' filtered to this report's BankDataSource.
                            If ds.Tables(0).Rows.Count > 1 Then
                                datasourceonly = True
                            End If

                            If datasourceonly Then
                                'We need to remove the ones that do not belong to this file
                                Dim arrraybnk As New ArrayList
                                ' The rows are gathered first and deleted afterwards, so the Rows
                                ' collection is not changed while it is being enumerated.
                                For Each dr2 As DataRow In ds.Tables(1).Rows
                                    If sNull(dr2("BankDataSource"), 0, True) <> bdatasource Then
                                        arrraybnk.Add(dr2)
                                    End If
                                Next

                                For Each dr2 As DataRow In arrraybnk
                                    dr2.Delete()
                                Next

                                ' AcceptChanges removes the rows marked as deleted, so the report
                                ' sees only the rows that were kept.
                                ds.Tables(1).AcceptChanges()

                            End If

                            ''Rebuild the PDF
                            Dim ermsg2 As String = "Lockbox Import Result " & createDate.ToShortDateString() & " " & createDate.ToShortTimeString()
                            ' The report runs against the global connection settings and the
                            ' filtered second table. Its third argument is built from the report's
                            ' creation date and time.
                            Dim LBR As New LockboxReport(New ConnectionParameters(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), ds.Tables(1), ermsg2)
                            If Not LBR.RunReport(ermsg) Then
                                ermsg = "10552 " & ermsg
                                Return False
                            End If

                            ' A separate instance built from the global connection values carries
                            ' out the PDF conversion.
                            Dim abi As New AutomatedBankingIntegration(Common_Objects.Globals.DT.ConnectionString, Common_Objects.Globals.DT.URL, Common_Objects.Globals.DT.ConnectionType, "")

                            'Convert to pdf
                            Dim filename As String = ""
                            ' The filename is passed in empty and opened afterwards, so this call
                            ' is relied on to set it.
                            If Not abi.ConvertReportToPDF(filename, LBR, LBR.LocalFilePath, ermsg, False) Then
                                ermsg = "10553 " & ermsg
                                Return False
                            End If

                            'Upload the pdf, first read it into a stream
                            Dim fs As FileStream = New FileStream(filename, FileMode.Open, FileAccess.Read)
                            ' The upper bound is Length minus 1, so the array holds exactly Length
                            ' bytes. A 2048-byte file gives indices 0 to 2047.
                            Dim filebytes(CInt(fs.Length - 1)) As Byte
                            fs.Read(filebytes, 0, CInt(fs.Length))
                            fs.Flush()
                            fs.Close()
                            fs = Nothing

                            ' The bytes replace the DocBLOB of the LockboxReports row whose
                            ' ReportID is rptid.
                            If Not cDT.UploadObject(filebytes, "LockboxReports", "ReportID", "DocBLOB", rptid, ermsg) Then
                                ermsg = "Unable to upload lockbox report: " & ermsg
                                Return False
                            End If

                            ' The count comes from PostedLRCount, as set in the passes above.
                            sql = "UPDATE LockboxReports SET TransCount = " & CStr(r.TransCount) & " WHERE ReportID = " & iNull(rptid, 1, True)

                            ' A failed update stops the run and returns False.
                            If Not cDT.ExecuteSQL(sql, ermsg, Nothing) Then
                                ermsg = "Unable to update lockbox report transaction count: " & ermsg
                                Return False
                            End If

                        End If

                    End If
                Next
            End If


        Catch ex As Exception
            ' Any exception, including file errors, is turned into code 10556 with the exception
            ' message.
            ermsg = "10556 " & ex.Message
            Return False
        End Try

        ' An empty rptList also reaches this line, so a batch with no matching reports still
        ' returns True.
        Return True

    End Function

#End Region

#End Region

End Class
