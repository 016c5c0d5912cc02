Imports System.Reflection
Imports Xunit

' The delinquency run's check of letter recipients (DelinquencyProcessing.ValidateRecipients, the first step
' of PostDelinquencies when asked to validate) on the local database with the sample book: the homeowner
' accounts go to GetDelinquencyLetterRecipientsForUnitAccounts as a table input.
Public Class DelinquencyRecipientsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    Private Shared Function Items(name As String, ParamArray unitAccountIDs As Integer()) As Delinquency.DelinquencyUnitItems
        Dim unit As New Delinquency.DelinquencyUnitItems(1) With {.HomeownerName = name}
        For Each id As Integer In unitAccountIDs
            unit.NewDelinquencyItems.Add(New Delinquency.DelinquencyUnit With {.UnitAccountID = id})
        Next
        Return unit
    End Function

    ' Accounts with contacts (WCH-0001, HVR-0101) pass; an account with none names its homeowner and fails.
    <Fact>
    Public Sub ValidateRecipients_NamesTheHomeownersWithoutRecipients()
        Dim validate As MethodInfo = GetType(Caliber.DelinquencyProcessing).GetMethod("ValidateRecipients", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim proc As New Caliber.DelinquencyProcessing(SharedObjects.Globals.gUsr)
        Dim args As Object() = {New ArrayList From {Items("James Carter", 1), Items("Priya Shah", 4)}, ""}
        Assert.True(CBool(validate.Invoke(proc, args)), CStr(args(1)))
        Assert.Equal("", CStr(args(1)))

        args = {New ArrayList From {Items("James Carter", 1), Items("Nobody Home", 999)}, ""}
        Assert.False(CBool(validate.Invoke(proc, args)))
        Assert.Equal("There are no recipients configure for Nobody Home", CStr(args(1)))
    End Sub
End Class
