' Checks that each distinct unit account in a batch of delinquency items has at least one letter
' recipient configured. ValidateRecipients gathers unit accounts from the new and existing items
' of every DelinquencyUnitItems, keeping only the first entry per account ID. It sends the IDs as
' a table parameter to the GetDelinquencyLetterRecipientsForUnitAccounts procedure and matches the
' returned rows back to each account. Homeowner names with no match are collected in the ByRef
' message, and elapsed time and faults are logged.
#Region "Imports"

Imports Abstracts
Imports BelteLin.DataEntities
Imports Caliber.Application.DataEntities
Imports Caliber.Application.DataEntities.DataEntities
Imports Caliber.Application.DataLayer.CoreObjectDataOperators
Imports Caliber.Core.DataEntities
Imports Caliber.Core.Extensions
Imports Delinquency
Imports SharedObjects.AccessControl

#End Region

Partial Public Class DelinquencyProcessing

#Region "Methods"
    ''' <summary>
    ''' Validates the recipients.
    ''' </summary>
    ''' <param name="arDelinquencyUnits">The delinquency units.</param>
    ''' <param name="pMessage">The p message.</param>
    ''' <returns>Boolean.</returns>
    Private Function ValidateRecipients(ByVal arDelinquencyUnits As ArrayList, ByRef pMessage As String) As Boolean
        Dim currentMethod As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(currentMethod, "Delinquency.Run Delinquency Process", New Object() {arDelinquencyUnits, pMessage}, False)
        Dim timer As Stopwatch = Stopwatch.StartNew()
        Try
            ' Stays True unless the lookup fails or some unit account gets no recipient rows back, so an empty list
            ' passes.
            Dim videntifyMissingRecipients As Boolean = True
            Dim delinquencyUnits As List(Of IDictionary(Of String, Object)) = New List(Of IDictionary(Of String, Object))
            ' This table both records the IDs already seen and becomes the procedure's
            ' table-valued input, so its single Integer column must be named ID.
            Dim dt As DataTable = New DataTable("UnitAccountIDs")
            dt.Columns.Add("ID", GetType(Integer))
            For Each delinquencyUnit As DelinquencyUnitItems In arDelinquencyUnits
                For Each unit As DelinquencyUnit In delinquencyUnit.NewDelinquencyItems
                    ' Filtering on ID deduplicates the accounts, so the first occurrence wins. For
                    ' example, if account 7 appears under both new and existing items, only one
                    ' entry is kept, and its flags and homeowner name come from the new item.
                    Dim rowsCount As Integer = dt.Select("ID = " & unit.UnitAccountID).Length
                    If rowsCount = 0 Then
                        dt.Rows.Add(unit.UnitAccountID)
                        Dim delinquencyUnitData As IDictionary(Of String, Object) = New Dynamic.ExpandoObject
                        delinquencyUnitData("HomeownerName") = delinquencyUnit.HomeownerName
                        delinquencyUnitData("UnitAccountID") = unit.UnitAccountID
                        delinquencyUnitData("SendLetterProperty") = unit.SendLetterProperty
                        delinquencyUnitData("SendToAllUnitAddressess1") = unit.SendToAllUnitAddressess1
                        delinquencyUnits.Add(delinquencyUnitData)
                    End If
                Next
                ' Existing items go through the same deduplication, so an account already added
                ' from the new items is skipped here.
                For Each unitItem As ExistingDelinquencyUnitItem In delinquencyUnit.ExistingDelinquencyItems
                    Dim rowsCount As Integer = dt.Select("ID = " & unitItem.UnitAccountID).Length
                    If rowsCount = 0 Then
                        dt.Rows.Add(unitItem.UnitAccountID)
                        Dim delinquencyUnitData As IDictionary(Of String, Object) = New Dynamic.ExpandoObject
                        delinquencyUnitData("HomeownerName") = delinquencyUnit.HomeownerName
                        delinquencyUnitData("UnitAccountID") = unitItem.UnitAccountID
                        delinquencyUnitData("SendLetterProperty") = unitItem.SendLetterProperty
                        delinquencyUnitData("SendToAllUnitAddressess1") = unitItem.SendToAllUnitAddressess1
                        delinquencyUnits.Add(delinquencyUnitData)
                    End If
                Next
            Next
            Dim ds As DataSet = New DataSet
            Dim t As Dictionary(Of String, DataTable) = New Dictionary(Of String, DataTable)

            t.Add("@UnitAccountIDs", dt)
            ' pMessage is passed ByRef to the call. If the call returns False, pMessage keeps
            ' whatever the call wrote, and no per-account check happens.
            If (Globals.DT.ExecuteSPFillWithTableInputs(t, (New List(Of OleDb.OleDbParameter)).ToArray, "GetDelinquencyLetterRecipientsForUnitAccounts", ds, pMessage)) Then
                For Each delinquencyUnit As IDictionary(Of String, Object) In delinquencyUnits
                    ' Only the first result table is searched, and it must expose a UnitAccountID
                    ' column for this filter to match.
                    Dim row As DataRow() = ds.Tables(0).Select(CStr("UnitAccountID = " & delinquencyUnit("UnitAccountID")))
                    If row Is Nothing OrElse row.Length = 0 Then
                        ' With accounts for homeowners A and B both unmatched, the message becomes
                        ' "There are no recipients configure for A, B". If pMessage already held
                        ' text, the lead phrase is skipped and names follow a comma.
                        pMessage = CStr(pMessage & (IIf(String.IsNullOrEmpty(pMessage), "There are no recipients configure for ", ", ") & delinquencyUnit("HomeownerName")))
                        videntifyMissingRecipients = False
                    End If
                Next
            Else
                videntifyMissingRecipients = False
            End If
            Return videntifyMissingRecipients
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(currentMethod, ex)
            ' A bare Throw rethrows the exception with its original stack trace after the fault
            ' has been logged.
            Throw
        Finally
            ' Runs on success and failure alike, so every call logs its elapsed time.
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(currentMethod, timer.ElapsedMilliseconds, "Delinquency.Run Delinquency Process")
        End Try
    End Function

#End Region

End Class
