' Checks that Alert Settings outlive the form: values saved through Save in a fresh temporary
' settings folder appear in a second form opened on the same folder.
Imports Xunit

Public Class AlertSettingsFileTests
    ' Alert Settings saved and opened again shows the saved interval and count, read back from the
    ' user's settings file.
    <Fact>
    Public Sub SavedSettings_AreShownWhenOpenedAgain()
        ' A unique folder keeps runs apart. The trailing separator lets a file name be appended
        ' directly.
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "alert-settings-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        AlmeVo.Globals.gUserSettingsPath = dir
        Using f As New Alerts.frmAlertSettings
            f.Show()
            f.Controls.Find("txtAlertIntervals", True)(0).Text = "45"
            f.Controls.Find("txtMaxDisplayed", True)(0).Text = "5"
            CType(f.Controls.Find("btnSave", True)(0), DevExpress.XtraEditors.SimpleButton).PerformClick()
        End Using
        Using f As New Alerts.frmAlertSettings
            ' Show raises Load, so the boxes read next hold what this form loaded from the folder.
            f.Show()
            Assert.Equal({"45", "5"}, {f.Controls.Find("txtAlertIntervals", True)(0).Text, f.Controls.Find("txtMaxDisplayed", True)(0).Text})
        End Using
        IO.Directory.Delete(dir, True)
    End Sub
End Class
