' Checks that both cash application reports, the plain one and the one by cost center, list the
' unapplied part of a partly applied payment as a row of its own against the receivables account.
' Each test runs its report inside WithPartPaid, which applies 60 of payment 5 to charge 2 for the
' length of the run and then removes that application. The constructor sets the culture, the
' shared data objects and the user that the reports read.
Imports System.Globalization
Imports System.Threading
Imports SharedObjects
Imports Xunit

' Cash application with a payment applied in part (60 of Ana Silva's 100 to her assessment): the part left over is a line of
' its own under Income Account and Applied Amount, as frmReports_WinForms runs the report, on the sample book.
Public Class CashApplicationReportJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mCP As CaliberData.ConnectionParameters
    ''' <summary>
    ''' The expected row has its first six cells blank, then the account and the remainder: the
    ''' payment's 100 less the 60 applied leaves $40.00.
    ''' </summary>
    Private Const LeftOver As String = "<tr><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td>" &
                                       "<td align=""left"">1200 - Homeowner Receivables</td><td>$40.00</td>"

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' en-US makes currency render as "$40.00", which the expected row spells out.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Reports.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        mCP = New CaliberData.ConnectionParameters(db.Data.ConnectionString, db.Data.URL, db.Data.ConnectionType, SharedObjects.Globals.gUsr)
    End Sub

    Private Function WithPartPaid(run As Func(Of String)) As String
        Dim er As String = ""
        ' The insert comes before the Try, so if it fails the assertion throws and no cleanup is
        ' attempted.
        Assert.True(mDB.Data.ExecuteSQL("INSERT INTO AppliedPayments (ARTransChargeID, ARTransPaymentID, Amount, PostingDate, ApplicationType) VALUES (2, 5, 60, '2026-01-15', 0)", er), er)
        Try
            Return run()
        Finally
            ' This removes every application of payment 5. Its result is ignored, so a failed
            ' delete does not hide the outcome of the test.
            mDB.Data.ExecuteSQL("DELETE FROM AppliedPayments WHERE ARTransPaymentID = 5", er)
        End Try
    End Function

    <Fact>
    Public Sub CashApplication_ShowsTheLeftOverUnderTheIncomeAccount()
        Dim html = WithPartPaid(Function()
                                    Dim report As New Reports.CashApplicationReport(mCP, 1, #1/1/2026#, #1/31/2026#, "Cash Application Report", "Willow Creek HOA")
                                    Dim er As String = ""
                                    Assert.True(report.RunReport(er), er)
                                    ' The plain report is read back from the file it wrote, while
                                    ' the cost center version below is read from mHTML.
                                    Return IO.File.ReadAllText(report.LocalFilePath)
                                End Function)
        Assert.Contains(LeftOver, html)
    End Sub

    <Fact>
    Public Sub CashApplicationByCostCenter_ShowsTheLeftOverUnderTheIncomeAccount()
        Dim html = WithPartPaid(Function()
                                    Dim report As New Reports.CashApplicationReportCC(mCP, 1, #1/1/2026#, #1/31/2026#, "Cash Application Report", "Willow Creek HOA", New ArrayList From {New ComboObj(1, "Operating")})
                                    Dim er As String = ""
                                    Assert.True(report.RunReport(er), er)
                                    Return report.mHTML
                                End Function)
        Assert.Contains(LeftOver, html)
    End Sub
End Class
