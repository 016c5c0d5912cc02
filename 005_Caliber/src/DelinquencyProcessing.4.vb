' Turns a unit account's delinquency details, passed in as separate values, into one populated
' DelinquencyUnitItems object and times the work with the shared method logger.
Imports System.Reflection
Imports Caliber.SharedObjects
Imports DevExpress.Utils
Imports AlmeVo
Imports CommonClasses
Imports CultureInfo = System.Globalization.CultureInfo
Imports Newtonsoft.Json
Imports Serilog

Partial Public Class DelinquencyProcessing


#Region "Unit Items"

    ''' <summary>
    ''' Copies each argument onto the matching property, then adds the client's name and code looked
    ''' up from ClientID, so callers only supply the ID.
    ''' </summary>
    Private Function CreateDelUnitItems(ClientID As Integer, MostAdvancedDelStage As String, MostAdvancedDelStageID As Integer, MostAdvancedDelStatusDisplayOrder As Integer, CombineFees As Boolean, TAcctID As Integer, TAcctName As String, UnitAccountID As Integer, GroupID As Integer, AccountNumber As String, HomeOwner As String, IsCurrentOwner As Boolean, UnitNumber As String, GroupName As String, UnitID As Integer, LastPaymentAmount As Decimal, LastPaymentDate As Date, CurrentAccountBalance As Decimal, LastName As String, Address As String, LotNumber As String, PreferredLanguage As String) As Delinquency.DelinquencyUnitItems
        ' Records entry with the full argument list under the run-process category; the Finally
        ' block closes this timing entry with the elapsed milliseconds.
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Delinquency.Run Delinquency Process", New Object() {ClientID, MostAdvancedDelStage, MostAdvancedDelStageID, MostAdvancedDelStatusDisplayOrder, CombineFees, TAcctID, TAcctName, UnitAccountID, GroupID, AccountNumber, HomeOwner, IsCurrentOwner, UnitNumber, GroupName, UnitID, LastPaymentAmount, LastPaymentDate, CurrentAccountBalance, LastName, Address, LotNumber, PreferredLanguage}, False)
        Dim stopWatch As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            'Populate Items.Item 
            Dim items As New Delinquency.DelinquencyUnitItems(ClientID)
            ' Population errors are caught here and never reach the outer handler, so the caller
            ' still receives an object, possibly only partly filled.
            Try
                items = New Delinquency.DelinquencyUnitItems(ClientID)
                items.MostAdvancedDelStage = MostAdvancedDelStage
                items.MostAdvancedDelStageID = MostAdvancedDelStageID
                items.MostAdvancedDelStageDisplayOrder = MostAdvancedDelStatusDisplayOrder
                items.CombineFees = CombineFees
                items.TAcctID = TAcctID
                items.TAcctName = TAcctName
                items.UnitAccountID = UnitAccountID
                items.GroupID = GroupID
                items.UnitAccountNumber = AccountNumber
                items.HomeownerName = HomeOwner
                items.LastName = LastName
                items.Address = Address
                items.LotNumber = LotNumber
                items.IsCurrentOwner = IsCurrentOwner


                'Populated from default item
                items.ClientName = SharedObjects.Globals.GetClientNameFromID(ClientID)
                items.ClientCode = SharedObjects.Globals.GetClientCodeFromID(ClientID)


                items.UnitNumber = UnitNumber
                items.GroupID = GroupID
                items.GroupName = GroupName
                items.UnitID = UnitID
                items.LastPaymentAmount = LastPaymentAmount
                items.LastPaymentDate = LastPaymentDate
                items.CurrentAccountBalance = CurrentAccountBalance
                items.PreferredLanguage = PreferredLanguage

            Catch ex As Exception
                ' After the user dismisses the message, execution falls through to return whatever
                ' properties were already set.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
            Return items
        Catch ex As Exception
            ' Only failures outside the inner block reach here, such as the first constructor
            ' call; the fault is logged and then rethrown unchanged.
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            ' Runs on both success and failure, so elapsed time is logged even when an exception
            ' propagates.
            stopWatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), stopWatch.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function


#End Region

End Class
