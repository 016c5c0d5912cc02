Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' A delinquency run's list of accounts, the columns of Enter Account Delinquencies and a delinquency's Manual tab:
' what the user ticks is what the program then uses, on the sample book behind the edition check.
Public Class DelinquencyRunAndEntryChoicesTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        Reports.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gDepositSettings = New Common_Objects.DepositSettings()
        ' The delinquency part keeps its own data object (Delinquency.Globals.DT).
        GetType(Delinquency.Delinquency).Assembly.GetType("Delinquency.Globals").GetField("_mDT", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, mDB.Data)
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.GetObjectFromIDFull(DataCore.Core.MainObjectTypes.Client, 1))
    End Sub

    ' The list of accounts a delinquency run proposes, when it fits on one page: no page tabs or page controls show.
    <Fact>
    Public Sub DelinquencyList_OnePage_ShowsNoPageTabs()
        Sta.Run(Sub()
                    Using f As New Caliber.frmDelinquencyList(OneAccount())
                        f.Show()
                        Assert.False(CType(Member(f, "tbPages"), TabControl).Visible)
                        Assert.False(CType(Member(f, "gbPageControls"), GroupBox).Visible)
                    End Using
                End Sub)
    End Sub

    ' The list of accounts: "Uncheck All" on the page clears itself once the page is unchecked.
    <Fact>
    Public Sub DelinquencyList_UncheckAllOnPage_ClearsItself()
        Sta.Run(Sub()
                    Using f As New Caliber.frmDelinquencyList(OneAccount())
                        f.Show()
                        Dim uncheckPage = CType(Member(f, "chkUnchkAllPage"), ControlsLib.TGCheckBox)
                        uncheckPage.Checked = True
                        Assert.False(uncheckPage.Checked)
                    End Using
                End Sub)
    End Sub

    Private Shared Function OneAccount() As List(Of Delinquency.DelinquencyUnitItems)
        Return New List(Of Delinquency.DelinquencyUnitItems) From {
            New Delinquency.DelinquencyUnitItems(1) With {.ClientName = "Willow Creek", .UnitAccountNumber = "1001", .HomeownerName = "Ann Lee"}}
    End Function

    ' Enter Account Delinquencies > columns, opened for the first time: the default columns are listed.
    <Fact>
    Public Sub EnterDelinquenciesColumns_FirstOpen_ListsTheDefaultColumns()
        Sta.Run(Sub()
                    Using f As New Caliber.frmDelinquencyEntryConfiguration(New ArrayList())
                        f.Show()
                        Assert.Equal(11, CType(Member(f, "lstFields"), ListBox).Items.Count)
                    End Using
                End Sub)
    End Sub

    ' Enter Account Delinquencies > columns: Down with no column selected moves nothing and leaves the dialog usable.
    <Fact>
    Public Sub EnterDelinquenciesColumns_DownWithNothingSelected_LeavesTheOrder()
        Dim columns As New ArrayList From {New Common_Objects.ListItem With {.Text = "Client Name", .Value = True, .Tag = "colClientName"},
                                           New Common_Objects.ListItem With {.Text = "Account #", .Value = True, .Tag = "colAccount"}}
        Sta.Run(Sub()
                    Using f As New Caliber.frmDelinquencyEntryConfiguration(columns)
                        f.Show()
                        Dim fields = CType(Member(f, "lstFields"), ListBox)
                        fields.SelectedIndex = -1
                        Invoke(f, "btnDown_Click")
                        Assert.True(f.Enabled)
                        Assert.Equal("Client Name", CType(fields.Items(0), Common_Objects.ListItem).Text)
                    End Using
                End Sub)
    End Sub

    ' A delinquency's Manual tab: with a reason on file, unticking and ticking "Manual only" again leaves it manual only.
    <Fact>
    Public Sub DelinquencyManualOnly_TickedAgainWithAReasonOnFile_IsManualOnly()
        Dim ds As New DataSet, er As String = ""
        Assert.True(mDB.Data.SelectFill("SELECT MIN(DelinquencyID) AS ID FROM Delinquencies WHERE ClientID = 1", "D", ds, er), er)
        Dim id = CInt(ds.Tables("D").Rows(0)("ID"))
        Sta.Run(Sub()
                    Using f As New Caliber.frmDelinquency(id, 1)
                        f.Show()
                        Dim del = CType(Member(f, "mCurDelinquency"), Delinquency.Delinquency)
                        Dim manualOnly = CType(Member(f, "chkManualONly"), ControlsLib.TGCheckBox)
                        del.ManualProcessReason = 1
                        manualOnly.Checked = True
                        Assert.True(del.IsManualProcessOnly)
                        manualOnly.Checked = False
                        Assert.False(del.IsManualProcessOnly)
                        manualOnly.Checked = True
                        Assert.True(del.IsManualProcessOnly)
                    End Using
                End Sub)
    End Sub
End Class
