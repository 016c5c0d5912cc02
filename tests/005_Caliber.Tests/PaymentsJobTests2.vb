' Tests three delinquency and interest jobs against the local database fixture: the delinquency
' stage order form, the interest run process list and a client's delinquency process override. The
' constructor points each library's data object at the fixture's connection and sets a manager
' user, so the forms and classes the tests create read and write that database. Each test first
' resets the tables it touches through Exec. It then runs form code on an STA thread through
' Sta.Run, reaching private handlers and designer fields by reflection.
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' More payments jobs (delinquency stage order, interest run processes) through the program's own
' forms on the local database (db/setup.sh sample), behind the edition check as the other tests.
Public Class PaymentsJobTests2
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Covers public and non-public instance members, so GetField and GetMethod can reach the
    ''' forms' private designer fields such as _dgStages and handlers such as LoadData.
    ''' </summary>
    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    ''' <summary>
    ''' xUnit builds a new instance for each test, so these globals are set again before every test,
    ''' while the fixture's database is shared.
    ''' </summary>
    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        ' The delinquency part keeps its own data object (Delinquency.Globals.DT).
        GetType(Delinquency.Delinquency).Assembly.GetType("Delinquency.Globals").GetField("_mDT", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, mDB.Data)
    End Sub

    ''' <summary>
    ''' Fails the test on a False return, with the database's error text as the assertion message.
    ''' </summary>
    Private Sub Exec(sql As String)
        Dim er As String = ""
        Assert.True(mDB.Data.ExecuteSQL(sql, er), er)
    End Sub

    ' Delinquency stage order (frmConfigDelinquencyStageOrder): a stage moved up and saved is
    ' listed in its new place when the form opens again.
    <Fact>
    Public Sub StageOrder_MovedUpAndSaved_IsListedInTheNewOrder()
        ' Every stage is deleted, not only process 902's, so the form lists just the two inserted
        ' rows; DisplayOrder 1 and 2 give the starting order Reminder, Demand Letter.
        Exec("DELETE FROM DelinquencyStages; DELETE FROM DelinquencyProcesses WHERE ProcessID = 902; " &
             "INSERT INTO DelinquencyProcesses (ProcessID, ProcessName) VALUES (902, 'Collections'); " &
             "INSERT INTO DelinquencyStages (StageID, ProcessID, StageName, StageCode, DisplayOrder) VALUES (9021, 902, 'Reminder', 'R', 1), (9022, 902, 'Demand Letter', 'D', 2)")
        ' Takes each grid row's second cell as the stage name, the column the expected arrays are
        ' compared against.
        Dim names = Function(f As Form) CType(f.GetType().GetField("_dgStages", Any).GetValue(f), DataGridView).Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
        Sta.Run(Sub()
                    Using f As New Delinquency.frmConfigDelinquencyStageOrder()
                        Assert.Equal({"Reminder", "Demand Letter"}, names(f))
                        Dim grid = CType(f.GetType().GetField("_dgStages", Any).GetValue(f), DataGridView)
                        ' Clearing first leaves only row 1 (Demand Letter) selected when
                        ' btnUp_Click runs; moving it up gives Demand Letter, Reminder.
                        grid.ClearSelection()
                        grid.Rows(1).Selected = True
                        Invoke(f, "btnUp_Click")
                        Invoke(f, "btnSave_Click")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                    End Using
                    ' A new form instance loads from the database again, so this order shows that
                    ' the save happened, not just the earlier grid state.
                    Using f As New Delinquency.frmConfigDelinquencyStageOrder()
                        Assert.Equal({"Demand Letter", "Reminder"}, names(f))
                    End Using
                End Sub)
    End Sub

    ' Interest run processes (frmConfigureRunInterestProcesses): the form lists the run processes
    ' not deleted by name, a never-run one as "[never]".
    <Fact>
    Public Sub RunInterestProcesses_AreListedWithTheirLastRun()
        ' One never-run, one run and one deleted process; the deleted 'Old run' must not appear in
        ' the expected list.
        Exec("DELETE FROM LinkInterestProcessToInterestRunProcess; DELETE FROM InterestRunProcesses; " &
             "INSERT INTO InterestRunProcesses (ProcessName, Description, LastRun, IsDeleted) VALUES " &
             "('Monthly interest', 'First of the month', NULL, false), ('Quarterly interest', NULL, '2026-01-01', false), ('Old run', NULL, NULL, true)")
        Sta.Run(Sub()
                    Using f As New Caliber.frmConfigureRunInterestProcesses()
                        f.GetType().GetMethod("LoadData", Any).Invoke(f, Nothing)
                        Dim grid = CType(f.GetType().GetField("_gcMain", Any).GetValue(f), DevExpress.XtraGrid.GridControl)
                        Dim rows = CType(grid.DataSource, DataTable).Rows.Cast(Of DataRow)
                        ' The expected date text comes from ToShortDateString, so it follows the
                        ' culture of the machine running the test.
                        Assert.Equal({"Monthly interest|[never]", "Quarterly interest|" & New Date(2026, 1, 1).ToShortDateString},
                                     rows.Select(Function(r) r("ProcessName") & "|" & r("Last Run")).ToArray())
                        Dim view = CType(f.GetType().GetField("_gvMain", Any).GetValue(f), DevExpress.XtraGrid.Views.Grid.GridView)
                        ' Only these two columns, in this order, may be visible; Description is in
                        ' the data but must stay hidden.
                        Assert.Equal({"ProcessName", "Last Run"}, view.Columns.Cast(Of DevExpress.XtraGrid.Columns.GridColumn).Where(Function(c) c.Visible).Select(Function(c) c.FieldName).ToArray())
                    End Using
                End Sub)
    End Sub

    ' A client's delinquency process (ClientDelinquencyProcess, from the loads the delinquency
    ' viewer makes for an account): the client's posting codes for the process, and its override
    ' of the process's start days and balances saved by its class, replace the process's own.
    <Fact>
    Public Sub ClientDelinquencyProcess_TakesTheClientsOverrideAndPostingCodes()
        ' The ClientID 2 link with posting code 4 must be filtered out by the client 1 load,
        ' leaving posting code 1 alone.
        Exec("DELETE FROM DelinquencyProcessOverrides WHERE ClientID = 1; DELETE FROM LinkClientPCtoDelinquencyProcess WHERE ClientID = 1; DELETE FROM DelinquencyProcesses WHERE ProcessID = 903; " &
             "INSERT INTO DelinquencyProcesses (ProcessID, ProcessName, DaysToStartProcess, MinimumBalance, MaximumBalance) VALUES (903, 'Late Dues', 30, 50, 0); " &
             "INSERT INTO LinkClientPCtoDelinquencyProcess (DelinquencyProcessID, ClientID, PostingCodeID) VALUES (903, 1, 1), (903, 2, 4)")
        Dim er As String = ""
        ' Overrides the process's 30 days and minimum of 50 with 45 and 100; the maximum is not
        ' set here.
        Dim ov As New Common_Objects.ClientDelinquencyProcessOverride(1, 903) With {.DaysToStartProcess = 45, .MinimumBalance = 100D}
        Assert.True(ov.Save(er), er)
        Dim ds As New DataSet, links As New DataSet
        Assert.True(mDB.Data.SelectFill("EXEC [LoadDelinquencyProcess] 903", "Process", ds, er), er)
        Assert.True(mDB.Data.SelectFillDataset("EXEC [LoadClientDelinquencySettingsByClient] 1", "Links", links, er), er)
        links.Tables(0).TableName = "DPLinks"
        links.Tables(1).TableName = "DFTLinks"
        ' Copy is needed because a DataTable can belong to only one DataSet at a time; adding
        ' links' own tables would throw.
        ds.Tables.Add(links.Tables(0).Copy)
        ds.Tables.Add(links.Tables(1).Copy)
        Assert.True(mDB.Data.SelectFill("EXEC [LoadClientProcessOverride] 1,903", "ClientProcessOverrides", ds, er), er)
        Assert.True(mDB.Data.SelectFill("EXEC [LoadClientDelinquencyOverrides] 1", "ClientStageOverrides", ds, er), er)
        Assert.True(mDB.Data.SelectFill("EXEC [LoadAllClientDelinquencyStageFeeOverrides] 1", "ClientStageFeeOverrides", ds, er), er)
        ' Expected "45|100.00|1": the override's days and minimum replace 30 and 50, and only
        ' client 1's posting code remains.
        Dim cdp As New Common_Objects.ClientDelinquencyProcess(1, New Common_Objects.DelinquencyProcess(ds.Tables("Process").Rows(0)), ds)
        Assert.Equal("45|100.00|1", cdp.DaysToStartProcess & "|" & cdp.MinimumBalance.ToString("0.00") & "|" & String.Join(",", cdp.PostingCodeIDs.Cast(Of Integer)))
    End Sub
End Class
