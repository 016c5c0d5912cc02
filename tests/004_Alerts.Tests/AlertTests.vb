Imports System.Globalization
Imports System.Threading
Imports Xunit
Imports AET = AlmeVo.Enums.AlertEventTypes
Imports APT = AlmeVo.Enums.AlertParameterTypes

Public Class AlertRuleTests
    Private Shared Function P(name As String, value As Object, Optional display As Boolean = True) As Alerts.AlertConfigParameter
        Return New Alerts.AlertConfigParameter(name, value, APT.None, display)
    End Function

    ' The summary a configured alert shows: remittance-type alerts list Amount, Client(s), Payee(s);
    ' accounting requests (types 18 to 22) Amount, Client(s), Group(s), UnitAccount; the others every
    ' displayed parameter.
    <Theory>
    <InlineData(AET.SendRemittance, "Amount : $1,250.00 | Clients : 2 | Payee : ACME")>
    <InlineData(AET.NewEntryRequest, "Clients : 2 | Groups : 2 | UnitAccount : 10-4")>
    <InlineData(AET.GlobalMessage, "Client : 7 | UnitAccount : ")>
    Public Sub ParameterSummary_FollowsTheAlertType(type As AET, expected As String)
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim ev As New Alerts.AlertEvent With {.AlertTypeID = type, .AlertParameters = New ArrayList From {
            P(" Amount", If(type = AET.SendRemittance, 1250D, 0D), False), P("Client", 7), P("client ", 8, False), P("Payee", "ACME", False),
            P("Group", 1, False), P("GROUP", 2, False), P("UnitAccount", ""), P("unitaccount", "10-4", False)}}
        Assert.Equal(expected, ev.GetAlertParameterString())
    End Sub

    ' An alert's execute parameters are found by name whatever the case; clients and payees collect every match.
    <Fact>
    Public Sub ExecuteParameters_AreReadByName()
        Dim a As New Alerts.Alert With {.AlertParameters = New ArrayList From {
            New Alerts.AlertExecuteParameter("ClientID", 3), New Alerts.AlertExecuteParameter("clientid", 4),
            New Alerts.AlertExecuteParameter("PayeeID", 9)}}
        Assert.Equal(3, CInt(a.GetAlertParameterValue(" CLIENTID ")))
        Assert.Equal({3, 4}, a.GetAlertClients())
        Assert.Equal({9}, a.GetAlertPayees())
        Assert.Null(a.GetAlertParameterValue("Amount"))
    End Sub
End Class

Public Class AlertSettingsTests
    ' Alert Settings with popup notifications off: Save with the display time left empty keeps the
    ' stored display time and saves the alert interval.
    <Fact>
    Public Sub SaveWithPopupsOffAndNoDisplayTime_KeepsTheDisplayTime()
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "alert-settings-" & Guid.NewGuid().ToString("N")) & IO.Path.DirectorySeparatorChar
        IO.Directory.CreateDirectory(dir)
        AlmeVo.Globals.gUserSettingsPath = dir
        Using f As New Alerts.frmAlertSettings
            f.Show()
            CType(f.Controls.Find("chkEnablePopup", True)(0), DevExpress.XtraEditors.CheckEdit).Checked = False
            f.Controls.Find("txtDisplayTime", True)(0).Text = ""
            f.Controls.Find("txtAlertIntervals", True)(0).Text = "45"
            CType(f.Controls.Find("btnSave", True)(0), DevExpress.XtraEditors.SimpleButton).PerformClick()
        End Using
        Using fs As New IO.FileStream(dir & "alertsettings.bin", IO.FileMode.Open)
            Dim saved = CType(New Runtime.Serialization.Formatters.Binary.BinaryFormatter().Deserialize(fs), Alerts.PopupSettings)
            Assert.Equal({20000, 45000}, {saved.VisibleLength, saved.AlertInterval})
        End Using
        IO.Directory.Delete(dir, True)
    End Sub
End Class
