' Runs delinquency processing for a set of client accounts and hands back, per client, the
' delinquent units that fall in the selected stages, sorted for a grid. RunDelinquencyProcess
' first loads the process definitions, link tables and override tables into one DataSet. It then
' sends each client through optional auto-application of payments and ProcessClient, one by one or
' in parallel depending on a global flag. ProcessClient gives each client its own copies of the
' processes and collects that client's units. After all clients succeed, the results are assembled
' in input order, filtered to the selected stages, stripped of empty units and sorted.
Imports Newtonsoft.Json
Imports Common_Objects
Imports AlmeVo
Imports BelteLin
Imports CaliberPrinting
Imports ThirdPartyPrinting
Imports Reports
Imports System.ComponentModel
Imports System.IO
Imports DevExpress.Export
Imports Integrations
Imports System.Web
Imports UpdateManager.UpdateManager
Imports UpdateManager
Imports CaliberDataMerging

Imports CaliberEnhancedDelinquency.CaliberAlert.AlertTypes
Imports System.Collections.Concurrent
Imports LoggingService

Partial Public Class DelinquencyProcessing
    Private mLateFeeProcesses As ArrayList
    Private mClientID As Integer = 0
    Private mManualReasonID As Integer = 0

    Private mCurrentPJItems As List(Of Common_Objects.PrintLetterJobItem)
    Private mMaxPJItemCount As Integer = 30
    Private mPJArray As ArrayList

    Private WithEvents bwPrepPrinting As BackgroundWorker
    Private WithEvents bwMerge As BackgroundWorker
    Private WithEvents fStatus As frmStatus
    Private pe As CaliberPrinting.PrintEngine
    Private bPrintPrepSuccess As Boolean = False

    Private WithEvents pd As PrintDialog
    Private masterDocumentPath1 As String = ""
    Private masterCertifiedDocumentPath As String = ""

    Private WithEvents sfd As SaveFileDialog  'save file dialog for saving the zip file of notifications

    'Vars for 3rd Party Printing
    Private mDelinquencyTPPrinterName As String = ""
    Private mDelinquencyTPAllowUserEdit As Boolean = False
    Private mDelinquencyTPAssignment As Assignment = Nothing
    Private mHoaStatementSubmissions As List(Of DelinquencyStatementSubmission) = New List(Of DelinquencyStatementSubmission)
    ''' <summary>
    ''' Guards clientFailed and clientErrMsg in RunDelinquencyProcess, because in parallel mode
    ''' several clients can report a failure at the same moment.
    ''' </summary>
    Private ReadOnly mDelinquencyResultLock As Object = New Object()

    ''' <summary>
    ''' Upper bound on how many clients Parallel.ForEach processes at once when enhanced
    ''' delinquencies are on.
    ''' </summary>
    Private Const cMaxDelinquencyParallelism As Integer = 10
    ' Shared by the clients of one run (RunDelinquencyGrouped counts them up with Interlocked).
    Private mClientsStarted As Integer = 0
    ''' <summary>
    ''' Reset to 1 at the start of each run, then passed to RunDelinquencyGrouped for every client.
    ''' </summary>
    Private mDelinquencyNumber As Integer = 1

    ''' <summary>
    ''' Raised from ProcessClient once per client; in parallel mode it fires on worker threads and
    ''' not in client order, so handlers that touch UI controls must marshal to the UI thread.
    ''' </summary>
    Public Event ClientProcessingProgress As ClientProcessingProgressEventHandler

    ''' <summary>
    ''' Writes the user into a shared global, so every instance and every background call that reads
    ''' SharedObjects.Globals.gUsr sees the most recently constructed user.
    ''' </summary>
    Public Sub New(ByVal u As SharedObjects.Usr)
        SharedObjects.Globals.gUsr = u
    End Sub

    Public Function RunDelinquencyProcess(ByVal arClientIDs As ArrayList, ByVal arSelectedStages As ArrayList, ByRef DS As DataSet, ByVal LateFeeDate As Date, ByVal PostingDate As Date,
                                          ByRef arClientDelinquencyList As ArrayList, ByVal RunAutoApplicationOfPayments As Boolean,
                                          ByVal delST As Enums.DelinquencyListSortTypes, ByVal sortASC As Boolean, ByVal bRunInterestProcess As Boolean,
                                          arIncludedTransAccounts As List(Of Integer), ByVal bIncludePriorowners As Boolean, ByRef erMsg As String) As Boolean
        ' The Using block ends the timing activity on every exit path, including each early Return
        ' False.
        Using MethodTimeLogger.BeginActivity("Delinquency.Run Delinquency Process", New With {arClientIDs, arSelectedStages, DS, LateFeeDate, PostingDate, arClientDelinquencyList, RunAutoApplicationOfPayments, delST, sortASC, bRunInterestProcess, arIncludedTransAccounts, bIncludePriorowners, erMsg})
            Try

                'Local vars
                Dim arAuto As New BelteLin.ARAutomation(SharedObjects.Globals.gUsr)
                Dim pcoll As New ArrayList
                Dim strSQL As String = ""
                ' DS is ByRef, so the caller receives this new DataSet even when a later step
                ' fails and the function returns False.
                DS = New DataSet

                strSQL = "EXEC [LoadNotificationProcesses] 1"
                If Globals.DT.SelectFill(strSQL, "DP", DS, erMsg) = False Then Return False
                Dim dr() As DataRow
                ' Rows are taken in ProcessOrder order, so pcoll and every per-client clone keep
                ' that sequence of processes.
                dr = DS.Tables("DP").Select("", "ProcessOrder ASC")

                Dim p As Common_Objects.DelinquencyProcess
                For Each r In dr
                    'create collection of processes for BelteLin 
                    p = New Common_Objects.DelinquencyProcess(r)
                    pcoll.Add(p)
                Next

                'go load up the left join tables that shouldn't need an inner join with AT for delinquency process
                strSQL = "EXEC [LoadClientDelinquencySettings]"
                Dim tmpLinkDS As New DataSet
                If Globals.DT.SelectFillDataset(strSQL, "Links", tmpLinkDS, erMsg) = False Then Return False
                ' The stored procedure returns two result sets, and they are renamed by position,
                ' so the first must be the process links and the second the fee-type links.
                tmpLinkDS.Tables(0).TableName = "DPLinks"
                tmpLinkDS.Tables(1).TableName = "DFTLinks"
                ' Copies are added because an ADO.NET DataTable can belong to only one DataSet at
                ' a time, and tmpLinkDS still owns the originals.
                DS.Tables.Add(tmpLinkDS.Tables(0).Copy)
                DS.Tables.Add(tmpLinkDS.Tables(1).Copy)
                'dispose our temp dataset
                tmpLinkDS.Dispose()


                strSQL = "EXEC [LoadClientProcessOverrides]"
                If Globals.DT.SelectFill(strSQL, "ClientProcessOverrides", DS, erMsg) = False Then Return False
                strSQL = "EXEC [LoadAllDelinquencyStageFeeOverrides]"
                If Globals.DT.SelectFill(strSQL, "ClientStageFeeOverrides", DS, erMsg) = False Then Return False

                Dim lateFeeCutOffDate As Date = LateFeeDate

                Dim currentDPNumber As Integer = 1

                Dim totalNumberOfClients As Integer = 0
                ' Resets the run-wide counters so a second run on the same instance starts again
                ' from zero clients and delinquency number 1.
                mClientsStarted = totalNumberOfClients
                mDelinquencyNumber = currentDPNumber

                Dim clientIds As New List(Of Integer)

                ' Each ArrayList element is converted to Integer; an element that cannot be
                ' converted throws, and the outer Catch turns that into erMsg with a False result.
                For Each clientId As Integer In arClientIDs
                    clientIds.Add(clientId)
                Next

                Dim clientFailed As Boolean = False
                Dim clientErrMsg As String = Nothing
                ' VB lambdas cannot capture a ByRef parameter, so the closure below uses this
                ' local alias of DS. Every client therefore reads the same DataSet.
                Dim processDS As DataSet = DS

                Dim delPerClients = New ConcurrentDictionary(Of Integer, Delinquency.ClientDelinquencyUnits)

                ' Each call builds its own request object; only pcoll, processDS, clientIds and
                ' the selected stages are shared between clients.
                Dim processOneClient As Action(Of Integer) = Sub(clAccntID As Integer)
                                                                 Dim reqData As New ClientProcessingRequiredData
                                                                 reqData.ArClientIds = clientIds
                                                                 reqData.ClientCount = clientIds.Count

                                                                 reqData.Success = True           'start out as success and fail in the function calls as needed

                                                                 reqData.Dt = processDS
                                                                 reqData.IntClientID = clAccntID
                                                                 reqData.Processes = pcoll
                                                                 reqData.PostingDate = PostingDate
                                                                 reqData.LateFeeDate = lateFeeCutOffDate
                                                                 reqData.SelectedStages = arSelectedStages
                                                                 reqData.RunInterest = bRunInterestProcess
                                                                 reqData.IncludedTAccts = arIncludedTransAccounts
                                                                 reqData.IncludePriorOwners = bIncludePriorowners

                                                                 'Run the auto application of payments (each client its own ARAutomation: clients may run in parallel)
                                                                 If RunAutoApplicationOfPayments AndAlso Not New BelteLin.ARAutomation(SharedObjects.Globals.gUsr).RunAutoApplicationOfPaymentsBatched(clAccntID, SharedObjects.Globals.CCSettings.GetLastClosingDate(clAccntID, Enums.ClosingTypes.Receivable), 0, SharedObjects.Globals.CCSettings.AppliedPaymentSortType(clAccntID), False, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(clAccntID), reqData.ErrMsg) Then
                                                                     ' When auto-application fails, ProcessClient is
                                                                     ' skipped for that client. The failure message
                                                                     ' arrives through the ByRef ErrMsg argument, and
                                                                     ' ClientDelinquencyProcess stays unset.
                                                                     reqData.Success = False
                                                                 Else
                                                                     ProcessClient(reqData)
                                                                 End If

                                                                 ' Stored even for a failed client; such a result is
                                                                 ' never read, because a failure returns before the
                                                                 ' results are assembled.
                                                                 delPerClients(clAccntID) = reqData.ClientDelinquencyProcess

                                                                 If reqData.Success = False Then
                                                                     ' Several clients can fail together; under the lock
                                                                     ' the last one to get here decides which message is
                                                                     ' returned.
                                                                     SyncLock mDelinquencyResultLock
                                                                         clientFailed = True
                                                                         clientErrMsg = reqData.ErrMsg
                                                                     End SyncLock
                                                                 End If
                                                             End Sub

                Try
                    ' The global flag picks the mode. Parallel mode handles up to
                    ' cMaxDelinquencyParallelism clients at once; otherwise clients run strictly
                    ' in list order.
                    If Common_Objects.Globals.gCaliberEnhancedDelinquencies = True Then
                        Dim opts = New ParallelOptions() With {.MaxDegreeOfParallelism = cMaxDelinquencyParallelism}
                        Parallel.ForEach(clientIds, opts, Sub(clAccntID As Integer, loopState As ParallelLoopState)

                                                              processOneClient(clAccntID)

                                                              'This will break out of the loop if processclient fails
                                                              If clientFailed Then
                                                                  ' Break stops new iterations from starting, but
                                                                  ' clients already running still finish, and
                                                                  ' Parallel.ForEach may still run lower-indexed ones,
                                                                  ' so more than one client can fail.
                                                                  loopState.Break()
                                                              End If
                                                          End Sub)

                    Else

                        'Loop through the clients and process them one-by-one

                        For Each cId As Integer In clientIds

                            processOneClient(cId)

                            'This will break out of the loop if processclient fails
                            If clientFailed Then
                                ' Example: with clients 5, 7 and 9, if 7 fails then 9 is never
                                ' processed, and the function returns 7's message without touching
                                ' arClientDelinquencyList.
                                Exit For
                            End If
                        Next
                    End If
                Catch aggEx As AggregateException
                    ' Only the first inner exception's message is reported; any others in the
                    ' aggregate are dropped.
                    erMsg = aggEx.Flatten().InnerExceptions(0).Message
                    Return False
                End Try

                If clientFailed Then
                    erMsg = clientErrMsg
                    Return False
                End If

                'lets put everything into the arraylist for the grid

                For Each clAccntID As Integer In clientIds
                    Dim cdr As Delinquency.ClientDelinquencyUnits = Nothing
                    ' Walking clientIds instead of the dictionary keeps the output in the caller's
                    ' client order, even after a parallel run. Results are appended to whatever
                    ' the caller's list already holds.
                    If delPerClients.TryGetValue(clAccntID, cdr) Then
                        arClientDelinquencyList.Add(cdr)
                    End If
                Next


                'Lets check all we processed any delinquent items, if not get rid of it
                Dim uis As New ArrayList
                ' Keeps only units whose stage is among the selected stages. Matches are gathered
                ' first and removed afterwards, because removing from a list inside its own For
                ' Each throws.
                For Each cdu As Delinquency.ClientDelinquencyUnits In arClientDelinquencyList
                    For Each di As Delinquency.DelinquencyUnitItems In cdu
                        uis = New ArrayList
                        Dim delU As New ArrayList
                        For Each lauLine As Delinquency.DelinquencyUnit In di.NewDelinquencyItems
                            ' ArrayList.Contains compares with Equals, so a boxed stage value only
                            ' matches when its type equals that of StageID. Example: selected {2}
                            ' and new items at stages 1, 2 and 3 leave just the stage 2 item.
                            If arSelectedStages.Contains(lauLine.StageID) = False Then
                                delU.Add(lauLine)
                            End If
                        Next

                        For Each lauLine As Delinquency.DelinquencyUnit In delU
                            di.NewDelinquencyItems.Remove(lauLine)
                        Next

                        delU = New ArrayList
                        For Each ldiLine As Delinquency.ExistingDelinquencyUnitItem In di.ExistingDelinquencyItems
                            If arSelectedStages.Contains(ldiLine.StageID1) = False Then
                                delU.Add(ldiLine)
                            End If
                        Next

                        For Each ldiLine As Delinquency.ExistingDelinquencyUnitItem In delU
                            di.ExistingDelinquencyItems.Remove(ldiLine)
                        Next

                        ' A unit item left with no new and no existing entries after the stage
                        ' filter is queued for removal from its client.
                        If di.ExistingDelinquencyItems.Count = 0 And di.NewDelinquencyItems.Count = 0 Then
                            uis.Add(di)
                        End If
                    Next

                    For Each di As Delinquency.DelinquencyUnitItems In uis
                        cdu.Remove(di)
                    Next
                Next

                'lets check each item in our arrvar to see if it should remain in our arraylist
                Dim unusedui As New ArrayList
                ' A second pass over every client removes any unit item that still has both lists
                ' empty, so the grid gets no blank rows.
                For Each dltLine As Delinquency.ClientDelinquencyUnits In arClientDelinquencyList
                    unusedui = New ArrayList
                    For Each cui As Delinquency.DelinquencyUnitItems In dltLine
                        If cui.ExistingDelinquencyItems.Count = 0 And cui.NewDelinquencyItems.Count = 0 Then
                            unusedui.Add(cui)
                        End If
                    Next

                    For Each ui As Delinquency.DelinquencyUnitItems In unusedui
                        dltLine.Remove(ui)
                    Next
                Next

                For Each cdul As Delinquency.ClientDelinquencyUnits In arClientDelinquencyList
                    Dim duc As IComparer
                    ' A new sorter is built for each client with the requested sort type and
                    ' direction. ArrayList.Adapter wraps the collection as an IList, so Sort
                    ' reorders cdul itself.
                    duc = New Delinquency.ClientDelinquencyUnits.UnitSorter(delST, sortASC)
                    ArrayList.Adapter(CType(cdul, System.Collections.IList)).Sort(duc)
                Next

            Catch ex As Exception
                ' Any exception not handled above, including a failure inside assembly or sorting,
                ' becomes the returned message.
                erMsg = ex.Message
                Return False
            End Try

            Return True
        End Using
    End Function

    ''' <summary>
    ''' Runs the delinquency process for reqData.IntClientID: reports progress, runs the grouped
    ''' process on the client's own copies of the processes and returns the client's units in
    ''' reqData.ClientDelinquencyProcess (empty when none). A failure sets Success False and ErrMsg.
    ''' </summary>
    Private Sub ProcessClient(ByVal reqData As ClientProcessingRequiredData)
        Try
            Dim clientID As Integer = reqData.IntClientID
            ' Position is 1-based from the client's index in the full list, e.g. the third ID
            ' reports 3 of ClientCount. The name lookup never throws here.
            RaiseEvent ClientProcessingProgress(reqData.ArClientIds.IndexOf(clientID) + 1, reqData.ClientCount, clientID, GetClientNameForProgress(clientID))

            ' Each client works on its own copies of the process objects, so clients running in
            ' parallel never share the pcoll instances.
            Dim clientProcesses As ArrayList = BuildClientProcessDefinitions(reqData.Processes)
            Dim clientResults As New ConcurrentDictionary(Of Integer, Delinquency.ClientDelinquencyUnits)
            Dim erMsg As String = ""
            ' A False result marks the request as failed, but processing continues below so the
            ' client still gets a units object.
            If Not RunDelinquencyGrouped(clientID, mClientsStarted, reqData.ClientCount, clientProcesses, reqData.Dt, reqData.PostingDate, reqData.LateFeeDate, mDelinquencyNumber, clientResults,
                                         reqData.SelectedStages, reqData.RunInterest, reqData.IncludedTAccts, reqData.IncludePriorOwners, erMsg) Then
                reqData.Success = False
                reqData.ErrMsg = erMsg
            End If

            Dim units As Delinquency.ClientDelinquencyUnits = Nothing
            ' A client with nothing returned from the grouped run gets an empty units object that
            ' carries its ClientID, so the caller always finds an entry.
            If Not clientResults.TryGetValue(clientID, units) Then
                units = New Delinquency.ClientDelinquencyUnits
                units.ClientID = clientID
            End If
            reqData.ClientDelinquencyProcess = units
        Catch ex As Exception
            reqData.Success = False
            reqData.ErrMsg = ex.Message
            ' After an exception the caller still receives a non-null units object, though here
            ' its ClientID is not set.
            If reqData.ClientDelinquencyProcess Is Nothing Then
                reqData.ClientDelinquencyProcess = New Delinquency.ClientDelinquencyUnits
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new list holding one clone per source process, in the same order. An element that
    ''' is not a DelinquencyProcess makes the cast throw, and the exception is rethrown to the
    ''' caller.
    ''' </summary>
    Private Function BuildClientProcessDefinitions(ByVal sourceProcesses As ArrayList) As ArrayList
        Using MethodTimeLogger.BeginActivity("Delinquency.Run Delinquency Process", New With {sourceProcesses})
            Try
                Dim clonedProcesses As New ArrayList()

                For Each sp As Common_Objects.DelinquencyProcess In sourceProcesses
                    clonedProcesses.Add(sp.CloneForConcurrentUse())
                Next

                Return clonedProcesses
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Looks up the client name only for progress display; a lookup failure must not stop
    ''' processing, so it yields an empty string instead of an exception.
    ''' </summary>
    Private Function GetClientNameForProgress(clientID As Integer) As String
        Using MethodTimeLogger.BeginActivity("Delinquency.Run Delinquency Process", New With {clientID})
            Try
                Dim loadedName As String
                Try
                    loadedName = CommonFunctions.GetClientNameFromClientID(clientID, Globals.DT)
                Catch
                    ' Any exception from the lookup is swallowed, and the progress event then
                    ' shows an empty name.
                    loadedName = ""
                End Try

                Return loadedName
            Catch ex As Exception
                Throw
            End Try
        End Using
    End Function

End Class
