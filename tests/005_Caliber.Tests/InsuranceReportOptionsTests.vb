Imports System.Windows.Forms
Imports Xunit

' Reports > Insurance Report (frmInsuranceReportOptions): the options chosen are kept in the user's
' settings folder (insrepsettings.bin) for the next run, and Clear Settings puts back the defaults.
Public Class InsuranceReportOptionsTests
    Implements IClassFixture(Of LocalDatabase)

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
    End Sub

    ' Policies expiring in 10 days are saved by Next. A later Next with "selected vendor" and no vendor
    ' chosen is refused (the dialog stays open) and leaves them stored; Clear Settings then brings back
    ' all insurance of all clients and vendors, also when the dialog opens again.
    <Fact>
    Public Sub InsuranceReport_KeepsItsSavedOptions_UntilClearSettings()
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "insurance-report-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(folder)
        Caliber.Globals.gUserSettingsPath = folder
        Dim refused As DialogResult, keptOnly As Boolean, keptDays As Decimal, cleared As Boolean, clearedOnReopen As Boolean
        Sta.Run(Sub()
                    Using closer As New Timer With {.Interval = 200, .Enabled = True}
                        AddHandler closer.Tick, Sub()
                                                    For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                                        d.Close()
                                                    Next
                                                End Sub
                        Using f As New Caliber.frmInsuranceReportOptions()
                            f.Show()
                            Field(Of RadioButton)(f, "rOnly").Checked = True
                            Field(Of DevExpress.XtraEditors.SpinEdit)(f, "nudOnly").Value = 10
                            Click(f, "btnNext")
                        End Using
                        Using f As New Caliber.frmInsuranceReportOptions()
                            f.Show()
                            Field(Of RadioButton)(f, "rVendor").Checked = True
                            Field(Of RadioButton)(f, "rVSelected").Checked = True
                            Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "cboVendors").SelectedIndex = -1
                            Click(f, "btnNext")
                            refused = f.DialogResult
                        End Using
                        Using f As New Caliber.frmInsuranceReportOptions()
                            f.Show()
                            keptOnly = Field(Of RadioButton)(f, "rOnly").Checked
                            keptDays = Field(Of DevExpress.XtraEditors.SpinEdit)(f, "nudOnly").Value
                            Click(f, "btnClearSettings")
                            cleared = Field(Of RadioButton)(f, "rAll").Checked AndAlso Field(Of RadioButton)(f, "rBoth").Checked
                        End Using
                        Using f As New Caliber.frmInsuranceReportOptions()
                            f.Show()
                            clearedOnReopen = Field(Of RadioButton)(f, "rAll").Checked AndAlso Field(Of RadioButton)(f, "rBoth").Checked
                        End Using
                    End Using
                End Sub)
        Assert.NotEqual(DialogResult.OK, refused)
        Assert.True(keptOnly)
        Assert.Equal(10D, keptDays)
        Assert.True(cleared)
        Assert.True(clearedOnReopen)
    End Sub
End Class
