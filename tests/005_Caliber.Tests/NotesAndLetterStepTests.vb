' Drives three of the program's forms against the shared LocalDatabase fixture and checks what
' they show: the notes toolbox's grid, an invoice note that must come back after a save and
' reopen, and a report options dialog's column order. The constructor points the global data
' handles at the fixture's data, logs in as the manager and builds the management company and core
' objects, so every test body relies on that global state. UI work runs inside Sta.Run, and its
' results are copied into outer variables so the assertions run after it returns.
Imports System.Windows.Forms
Imports Xunit

' Notes and an invoice's note, each through the program's own form on the sample book.
Public Class NotesAndLetterStepTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        ' Both globals get the same data object, so code reading either one sees the fixture's
        ' connection.
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(0, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        ' A failed login fails the constructor, and with it every test, with the returned error
        ' text as the message.
        Assert.True(mDB.Data.Login(er), er)
        ' Built only after the login succeeds, from the manager user set just above.
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' The Notes toolbox of an association's dashboard (Willow Creek HOA) lists the notes on the
    ' association's record.
    <Fact>
    Public Sub NotesToolbox_ListsTheAssociationsNotes()
        ' Filled inside the Sta.Run delegate and read after it, so the asserts stay outside the UI
        ' code.
        Dim notes As String() = Nothing
        Sta.Run(Sub()
                    Caliber.Globals.fMain = New Caliber.frmMain()
                    Caliber.Globals.gCore.LoadStubs()
                    ' Client 1 becomes the current hierarchy object; First throws if LoadStubs
                    ' brought no client with that ID, which fails the test.
                    Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(Caliber.Globals.gCore.Clients.Cast(Of Common_Objects.Client)().First(Function(c) c.ClientID = 1))
                    Using f As New Caliber.frmNotesToolbox()
                        f.Show()
                        f.LoadForm()
                        ' bwLoad is polled with DoEvents so its completion handlers can run on
                        ' this thread; the 30-second deadline ends the wait even if the worker
                        ' never finishes, and the asserts then judge whatever rows exist.
                        Dim until As Date = Now.AddSeconds(30)
                        Do While CType(Member(f, "bwLoad"), System.ComponentModel.BackgroundWorker).IsBusy AndAlso Now < until
                            Application.DoEvents()
                        Loop
                        ' Each row carries its Note object in Tag, so the text comes from there
                        ' rather than from the displayed cells.
                        notes = CType(Member(f, "dgNotes"), ControlsLib.DJDataGridView).AllRows.Select(Function(r) CType(r.Tag, CommonClasses.Note).NoteText).ToArray()
                    End Using
                End Sub)
        Assert.Contains("Board asked for a pool fence quote", notes)
        Assert.Contains("Quote sent to the board", notes)
    End Sub
    ' New Invoice Entry (Willow Creek HOA, Greenway Landscaping): a note added on the invoice's Notes
    ' tab is listed there when the saved invoice is opened again (the tab saves and loads its notes
    ' as general notes).
    <Fact>
    Public Sub InvoiceEntryNote_IsListedWhenTheInvoiceIsOpenedAgain()
        ' The invoice entry and notes assemblies each keep their own Globals.DT, reached here by
        ' reflection, and both must point at the fixture's data before the forms open.
        GetType(AP___Invoice_Entry.frmInvoiceEntry).Assembly.GetType("AP___Invoice_Entry.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        GetType(Global.Notes.frmNote).Assembly.GetType("Notes.Globals").GetProperty("DT").SetValue(Nothing, mDB.Data)
        Dim notes As String() = Nothing
        Sta.Run(Sub()
                    Caliber.Globals.gCore.LoadStubs()
                    Using f As New AP___Invoice_Entry.frmInvoiceEntry(AP___Invoice_Entry.frmInvoiceEntry.EntryType.Invoice, 0, 0, SharedObjects.Globals.gUsr, False, Nothing),
                          answerer As New Timer With {.Interval = 300, .Enabled = True}
                        ' Every 300 ms the tick fills and saves each visible note dialog, which
                        ' answers the frmNote opened by the New Note click; ToArray copies the
                        ' open-forms list before a save can close a dialog and change it.
                        AddHandler answerer.Tick, Sub()
                                                      For Each d In Application.OpenForms.OfType(Of Global.Notes.frmNote)().Where(Function(x) x.Visible).ToArray()
                                                          Member(d, "txtNote").Text = "Vendor asked for net 30"
                                                          Member(d, "btnSave").PerformClick()
                                                      Next
                                                  End Sub
                        f.Show()
                        Dim clients = CType(Member(f, "cboClients"), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        Dim vendors = CType(Member(f, "cboVendors"), AP___Invoice_Entry.InvoiceEntryGridLookup)
                        Dim methods = CType(Member(f, "cboPaymentMethods"), ControlsLib.BMComboBox)
                        ' Each lookup's EditValue is set only once its data source is loaded, so
                        ' the value is set against a filled list.
                        WaitFor(Function() clients.Properties.DataSource IsNot Nothing)
                        clients.EditValue = 1
                        WaitFor(Function() vendors.Properties.DataSource IsNot Nothing)
                        vendors.EditValue = 1
                        WaitFor(Function() methods.Text <> "")
                        Member(f, "txtInvoiceNumber").Text = "GL-1101"
                        ' The first line item is filled through the grid view: description Mowing,
                        ' expense GL account 8, amount 120 and cost center 1.
                        Dim view = CType(CType(Member(f, "dgILIS"), ControlsLib.BMDataGridView).MainView, DevExpress.XtraGrid.Views.Grid.GridView)
                        view.FocusedRowHandle = 0
                        view.SetRowCellValue(0, view.Columns("Description"), "Mowing")
                        view.SetRowCellValue(0, view.Columns("Expense GL Account"), 8)
                        view.SetRowCellValue(0, view.Columns("Amount"), 120D)
                        view.SetRowCellValue(0, view.Columns("Cost Center"), 1)
                        Click(f, "bbiNewNote")
                        Member(f, "btnSave").PerformClick()
                        ' An InvoiceID above zero shows the save wrote the invoice; that ID is
                        ' what the second form opens.
                        WaitFor(Function() CType(Member(f, "curInvoice"), APClasses.Invoice).InvoiceID > 0)
                        ' A second form built with 0, 1 and the saved ID loads that invoice, and
                        ' its notes grid is waited on until at least one row appears.
                        Using g As New AP___Invoice_Entry.frmInvoiceEntry(0, 1, CType(Member(f, "curInvoice"), APClasses.Invoice).InvoiceID, SharedObjects.Globals.gUsr, False, Nothing)
                            g.Show()
                            Dim grid = CType(Member(g, "dgNotes"), ControlsLib.DJDataGridView)
                            WaitFor(Function() grid.AllRows.Count > 0)
                            notes = grid.AllRows.Select(Function(r) CType(r.Tag, CommonClasses.Note).NoteText).ToArray()
                        End Using
                    End Using
                End Sub)
        ' Exactly one note with the typed text must be listed, so a note saved twice would fail
        ' here.
        Assert.Equal({"Vendor asked for net 30"}, notes)
    End Sub

    ' Account Notes report options (frmSelectAccountNotesReportOptions, Willow Creek HOA's first
    ' home): Move Down with no column selected leaves the column order as it was.
    <Fact>
    Public Sub AccountNotesReportOptions_MoveDownWithNoColumnSelected_KeepsTheOrder()
        Sta.Run(Sub()
                    ' A unit and unit account with ID 1 for client 1 are set directly, without
                    ' loading, before the options form opens.
                    Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit() With {.UnitID = 1, .ClientID = 1}
                    Caliber.Globals.gCore.CurrentUnitAccount = New Common_Objects.UnitAccount() With {.ID = 1, .ClientID = 1}
                    Using f As New Caliber.frmSelectAccountNotesReportOptions(False)
                        f.Show()
                        Dim columns As ControlsLib.TGCheckedListBox = Member(f, "clbColumns")
                        Dim before As String() = columns.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray()
                        ' Clears any selection made on load, so Move Down runs with nothing
                        ' selected.
                        columns.SelectedIndex = -1
                        Click(f, "btnColDown")
                        Assert.Equal(before, columns.Items.Cast(Of Object)().Select(Function(i) i.ToString()).ToArray())
                    End Using
                End Sub)
    End Sub
End Class
