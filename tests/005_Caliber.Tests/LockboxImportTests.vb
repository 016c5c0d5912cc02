Imports Xunit

' Lockbox import: a file of two payments, imported through the main window's Import Lockbox
' File menu (frmMain LockBoxMenuItemClick), finds the homes the payments are for (by their lockbox code and account
' numbers), and posts them to their ledgers.
Public Class LockboxImportTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        DataImport.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gCore = New DataCore.Core(mDB.Data)
    End Sub

    ' AR > Import Lockbox File, the bank's import item: the file typed into the path dialog (no preview, applications run) is read,
    ' its payments matched to their homes and posted; the closing question (review the report?) is answered No.
    <Fact>
    Public Sub LockboxFile_OfTwoPayments_IsPostedToTheirHomes()
        Dim shown As New List(Of String), answered As New HashSet(Of Windows.Forms.Form)
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "lockbox-" & Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllText(file, "Data" & vbLf & "0412,WCH-0002,50.00,1201,01/20/2026" & vbLf & "0412,WCH-0003,175.00,1202,01/20/2026" & vbLf)
        Sta.Run(Sub()
                    Using main As New Caliber.frmMain(), answerer As New Windows.Forms.Timer With {.Interval = 300, .Enabled = True}
                        AddHandler answerer.Tick, Sub()
                                                      For Each f In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso answered.Add(x)).ToArray()
                                                          Dim path = TryCast(f, Caliber.frmSimplePath)
                                                          If path IsNot Nothing Then
                                                              path.txtExcelPath.Text = file
                                                              path.chkShowPreview.Checked = False
                                                              path.chkRunAutoApplications.Checked = True
                                                              path.txtDescription.Text = "Lockbox test"
                                                              path.BeginInvoke(New Action(AddressOf path.btnContinue.PerformClick))
                                                              Continue For
                                                          End If
                                                          Dim text = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)?.GetValue(f))
                                                          If text Is Nothing Then answered.Remove(f) : Continue For
                                                          shown.Add(text)
                                                          Dim answer = f.Controls.OfType(Of Windows.Forms.Button)().FirstOrDefault(Function(x) x.Text = "No" OrElse x.Text = "&No" OrElse x.Text = "OK" OrElse x.Text = "&OK")
                                                          If answer IsNot Nothing Then f.BeginInvoke(New Action(AddressOf answer.PerformClick))
                                                      Next
                                                  End Sub
                        GetType(Caliber.frmMain).GetMethod("LockboxToolStripMenuItem_DropDownOpening", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {Nothing, EventArgs.Empty})
                        Dim item = main.LockboxToolStripMenuItem.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink)().Select(Function(l) l.Item).First(Function(i) TypeOf i.Tag Is DataRow)
                        item.PerformClick()
                    End Using
                End Sub)
        IO.File.Delete(file)
        Assert.Contains(shown, Function(m) m.StartsWith("The operation has completed successfully." & vbCrLf & "A total of 2 transactions were recorded."))
        Dim posted = mDB.Read("SELECT UnitAccountID, Amount FROM ARTransactions WHERE Description = ? ORDER BY UnitAccountID", "Lockbox test")
        Assert.Equal({"2:-50", "3:-175"}, posted.Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString() & ":" & CDec(r(1)).ToString("0")).ToArray())
        ' Each is applied whole: WCH-0003's 175.00 to its assessment and its late fee.
        Dim applied = mDB.Read("SELECT sum(p.Amount) FROM AppliedPayments p JOIN ARTransactions t ON t.ARTransactionID = p.ARTransPaymentID WHERE t.Description = ? GROUP BY t.UnitAccountID ORDER BY t.UnitAccountID", "Lockbox test")
        Assert.Equal({"50", "175"}, applied.Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0)).ToString("0")).ToArray())
    End Sub

    ' AR > Import Lockbox File opened twice: the second opening lists the same imports, and the
    ' main window's bar manager holds no more items than after the first.
    <Fact>
    Public Sub LockboxMenu_OpenedAgain_HoldsTheSameItems()
        Sta.Run(Sub()
                    Using main As New Caliber.frmMain(), answerer = Answer(Sub(f) f.Close())
                        Dim items = CType(Member(main, "BarManager1"), DevExpress.XtraBars.BarManager).Items
                        Dim captions = Function() main.LockboxToolStripMenuItem.ItemLinks.Cast(Of DevExpress.XtraBars.BarItemLink)().Select(Function(l) l.Item.Caption).ToArray()
                        Invoke(main, "LockboxToolStripMenuItem_DropDownOpening")
                        Dim first = captions(), count = items.Count
                        Invoke(main, "LockboxToolStripMenuItem_DropDownOpening")
                        Assert.NotEmpty(first)
                        Assert.Equal(first, captions())
                        Assert.Equal(count, items.Count)
                    End Using
                End Sub)
    End Sub
End Class
