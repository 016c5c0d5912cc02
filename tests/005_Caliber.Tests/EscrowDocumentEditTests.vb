' Runs an escrow document delivery end to end on a live X display. The constructor points the
' program's globals, the shared globals and the printing library's globals at the test database
' and logs in. The test then makes an escrow template and presses Escrow Doc in Owner Accounts.
' While the run is in progress, a 300 ms timer answers each modal dialog as it shows up. In the
' View/Edit dialog it sends real pointer and key events through XTest, spread over several ticks.
' Afterwards it reads the RTF of the first document the form's print engine holds and checks it
' for the typed words.
Imports System.Windows.Forms
Imports Xunit

' Owner Accounts > Escrow Document with View/Edit ticked: the document opens in Word while the program's View/Edit
' dialog waits; what the user types into Word there (a real mouse and keyboard) is in the document delivered.
Public Class EscrowDocumentEditTests
    Implements IClassFixture(Of LocalDatabase)

    ''' <summary>
    ''' Xlib and XTest entry points. The click and keys go through the X server, so the editor takes
    ''' them as real user input and not as calls made on WinForms controls.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(name As String) As IntPtr
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XSync(d As IntPtr, discard As Boolean) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XStringToKeysym(s As String) As ULong
    End Function
    <Runtime.InteropServices.DllImport("libX11.so.6")> Private Shared Function XKeysymToKeycode(d As IntPtr, keysym As ULong) As Byte
    End Function
    ''' <summary>
    ''' A delay of 0 on the XTest fake events means each event is sent at once.
    ''' </summary>
    <Runtime.InteropServices.DllImport("libXtst.so.6")> Private Shared Function XTestFakeMotionEvent(d As IntPtr, screen As Integer, x As Integer, y As Integer, delay As ULong) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libXtst.so.6")> Private Shared Function XTestFakeButtonEvent(d As IntPtr, button As UInteger, press As Boolean, delay As ULong) As Integer
    End Function
    <Runtime.InteropServices.DllImport("libXtst.so.6")> Private Shared Function XTestFakeKeyEvent(d As IntPtr, keycode As UInteger, press As Boolean, delay As ULong) As Integer
    End Function

    Public Sub New(db As LocalDatabase)
        Caliber.Globals.DT = db.Data
        Common_Objects.Globals.DT = db.Data
        ' The printing library's Globals type is looked up by name in the assembly that holds
        ' PrintEngine. Its shared DT property is then set by reflection, so the print engine reads
        ' the same database.
        GetType(CaliberPrinting.PrintEngine).Assembly.GetType("CaliberPrinting.Globals").GetProperty("DT").SetValue(Nothing, db.Data)
        SharedObjects.Globals.gUsr = New SharedObjects.Usr(1, AlmeVo.Enums.UserTypes.Employee, "manager", "Welcome1")
        Dim er As String = ""
        Assert.True(db.Data.Login(er), er)
        Caliber.Globals.gCore = New DataCore.Core(db.Data)
        Caliber.Globals.gMgmtCO = New Common_Objects.MgmtCo(SharedObjects.Globals.gUsr)
        Caliber.Globals.gUserSettingsPath = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath
        ' Templates are created under this folder. CreateDirectory does nothing when the folder
        ' already exists, so each test class can call it again.
        IO.Directory.CreateDirectory(Caliber.Globals.gUserSettingsPath & "Templates")
    End Sub

    ' An escrow document template made with Templates > New; a click where typing starts in Word's window (its top
    ' left), then keys, while the View/Edit dialog is up; then Continue. The document the run delivers (the file it
    ' archives) holds the typed words.
    <Fact>
    Public Sub EscrowDocument_TypedIntoWordWhileTheDialogWaits_IsDelivered()
        ' Client 1 and unit 2 become the current hierarchy, so Owner Accounts opens on that unit
        ' when SelectUnit runs.
        Caliber.Globals.gCore.SetCurrentDataHierarchyObjects(New Common_Objects.Client(Caliber.Globals.DT.ConnectionString, Caliber.Globals.DT.URL, Caliber.Globals.DT.ConnectionType, 1) With {.ClientID = 1, .Name = "Willow Creek HOA"})
        Caliber.Globals.gCore.CurrentUnit = New Common_Objects.Unit(2)
        Dim delivered As String = ""
        Sta.Run(Sub()
                    Using t As New Caliber.frmTemplatesCE()
                        t.Show()
                        ' The template must exist before the escrow run, because the run needs a
                        ' template to use. Its form is disposed before Owner Accounts opens.
                        Assert.True(NewTemplateUsageTests.NewTemplate(t, "Escrow status letter", "Escrow Document"))
                    End Using
                    ' XOpenDisplay with Nothing connects to the display named by the DISPLAY
                    ' variable. ticks counts only the ticks that find the View/Edit dialog up, and
                    ' typed makes sure the keys are sent once.
                    Dim x = XOpenDisplay(Nothing), ticks As Integer = 0, typed As Boolean = False
                    Using f As New Caliber.frmOwnerAccounts(), user As New Timer With {.Interval = 300, .Enabled = True}
                        AddHandler user.Tick, Sub()
                                                  ' The list is copied to an array first, because
                                                  ' closing a form changes OpenForms while the loop
                                                  ' runs.
                                                  For Each d In Application.OpenForms.Cast(Of Form)().Where(Function(w) w.Visible AndAlso w.Modal).ToArray()
                                                      If TypeOf d Is Caliber.frmCustomFieldCodeUserEntry Then
                                                          ' The closing date is set seven days ahead. CObj
                                                          ' makes the Value assignment late-bound.
                                                          CObj(Member(d, "dpClosingDate")).Value = Today.AddDays(7)
                                                          Click(d, "btnContinue")
                                                      ElseIf TypeOf d Is Caliber.frmEDDeliveryOptions Then
                                                          ' Delivery is cut down to print plus View/Edit. The
                                                          ' document is written and the View/Edit dialog
                                                          ' opens, and no mail, attachment or ledger step
                                                          ' runs.
                                                          For Each box In {"chkEmail", "chkAttach", "chkLedger"} : Field(Of DevExpress.XtraEditors.CheckEdit)(d, box).Checked = False : Next
                                                          Field(Of DevExpress.XtraEditors.CheckEdit)(d, "chkPrint").Checked = True
                                                          Field(Of DevExpress.XtraEditors.CheckEdit)(d, "chkViewEdit").Checked = True
                                                          Click(d, "btnDeliver")
                                                      ElseIf d.GetType().Name = "DialogForm" Then
                                                          d.DialogResult = DialogResult.OK ' the print dialog, on the default printer
                                                      ElseIf d.Name = "frmViewEditDocument" Then
                                                          ' The steps are timed by tick count. The first tick
                                                          ' does nothing. The second clicks. Later ticks type
                                                          ' once the editor has focus, or by tick 21 in any
                                                          ' case. At 300 ms per tick, that is about 0.6 s for
                                                          ' the click and about 6.3 s for the typing fallback.
                                                          ticks += 1
                                                          ' The editor is looked up again on each tick: the
                                                          ' control named Text inside the form whose type is
                                                          ' named DocumentWindow. Single requires exactly one
                                                          ' of each.
                                                          Dim editor = Application.OpenForms.Cast(Of Form)().Single(Function(w) w.GetType().Name = "DocumentWindow").Controls.Find("Text", True).Single()
                                                          If ticks = 2 Then
                                                              ' The point (4, 4) inside the editor is turned into
                                                              ' screen coordinates. Screen -1 tells XTest to use
                                                              ' the current screen.
                                                              Dim at = editor.PointToScreen(New Drawing.Point(4, 4))
                                                              XTestFakeMotionEvent(x, -1, at.X, at.Y, 0)
                                                              XTestFakeButtonEvent(x, 1, True, 0)
                                                              XTestFakeButtonEvent(x, 1, False, 0)
                                                              ' XSync flushes the queued requests and waits until
                                                              ' the server has handled them.
                                                              XSync(x, False)
                                                          ElseIf ticks > 2 AndAlso Not typed AndAlso (editor.Focused OrElse ticks > 20) Then
                                                              typed = True
                                                              ' Each character is turned into a keysym name. A
                                                              ' lowercase letter is its own name, and a space is
                                                              ' "space".
                                                              For Each key In "closing on friday".Select(Function(c) If(c = " "c, "space", c.ToString()))
                                                                  ' Each key is sent as a press, then a release.
                                                                  XTestFakeKeyEvent(x, XKeysymToKeycode(x, XStringToKeysym(key)), True, 0)
                                                                  XTestFakeKeyEvent(x, XKeysymToKeycode(x, XStringToKeysym(key)), False, 0)
                                                              Next
                                                              XSync(x, False)
                                                          ElseIf typed AndAlso (editor.Text.Contains("closing on friday") OrElse ticks > 40) Then
                                                              ' Save is clicked once the words show up in the
                                                              ' editor, or after 40 ticks (about 12 s). Either way
                                                              ' the run finishes and the assertion decides the
                                                              ' result.
                                                              Click(d, "btnSaveLetter")
                                                          End If
                                                      ElseIf Not TypeOf d Is Common_Objects.frmStatus Then
                                                          ' Any other modal dialog is closed. The frmStatus
                                                          ' progress window is left open.
                                                          d.Close()
                                                      End If
                                                  Next
                                              End Sub
                        f.SelectUnit(False, False)
                        ' The click starts the escrow run. The dialogs it opens are answered by
                        ' the timer's ticks while the run is in progress.
                        Click(f, "bbiEscrowDoc")
                        ' The file read is the RTF path of the first document on the form's print
                        ' engine.
                        delivered = IO.File.ReadAllText(CObj(Member(f, "pe")).Documents(0).FilePathRTF)
                    End Using
                End Sub)
        ' A substring check is enough here, because lowercase letters and spaces are written into
        ' RTF unchanged.
        Assert.Contains("closing on friday", delivered)
    End Sub
End Class
