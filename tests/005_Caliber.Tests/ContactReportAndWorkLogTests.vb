Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The client contact report, the work log, alert history, the change owner wizard and architectural steps, each through the program's own form on the
' sample book, from the point behind the edition check.
Public Class ContactReportAndWorkLogTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        Reports.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Caliber.Globals.gUserSettingsPath = dir & IO.Path.DirectorySeparatorChar
    End Sub

    ' The report the program's report viewer shows last.
    Private Shared Function ShownReport() As String
        Dim srv = ReportGenUtility.Functions.SRV
        Dim html = CType(Member(srv, "mRB"), CommonClasses.ReportBase).mHTML
        srv.Close()
        ReportGenUtility.Functions.KillSRV()
        Return html
    End Function

    ' Client contact report (Contacts toolbox, Print, every group checked, Select): each group lists
    ' its member with the term's end date as month/day/year.
    <Fact>
    Public Sub ClientContactReport_ShowsTheTermsEndDates()
        Sta.Run(Sub()
                    Using f As New frmDXClientContacts(), answer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler answer.Tick, Sub()
                                                    Dim o = Application.OpenForms.OfType(Of frmClientContactsReportOptions)().FirstOrDefault()
                                                    If o Is Nothing OrElse Not o.Visible Then Return
                                                    answer.Stop()
                                                    Dim groups = CType(Member(o, "clstGroups"), ControlsLib.TGCheckedListBox)
                                                    For i = 0 To groups.Items.Count - 1 ' as a click on its box: shown and kept checked
                                                        groups.SetItemChecked(i, True)
                                                        groups.Items.SetItemChecked(i, True)
                                                    Next
                                                    Click(o, "btnSelect")
                                                End Sub
                        f.LoadForm(1, "Willow Creek HOA")
                        Click(f, "tsbPrint")
                        Dim html = ShownReport()
                        Assert.Matches("Architectural Committee[\s\S]*Linda Park[\s\S]*6/30/2027[\s\S]*Board of Directors[\s\S]*Linda Park[\s\S]*1/31/2027", html)
                    End Using
                End Sub)
    End Sub

    ' Work Log (frmWorkLogOptions): the maintenance company's employees are offered, and the report
    ' names the one each work order is assigned to.
    <Fact>
    Public Sub WorkLog_ListsTheMaintenanceCompanysEmployees()
        Sta.Run(Sub()
                    Using f As New frmWorkLogOptions()
                        f.Show()
                        Dim employees = CType(Member(f, "clstEmployees"), ControlsLib.TGCheckedListBox)
                        Assert.Equal({"Omar Haddad", "Rosa Diaz"}, employees.Items.Cast(Of Object).Select(Function(i) i.ToString()).ToArray())
                        Click(f, "btnNext")
                        Assert.Matches("WO-1001[\s\S]*Omar Haddad[\s\S]*WO-1002[\s\S]*Rosa Diaz", ShownReport())
                    End Using
                End Sub)
    End Sub

    ' A timer on the UI thread (it ticks in a dialog's loop too) that closes each dialog it finds open.
    Private Shared Function CloseDialogsAsTheyCome() As Timer
        Dim closer As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
        Return closer
    End Function

    ' Alert History (frmAltHistory): the manager's alerts of the past three months are listed, each
    ' with its kind, in the alerts and in the user's links to them.
    <Fact>
    Public Sub AlertHistory_ListsTheAlertsWithTheirKinds()
        Dim er As String = "", home As String = IO.Path.Combine(IO.Path.GetTempPath(), "alert-tests-" & Guid.NewGuid().ToString("N"))
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        IO.Directory.CreateDirectory(home)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", home)
        Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = Caliber.Globals.DT.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
        Sta.Run(Sub()
                    Using closer = CloseDialogsAsTheyCome(), f As New Alerts.frmAltHistory()
                        f.Show()
                        Dim ds = CType(Member(f, "mDS"), DataSet)
                        For Each table In {"History", "History1"}
                            Assert.Equal({"ACH File Generated", "Global Message"}, ds.Tables(table).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("Type"))).OrderBy(Function(t) t).ToArray())
                        Next
                    End Using
                End Sub)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
        IO.Directory.Delete(home, True)
    End Sub

    ' Change of owner wizard, maintenance step (frmChangeOwnerWizard.LoadMaintenance) on the first
    ' home: its open work order is listed past due with its item.
    <Fact>
    Public Sub ChangeOwnerWizard_ListsTheHomesOpenWorkOrders()
        Sta.Run(Sub()
                    Using f As New frmChangeOwnerWizard(New Common_Objects.UnitAccount() With {.UnitID = 1}, New Common_Objects.Unit(1))
                        Invoke(f, "LoadMaintenance")
                        Dim rows = CType(Member(f, "dgOldMaintenance"), DataGridView).Rows.Cast(Of DataGridViewRow)()
                        Assert.Equal({"WO-1001|Lawn not mowed|Past Due"}, rows.Select(Function(r) r.Cells(1).Value & "|" & r.Cells(2).Value & "|" & r.Cells(3).Value).ToArray())
                        ' Shown and closed as the user closes it: the wizard leaves the shared ViolationSaved event (FormClosed).
                        f.Show()
                        f.Close()
                    End Using
                End Sub)
    End Sub

    ' A step of the committee stage, for all associations, removed from one request (ArcStep.SaveOverride,
    ' as frmArcActions flags it deleted and the request's processing saves it): that request's stage no
    ' longer lists it, the other request's stage still does.
    <Fact>
    Public Sub ArcStepRemovedFromARequest_IsLeftOutOfThatRequestAlone()
        Dim er As String = ""
        Dim stepsOf = Function(request As Integer) New ArcClasses.ArchitecturalStage(1, request, 0) With {.StageID = 1}.Steps
        Dim stp = stepsOf(2).Single(Function(x) x.StepText = "Site visit")
        stp.IsDeleted = True
        stp.ArcItemOverride = True
        stp.ArcItemID = 2
        Assert.True(stp.SaveOverride(er), er)
        Assert.Equal({"Application received"}, stepsOf(2).Select(Function(x) x.StepText).ToArray())
        Assert.Equal({"Application received", "Site visit"}, stepsOf(1).Select(Function(x) x.StepText).ToArray())
    End Sub
End Class
