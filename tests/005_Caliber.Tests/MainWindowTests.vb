Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraBars
Imports Xunit

' The main window after the login, from the steps behind the edition check in
' frmMain.AfterLoginProcess (the check itself is not run): DT = the logged-in data object,
' LoadUsr, AfterSuccessfulLogin.
Public Class MainWindowTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
    End Sub

    <Fact>
    Public Sub AfterTheLogin_TheMainWindowShowsItsMenuStatusBarAndHomeDashboard()
        LogIn()
        Sta.Run(Sub()
                    Dim main As Caliber.frmMain = ShowMainWindowLoggedIn()
                    Try
                        Dim menu As ToolStrip = Strip(main, DockStyle.Top)
                        Dim status As ToolStrip = Strip(main, DockStyle.Bottom)
                        Assert.True(menu.Visible AndAlso menu.Height > 0 AndAlso status.Visible AndAlso status.Height > 0)
                        Assert.Contains("File", menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
                        Assert.Contains("Logged in as: Maria Lopez", status.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text.Trim()))
                        ' The dashboard switch of the tree's home node has run: ucAdmin shows, with the home dashboard current.
                        Assert.True(main.Controls.OfType(Of Caliber.ucAdmin)().Single().Visible)
                        Assert.IsType(Of Caliber.ucHome)(Caliber.Globals.gCore.CurrentDashboard)
                    Finally
                        main.Close()
                    End Try
                End Sub)
    End Sub

    ' The theme menu: its theme buttons form one group, so choosing Caliber Default Theme presses it,
    ' releases the other theme, and saves the choice at once.
    <Fact>
    Public Sub ChoosingCaliberDefaultTheme_PressesItAndSavesIt_InOneClick()
        LogIn()
        Sta.Run(Sub()
                    Dim main As Caliber.frmMain = ShowMainWindowLoggedIn()
                    Try
                        Dim blue = CType(GetType(Caliber.frmMain).GetProperty("mniBlue", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(main), BarButtonItem)
                        Dim defaultTheme = CType(GetType(Caliber.frmMain).GetProperty("bbiCaliberDefaultTheme", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(main), BarButtonItem)
                        blue.PerformClick()
                        defaultTheme.PerformClick()
                        Assert.Equal({False, True}, {blue.Down, defaultTheme.Down})
                        Assert.Equal("CaliberDefault", IO.File.ReadAllLines(Caliber.Globals.gUserSettingsPath & "\DXThemeSetting.ini")(0))
                    Finally
                        main.Close()
                    End Try
                End Sub)
    End Sub

    ' Master Bank List (MasterBankListToolStripMenuItem): the form as its handler makes and loads it
    ' (the messages of the lists whose procedures the data host lacks closed as they come); the
    ' positive pay formats list NONE first, then the others by name.
    <Fact>
    Public Sub MasterBankList_Opens_WithThePositivePayFormatsNoneFirstThenByName()
        LogIn()
        Sta.Run(Sub()
                    Dim closer As Timer = CloseDialogsAsTheyCome()
                    Using f As New Caliber.frmBankManagement(False)
                        f.LoadForm(False)
                        closer.Stop()
                        f.Show()
                        Assert.True(f.Visible)
                        Dim cmb = CType(f.Controls.Find("cmbPositivePayOutput", True).Single(), ControlsLib.BMComboBox)
                        Dim names As String() = cmb.Items.Cast(Of SharedObjects.ComboObj).Select(Function(o) o.Text).ToArray()
                        Assert.Equal([Enum].GetValues(GetType(AlmeVo.Enums.PositivePayOutputTypes)).Cast(Of Object)().Distinct().Count(), names.Length)
                        Assert.Equal("NONE", names(0))
                        Assert.Equal(names.Skip(1).OrderBy(Function(n) n).ToArray(), names.Skip(1).ToArray())
                        Assert.Contains("Caliber Default", names)
                    End Using
                End Sub)
    End Sub

    ' The update check (AutoUpdaterWrapper, as Check Version runs it) reads the feed that update-urls.json
    ' names: one naming the running version has no update, one naming a newer version has.
    <Fact>
    Public Sub UpdateCheck_TellsAFeedNamingANewerVersion_FromOneNamingTheRunningVersion()
        Dim running As New Version(New Caliber.AutoUpdaterWrapper(WriteFeed("0.0.0.0")).InstalledVersionNumber)
        Dim same As New Caliber.AutoUpdaterWrapper(WriteFeed(running.ToString()))
        Dim newer As New Caliber.AutoUpdaterWrapper(WriteFeed(New Version(running.Major + 1, 0, 0, 0).ToString()))
        Assert.Equal({False, True}, {same.IsUpdateAvailable, newer.IsUpdateAvailable})
        Assert.Equal((running.Major + 1) & ".0.0.0", newer.LatestVersionNumber)
        ' A feed that cannot be read fails the check.
        Assert.ThrowsAny(Of Exception)(Function() New Caliber.AutoUpdaterWrapper(New Uri(IO.Path.Combine(IO.Path.GetTempPath(), "no-such-feed.xml")).AbsoluteUri))
    End Sub

    ' Help > Update Schedule on a day-first culture (en-GB): the next six updates are listed, each a
    ' Friday from the 20th to the 26th.
    <Fact>
    Public Sub UpdateSchedule_ListsSixFridays_OnADayFirstCulture()
        Dim shown As New List(Of String)
        Sta.Run(Sub()
                    Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
                    Using answerer = Answer(Sub(m)
                                                shown.Add(CStr(Member(m, "msgbox_text")))
                                                m.Close()
                                            End Sub), main As New Caliber.frmMain()
                        Click(main, "CaliberUpdateScheduleToolStripMenuItem")
                    End Using
                End Sub)
        Dim days = shown.Single().Split({vbCrLf}, StringSplitOptions.None).Where(Function(l) l.Contains("•")).
            Select(Function(l) Date.ParseExact(l.Trim(" "c, "•"c), "MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture)).ToArray()
        Assert.Equal(6, days.Length)
        Assert.All(days, Sub(d) Assert.True(d.DayOfWeek = DayOfWeek.Friday AndAlso d.Day >= 20 AndAlso d.Day <= 26 AndAlso d >= Today))
    End Sub

    ' View > Import Dashboard Layout (DashboardLayout.Import): a file that is no layout export is
    ' refused, and the dashboard layouts saved before stay as they were.
    <Fact>
    Public Sub ImportingAFileThatIsNoLayout_KeepsTheSavedLayouts()
        Dim saved As String = Caliber.Globals.gUserSettingsPath & "DEhome.xml"
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "layout-" & Guid.NewGuid().ToString("N") & ".cdbl")
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath)
        Dim before As Byte() = If(IO.File.Exists(saved), IO.File.ReadAllBytes(saved), Nothing)
        IO.File.WriteAllText(saved, "<home layout />")
        IO.File.WriteAllText(file, "Dashboard notes, not a layout")
        Try
            Assert.False(New Caliber.DashboardLayout().Import(file))
            Assert.Equal("<home layout />", IO.File.ReadAllText(saved))
        Finally
            IO.File.Delete(file)
            If before Is Nothing Then IO.File.Delete(saved) Else IO.File.WriteAllBytes(saved, before)
        End Try
    End Sub

    ' The update feed as 005_Caliber/start.sh writes it.
    Private Shared Function WriteFeed(version As String) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "caliber-feed-" & Guid.NewGuid().ToString("N") & ".xml")
        IO.File.WriteAllText(path, "<?xml version=""1.0"" encoding=""UTF-8""?>" & vbLf & "<item><version>" & version & "</version><url>file:///nonexistent/caliber-setup.exe</url><mandatory>false</mandatory></item>")
        Return New Uri(path).AbsoluteUri
    End Function

    ' The login form's work: the sample employee logged in on the data object (Data.Login).
    Private Sub LogIn()
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(mDB.Data.Login(er), er)
        Common_Objects.Globals.SecurityService = mDB.Data.SecurityService
        Common_Objects.Globals.DT = mDB.Data
        Caliber.Globals.DT = mDB.Data
    End Sub

    ' The main window shown (its start-up update check and login form left out: bStartUp off), then
    ' the steps behind the edition check. The dialogs it opens on the way (status, What's New,
    ' messages) are closed as they come.
    Private Shared Function ShowMainWindowLoggedIn() As Caliber.frmMain
        Dim closer As Timer = CloseDialogsAsTheyCome()
        Dim main As New Caliber.frmMain()
        Dim t As Type = GetType(Caliber.frmMain)
        Const flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        t.GetField("bStartUp", flags).SetValue(main, False)
        main.Show()
        Application.DoEvents()
        t.GetMethod("LoadUsr", flags).Invoke(main, Nothing)
        t.GetField("cp", flags).SetValue(main, New CaliberData.ConnectionParameters(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, SharedObjects.Globals.gUsr))
        t.GetMethod("AfterSuccessfulLogin", flags).Invoke(main, Nothing)
        For i As Integer = 1 To 10
            Application.DoEvents()
        Next
        closer.Stop()
        Return main
    End Function

    ' A timer on the UI thread (it ticks in a dialog's loop too) that closes each modal dialog.
    Private Shared Function CloseDialogsAsTheyCome() As Timer
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                        If f.Modal Then f.Close()
                                    Next
                                End Sub
        closer.Start()
        Return closer
    End Function

    ' The strip of the bar that stands in the main window's dock control on that side.
    Private Shared Function Strip(main As Form, side As DockStyle) As ToolStrip
        Dim dock As BarDockControl = main.Controls.OfType(Of BarDockControl)().Single(Function(d) d.Dock = side)
        Return dock.Controls.OfType(Of ToolStrip)().Single()
    End Function

    ' A user whose saved home layout shows the Charts toolbox logs in: the home dashboard's load
    ' (ucHome's dashboard worker) fills the charts shown, the violations chart with its series.
    <Fact>
    Public Sub HomeDashboard_WithTheChartsShown_LoadsThem()
        LogIn()
        Dim saved As String = Caliber.Globals.gUserSettingsPath
        Caliber.Globals.gUserSettingsPath = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "home-" & Guid.NewGuid().ToString("N"))).FullName & IO.Path.DirectorySeparatorChar
        IO.File.WriteAllText(Caliber.Globals.gUserSettingsPath & "DEhome.xml", "<DockLayout><Panel Text=""Charts"" Dock=""Right"" Visibility=""Visible"" Width=""450"" Height=""450"" /></DockLayout>")
        Try
            Sta.Run(Sub()
                        Dim main As Caliber.frmMain = ShowMainWindowLoggedIn()
                        Try
                            Dim home = CType(Caliber.Globals.gCore.CurrentDashboard, Caliber.ucHome)
                            Assert.NotEmpty(CType(Member(home.Charts, "chartViolations"), DevExpress.XtraCharts.ChartControl).Series)
                        Finally
                            main.Close()
                        End Try
                    End Sub)
        Finally
            Caliber.Globals.gUserSettingsPath = saved
        End Try
    End Sub

End Class
