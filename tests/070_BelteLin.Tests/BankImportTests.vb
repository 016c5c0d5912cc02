Imports System.Reflection
Imports BelteLin
Imports Common_Objects
Imports Xunit

' Bank statement imports (auto-reconciliation): the files banks send, read as their imports read them.
Public Class BankImportTests

    ' A Center State Bank file: a header row, then date, account, extra data, tran code, amount, check
    ' number, account type, item type and reference, mapped as its import maps them. An ACH debit
    ' carries no check number and is read with the check beside it.
    <Fact>
    Public Sub CenterStateFile_ReadsAnAchLineThatHasNoCheckNumber()
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllLines(path, {
            "Date,Account,Extra Data,Tran Code,Amount,Check Number,Account Type,Item Type,Reference",
            "2026-12-01,5550001,POWER CO ACH,ACH,40,,DDA,Debit,R1",
            "2026-12-01,5550001,CHECK 1042,CHK,75,1042,DDA,Debit,R2"})
        Dim columns As New Dictionary(Of String, Integer) From {
            {"ClearedDate", 0}, {"BankAccountNumber", 1}, {"BankExtraData", 2}, {"TranCode", 3}, {"CheckAmount", 4},
            {"CheckNumber", 5}, {"AccountType", 6}, {"ItemType", 7}, {"RefNumber", 8}}
        Dim types As New Dictionary(Of String, AutoRecItem.ItemTypes) From {
            {"Debit", AutoRecItem.ItemTypes.Payment_ACH}, {"Credit", AutoRecItem.ItemTypes.Deposit_ACH}}

        Dim read As MethodInfo = GetType(AutoReconciliation).GetMethod("GetAutoRecItemsFromCsvFile", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim recs = CType(read.Invoke(New AutoReconciliation(New SharedObjects.Usr), {path, True, columns, types}), List(Of AutoRec))
        IO.File.Delete(path)

        Dim items = recs.Single(Function(r) r.AccountNumber = "5550001").AutoRecItems
        Assert.Equal({"R1", "R2"}, items.Select(Function(i) i.RefNumber))
        Assert.Equal({"", "1042"}, items.Select(Function(i) i.CheckNumber))
        Assert.Equal({40D, 75D}, items.Select(Function(i) i.CheckAmount))
    End Sub
End Class
