Imports System.Globalization
Imports System.Threading
Imports kwDatePicker

' The date picker reads typed text as a date, expanding digit-only shorthand month first, and reports
' a change of date once.
Public Class DatePickerTests

    Private Shared Function Typed(dp As DatePicker, text As String) As Date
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
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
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
        Dim again = dp.Value
        Assert.Equal(1, raised)
    End Sub
End Class
