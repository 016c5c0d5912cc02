Imports System.Globalization
Imports System.Threading
Imports Xunit

' Contacts > Lease Profile on the local database's sample book, run through the report's own data load
' (RunReport), as frmContacts runs it.
Public Class LeaseProfileJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mCP As CaliberData.ConnectionParameters

    Public Sub New(db As LocalDatabase)
        mDB = db
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    ' A home whose association bills it nothing (its billing records removed): the profile is shown
    ' without charges and with no pro-rata share.
    <Fact>
    Public Sub LeaseProfile_HomeWithoutCharges_ShowsTheEmptyProfile()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("UPDATE BillingRecords SET IsDeleted = true WHERE ClientID = 1", er), er)
        Dim report As New Reports.LeaseProfile(mCP, 1, 1, 1, #3/31/2026#)
        Assert.True(report.RunReport(er), er)
        Assert.Contains("<td colspan=""1"">Pro-Rata Share:</td><td colspan=""1""></td>", report.mHTML)
    End Sub
End Class
