Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Ledger jobs through the program's own forms and classes, on the local database, from the point
' behind the edition check: closing periods, reserve and asset management, account categories.
Public Class LedgerJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        ' The management company, as the main window loads it after the login.
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    ' Closing periods (frmClientClosing): a closed AR period is the client's last AR closing when the
    ' form loads again.
    <Fact>
    Public Sub ClosingAnARPeriod_IsTheLastClosingWhenTheFormLoadsAgain()
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL("DELETE FROM ClientClosings", er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmClientClosing()
                        Dim detail As Caliber.ClientClosingDetail = LoadedDetail(f, 1)
                        detail.NewARClose = True
                        detail.NewARCloseDate = #1/31/2026#
                        Assert.True(detail.SaveNewClosingDates(er), er)
                        detail = LoadedDetail(f, 1)
                        Assert.Equal(#1/31/2026#, detail.DateOFLastARClosingDate.Date)
                    End Using
                End Sub)
    End Sub

    ' Closing periods with month-end closings: an AR ledger closed at the end of last month is next closed at the end of
    ' this month, whatever the length of last month.
    <Fact>
    Public Sub ARClosedAtLastMonthsEnd_IsNextClosedAtThisMonthsEnd()
        Dim er As String = ""
        Dim lastMonthEnd As Date = Today.AddDays(-Today.Day)
        Assert.True(mDB.Data.ExecuteSQL("DELETE FROM ClientClosings", er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmClientClosing()
                        Dim detail As Caliber.ClientClosingDetail = LoadedDetail(f, 1)
                        detail.NewARClose = True
                        detail.NewARCloseDate = lastMonthEnd
                        Assert.True(detail.SaveNewClosingDates(er), er)
                        Assert.Equal(Today.AddDays(1 - Today.Day).AddMonths(1).AddDays(-1), LoadedDetail(f, 1).NextCalcARClosingDate)
                    End Using
                End Sub)
    End Sub

    ' Budgeting (Select Budget, then frmBudgeting's Save through Budget.Save): Willow Creek's 2027 budget, chosen as the
    ' select dialog offers it, with two amounts changed is saved, and reading it again gives the same lines with the new amounts.
    <Fact>
    Public Sub ChangedBudgetAmounts_AreSaved_AndReadBack()
        Dim chosen As Common_Objects.Budget = Nothing
        Sta.Run(Sub()
                    Using f As New Budgeting.frmSelectBudget(SharedObjects.Globals.gUsr)
                        f.Show()
                        chosen = f.curBudget
                    End Using
                End Sub)
        Assert.Equal({1, 2027}, {chosen.ClientID, chosen.Year})
        Dim er As String = ""
        Assert.True(chosen.LoadBudgetLines(er), er)
        Dim lines = chosen.BudgetLines.Cast(Of Common_Objects.BudgetLine).ToList()
        lines(0).BudgetItems(0).Amount = 160D
        lines(1).BudgetItems(1).Amount = 500D
        For Each l In lines
            l.BudgetLineID = 0
        Next
        Assert.True(chosen.Save(er), er)

        Dim again As New Common_Objects.Budget With {.BudgetID = chosen.BudgetID}
        Assert.True(again.LoadBudgetLines(er), er)
        Dim read = again.BudgetLines.Cast(Of Common_Objects.BudgetLine).ToList()
        Assert.Equal(lines.Count, read.Count)
        Assert.Equal({160D, 500D}, {read(0).BudgetItems(0).Amount, read(1).BudgetItems(1).Amount})
    End Sub

    ' A designer's control (a WithEvents field stands as a property of that name).
    Private Shared Function Control(owner As Object, name As String) As Object
        Return owner.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(owner)
    End Function

    Private Shared Function LoadedDetail(f As Caliber.frmClientClosing, clientID As Integer) As Caliber.ClientClosingDetail
        GetType(Caliber.frmClientClosing).GetMethod("LoadClosingData", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
        Dim grid = CType(Control(f, "dgCC"), DataGridView)
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CType(r.Tag, Caliber.ClientClosingDetail)).Single(Function(d) d.ClientID = clientID)
    End Function

    ' Reserve and asset management: a saved reserve asset is listed in the reserves grid of the
    ' client's asset toolbox.
    <Fact>
    Public Sub ASavedReserveAsset_IsListedByTheAssetToolbox()
        Dim er As String = ""
        Dim asset As New Caliber.Asset() With {.ClientID = 1, .PrimaryAssetType = AlmeVo.Enums.AssetPrimaryTypes.ReserveAsset,
                                               .AssetName = "Pool resurfacing", .ReserveReplacementCost = 12000D, .ReserveLifespan = "15 years"}
        Assert.True(asset.Save(er), er)
        Assert.True(asset.ID > 0)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
        Sta.Run(Sub()
                    Using f As New Caliber.frmReserveAssetManagement()
                        Assert.True(f.LoadForm())
                        Dim grid = CType(Control(f, "dgReserves"), ControlsLib.DJDataGridView)
                        Dim listed = grid.AllRows.Select(Function(r) CType(r.Tag, Caliber.Asset)).Single(Function(a) a.ID = asset.ID)
                        Assert.Equal(12000D, listed.ReserveReplacementCost)
                    End Using
                End Sub)
    End Sub

    ' Account categories: a client's saved category comes back in the category list, and the master
    ' categories (client 0) are marked (M).
    <Fact>
    Public Sub ASavedCategory_IsListed_AndMasterCategoriesAreMarked()
        Dim er As String = ""
        Dim category As New Caliber.AccountCategory() With {.ClientID = 1, .CategoryName = "Reserve Funds", .DisplayOrder = 1}
        Assert.True(category.Save(er), er)
        Dim master As New Caliber.AccountCategory() With {.ClientID = 0, .CategoryName = "Operating", .DisplayOrder = 2}
        Assert.True(master.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmAccountCategories(1)
                        Dim names = f.ACList.Cast(Of Caliber.AccountCategory).Select(Function(c) c.CategoryName).ToList()
                        Assert.Contains("Reserve Funds", names)
                        Dim list = CType(Control(f, "lstCategories"), ControlsLib.TGListBox)
                        Assert.Contains("(M) Operating", list.Items.Cast(Of Object).Select(Function(o) o.ToString()))
                    End Using
                End Sub)
    End Sub

End Class
