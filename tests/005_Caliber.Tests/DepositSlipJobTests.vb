Imports System.Windows.Forms
Imports Xunit

' The deposit slip: the sample's open deposit of Willow Creek HOA (two checks), opened from the Deposits Viewer's list,
' and its Generate Deposit Slip (the date asked for, then the print dialog's OK) printed through the stand-in print
' queue. With the stand-in services up (a printer among them), a run of its own (.ci/test: the trait Needs=services).
<Trait("Needs", "services")>
Public Class DepositSlipJobTests
    Implements IClassFixture(Of LocalDatabase), IClassFixture(Of StandInServices)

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

    ' The page holds the slip's three copies down the page, each at the slip's size, none over another.
    <Fact>
    Public Sub DepositSlip_PrintsEachCopyAtTheSlipsResolution()
        Sta.Run(Sub()
                    Dim ds As New DataSet, er As String = ""
                    Assert.True(mDB.Data.SelectFill("EXEC LoadDeposits 0, 0, 0, 1", "D", ds, er), er)
                    Using f As New Caliber.frmDepositItems(New Common_Objects.Deposit(ds.Tables("D").Rows(0))), answer As New Timer With {.Interval = 300, .Enabled = True}
                        Dim started As Boolean = False
                        AddHandler answer.Tick, Sub()
                                                    For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso x.Tag Is Nothing).ToArray()
                                                        If d Is f Then
                                                            If started Then Continue For
                                                            started = True
                                                            f.BeginInvoke(New Action(Sub()
                                                                                         f.bbiDepositSlip.PerformClick()
                                                                                         f.Close()
                                                                                     End Sub))
                                                            Continue For
                                                        End If
                                                        d.Tag = "answered"
                                                        If TypeOf d Is SharedObjects.frmSelectDate Then
                                                            CType(d.GetType().GetField("_btnSave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(d), Button).PerformClick()
                                                        ElseIf d.AcceptButton IsNot Nothing Then
                                                            d.AcceptButton.PerformClick()
                                                        Else
                                                            Dim ok = d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso (b.Text = "OK" OrElse b.Text = "&OK"))
                                                            If ok IsNot Nothing Then ok.PerformClick() Else d.Tag = Nothing
                                                        End If
                                                    Next
                                                End Sub
                        f.ShowDialog()
                    End Using
                End Sub)
        Dim pdf = Assert.Single(StandInServices.WaitFor(Function() mQueue.Printed, 1))
        Dim images = StandInServices.ImageList(pdf)
        ' Columns: page num type width height color comp bpc enc interp object ID x-ppi y-ppi: each copy is drawn at the
        ' slip's own 304 DPI.
        Assert.NotEmpty(images)
        Assert.All(images, Sub(i) Assert.Equal("304x304", i(12) & "x" & i(13)))
    End Sub
End Class
