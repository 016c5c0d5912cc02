Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The group dashboard's indicator buttons (ToggleStates): each click moves to the
' next colour, whose number is also the button's glyph in the form's image list.
Public Class IndicatorButtonTests

    ' Common Areas: from All the button goes to no colour, then orange, purple, yellow, red and back
    ' to All (the names the form tests had numbers past its six images).
    <Fact>
    Public Sub CommonAreasIndicator_GoesRoundItsSixColours()
        Using f As New Caliber.frmCommonAreas()
            Dim button = DirectCast(GetType(Caliber.frmCommonAreas).GetField("_tsbIndicator", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), ToolStripButton)
            Dim seen As New List(Of AlmeVo.Enums.ToggleStates)
            For i As Integer = 1 To 6
                button.PerformClick()
                seen.Add(f.ToggleState)
            Next
            Assert.Equal({AlmeVo.Enums.ToggleStates.None, AlmeVo.Enums.ToggleStates.Monitored, AlmeVo.Enums.ToggleStates.ServiceRequest,
                          AlmeVo.Enums.ToggleStates.Open, AlmeVo.Enums.ToggleStates.PastDue, AlmeVo.Enums.ToggleStates.All}, seen.ToArray())
        End Using
    End Sub

End Class
