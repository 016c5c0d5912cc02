Imports System.IO
Imports System.IO.Compression
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The program's UI thread is single-threaded apartment (its Main is STAThread): the tests that
' build its windows run on such a thread.
Public Module Sta
    Public Sub Run(body As Action)
        ' The user's settings folder, which the main window's start makes (frmMain's temp folder), for the windows that save into it.
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath)
        Dim failure As Exception = Nothing
        Dim t As New Threading.Thread(Sub()
                                          Try
                                              ' The UI thread's context, as the program's message loop (My.Application) sets it: a
                                              ' BackgroundWorker started here then reports back on this thread. (Mono's own
                                              ' WindowsFormsSynchronizationContext posts to the process's first UI thread, and
                                              ' each control made would install it again in place of this one.)
                                              WindowsFormsSynchronizationContext.AutoInstall = False
                                              Threading.SynchronizationContext.SetSynchronizationContext(New ThreadContext())
                                              ' The program's My.Application (one for each thread, made here first) takes an exception in a window's
                                              ' handler to its crash dialog and restart: in a test run the dialog waits on a window of an earlier
                                              ' test's ended thread (the run hangs) or the runner starts anew. Mono's one handler list is left to
                                              ' this thread, where the exception fails the test.
                                              Dim app As Caliber.My.MyApplication = Caliber.My.MyProject.Application
                                              GetType(Application).GetField("ThreadException", BindingFlags.NonPublic Or BindingFlags.Static)?.SetValue(Nothing, New Threading.ThreadExceptionEventHandler(Sub(s, e) failure = If(failure, e.Exception)))
                                              body()
                                          Catch ex As Exception
                                              failure = ex
                                          End Try
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.Start()
        t.Join()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ' Posts through a window of the thread that made it, so the call runs in that thread's message loop.
    Private Class ThreadContext
        Inherits Threading.SynchronizationContext
        Private ReadOnly mWindow As New Control()
        Public Sub New()
            mWindow.CreateControl()
            Dim handle As IntPtr = mWindow.Handle
        End Sub
        Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
            mWindow.BeginInvoke(d, state)
        End Sub
        Public Overrides Sub Send(d As Threading.SendOrPostCallback, state As Object)
            mWindow.Invoke(d, state)
        End Sub
        Public Overrides Function CreateCopy() As Threading.SynchronizationContext
            Return Me
        End Function
    End Class

    ' Waits (at most 30 s) for the load workers of a dashboard's tool windows, which write to them, before a test closes it.
    Public Sub WaitForToolWindowWorkers(dashboard As Control)
        Const Fields = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance
        Dim busy = Function() dashboard.GetType().GetFields(Fields).Select(Function(f) f.GetValue(dashboard)).OfType(Of Control)().
                       SelectMany(Function(c) c.GetType().GetFields(Fields).Select(Function(f) f.GetValue(c)).OfType(Of System.ComponentModel.BackgroundWorker)()).Any(Function(w) w.IsBusy)
        Dim giveUp = Date.Now.AddSeconds(30)
        Do While busy() AndAlso Date.Now < giveUp : Application.DoEvents() : Loop
    End Sub

    ' Pumps this thread's messages until condition holds (at most 30 s), as forms that load on BackgroundWorkers need.
    Public Sub WaitFor(condition As Func(Of Boolean))
        Dim giveUp = Date.Now.AddSeconds(30)
        Do Until condition() OrElse Date.Now > giveUp : Application.DoEvents() : Threading.Thread.Sleep(20) : Loop
    End Sub

    Private Const Any As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance

    ' The field or property of that name of a form or object (its own or a base type's), Nothing when it has none.
    Public Function Member(o As Object, name As String) As Object
        Dim t As Type = o.GetType()
        Do Until t Is Nothing
            Dim f = t.GetField(name, Any Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(o)
            Dim p = t.GetProperty(name, Any Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(o)
            t = t.BaseType
        Loop
        Return Nothing
    End Function

    Public Function Field(Of T)(o As Object, name As String) As T
        Return CType(Member(o, name), T)
    End Function

    ' Runs the method of that name; an event handler called with no arguments gets (Nothing, EventArgs.Empty).
    Public Function Invoke(o As Object, name As String, ParamArray args As Object()) As Object
        Dim m = o.GetType().GetMethod(name, Any)
        If args.Length = 0 AndAlso m.GetParameters().Length = 2 Then args = {Nothing, EventArgs.Empty}
        Return m.Invoke(o, args)
    End Function

    ' Clicks the control of that name on a form (a button, a menu or toolbar item), as the user does.
    Public Sub Click(o As Object, name As String)
        Dim c As Object = If(Member(o, name), o.GetType().GetProperty(name, Any Or BindingFlags.IgnoreCase)?.GetValue(o))
        If c Is Nothing Then Throw New MissingMemberException(o.GetType().Name, name)
        c.PerformClick()
    End Sub

    ' The Master Bank List as its menu opens it, with the bank of the given id selected; each modal
    ' dialog on the way goes to reply (messages are closed).
    Public Sub WithBank(bankId As Integer, reply As Action(Of Form), work As Action(Of Caliber.frmBankManagement))
        Using answerer As New Timer With {.Interval = 200, .Enabled = True}, f As New Caliber.frmBankManagement(False)
            AddHandler answerer.Tick, Sub()
                                          For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
                                              If TypeOf d Is Caliber.frmMutualPaySettings Then reply(d) Else d.Close()
                                          Next
                                      End Sub
            f.LoadForm(False)
            f.Show()
            Dim grid = CType(Member(f, "dgMain"), DataGridView)
            Dim row = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CType(r.Tag, Common_Objects.Bank).BankID = bankId)
            grid.CurrentCell = row.Cells(0)
            row.Selected = True
            work(f)
        End Using
    End Sub

    ' Saves the bank chosen on the Master Bank List.
    Public Sub SaveBank(f As Form)
        Click(f, "btnSave")
    End Sub

    ' A key pressed on the control that has the focus, as the window system hands it the key's down and up.
    Public Sub PressKey(c As Control, key As Keys)
        c.Focus()
        GetType(Control).GetMethod("OnKeyDown", Any).Invoke(c, {New KeyEventArgs(key)})
        GetType(Control).GetMethod("OnKeyUp", Any).Invoke(c, {New KeyEventArgs(key)})
    End Sub

    ' Answers each message box or dialog open: its OK or Yes button.
    Public Sub Answer()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal).ToArray()
            f.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Visible AndAlso {"OK", "Yes"}.Contains(b.Text.Replace("&", "")))?.PerformClick()
        Next
    End Sub

    ' A timer (200 ms) that hands each dialog open to reply.
    Public Function Answer(reply As Action(Of Form)) As Timer
        Dim t As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler t.Tick, Sub() Array.ForEach(Application.OpenForms.Cast(Of Form)().Where(Function(d) d.Visible AndAlso d.Modal).ToArray(), reply)
        Return t
    End Function

    ' This test's ledger, shown on its thread (a window of an earlier test stays listed on its own thread), once its
    ' Load's "Loading Transactions." dialog has closed (a timer's tick in that dialog's message loop would act on it,
    ' where a user can't, and leave that dialog open).
    Public Function LoadedLedger(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible AndAlso Not f.InvokeRequired AndAlso Not CBool(Member(f, "mbFormLoading")))
    End Function

    ' A timer (300 ms) that closes the status windows the jobs show, then runs also.
    Public Function Closer(Optional also As Action = Nothing) As Timer
        Dim t As New Timer With {.Interval = 300, .Enabled = True}
        AddHandler t.Tick, Sub()
                               Array.ForEach(Application.OpenForms.OfType(Of Common_Objects.frmStatus)().Where(Function(d) d.Visible).ToArray(), Sub(d) d.Close())
                               also?.Invoke()
                           End Sub
        Return t
    End Function
End Module

' The program's start as My.Application runs it: the splash screen, then the main window.
Public Class StartTests

    <Fact>
    Public Sub Start_ShowsTheSplash_ThenBuildsTheMainWindow()
        Sta.Run(AddressOf StartOnUiThread)
    End Sub

    Private Sub StartOnUiThread()
        Dim app As New Caliber.My.MyApplication()
        Dim run = Sub(name As String) GetType(Caliber.My.MyApplication).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
        run("OnCreateSplashScreen")
        Assert.IsType(Of Caliber.frmAbout)(app.SplashScreen)
        run("OnCreateMainForm")
        Assert.IsType(Of Caliber.frmMain)(GetType(Caliber.My.MyApplication).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app))
    End Sub

End Class

' The CC&R import (frmCCRs, Import button): an Excel workbook read through the OleDb Excel
' connection, each row saved as the client's CC&R and linked to its violation item.
Public Class CCRImportTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
    End Sub

    <Fact>
    Public Sub ImportingAWorkbook_SavesTheRowsWithCodeAndText_AndLinksTheirViolationItems()
        Dim er As String = ""
        ' The workbook's categories start anew; the sample book's knowledge base stays for the other jobs' tests.
        Assert.True(mDB.Data.ExecuteSQL("DELETE FROM CCRAssignments; DELETE FROM CCRs; DELETE FROM KBItems WHERE KBCatID IN (SELECT KBCatID FROM KBCategories WHERE CategoryName IN ('Parking', 'Waste')); " &
                                        "DELETE FROM KBCategories WHERE CategoryName IN ('Parking', 'Waste')", er), er)
        Dim file As String = WriteWorkbook({
            {"Code", "Text", "Page", "Comment", "Category", "Item", "Action"},
            {"A-1", "No trailers in driveways", "4", "", "Parking", "Trailer", "Remove within 7 days"},
            {"A-2", "", "5", "", "Parking", "Boat", ""},
            {"B-1", "Trash cans out of sight", "", "Since 2020", "Waste", "", ""}})

        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(mDB.Data.ConnectionString, mDB.Data.URL, mDB.Data.ConnectionType, 1) With {.ClientID = 1})
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Using f As New Caliber.frmCCRs()
                        CType(GetType(Caliber.frmCCRs).GetField("_ofd", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), OpenFileDialog).FileName = file
                        GetType(Caliber.frmCCRs).GetMethod("ImportFile", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, Nothing)
                    End Using
                End Sub)

        Dim ds As New DataSet
        Assert.True(mDB.Data.SelectFill("SELECT c.Code || '|' || c.Text || '|' || COALESCE(c.Comment, '') || '|' || COALESCE(i.ItemName, '') || '|' || COALESCE(i.RequiredAction, '') AS R " &
                                        "FROM CCRs c LEFT JOIN CCRAssignments a ON a.CCRID = c.CCRID LEFT JOIN KBItems i ON i.KBItemID = a.KBItemID WHERE c.ClientID = 1 ORDER BY c.Code", "R", ds, er), er)
        Assert.Equal({"A-1|No trailers in driveways||Trailer|Remove within 7 days", "B-1|Trash cans out of sight|Since 2020||"},
                     ds.Tables("R").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("R"))).ToArray())
    End Sub

    ' A one-sheet .xlsx (Sheet1) with the rows as inline strings.
    Private Shared Function WriteWorkbook(rows As String(,)) As String
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "ccrs-" & Guid.NewGuid().ToString("N") & ".xlsx")
        Dim sheet As New Text.StringBuilder("<worksheet xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main""><sheetData>")
        For r As Integer = 0 To rows.GetLength(0) - 1
            sheet.Append("<row r=""" & (r + 1) & """>")
            For c As Integer = 0 To rows.GetLength(1) - 1
                If rows(r, c) <> "" Then sheet.Append("<c r=""" & ChrW(65 + c) & (r + 1) & """ t=""inlineStr""><is><t>" & Security.SecurityElement.Escape(rows(r, c)) & "</t></is></c>")
            Next
            sheet.Append("</row>")
        Next
        sheet.Append("</sheetData></worksheet>")
        Dim parts As New Dictionary(Of String, String) From {
            {"[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"},
            {"_rels/.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""r1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"},
            {"xl/workbook.xml", "<workbook xmlns=""http://schemas.openxmlformats.org/spreadsheetml/2006/main"" xmlns:r=""http://schemas.openxmlformats.org/officeDocument/2006/relationships""><sheets><sheet name=""Sheet1"" sheetId=""1"" r:id=""r1""/></sheets></workbook>"},
            {"xl/_rels/workbook.xml.rels", "<Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships""><Relationship Id=""r1"" Type=""http://schemas.openxmlformats.org/officeDocument/2006/relationships/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"},
            {"xl/worksheets/sheet1.xml", sheet.ToString()}}
        Using zip As ZipArchive = ZipFile.Open(path, ZipArchiveMode.Create)
            For Each p In parts
                Using w As New StreamWriter(zip.CreateEntry(p.Key).Open())
                    w.Write(p.Value)
                End Using
            Next
        End Using
        Return path
    End Function

End Class
