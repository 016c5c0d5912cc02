Imports System.Reflection
Imports Xunit

' Issue 31's jobs tried again after the branches were merged: what the program shows, through its
' own forms on the sample book, from the point behind the edition check.
Public Class Issue31RecheckTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Dashboard charts (ucCharts.LoadCharts): the association's violations chart shows a slice for
    ' each status of its series' rows under the pointer (the hit test its hover handler uses).
    <Fact>
    Public Sub DashboardViolationsChart_ShowsASliceForEachStatus()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Caliber.Globals.gUserSettingsPath = dir & IO.Path.DirectorySeparatorChar
        Caliber.Globals.gCore = New DataCore.Core(Caliber.Globals.DT)
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1})
        ChartsSettings.ActiveDashboard = GetType(ucClient).Name
        Sta.Run(Sub()
                    Using charts As New ucCharts()
                        charts.LoadCharts()
                        Dim chart = CType(charts.GetType().GetProperty("chartViolations", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(charts), DevExpress.XtraCharts.ChartControl)
                        Dim shown As New HashSet(Of String)
                        For x = 0 To chart.Width - 1 Step 5
                            For y = 0 To chart.Height - 1 Step 5
                                Dim hit = chart.CalcHitInfo(New Drawing.Point(x, y))
                                If hit.SeriesPoint IsNot Nothing Then shown.Add(hit.SeriesPoint.Argument)
                            Next
                        Next
                        Assert.Equal({"Monitored", "Past Due"}, shown.OrderBy(Function(s) s).ToArray())
                    End Using
                End Sub)
    End Sub

    ' New work order (frmProblem): the vendor picked, whose insurance the company does not track, is
    ' not shown as lapsed (the form asks the data host for the vendor's insurance status).
    <Fact>
    Public Sub NewWorkOrder_TheVendorPickedIsNotShownAsLapsed()
        Sta.Run(Sub()
                    Using f As New frmProblem()
                        Assert.False(CBool(f.GetType().GetMethod("IsInsuranceExpired", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {1})))
                    End Using
                End Sub)
    End Sub

End Class
