Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The employee usage report's options (frmEmployeeUsageReport, Users > Usage Report): what the
' dialog hands the report once Run is pressed, on the sample book.
Public Class EmployeeUsageReportOptionsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Current status ticked with All dates, then a single day three days back chosen: the box is
    ' greyed out for that day, and the report is not asked for the current status.
    <Fact>
    Public Sub CurrentStatus_IsNotAskedForAPastSingleDay()
        Dim shown As Boolean = True
        Sta.Run(Sub()
                    Using f As New Caliber.frmEmployeeUsageReport()
                        f.Show()
                        Member(f, "chkShowCurrentStatus").Checked = True
                        Member(f, "rDate").Checked = True
                        Member(f, "dpDate").Value = Today.AddDays(-3)
                        Click(f, "btnRun")
                        Assert.Equal(DialogResult.OK, f.DialogResult)
                        shown = f.ShowCurrentStatus
                    End Using
                End Sub)
        Assert.False(shown)
    End Sub

    ' The same box ticked for today alone is handed on.
    <Fact>
    Public Sub CurrentStatus_IsAskedForToday()
        Dim shown As Boolean = False
        Sta.Run(Sub()
                    Using f As New Caliber.frmEmployeeUsageReport()
                        f.Show()
                        Member(f, "chkShowCurrentStatus").Checked = True
                        Member(f, "rDate").Checked = True
                        Member(f, "dpDate").Value = Today
                        Click(f, "btnRun")
                        shown = f.ShowCurrentStatus
                    End Using
                End Sub)
        Assert.True(shown)
    End Sub
End Class
