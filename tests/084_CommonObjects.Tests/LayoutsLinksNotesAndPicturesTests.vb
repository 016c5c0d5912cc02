' Checks five unrelated objects against the shared fixture database: deposit slip layouts saved
' and deleted, then reread through the listing procedure; a management company started with its
' settings table emptied; a note built from an in-memory row; a picture version written to the
' local cache and checked; and a contact link deleted while e-mail rows are counted. The
' constructor runs before each test and resets the globals that the objects read.
Imports AlmeVo.Enums
Imports Common_Objects
Imports Xunit

' Deposit slip layouts (frmDepositSlipLayouts), the management company's first start, a note read from a row,
' the local picture cache (PicRecs.ini) and an account's contact links, on the sample book as employee 1.
Public Class LayoutsLinksNotesAndPicturesTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase
    Private ReadOnly mData As CaliberData.Data

    Public Sub New(db As LocalDatabase)
        mDB = db
        mData = db.Data
        Globals.DT = mData
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, UserTypes.Employee, "manager", "")
        SharedObjects.Globals.CCSettings = New SharedObjects.ClientClosingSettings
    End Sub

    Private Function SlipLayouts() As List(Of DepositSlipSetting)
        ' Reruns the listing procedure on each call and wraps every row, so a test sees the
        ' layouts as they are stored at that moment.
        Return mDB.Read("EXEC LoadDepositSlipSettings").Rows.Cast(Of DataRow).Select(Function(r) New DepositSlipSetting(r, mData)).ToList()
    End Function

    <Fact>
    Public Sub DepositSlipLayout_SavedWithTheAmountInTheMICRLine_IsReadBackSo()
        Dim er As String = ""
        Dim s As New DepositSlipSetting(mData) With {.Name = "Operating slips", .MICRAmount = True}
        Assert.True(s.Save(mData, er), er)
        ' Single fails unless the saved ID appears exactly once in the list.
        Assert.True(SlipLayouts().Single(Function(l) l.DepositSlipSettingID = s.DepositSlipSettingID).MICRAmount)
    End Sub

    <Fact>
    Public Sub DepositSlipLayout_Deleted_IsNoLongerListed()
        Dim er As String = ""
        Dim s As New DepositSlipSetting(mData) With {.Name = "Old reserve slips"}
        Assert.True(s.Save(mData, er), er)
        Assert.True(s.Delete(mData, er), er)
        Assert.DoesNotContain(s.DepositSlipSettingID, SlipLayouts().Select(Function(l) l.DepositSlipSettingID))
    End Sub

    <Fact>
    Public Sub ManagementCompany_StartedWithNoSettingsRow_SavesOne()
        Dim er As String = "", rows As Integer = -1
        ' Emptying the table means the constructor finds no row; a count of exactly one shows that
        ' it inserted one row, not none or two.
        Assert.True(mData.ExecuteSQL("DELETE FROM MgmtCoSettings", er), er)
        Dim settings As New MgmtCo(SharedObjects.Globals.gUsr, mData)
        Assert.True(mData.SelectScalarInteger("SELECT count(*) FROM MgmtCoSettings", rows, er), er)
        Assert.Equal(1, rows)
    End Sub

    <Fact>
    Public Sub Note_ReadFromARowWithCategoryAndDateCreated_KeepsBoth()
        Dim t As New DataTable
        t.Columns.Add("NoteID", GetType(Integer))
        t.Columns.Add("Category", GetType(String))
        t.Columns.Add("DateCreated", GetType(Date))
        ' The table holds only the three columns the test cares about, and Rows.Add returns the
        ' new row that the note is read from.
        Dim n As New NoteXXX(t.Rows.Add(7, "Landscaping", #3/4/2024 9:30:00 AM#))
        ' The fixed pattern and the invariant culture drop the time of day and keep the check the
        ' same under any machine culture.
        Assert.Equal({"Landscaping", "3/4/2024"}, {n.Category, n.CreateDate.ToString("M/d/yyyy", Globalization.CultureInfo.InvariantCulture)})
    End Sub

    <Fact>
    Public Sub Picture_VersionWrittenToTheCacheAtSave_IsCurrent()
        IO.Directory.CreateDirectory(IO.Path.Combine(StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath, "PicRecs"))
        Dim p As New PicRec()
        ' A fresh GUID in the name keeps the entry from matching one left by an earlier run.
        Dim name As String = "PicRec_1_0_" & Guid.NewGuid.ToString("N") & ".jpg"
        Dim version As Date = New Date(2024, 6, 2, 10, 11, 12).AddMilliseconds(345)
        p.UpdatePicRecVersion(name, version)
        Assert.True(p.PicRecVersionIsCurrent(name, version))
    End Sub

    <Fact>
    Public Sub AccountContactLink_Deleted_LeavesTheAccountsListAndKeepsTheEmails()
        Dim er As String = "", emails As Integer = 0, emailsAfter As Integer = 0
        Dim cp As New CaliberData.ConnectionParameters(mData.ConnectionString, mData.URL, mData.ConnectionType, SharedObjects.Globals.gUsr)
        Dim row As DataRow = mDB.Read("EXEC LoadUnitAccountContacts ?", 1).Rows(0)
        Dim link As New UnitAccountContact(row) With {.Contact = New CommonClasses.Contact(cp, row)}
        ' Counting live e-mails before and after the delete shows that removing the link leaves
        ' that count unchanged.
        Assert.True(mData.SelectScalarInteger("SELECT count(*) FROM Emails WHERE NOT IsDeleted", emails, er), er)

        Assert.True(link.Delete(er), er)

        Assert.DoesNotContain(link.UnitAccountContactID, mDB.Read("EXEC LoadUnitAccountContacts ?", 1).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("UnitAccountContactID"))))
        Assert.True(mData.SelectScalarInteger("SELECT count(*) FROM Emails WHERE NOT IsDeleted", emailsAfter, er), er)
        Assert.Equal(emails, emailsAfter)
    End Sub
End Class
