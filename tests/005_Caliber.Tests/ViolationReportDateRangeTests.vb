Imports System.Windows.Forms
Imports Xunit

' The date range of the violation report's options (Reports > Violation Report), on the sample book.
Public Class ViolationReportDateRangeTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
    End Sub

    ' The range of the option chosen in the dialog the report opens for the sample association.
    Private Shared Function Range(options As String, Optional culture As String = "en-US") As Tuple(Of Date, Date)
        Dim r As Tuple(Of Date, Date) = Nothing
        Sta.Run(Sub()
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
                    Using f As New Common_Objects.frmViolationReportOptions(1, 0)
                        f.Show()
                        CType(Member(f, options), RadioButton).Checked = True
                        r = Tuple.Create(f.StartDate, f.EndDate)
                    End Using
                End Sub)
        Return r
    End Function

    ' This Week runs from Sunday through Saturday night and holds today, whatever day today is.
    <Fact>
    Public Sub ThisWeek_RunsSundayToSaturday_AndHoldsToday()
        Dim r = Range("rdThisWeek")
        Assert.Equal(DayOfWeek.Sunday, r.Item1.DayOfWeek)
        Assert.Equal(r.Item1.AddDays(7).AddSeconds(-1), r.Item2)
        Assert.InRange(Date.Today, r.Item1, r.Item2)
    End Sub

    ' Under a day-first regional setting This Year is still January 1 to December 31.
    <Fact>
    Public Sub ThisYear_UnderADayFirstSetting_IsTheCalendarYear()
        Dim r = Range("rdThisYear", "en-GB")
        Assert.Equal(New Date(Date.Today.Year, 1, 1), r.Item1)
        Assert.Equal(New Date(Date.Today.Year, 12, 31, 23, 59, 59), r.Item2)
    End Sub
End Class
