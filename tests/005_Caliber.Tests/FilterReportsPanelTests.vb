Imports System.Windows.Forms
Imports Xunit

' The plat map's report panel (frmFilterReports): each kind of report is saved and opened as a file
' type of its own.
Public Class FilterReportsPanelTests

    <Fact>
    Public Sub ArchitecturalAndDelinquencyReports_AreFilesOfTheirOwnType()
        Dim filters As New List(Of String)
        Sta.Run(Sub()
                    For Each mode In {AlmeVo.Enums.PlatMapModes.Delinquency, AlmeVo.Enums.PlatMapModes.Architecture}
                        Using c As New Caliber.frmFilterReports()
                            c.InitUserControl(mode)
                            filters.Add(Field(Of SaveFileDialog)(c, "sfd").Filter & " " & Field(Of OpenFileDialog)(c, "ofd").Filter)
                        End Using
                    Next
                End Sub)
        Assert.NotEqual(filters(0), filters(1))
    End Sub

End Class
