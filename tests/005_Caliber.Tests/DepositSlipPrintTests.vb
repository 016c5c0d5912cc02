Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' A deposit slip of two checks lands as a PDF through the print queue of services.sh. Deposit Settings turns
' deposit slips on (the Deposits Viewer then shows); the sample's open deposit (Ana Silva 250, Tom Reed 180), opened
' from the viewer's list, is closed with Make Deposit (Close), which asks for the date and offers the slip; the print
' dialog's OK prints it to the default printer.
' With the stand-in services up (a printer among them), a run of its own (.ci/test: the trait Needs=services).
<Trait("Needs", "services")>
Public Class DepositSlipPrintTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mQueue As StandInServices

    Public Sub New(db As LocalDatabase, queue As StandInServices)
        mDB = db
        mQueue = queue
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
    End Sub

    <Fact>
    Public Sub DepositOfTwoChecks_MakeDeposit_PrintsTheSlipAsAPdf()
        Sta.Run(Sub()
                    Using s As New Caliber.frmDepositSettings
                        s.Show()
                        s.chkUseDepositSlips.Checked = True
                        s.btnSave.PerformClick()
                    End Using
                    Assert.True(New Common_Objects.DepositSettings().UseDepositSlips)
                    ' The Deposits Viewer's View Deposit Register opens the items of the deposit chosen in its list (LoadDeposits).
                    Dim ds As New DataSet, er As String = ""
                    Assert.True(mDB.Data.SelectFill("EXEC LoadDeposits 0, 0, 0, 1", "D", ds, er), er)
                    Using f As New Caliber.frmDepositItems(New Common_Objects.Deposit(ds.Tables("D").Rows(0))), answer As New Timer With {.Interval = 300, .Enabled = True}
                        Dim closing As Boolean = False
                        AddHandler answer.Tick, Sub()
                                                    For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                        If d Is f Then
                                                            If closing Then Continue For
                                                            closing = True
                                                            f.BeginInvoke(New Action(Sub() f.bbiDeposit.PerformClick()))
                                                        ElseIf TypeOf d Is SharedObjects.frmSelectDate Then
                                                            Field(Of Button)(d, "_btnSave").PerformClick()
                                                        ElseIf d.AcceptButton IsNot Nothing Then
                                                            d.AcceptButton.PerformClick()
                                                        Else
                                                            Dim ok = d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso (b.Text = "OK" OrElse b.Text = "&OK" OrElse b.Text = "&Yes"))
                                                            If ok IsNot Nothing Then ok.PerformClick()
                                                        End If
                                                    Next
                                                End Sub
                        f.ShowDialog()
                    End Using
                End Sub)
        Dim pdf = Assert.Single(StandInServices.WaitFor(Function() mQueue.Printed, 1))
        Assert.Equal(1, StandInServices.Pages(pdf))
        Assert.False(CBool(mDB.Read("SELECT IsOpen FROM Deposits WHERE ClientID = ?", 1).Rows(0)(0)))
    End Sub

End Class
