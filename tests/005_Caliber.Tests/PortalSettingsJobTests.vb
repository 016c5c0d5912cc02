Imports System.Windows.Forms
Imports Xunit

' The Caliber Portal's master settings (frmCaliberWebMaster, the main window's portal settings): its
' online payment options and its invoice options (frmCaliberWebInvoiceSettings), on the sample book
' as the manager signed in.
Public Class PortalSettingsJobTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' With "All Invoices" chosen, the day counts of the filters and the check image option are
    ' saved as entered.
    <Fact>
    Public Sub WebInvoiceSettings_AllInvoices_KeepTheEnteredDayCountsAndCheckImage()
        Dim settings As New Common_Objects.CaliberWebInvoiceSettings() With {.ViewAllInvoices = True}
        Sta.Run(Sub()
                    Using closer As Timer = Answer(Sub(d) d.Close()), f As New Caliber.frmCaliberWebInvoiceSettings(settings, False)
                        f.Show()
                        Member(f, "nudCurrent").Value = 60
                        Member(f, "nudPaid").Value = 90
                        Member(f, "chkCheck").Checked = True
                        Click(f, "btnSave")
                    End Using
                End Sub)
        Assert.True(settings.ViewAllInvoices)
        Assert.Equal({60, 90, 30}, {settings.CurrentPastDays, settings.PaidPastDays, settings.RejectedPastDays})
        Assert.True(settings.ProvideCheckImage1)
    End Sub

    ' The online payment options show each provider's "Use 10-digit account numbers" box, usable
    ' only while the provider is allowed; the sample book's providers have no fields of their own.
    <Fact>
    Public Sub PaymentOptions_ProvidersWithoutFields_ShowTheirTenDigitBox()
        Sta.Run(Sub()
                    Using closer As Timer = Answer(Sub(d) d.Close()), f As New Caliber.frmCaliberWebMaster()
                        f.Show()
                        Dim providers = CType(Member(f, "pnlProviders"), Control).Controls.Cast(Of Control)().Where(Function(c) c.Name.StartsWith("chkProvider_")).ToList()
                        Assert.Equal(2, providers.Count)
                        For Each provider In providers
                            Dim box = f.Controls.Find("chk10Digit_" & provider.Name.Substring("chkProvider_".Length), True).Single()
                            Assert.True(box.Parent.ClientRectangle.Contains(box.Bounds), provider.Text)
                            Assert.Equal(CBool(Member(provider, "Checked")), box.Parent.Enabled)
                        Next
                    End Using
                End Sub)
    End Sub

    ' The contacts' sort choices follow the contacts' own Name box: first and last name are offered
    ' while it is checked, whatever the client contacts' Name box shows.
    <Fact>
    Public Sub ContactSortChoices_FollowTheContactsNameBox()
        Dim offered As String() = Nothing
        Sta.Run(Sub()
                    Using closer As Timer = Answer(Sub(d) d.Close()), f As New Caliber.frmCaliberWebMaster()
                        f.Show()
                        Member(f, "chkDLCCName").Checked = False
                        Member(f, "chkDLCName").Checked = True
                        Invoke(f, "LoadOrderOptions", Member(f, "cboCOrderBy1"), "")
                        offered = CType(Member(f, "cboCOrderBy1").Properties.Items, IEnumerable).Cast(Of Object)().Select(Function(o) CStr(o)).ToArray()
                    End Using
                End Sub)
        Assert.Contains("lastname", offered)
    End Sub

End Class
