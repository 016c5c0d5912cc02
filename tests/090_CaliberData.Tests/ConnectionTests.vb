Imports System.IO
Imports System.Windows.Forms
Imports AlmeVo.Enums
Imports CaliberData
Imports Xunit

' The connection settings file lives under the user's ApplicationData folder: each test points
' that folder at a temporary one of its own.
Public Class ConnectionTests
    Implements IDisposable

    Private ReadOnly mHome As String = Path.Combine(Path.GetTempPath(), "cd-tests-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(mHome)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", mHome)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(mHome, True)
    End Sub

    <Fact>
    Public Sub Settings_SaveThenLoad_GivesBackEveryValue_AndTheFileIsNotPlainText()
        Dim s As New ConnectionSettings With {
            .ConnectionString = "Server=db1;Database=hoa;UID=sa;PWD=secret",
            .WSServer = "ws.local", .WSPort = "8080", .WSVirtualDir = "cal", .SecureServer = True,
            .BinaryServer = "bin.local", .BinaryServerPort = 9443, .BinaryAutoConfigPrompted = True,
            .ConnectionType = ConnectionTypes.BinaryFirstThenWebService, .DisplayName = "Main", .ID = 7,
            .UserNetworkCredentials = New Net.NetworkCredential("bob", "pw", "dom")}
        Dim er As String = ""
        Assert.True(s.Save(er), er)

        Dim l As New ConnectionSettings
        Assert.True(l.Load(er), er)
        Assert.Equal(New Object() {"Server=db1;Database=hoa;UID=sa;PWD=secret", True, "https://ws.local:8080/cal/wsCaliber.asmx", "bin.local", 9443, True, ConnectionTypes.BinaryFirstThenWebService, "Main", 7, "dom\bob:pw"},
                     New Object() {l.ConnectionString, l.IsValidConnectionString, l.URL, l.BinaryServer, l.BinaryServerPort, l.BinaryAutoConfigPrompted, l.ConnectionType, l.DisplayName, l.ID,
                                   l.UserNetworkCredentials.Domain & "\" & l.UserNetworkCredentials.UserName & ":" & l.UserNetworkCredentials.Password})
        Dim file As String = Directory.GetFiles(mHome, "ConnectionSettings.xml", SearchOption.AllDirectories).Single()
        Assert.DoesNotContain("bin.local", IO.File.ReadAllText(file))
    End Sub

    ' The settings form writes Server/Database/UID/PWD; a string in the long form (Data Source, Initial
    ' Catalog, User ID, Password) serves as well, and a password may hold markup characters.
    <Theory>
    <InlineData("Provider=SQLOLEDB;Server=db1;Database=hoa;UID=sa;PWD=p&w<1")>
    <InlineData("Provider=SQLOLEDB;Data Source=db1;Initial Catalog=hoa;User ID=sa;Password=pw")>
    Public Sub Settings_SaveThenLoad_KeepsTheConnectionString_AndReadsItsServerAndDatabase(cs As String)
        Dim er As String = ""
        Assert.True(New ConnectionSettings With {.ConnectionString = cs}.Save(er), er)
        Dim l As New ConnectionSettings
        Assert.True(l.Load(er), er)
        Assert.Equal(New Object() {cs, True, "db1", "hoa"}, New Object() {l.ConnectionString, l.IsValidConnectionString, l.DatabaseServerName, l.DatabaseName})
    End Sub

    ' The list of connections (advanced settings): a saved entry comes back with its credentials,
    ' and the entry picked from it is saved as the current setting with them.
    <Fact>
    Public Sub ConnectionList_SaveThenLoad_KeepsCredentials_AndThePickedEntrySavesThem()
        Dim oldPath As String = AlmeVo.Globals.gUserSettingsPath
        AlmeVo.Globals.gUserSettingsPath = mHome
        Try
            Dim er As String = ""
            Call New ConnectionSettingsCollection().Add(New ConnectionSettings With {.DisplayName = "Main",
                .ConnectionString = "Provider=SQLOLEDB;Server=db1;Database=hoa;UID=sa;PWD=p&w",
                .UserNetworkCredentials = New Net.NetworkCredential("bob", "p&w", "dom")})
            Dim list As New ConnectionSettingsCollection
            list.Load()
            Assert.True(list(0).Save(er), er)
            Dim cur As New ConnectionSettings
            Assert.True(cur.Load(er), er)
            Assert.Equal(New Object() {"Provider=SQLOLEDB;Server=db1;Database=hoa;UID=sa;PWD=p&w", "dom\bob:p&w"},
                         New Object() {cur.ConnectionString, cur.UserNetworkCredentials.Domain & "\" & cur.UserNetworkCredentials.UserName & ":" & cur.UserNetworkCredentials.Password})
        Finally
            AlmeVo.Globals.gUserSettingsPath = oldPath
        End Try
    End Sub

    ' The list of connections opened on a setting named as a stored entry whose server has since changed:
    ' Select gives the stored entry that the list shows focused.
    <Fact>
    Public Sub ConnectionList_OpenedOnAStoredName_SelectGivesTheStoredEntry()
        Dim oldPath As String = AlmeVo.Globals.gUserSettingsPath
        AlmeVo.Globals.gUserSettingsPath = mHome
        Try
            Call New ConnectionSettingsCollection().Add(New ConnectionSettings With {.DisplayName = "Main", .ConnectionString = "Provider=SQLOLEDB;Server=db2;Database=hoa;UID=sa;PWD=pw"})
            Using f As New frmDXMultipleConnections(New ConnectionSettings With {.DisplayName = "Main", .ConnectionString = "Provider=SQLOLEDB;Server=db1;Database=hoa;UID=sa;PWD=pw"})
                f.Show()
                CType(f.Controls.Find("btnSelect", True).Single(), Button).PerformClick()
                Assert.Equal("Provider=SQLOLEDB;Server=db2;Database=hoa;UID=sa;PWD=pw", f.SelectedCS.ConnectionString)
            End Using
        Finally
            AlmeVo.Globals.gUserSettingsPath = oldPath
        End Try
    End Sub

    ' The form's list index is the enum value: the saved type selects its item and enables the
    ' settings that type uses.
    <Theory>
    <InlineData(ConnectionTypes.WebServiceOnly, False, True, False)>
    <InlineData(ConnectionTypes.DirectOnly, True, False, False)>
    <InlineData(ConnectionTypes.DirectFirstThenWebService, True, True, False)>
    <InlineData(ConnectionTypes.BinaryService, False, False, True)>
    <InlineData(ConnectionTypes.BinaryFirstThenWebService, False, True, True)>
    Public Sub ConnectionForm_ShowsTheSavedTypeAndEnablesItsSettings(type As ConnectionTypes, direct As Boolean, web As Boolean, binary As Boolean)
        Dim er As String = ""
        Assert.True(New ConnectionSettings With {.ConnectionType = type}.Save(er), er)
        Using f As New frmDXConnectionSettings
            f.Show()
            Dim find = Function(n As String) f.Controls.Find(n, True).Single()
            Assert.Equal(CInt(type), CType(find("rgConnectionType"), DevExpress.XtraEditors.RadioGroup).SelectedIndex)
            Assert.Equal({direct, web, binary}, {find("grpDirect").Enabled, find("grpWebService").Enabled, find("grpBinaryServer").Enabled})
        End Using
    End Sub

    ' A stored password holding '=' (as a base64 one does) comes into the direct connection's fields whole.
    <Fact>
    Public Sub ConnectionForm_ReadsAPasswordThatHoldsEquals()
        Dim er As String = ""
        Assert.True(New ConnectionSettings With {.ConnectionType = ConnectionTypes.DirectOnly, .ConnectionString = "Server=db1;Database=hoa;UID=sa;PWD=c2VjcmV0=="}.Save(er), er)
        Using f As New frmDXConnectionSettings
            f.Show()
            Assert.Equal("c2VjcmV0==", f.Controls.Find("txtPassword", True).Single().Text)
        End Using
    End Sub

    ' Neither the database nor the web service answers: a type that falls back to the web
    ' service has no connection.
    <Fact>
    Public Sub CurrentConnectionType_WithNeitherRouteAnswering_IsNoConnection()
        If Not LoggingService.LogService.IsInitialized Then LoggingService.LogService.InitSerilog("test", Function(k) Nothing)
        Dim d As New Data("", "http://127.0.0.1:9/wsCaliber.asmx", ConnectionTypes.DirectFirstThenWebService)
        Assert.Equal(Data.CurrentConnectionTypes.NoConnection, d.CurrentConnectionType)
    End Sub

    <Theory>
    <InlineData("caliber://sso?token=abc&refreshToken=r1", True, "abc", "r1")>
    <InlineData("caliber://sso?refreshToken=r1&token=", False, "", "r1")>
    <InlineData("/debug", False, "", "")>
    Public Sub SsoDeepLink_ReadsTheTokensOfTheCommandLine(arg As String, found As Boolean, token As String, refresh As String)
        Dim p As SsoDeepLinkPayload = SsoDeepLink.Parse({"Caliber.exe", arg})
        Assert.Equal(New Object() {found, token, refresh}, New Object() {p.TokenFound, p.AccessToken, p.RefreshToken})
    End Sub
End Class
