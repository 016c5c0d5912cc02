' Drives the scheduler's coupon queue settings form twice on one ScheduleItem, picking a different
' output type on each pass and saving, then checks the database for a single live output-type
' parameter that holds the last choice. The constructor points the shared globals at the fixture's
' database and a sample employee before the form reads them.
Imports System.Reflection
Imports System.Windows.Forms
Imports Common_Objects
Imports Xunit

' The coupon queue output task (FrmCouponQueueSchedulerSettings, as the scheduler opens it) saved on the
' local database (db/setup.sh sample).
Public Class CouponQueueScheduleTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' A task saved, opened again with another output type and saved keeps one output type row, the new type.
    <Fact>
    Public Sub OutputType_ChangedOnASavedTask_IsStoredOnce()
        Dim si As New ScheduleItem, chosen As Integer
        For Each outputIndex In {0, 1}
            ' The timer's handler closes every open modal form, so a dialog raised while the form
            ' shows or saves cannot leave the test waiting.
            Using closer As New Timer With {.Interval = 200, .Enabled = True}, f As New FrmCouponQueueSchedulerSettings(si)
                AddHandler closer.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Modal).ToArray(), Sub(d) d.Close())
                f.Show()
                ' Reads a non-public control property by name through reflection; the result is
                ' Object, so the member calls below are late-bound.
                Dim c = Function(n As String) f.GetType().GetProperty(n, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
                c("cmbIntervalType").SelectedIndex = 0
                c("cmbOutputType").SelectedIndex = outputIndex
                chosen = CType(c("cmbOutputType").SelectedItem, SharedObjects.ComboObj).ID
                c("txtHostName").Text = "sftp.example.com"
                c("txtUsername").Text = "coupons"
                c("txtPassword").Text = "s3cret"
                c("txtNamingConvention").Text = "coupons.txt"
                c("btnSave").PerformClick()
                Assert.Equal(DialogResult.OK, f.DialogResult)
            End Using
        Next
        Dim rows = mDB.Read("SELECT ParamValue FROM ScheduleItemParams WHERE ParentID = ? AND ParamType = ? AND NOT IsDeleted", si.ItemID, CInt(AlmeVo.Enums.SchedulerParamTypes.ExportLetterFileValue))
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal(chosen.ToString(), CStr(rows.Rows(0)(0)))
    End Sub
End Class
