Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports Xunit

' Rules of the program's own code that run without the data host or a window shown.
Public Class RuleTests

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static

    ' A form's private method that reads none of its fields, called without building its controls.
    Private Shared Function Bare(Of T)() As T
        Dim o As Object = FormatterServices.GetUninitializedObject(GetType(T))
        GC.SuppressFinalize(o)
        Return CType(o, T)
    End Function

    ' Statements: the late-fee date from the due date and the fee day. A fee day on or before the
    ' due day rolls into the next month; a later one stays in the due month, clamped to its last
    ' day (31 is always the last day); past 30 it counts whole 30-day months; 0 keeps the due date.
    <Theory>
    <InlineData("2026-01-20", 10, "2026-02-10")>
    <InlineData("2026-01-10", 10, "2026-02-10")>
    <InlineData("2026-01-31", 31, "2026-02-28")>
    <InlineData("2026-01-05", 15, "2026-01-15")>
    <InlineData("2026-02-05", 30, "2026-02-28")>
    <InlineData("2026-04-05", 31, "2026-04-30")>
    <InlineData("2026-01-05", 45, "2026-02-15")>
    <InlineData("2026-01-05", 0, "2026-01-05")>
    Public Sub LateDate_RollsOrClampsTheFeeDay(due As String, feeDay As Integer, expected As String)
        Assert.Equal(Date.Parse(expected), Caliber.Statements.GetLateDate(Date.Parse(due), feeDay))
    End Sub

    ' AutoUpdaterWrapper: the support reference is a fixed XXXX-XXXX code hashed from the session id,
    ' the same for the same id, from an alphabet without look-alike characters.
    <Fact>
    Public Sub SupportReference_IsTheSameCodeForTheSameSession()
        Dim build = Function(id As String) CStr(GetType(Caliber.AutoUpdaterWrapper).GetMethod("BuildSupportReference", Any).Invoke(Nothing, {id}))
        Assert.Equal("3DPF-HKMP", build("a"))
        Assert.Matches("^[ABCDEFGHJKLMNPQRTUVWXYZ2346789]{4}-[ABCDEFGHJKLMNPQRTUVWXYZ2346789]{4}$", build(Guid.NewGuid().ToString("N")))
        Assert.NotEqual(build("session-1"), build("session-2"))
    End Sub

    ' AutoUpdaterWrapper: a download is an installer bundle when its path (query string left out)
    ' ends in .exe, in any case.
    <Theory>
    <InlineData("https://updates.local/caliber/setup.exe", True)>
    <InlineData("https://updates.local/caliber/SETUP.EXE?v=2.1", True)>
    <InlineData("https://updates.local/caliber/update.zip?name=setup.exe", False)>
    <InlineData("https://updates.local/caliber/update.zip", False)>
    <InlineData("  ", False)>
    Public Sub BundlePayload_IsAnExePath_IgnoringTheQuery(url As String, expected As Boolean)
        Assert.Equal(expected, CBool(GetType(Caliber.AutoUpdaterWrapper).GetMethod("IsBundlePayload", Any).Invoke(Nothing, {url})))
    End Sub

    ' AutoUpdaterWrapper: the installer log sent with an update's report is its last 8000
    ' characters; a shorter log is sent whole, a missing one as empty.
    <Theory>
    <InlineData(120)>
    <InlineData(9000)>
    <InlineData(-1)>
    Public Sub InstallerLogTail_IsTheLast8000Characters(length As Integer)
        Dim w = Bare(Of Caliber.AutoUpdaterWrapper)()
        w.InstallerLogPath = Path.Combine(Path.GetTempPath(), "caliber-update-" & Guid.NewGuid().ToString("N") & ".log")
        Dim content As String = ""
        If length >= 0 Then
            content = String.Concat(Enumerable.Range(0, length).Select(Function(i) ChrW(AscW("a"c) + i Mod 26)))
            File.WriteAllText(w.InstallerLogPath, content)
        End If
        Dim tail = CStr(GetType(Caliber.AutoUpdaterWrapper).GetMethod("ReadInstallerLogTail", Any).Invoke(w, Nothing))
        Assert.Equal(content.Substring(Math.Max(0, content.Length - 8000)), tail)
    End Sub

    ' GL viewer: an entry's amount shows positive when the account's DebitPositive equals the
    ' entry's Debit, negative otherwise.
    <Theory>
    <InlineData(True, True, 100.0)>
    <InlineData(False, False, 100.0)>
    <InlineData(True, False, -100.0)>
    <InlineData(False, True, -100.0)>
    Public Sub GLViewerRow_SignsTheAmountByDebitPositiveAndDebit(debitPositive As Boolean, debit As Boolean, expected As Double)
        Dim t As New DataTable
        For Each c In {"PostingDate", "GLID", "Source", "Description", "LongDescription", "CostCenterName", "DebitPositive", "Debit", "Amount", "Reconciled"}
            t.Columns.Add(c)
        Next
        Dim dr = t.Rows.Add(#3/1/2026#, 7, 0, "Dues", "", "", debitPositive, debit, 100D, False)
        Dim row = CType(GetType(Caliber.frmGLViewer).GetMethod("LoadDGR", Any).Invoke(Bare(Of Caliber.frmGLViewer)(), {dr, 0D, 0D}), Object())
        Assert.Equal(CDec(expected), CDec(row(6)))
    End Sub

    ' Transaction account: the open amounts are bucketed per posting code, one bucket per code in
    ' first-seen order, each holding the sum of its transactions' open amounts.
    <Fact>
    Public Sub PostingCodeBuckets_HoldOneSumPerCode()
        Dim f = Bare(Of Caliber.frmTransactionAccount)()
        Dim field = Sub(name As String, value As Object) GetType(Caliber.frmTransactionAccount).GetField(name, Any).SetValue(f, value)
        field("_tsbShowReversals", New DevExpress.XtraBars.BarButtonItem())
        Dim arts As New ArrayList
        Dim source As New DataTable
        source.Columns.Add("Open Amount", GetType(Decimal))
        For Each t In {Tuple.Create(4, 100D), Tuple.Create(7, 20D), Tuple.Create(4, 50.25D)}
            arts.Add(New Common_Objects.ARTransaction() With {.PostingCode = New CaliberData.PostingCode() With {.ID = t.Item1, .PostingCode = "PC" & t.Item1}})
            source.Rows.Add(t.Item2)
        Next
        field("mHiddenARTS", arts)
        field("mHiddenRowsSource", source)
        Dim buckets As New ArrayList
        For Each art In arts
            f.AddToPCBuckets(buckets, art)
        Next
        Assert.Equal({"PC4=150.25", "PC7=20"}, buckets.Cast(Of Common_Objects.ListItem).Select(Function(b) b.Text & "=" & CDec(b.Tag).ToString(Globalization.CultureInfo.InvariantCulture)).ToArray())
    End Sub

End Class
