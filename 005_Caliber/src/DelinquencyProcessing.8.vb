' Turns delinquency print requests into batched letter print jobs and records the timing of each
' call. SetPrintJobItems installs batches that were built elsewhere. RePrintDelinquencyPrintJobs
' rebuilds the batches from reprint items and then runs PrintDelinquencyPrintJobs over them. Both
' methods share mPJArray, an ArrayList of PrintLetterJobItem lists, and mCurrentPJItems, the list
' currently being filled. Each method logs entry, logs a fault before rethrowing, and logs elapsed
' milliseconds in Finally.
Imports Caliber.Data
Imports Caliber.Application
Imports Caliber.Common_Objects
Imports System.Data.SqlClient
Imports Caliber.Business
Imports System.Windows.Forms
Imports Serilog

Partial Public Class DelinquencyProcessing


    ''' <summary>
    ''' Replaces mPJArray outright, so any batches built earlier on this instance are dropped.
    ''' </summary>
    Public Sub SetPrintJobItems(pja As ArrayList)
        LoggingService.MethodTimeLogger.Enter(
            CType(GetType(DelinquencyProcessing).GetMethod("SetPrintJobItems", {GetType(ArrayList)}), Reflection.MethodBase),
            "Delinquency.Run Delinquency Process",
            {pja},
            False)
        ' Elapsed time is reported in Finally, on success and on failure alike.
        Dim sw = Stopwatch.StartNew()
        Try
            mPJArray = pja
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                CType(GetType(DelinquencyProcessing).GetMethod("SetPrintJobItems", {GetType(ArrayList)}), Reflection.MethodBase),
                ex)
            ' The fault is logged first, then rethrown so the caller still sees it.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                CType(GetType(DelinquencyProcessing).GetMethod("SetPrintJobItems", {GetType(ArrayList)}), Reflection.MethodBase),
                sw.ElapsedMilliseconds,
                "Delinquency.Run Delinquency Process")
        End Try
    End Sub
    Public Function RePrintDelinquencyPrintJobs(aritems As ArrayList, ByRef ermsg As String) As Boolean
        LoggingService.MethodTimeLogger.Enter(
            CType(GetType(DelinquencyProcessing).GetMethod("RePrintDelinquencyPrintJobs", {GetType(ArrayList), GetType(String).MakeByRefType()}), Reflection.MethodBase),
            "Delinquency.Reprint Delinquency Batch Letters",
            {aritems, ermsg},
            True)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim retval As Boolean
            retval = True
            Try
                ' Starts over with one empty batch, and mCurrentPJItems tracks the last list in
                ' mPJArray, which is where items are appended.
                mPJArray = New ArrayList
                mPJArray.Add(New List(Of PrintLetterJobItem))
                mCurrentPJItems = DirectCast(mPJArray.Item(mPJArray.Count - 1), List(Of PrintLetterJobItem))
                For Each dpi As Delinquency.DelinquencyBatchPrintItem In aritems
                    Dim pli As New PrintLetterJobItem
                    pli.JobItemType = AlmeVo.Enums.ObjectTypes.DelinquencyAction
                    pli.ID = dpi.DelinquencyID
                    pli.ActionID = dpi.DelinquencyActionID
                    pli.TemplateID = dpi.TemplateID
                    pli.ClientID = dpi.ClientID
                    pli.GroupID = dpi.GroupID
                    pli.AsOfDate = dpi.AsOfDate
                    pli.TAcctID = dpi.TAcctID
                    pli.SendToAllAddressess = dpi.SendToAllAddresses
                    ' JobID takes the action ID as well, so each reprinted item is keyed by its
                    ' delinquency action.
                    pli.JobID = dpi.DelinquencyActionID
                    pli.OverrideMailMatrix = dpi.OverrideMailMatrix
                    ' A new batch opens once the current one is full. For example, with
                    ' mMaxPJItemCount = 2, five items split into batches of 2, 2 and 1.
                    If mCurrentPJItems.Count >= mMaxPJItemCount Then
                        mPJArray.Add(New List(Of PrintLetterJobItem))
                        mCurrentPJItems = DirectCast(mPJArray.Item(mPJArray.Count - 1), List(Of PrintLetterJobItem))
                    End If
                    mCurrentPJItems.Add(pli)
                Next
                Dim srlList As New List(Of SendLetterResult)
                ' The results list is local and is not returned, so the caller gets only the
                ' Boolean and ermsg.
                retval = PrintDelinquencyPrintJobs(srlList, ermsg, False)
            Catch ex As Exception
                ' Any failure while building or printing becomes ermsg and False instead of an
                ' exception.
                ermsg = ex.Message
                retval = False
            End Try
            Return retval
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(
                CType(GetType(DelinquencyProcessing).GetMethod("RePrintDelinquencyPrintJobs", {GetType(ArrayList), GetType(String).MakeByRefType()}), Reflection.MethodBase),
                ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                CType(GetType(DelinquencyProcessing).GetMethod("RePrintDelinquencyPrintJobs", {GetType(ArrayList), GetType(String).MakeByRefType()}), Reflection.MethodBase),
                sw.ElapsedMilliseconds,
                "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Function

End Class
