' Opens Closing Periods with a 200 ms timer that answers modal dialogs. The timer tags each dialog
' so it is handled once, sets the date picker to 10/31/2026, then posts a click on btnSave, or on
' an OK or Yes button. The test starts an edit on Willow Creek HOA's AR date cell, which is where
' the initial date is asked for. It reads the cell, ticks the AR box and saves. It then checks
' both the cell value and the ClientClosings row for AR.
Imports System.Windows.Forms
Imports Xunit

' Closing Periods (frmClientClosing) for a ledger never closed: F2 on its date cell asks for an initial closing date,
' and the date picked is the cell's, and the one saved with the ledger's closing.
Public Class FirstClosingDateTests
    Implements IClassFixture(Of LocalDatabase)

    Private ReadOnly mDB As LocalDatabase

    Public Sub New(db As LocalDatabase)
        mDB = db
        Caliber.Globals.DT = mDB.Data
        Common_Objects.Globals.DT = mDB.Data
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "")
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
    End Sub

    <Fact>
    Public Sub InitialClosingDate_PickedOnTheARDateCell_IsTakenAndSaved()
        Dim shown As Object = Nothing
        Sta.Run(Sub()
                    Using f As New Caliber.frmClientClosing(), answer As New Timer With {.Interval = 200, .Enabled = True}
                        ' The date dialog: 10/31/2026 picked, then Select; message boxes: OK or Yes.
                        AddHandler answer.Tick, Sub()
                                                    ' The Tag test makes sure a dialog still open on a
                                                    ' later tick is not answered twice.
                                                    For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.Modal AndAlso x.Tag Is Nothing).ToArray()
                                                        d.Tag = "answered"
                                                        ' The dialog's SelectedDate is set directly, without
                                                        ' going through its date controls.
                                                        If TypeOf d Is SharedObjects.frmSelectDate Then CType(d, SharedObjects.frmSelectDate).SelectedDate = #10/31/2026#
                                                        ' btnSave is preferred. If there is none, the first
                                                        ' button reading OK or Yes is used. "&" is removed
                                                        ' first so texts with access keys, such as "&Yes",
                                                        ' still match.
                                                        Dim button As Object = If(d.Controls.Find("btnSave", True).FirstOrDefault(), d.Controls.OfType(Of Button)().FirstOrDefault(Function(b) {"OK", "Yes"}.Contains(b.Text.Replace("&", ""))))
                                                        ' BeginInvoke posts the click to the dialog, so the
                                                        ' click runs after the tick handler returns, inside
                                                        ' the dialog's own message loop.
                                                        If button IsNot Nothing Then d.BeginInvoke(New Action(Sub() button.PerformClick()))
                                                    Next
                                                End Sub
                        f.Show()
                        Dim grid = CType(f.Controls.Find("dgCC", True)(0), DataGridView)
                        Dim row = grid.Rows.Cast(Of DataGridViewRow)().First(Function(r) CStr(r.Cells(0).Value) = "Willow Creek HOA")
                        grid.CurrentCell = row.Cells("colARCloseDate")
                        ' The initial-date prompt comes up while this edit starts, and the timer
                        ' answers it before the next line runs.
                        grid.BeginEdit(True)
                        ' The value is read right after the edit starts, so it shows what the
                        ' picked date put in the cell.
                        shown = row.Cells("colARCloseDate").Value
                        ' The AR box is ticked so that the save includes the AR closing.
                        row.Cells("colChkAR").Value = True
                        CObj(f.Controls.Find("btnSave", True)(0)).PerformClick()
                    End Using
                End Sub)
        Assert.Equal(#10/31/2026#, CDate(shown))
        ' The AR closing type is passed as an Integer to match the column's parameter.
        Dim saved = mDB.Read("SELECT ClosingDate FROM ClientClosings WHERE ClientID = ? AND ClosingType = ?", 1, CInt(AlmeVo.Enums.ClosingTypes.AR))
        ' .Date drops any time part stored with the closing date before the comparison.
        Assert.Equal(#10/31/2026#, CDate(saved.Rows(0)(0)).Date)
    End Sub
End Class
