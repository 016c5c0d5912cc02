Imports System.Windows.Forms
Imports Xunit

' Management Company settings (frmManagementCompanySettings, Save) and the master architectural
' processes (fMasterArcProcess) with the architectural viewer's filter of their stages (frmArchFilter), on the
' sample book as the manager signed in.
Public Class CompanySettingsAndArcStageOrderTests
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
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' A timer on the UI thread (it ticks in a dialog's loop too) that closes each message box.
    Private Shared Function CloseDialogsAsTheyCome() As Timer
        Dim closer As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
        Return closer
    End Function

    ' A maintenance company that leaves "sales tax on labor" unchecked is stored without it.
    <Fact>
    Public Sub AMaintenanceCompany_WithoutSalesTaxOnLabor_IsSavedWithoutIt()
        Sta.Run(Sub()
                    Using closer As Timer = CloseDialogsAsTheyCome(), f As New Caliber.frmManagementCompanySettings()
                        f.Show()
                        Member(f, "chkMaintCo").Checked = True
                        Member(f, "chkDefaultSalesTax").Checked = False
                        Click(f, "btnSave")
                    End Using
                    Dim saved As New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
                    Assert.True(saved.MaintenanceCompany)
                    Assert.False(saved.DefaultSalesTaxOnLabor)
                End Sub)
    End Sub

    ' The fee type switched to percentage and back to fixed clears the fee box; saved so, the
    ' fixed late fee is stored as none.
    <Fact>
    Public Sub AFixedLateFeeBoxLeftEmpty_IsSavedAsNoFee()
        Sta.Run(Sub()
                    Using closer As Timer = CloseDialogsAsTheyCome(), f As New Caliber.frmManagementCompanySettings()
                        f.Show()
                        Member(f, "rdoFixedLateFee").Checked = True
                        Member(f, "txtDefaultStatmentFixedLateFee").Text = "25"
                        Member(f, "rdoPercentLateFe").Checked = True
                        Member(f, "rdoFixedLateFee").Checked = True
                        Click(f, "btnSave")
                    End Using
                    Dim saved As New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
                    Assert.Equal(Common_Objects.Client.LateFeeTypes.Fixed, saved.LateFeeType)
                    Assert.Equal(0D, saved.DefaultStatementFixedLateFee)
                End Sub)
    End Sub

    ' A process of three stages: with its middle stage selected, Move Down is offered.
    <Fact>
    Public Sub TheMiddleStageOfAProcess_CanBeMovedDown()
        Dim er As String = "", name = "Roof requests " & Guid.NewGuid().ToString("N")
        Dim p As New ArcClasses.ArchitecturalProcess(0, 0) With {.ProcessName = name, .ProcessType = Common_Objects.NotificationProcess.NotificationProcessTypes.Architectural}
        Assert.True(p.Save(er), er)
        For Each stage In {"Submitted", "Committee", "Board"}
            Dim st As New ArcClasses.ArchitecturalStage(0, 0, 0) With {.ProcessID = p.ProcessID, .StageName = stage, .NumberOfDays = 10, .DisplayOrder = Array.IndexOf({"Submitted", "Committee", "Board"}, stage)}
            Assert.True(st.Save(er), er)
        Next
        Sta.Run(Sub()
                    Using closer As Timer = CloseDialogsAsTheyCome(), f As New Caliber.fMasterArcProcess()
                        f.Show()
                        Dim tree As DevExpress.XtraTreeList.TreeList = Member(f, "tvMain")
                        tree.FocusedNode = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().SelectMany(Function(n) n.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)()).
                            Single(Function(n) TypeOf n.Tag Is ArcClasses.ArchitecturalProcess AndAlso CType(n.Tag, ArcClasses.ArchitecturalProcess).ProcessName = name)
                        Dim grid As ControlsLib.DJDataGridView = Member(f, "dgMain")
                        Assert.Equal(3, grid.RowCount)
                        grid.SelectRow(grid.AllRows(1))
                        Assert.True(Member(f, "btnDown").Enabled)
                    End Using
                End Sub)
    End Sub

    ' The architectural viewer's filter, saved with the "Architectural review" process and its
    ' Committee review stage: opened again, it lists the process's stages and ticks only that one.
    <Fact>
    Public Sub TheViewerFilter_ListsTheProcessStages_AndTicksOnlyTheSavedOne()
        Dim stages = mDB.Read("SELECT s.ProcessID, s.ID, s.StageCode FROM ArchitecturalStages s JOIN NotificationProcesses p ON p.ProcessID = s.ProcessID WHERE p.ProcessName = ?", "Architectural review")
        Dim review As DataRow = stages.Rows.Cast(Of DataRow)().Single(Function(r) CStr(r("StageCode")) = "REV")
        Dim vs As New Common_Objects.ViewerSettings(Common_Objects.ViewerSettings.ViewerTypes.Architectural, False)
        vs.ArchProcessID = CInt(review("ProcessID"))
        vs.ArchStages = New List(Of Integer) From {CInt(review("ID"))}
        Sta.Run(Sub()
                    Using closer As Timer = CloseDialogsAsTheyCome(), f As New Caliber.frmArchFilter(vs)
                        f.Show()
                        Dim list As ControlsLib.TGCheckedListBox = Member(f, "clbStages")
                        Assert.Equal({"APR - Approved", "REV - Committee review"}, list.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray())
                        Assert.Equal({CInt(review("ID"))}, f.Stages.ToArray())
                    End Using
                End Sub)
    End Sub
End Class
