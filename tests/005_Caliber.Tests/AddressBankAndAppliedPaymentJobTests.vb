Imports System.Windows.Forms
Imports Xunit

' An owner's alternate address with its month/day range, the Master Bank List's New, and the applied
' payments batch viewer's Reverse, through the program's own forms on the sample book.
Public Class AddressBankAndAppliedPaymentJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' A timer on the UI thread that answers each message: Yes where it asks, else it is closed.
    Private Shared Function SayYes() As Timer
        Dim t As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler t.Tick, Sub()
                               For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                   Dim yes = d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes")
                                   If yes IsNot Nothing Then yes.PerformClick() Else d.Close()
                               Next
                           End Sub
        Return t
    End Function

    ' A stored alternate address with a range (March 15 to June 10): the range unticked and saved, the
    ' address opened again shows no range in use, and its range reads empty.
    <Fact>
    Public Sub AlternateAddress_RangeUntickedAndSaved_ShowsNoRangeWhenOpenedAgain()
        Dim aa As New CommonClasses.AlternateAddress With {.AddressID = 7, .Address1 = "PO Box 12", .City = "Springfield", .MonthDayStart = "2|14", .MonthDayEnd = "5|9"}
        Sta.Run(Sub()
                    Using f As New Caliber.frmAlternateAddress(aa, Nothing)
                        f.Show()
                        Dim range As ControlsLib.TGCheckBox = Member(f, "chkUseMonthDayRange")
                        Assert.True(range.Checked)
                        range.Checked = False
                        Click(f, "btnSave")
                    End Using
                    Using f As New Caliber.frmAlternateAddress(aa, Nothing)
                        f.Show()
                        Assert.False(CType(Member(f, "chkUseMonthDayRange"), ControlsLib.TGCheckBox).Checked)
                    End Using
                End Sub)
        Assert.Equal("", aa.Start)
    End Sub

    ' Master Bank List: First Community Bank with unbalanced ACH and the NACHA web header ticked; New
    ' after it starts a bank with neither ticked.
    <Fact>
    Public Sub BankList_NewAfterABank_StartsWithoutThatBanksOptions()
        Dim er As String = ""
        Dim id = CInt(mDB.Read("SELECT BankID FROM Banks WHERE Name = ?", "First Community Bank").Rows(0)(0))
        Assert.True(mDB.Data.ExecuteSQL("UPDATE Banks SET UnbalancedACH = true, UseNachaWebHeader = true WHERE BankID = " & id, er), er)
        Try
            Sta.Run(Sub()
                        WithBank(id, Sub(d) d.Close(), Sub(f)
                                                           Assert.True(CType(Member(f, "chkUnbalanced"), ControlsLib.TGCheckBox).Checked)
                                                           Click(f, "tsbNew")
                                                           Assert.False(CType(Member(f, "chkUnbalanced"), ControlsLib.TGCheckBox).Checked)
                                                           Assert.False(CType(Member(f, "chkUseNachaWebHeader"), ControlsLib.TGCheckBox).Checked)
                                                       End Sub)
                    End Sub)
        Finally
            Assert.True(mDB.Data.ExecuteSQL("UPDATE Banks SET UnbalancedACH = false, UseNachaWebHeader = false WHERE BankID = " & id, er), er)
        End Try
    End Sub

    ' Applied payments batch viewer with two entries of 900 and 50: the 50 reversed from the context
    ' menu (Yes) leaves the net total, and Reverse is then no longer offered for it.
    <Fact>
    Public Sub AppliedPaymentsBatch_ReversingOneEntry_TakesItOutOfTheNet()
        Dim ap = mDB.Read("SELECT ID, PostingDate FROM AppliedPayments ORDER BY ID").Rows(0)
        Dim td As New DataTable("TD")
        For Each c In {"ID", "UnitAccountID", "PaymentTransactionID"} : td.Columns.Add(c, GetType(Integer)) : Next
        For Each c In {"ClientName", "AccountNumber", "DisplayName", "GLDescription"} : td.Columns.Add(c, GetType(String)) : Next
        td.Columns.Add("APPostDate", GetType(Date))
        td.Columns.Add("Amount", GetType(Decimal))
        td.Columns.Add("IsDeleted", GetType(Boolean))
        td.Rows.Add(0, 1, 0, "Willow Creek HOA", "1001", "Owner", "Assessment", ap("PostingDate"), 900D, False)
        td.Rows.Add(ap("ID"), 1, 0, "Willow Creek HOA", "1002", "Owner", "Assessment", ap("PostingDate"), 50D, False)
        Dim ds As New DataSet
        ds.Tables.Add(td)
        Sta.Run(Sub()
                    Using answer As Timer = SayYes(), f As New Caliber.frmAppliedPaymentsBatchViewer(ds, "Batch", 0)
                        f.Show()
                        Dim grid As ControlsLib.DJDataGridView = Member(f, "dgMain")
                        Dim row = grid.AllRows(1)
                        grid.SelectRow(row)
                        Invoke(f, "ReverseToolStripMenuItem_Click")
                        Assert.Equal("Amount:  $950.00, Net Amount:  $900.00", CType(Member(f, "bbsbAmount"), DevExpress.XtraBars.BarStaticItem).Caption)
                        grid.SelectRow(row)
                        Invoke(f, "ContextMenuStrip1_Opening", Nothing, New System.ComponentModel.CancelEventArgs())
                        Assert.False(CType(Member(f, "ReverseToolStripMenuItem"), ToolStripMenuItem).Enabled)
                    End Using
                End Sub)
    End Sub
End Class
