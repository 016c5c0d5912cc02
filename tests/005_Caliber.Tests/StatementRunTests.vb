Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' Statements: Create Statements (frmRunStatements) run as a user runs it, on
' the sample book: First Community Bank, Willow Creek HOA ticked, statement holds ignored (its two
' owing homes draft by ACH), every transaction account, the proposed dates; the dialogs it opens
' are answered as a user does.
Public Class StatementRunTests
    Implements IClassFixture(Of LocalDatabase)

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.LoadStubs()
    End Sub

    ' The transaction accounts: all; the dates: as proposed; the output folder: the one given; a message: OK or Yes.
    Private Shared Sub Answer(Optional folder As String = "")
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            If TypeOf f Is SharedObjects.frmSelectTAcct Then Member(f, "_chkAllClient").Checked = True
            If TypeOf f Is SharedObjects.frmSelectTAcct OrElse TypeOf f Is SharedObjects.frmSelStatementDates Then
                Member(f, "_btnSave").PerformClick()
            ElseIf TypeOf Member(f, "owner") Is FolderBrowserDialog Then
                CType(Member(f, "owner"), FolderBrowserDialog).SelectedPath = folder
                f.DialogResult = DialogResult.OK
            Else
                f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
            End If
        Next
    End Sub

    ' The PDF holds a statement of each home that owes (WCH-0002 50.00; WCH-0003 175.00, its assessment and fee).
    <Fact>
    Public Sub CreateStatements_ForWillowCreek_PrintsEachOwingHome()
        Dim folder As String = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath & "Statements"
        Dim before As String() = If(IO.Directory.Exists(folder), IO.Directory.GetFiles(folder, "statement*.pdf"), New String() {})
        Sta.Run(Sub()
                    Using f As New Caliber.frmRunStatements(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer()
                        f.Show()
                        Dim banks = Member(f, "_cmbBanks")
                        banks.SelectedItem = CType(banks.Items, IList).Cast(Of SharedObjects.ComboObj)().First(Function(b) b.ID = 1)
                        Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                        Dim client = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Willow Creek HOA")
                        client.Checked = True
                        For Each g As DevExpress.XtraTreeList.Nodes.TreeListNode In client.Nodes : g.Checked = True : Next
                        Member(f, "_chkIgnoreHold").Checked = True
                        Click(f, "btnRun")
                        Dim clock = Stopwatch.StartNew()
                        Do Until f.Enabled OrElse clock.Elapsed.TotalSeconds > 60 : Application.DoEvents() : Loop
                    End Using
                End Sub)
        Dim made = IO.Directory.GetFiles(folder, "statement*.pdf").Except(before).Single()
        Dim reader As New iTextSharp.text.pdf.PdfReader(made)
        Dim shown = String.Join(vbLf, Enumerable.Range(1, reader.NumberOfPages).Select(Function(p) System.Text.Encoding.ASCII.GetString(reader.GetPageContent(p))))
        Assert.Contains("WCH-0002", shown)
        Assert.Contains("$50.00", shown)
        Assert.Contains("WCH-0003", shown)
        Assert.Contains("$175.00", shown)
        Assert.DoesNotContain("WCH-0001", shown)
    End Sub

    ' Coupons: Create Coupons (frmRunCoupons) for Willow Creek HOA's quarterly
    ' assessment from 1/1/2026, ACH homes included, into a chosen folder: the association's coupon
    ' type (Optimal) writes its coupon list, a line for each home.
    <Fact>
    Public Sub CreateCoupons_ForWillowCreek_WritesACouponLineForEachHome()
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "coupons-" & Guid.NewGuid().ToString("N")), er As String = ""
        IO.Directory.CreateDirectory(folder)
        Dim oldHome As String = Environment.GetEnvironmentVariable("XDG_CONFIG_HOME")
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", folder)
        ' The connection the user saved, which the coupon output's settings lookups read.
        Assert.True(New CaliberData.ConnectionSettings With {.ConnectionString = mDB.Data.ConnectionString, .ConnectionType = AlmeVo.Enums.ConnectionTypes.DirectOnly}.Save(er), er)
        Sta.Run(Sub()
                    Using f As New Caliber.frmRunCoupons(), answerer As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub() Answer(folder)
                        f.Show()
                        Member(f, "_dtpStartDate").Value = New Date(2026, 1, 1)
                        Dim tree = CType(Member(f, "_tvMain"), DevExpress.XtraTreeList.TreeList)
                        Dim client = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode)().First(Function(n) CStr(n.GetValue(0)) = "Willow Creek HOA")
                        client.Checked = True
                        For Each r As DevExpress.XtraTreeList.Nodes.TreeListNode In client.Nodes : r.Checked = True : Next
                        Click(f, "btnRun")
                        Dim clock = Stopwatch.StartNew()
                        Do Until f.DialogResult = DialogResult.OK OrElse clock.Elapsed.TotalSeconds > 60 : Application.DoEvents() : Loop
                    End Using
                End Sub)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", oldHome)
        Dim lines = IO.File.ReadAllLines(IO.Directory.GetFiles(folder, "Optimal_Coupons_*.csv").Single())
        Assert.Equal({"WCH-0001-01", "WCH-0002-01", "WCH-0003-01"}, lines.Skip(1).Select(Function(l) l.Split(","c)(0)).ToArray())
    End Sub
End Class
