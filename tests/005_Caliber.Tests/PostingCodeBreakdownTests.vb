' Opens a homeowner's ledger from the account summary control, asks for its posting-code
' breakdown, and passes only if the breakdown form appears. A repeating timer callback drives the
' whole run. It closes stray library dialogs, waits until the ledger form has rows loaded, and
' clicks the breakdown button once. When the breakdown shows, the callback records it and closes
' it.
Imports System.Windows.Forms
Imports Xunit

' Breakdown by Posting Code, from a homeowner's ledger on the sample book, behind the edition check.
Public Class PostingCodeBreakdownTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    ''' <summary>
    ''' Every global the forms read is set before any form is built, including the reports library's
    ''' connection and default deposit settings.
    ''' </summary>
    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    ' Breakdown by Posting Code on WCH-0003's Assessments ledger ($175.00 owed) shows the
    ' breakdown, not "There are no outstanding charges".
    <Fact>
    Public Sub BreakdownByPostingCode_ShowsTheOwedCharges()
        ' shown records that the breakdown appeared, asked that the button was clicked, and ticks
        ' counts the timer passes made while the ledger is open.
        Dim shown As Boolean = False, asked As Boolean = False, ticks As Integer = 0
        Sta.Run(Sub()
                    ' The main form, client 1 and unit account 3 with its unit are set as the
                    ' current objects before the summary control opens the ledger.
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Caliber.Globals.gCore.CurrentUnitAccount = Common_Objects.CommonFunctions.LoadUnitAccount(3)
                    Caliber.Globals.gCore.CurrentUnitAccount.LoadUnit("")
                    Using host As New Form(), summary As New Caliber.frmUnitAccountTransactionAccounts(),
                          closing As Timer = Closer(Sub()
                                                        Dim b = Application.OpenForms.OfType(Of Caliber.frmShowPCBreakdown)().FirstOrDefault(Function(f) f.Visible)
                                                        If b IsNot Nothing Then shown = True : b.Close() : Return
                                                        Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(m) m.Visible AndAlso m.Modal AndAlso m.GetType().Assembly Is GetType(Form).Assembly).ToArray(), Sub(m) m.Close())
                                                        Dim d = Application.OpenForms.OfType(Of Caliber.frmTransactionAccount)().FirstOrDefault(Function(f) f.Visible)
                                                        If d Is Nothing Then Return
                                                        ticks += 1
                                                        ' Once the button has been clicked, or after 60
                                                        ' passes with no rows loaded, the ledger is closed
                                                        ' so the test cannot hang on it.
                                                        If asked OrElse ticks > 60 Then d.Close() : Return
                                                        If Member(d, "SourceDT") Is Nothing OrElse CType(Member(d, "SourceDT"), DataTable).Rows.Count = 0 Then Return
                                                        asked = True
                                                        ' BeginInvoke posts the click so it runs after this
                                                        ' tick handler has returned, not inside it.
                                                        d.BeginInvoke(Sub() Click(d, "tsbBreakdownbyPC"))
                                                    End Sub)
                        host.Controls.Add(summary)
                        host.Show()
                        summary.SelectUnitAccount()
                        summary.OpenAccount(1)
                    End Using
                End Sub)
        Assert.True(shown)
    End Sub
End Class
