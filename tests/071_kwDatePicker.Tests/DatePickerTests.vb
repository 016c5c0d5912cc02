' The tests drive a DatePicker through its one inner DJTextBox, setting the box's text and reading
' the picker's Value, with the thread culture set to en-US first. Typed is shared by the parsing,
' clearing and event tests. The calendar test hosts the picker on a form at the screen origin and
' clicks the picker's PictureBox through reflection. It then finds the calendar among the
' application's open forms.
Imports System.Globalization
Imports System.Threading
Imports kwDatePicker

' The date picker reads typed text as a date, expanding digit-only shorthand month first, and reports
' a change of date once.
Public Class DatePickerTests

    Private Shared Function Typed(dp As DatePicker, text As String) As Date
        ' Single throws unless the picker holds exactly one DJTextBox.
        dp.Controls.OfType(Of ControlsLib.DJTextBox)().Single().Text = text
        Return dp.Value
    End Function

    <Theory>
    <InlineData("7424", "2024-07-04")>
    <InlineData("70424", "2024-07-04")>
    <InlineData("123124", "2024-12-31")>
    <InlineData("7042024", "2024-07-04")>
    <InlineData("12312024", "2024-12-31")>
    <InlineData("3/5/2023", "2023-03-05")>
    Public Sub TypedText_IsReadAsDate(text As String, expected As String)
        ' Under en-US, "3/5/2023" reads as March 5. The culture stays set on the thread after the
        ' test.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        ' The expected ISO string is parsed with the invariant culture, so it means the same date
        ' under any thread culture.
        Assert.Equal(Date.Parse(expected, CultureInfo.InvariantCulture), Typed(New DatePicker(), text))
    End Sub

    <Fact>
    Public Sub TextThatIsNoDate_ClearsTheField()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim dp As New DatePicker()
        Assert.Equal(Nothing, Typed(dp, "13/45"))
        Assert.Equal("", dp.DateText)
    End Sub

    <Fact>
    Public Sub ValueChanged_IsRaisedOncePerNewDate()
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim dp As New DatePicker()
        Dim raised As Integer = 0
        AddHandler dp.ValueChanged, Sub() raised += 1
        Typed(dp, "70424")
        ' Reading Value a second time must not raise ValueChanged again, so the count stays 1.
        Dim again = dp.Value
        Assert.Equal(1, raised)
    End Sub

    ' The calendar button of a picker with room to its right on the screen opens the calendar just
    ' below the picker, at its left edge.
    <Fact>
    Public Sub TheCalendar_OpensBelowThePicker_AtItsLeftEdge()
        ' The 1000-pixel-wide form at the origin leaves room right of a picker placed at x = 700.
        Using host As New Form With {.StartPosition = FormStartPosition.Manual, .Location = Drawing.Point.Empty, .Width = 1000, .Height = 200}
            Dim dp As New DatePicker With {.Location = New Drawing.Point(700, 10)}
            host.Controls.Add(dp)
            host.Show()
            Application.DoEvents()
            Dim button As PictureBox = dp.Controls.OfType(Of PictureBox)().Single()
            ' OnClick is protected on Control, and PictureBox has no PerformClick, so the click is
            ' invoked by reflection.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, {EventArgs.Empty})
            Dim calendar As frmCalendar = Application.OpenForms.OfType(Of frmCalendar)().Single()
            ' The expected spot is the picker's bottom-left corner, (0, Height), in screen
            ' coordinates.
            Assert.Equal(dp.PointToScreen(New Drawing.Point(0, dp.Height)), calendar.Location)
            ' Closing it keeps later lookups of frmCalendar in OpenForms down to a single form.
            calendar.Close()
        End Using
    End Sub
End Class
