' The constructor runs before each test, because xUnit builds a new instance per test. It points
' Globals.DT at the shared fixture's data and installs the sample employee and fresh
' client-closing settings as globals. The MgmtCo tests save through one instance and check through
' newly built instances on the same data, with StoredLogo reading the logo column straight from
' the table. The viewer tests point the global user settings path at a new temporary folder and
' save one ViewerSettings. They read it back through another of the same viewer type, then in
' Finally restore the old path and delete the folder.
Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

' Settings a user saves come back as saved: the management company's settings (MgmtCo) on the local
' database that db/setup.sh fills with the sample book, as the logged-in sample employee (1), and a
' viewer's own settings file (ViewerSettings) in the user's settings folder.
Public Class SavedSettingsReadBackTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mUsr As SharedObjects.Usr

    ''' <summary>
    ''' Every test starts with the same user and a new ClientClosingSettings, so no test reuses
    ''' another test's closing-settings object.
    ''' </summary>
    Public Sub New(db As LocalDatabase)
        mDB = db
        Globals.DT = db.Data
        mUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
        SharedObjects.Globals.gUsr = mUsr
        SharedObjects.Globals.CCSettings = New SharedObjects.ClientClosingSettings
    End Sub

    ''' <summary>
    ''' Returns the first column of the first matching row; Rows(0) needs a MgmtCoSettings row to
    ''' exist for the ID.
    ''' </summary>
    Private Function StoredLogo(mgmtCoID As Integer) As Object
        Return mDB.Read("SELECT LogoBLOB FROM MgmtCoSettings WHERE MgmtCoID = ?", mgmtCoID).Rows(0)(0)
    End Function

    <Fact>
    Public Sub MaintenanceCompanySave_OfTheSalesTaxCode_KeepsTheCompanyLogo()
        Dim er As String = ""
        ' The management company settings screen stores a logo.
        Dim withLogo As New MgmtCo(mUsr, mDB.Data)
        ' Save is called inside the Using, while the bitmap assigned to Logo is not yet disposed.
        Using bmp As New Drawing.Bitmap(8, 8)
            withLogo.Logo = bmp
            Assert.True(withLogo.Save(er), er)
        End Using
        ' A Byte() rather than DBNull shows the logo was written as a blob.
        Assert.IsType(Of Byte())(StoredLogo(withLogo.MgmtCoID))

        ' A later session changes only the sales tax code on the maintenance company screen.
        Dim later As New MgmtCo(mUsr, mDB.Data)
        later.SalesTaxCode = "MT-7"
        Assert.True(later.Save(er), er)

        Assert.IsType(Of Byte())(StoredLogo(later.MgmtCoID))
        ' A third instance reads the tax code back from the database, not from either saved
        ' object.
        Assert.Equal("MT-7", New MgmtCo(mUsr, mDB.Data).SalesTaxCode)
    End Sub

    <Fact>
    Public Sub AccountNumberDelimiterAndSuffix_SavedOnTheSettingsScreen_AreReadBack()
        Dim er As String = ""
        Dim settings As New MgmtCo(mUsr, mDB.Data)
        settings.UseDelimiter = False
        settings.UseSuffix = True
        Assert.True(settings.Save(er), er)

        Dim back As New MgmtCo(mUsr, mDB.Data)
        Assert.False(back.UseDelimiter)
        Assert.True(back.UseSuffix)
        ' With no delimiter chosen, the sample account number on the screen has none.
        Assert.Equal("", back.AccountNumberDelimiter)
    End Sub

    <Fact>
    Public Sub ViewerFilters_SavedByTheMaintenanceViewer_AreThereWhenItOpensAgain()
        Dim oldPath As String = AlmeVo.Globals.gUserSettingsPath
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "viewer-settings-" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(folder)
        AlmeVo.Globals.gUserSettingsPath = folder
        Try
            Dim vs As New ViewerSettings(ViewerSettings.ViewerTypes.Maintenance)
            vs.Invoiced = 2
            vs.AssignedTo = 7
            vs.ExcludeHomeFromAutoLoad = False
            vs.Save()

            Dim reopened As New ViewerSettings(ViewerSettings.ViewerTypes.Maintenance)
            Assert.Equal({2, 7}, {reopened.Invoiced, reopened.AssignedTo})
            Assert.False(reopened.ExcludeHomeFromAutoLoad)
        Finally
            AlmeVo.Globals.gUserSettingsPath = oldPath
            IO.Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub EntryFilter_SavedByTheArchitecturalViewer_IsThereWhenItOpensAgain()
        Dim oldPath As String = AlmeVo.Globals.gUserSettingsPath
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "viewer-settings-" & Guid.NewGuid.ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(folder)
        AlmeVo.Globals.gUserSettingsPath = folder
        Try
            Dim vs As New ViewerSettings(ViewerSettings.ViewerTypes.Architectural)
            vs.ArchShowHomeownerEntries = False
            vs.Save()

            Dim reopened As New ViewerSettings(ViewerSettings.ViewerTypes.Architectural)
            Assert.False(reopened.ArchShowHomeownerEntries)
            ' ArchShowCalUserEntries was never set, and it reads back True after the reopen.
            Assert.True(reopened.ArchShowCalUserEntries)
        Finally
            AlmeVo.Globals.gUserSettingsPath = oldPath
            IO.Directory.Delete(folder, True)
        End Try
    End Sub
End Class
