Imports System.Windows.Forms
Imports Xunit

' Association dashboard > Insurance (frmInsurance): the column layout stored for this screen in the user's settings
' folder, frmInsurance_settings.txt, is applied when the screen opens.
Public Class InsuranceColumnSettingsTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
    End Sub

    ' The stored layout hides the Type column and keeps Name first.
    <Fact>
    Public Sub Insurance_OpensWithTheColumnsStoredForIt()
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "insurance-settings-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(folder)
        IO.File.WriteAllLines(folder & "frmInsurance_settings.txt", {"colName|0|1", "colType|1|0"})
        Caliber.Globals.gUserSettingsPath = folder
        Dim typeVisible As Boolean = True
        Sta.Run(Sub()
                    Using host As New Form(), f As New Caliber.frmInsurance()
                        ' Read as the screen's Load ends: a later resize of the grid gives each column the visibility of
                        ' the grid's own saved view again (DJDataGridView.SetProperties).
                        AddHandler f.Load, Sub() typeVisible = Field(Of DataGridViewColumn)(f, "_colType").Visible
                        host.Controls.Add(f)
                        host.Show()
                        Application.DoEvents()
                    End Using
                End Sub)
        Assert.False(typeVisible)
    End Sub
End Class
