Imports AlmeVo.Enums
Imports ThirdPartyPrinting
Imports Xunit

Public Class PrintJobFiltersFileTests
    ' The print jobs filters saved with chosen clients and statuses and a since date are the
    ' filters the print jobs form reads again from the user's settings file.
    <Fact>
    Public Sub SavedFilters_AreReadBackFromTheSettingsFile()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "print-jobs-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        AlmeVo.Globals.gUserSettingsPath = dir
        Dim saved As New PrintJobFormSettings()
        saved.AllClients = False : saved.SelectedClientIDs.Add(3)
        saved.AllStatuses = False : saved.SelectedStatuses.Add("Mailed")
        saved.DateRangeType = DateRangeTypes.Since : saved.SinceDate = #3/1/2026#
        saved.DisplayColumns.RemoveAll(Function(c) c <> "Client" AndAlso c <> "Status")
        saved.Save()
        Dim read As New PrintJobFormSettings()
        Assert.Equal({3}, read.SelectedClientIDs)
        Assert.Equal({"Mailed"}, read.SelectedStatuses)
        Assert.Equal(DateRangeTypes.Since, read.DateRangeType)
        Assert.Equal(#3/1/2026#, read.SinceDate)
        Assert.Equal({"Client", "Status"}, read.DisplayColumns)
        IO.Directory.Delete(dir, True)
    End Sub
End Class
