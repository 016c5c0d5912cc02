Imports Xunit

' Issue 34's jobs tried again after the branches were merged: what the program shows, through its
' own forms, from the point behind the edition check.
Public Class Issue34RecheckTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Maintenance viewer (frmDXMaintenanceViewer) shown: its bars (Reload, New Work Order ...) stand
    ' above its list of work orders, not under it.
    <Fact>
    Public Sub MaintenanceViewer_ShowsItsBarsAboveItsList()
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        Caliber.Globals.gUserSettingsPath = dir & IO.Path.DirectorySeparatorChar
        Caliber.Globals.gCore = New DataCore.Core(Caliber.Globals.DT)
        Sta.Run(Sub()
                    Using host As New Windows.Forms.Form With {.Size = New Drawing.Size(900, 400)}, f As New frmDXMaintenanceViewer() With {.Dock = Windows.Forms.DockStyle.Fill}
                        host.Controls.Add(f)
                        host.Show()
                        Assert.True(f.gcMain.Top >= f.barDockControlTop.Bottom AndAlso f.barDockControlTop.Height > 0)
                    End Using
                End Sub)
    End Sub

End Class
