' Serves the main form's status bar, its tree-selection properties, desktop alert pop-ups and
' e-mail drag-and-drop. The status-bar handlers and properties write straight to the DevExpress
' progress bar and label. The selection properties pass through to mAdmin and give empty values
' while it is unset. DisplayAlert shows each alert not yet displayed and stores the alert in the
' pop-up's Tag, which the click, button and snooze handlers later read. DragOver records
' DragTargetItem, and DragDrop reads it to choose one of two paths: it reads an Outlook selection
' at once, or it hands dropped file names to ProcessDroppedEmailFiles, which may wait on a timer
' first. Both paths end in ShowEmailDropResults.
#Region " Option Statements "

Option Explicit On
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.ToolBar
Imports System.Data.SqlClient
Imports CaliberData.LoadLauncher
Imports Common_Objects.CaliberObjects
Imports Microsoft.Office.Interop.Outlook
Imports CaliberData
Imports DevExpress.XtraEditors
Imports System.Net.Http
Imports Common_Objects.CommonClasses
Imports System.Text
Imports ZalnoTia

#End Region

Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Class Variables "

    ''' <summary>
    ''' Declared WithEvents so that methods with a Handles clause for these workers can bind to
    ''' their events.
    ''' </summary>
    Private WithEvents bwCheckStartUpRequirements As BackgroundWorker
    Private WithEvents bwQUAVENOLockbox As BackgroundWorker
    Private WithEvents bwQUAVENORunLockbox As BackgroundWorker

#End Region

#Region "Status Bar Functions"
    Public Sub SetPBMaximumHandler(max As Integer)
        StatusBarMaximum = max
    End Sub
    Public Sub SetPBValueHandler(val As Integer)
        StatusBarValue = val
    End Sub
    ''' <summary>
    ''' Counts up to the maximum and then wraps to the minimum, so with maximum 3 a value of 3 steps
    ''' to the minimum rather than to 4.
    ''' </summary>
    Public Sub StepPBValueHandler()
        If StatusBarValue < StatusBarMaximum Then
            StatusBarValue += 1
        Else
            StatusBarValue = StatusBarMinimum
        End If
    End Sub
    Public Sub SetMainStatusTextHandler(text As String)
        StatusText = text
    End Sub
    Public Property StatusText As String
        Get
            ' Caption is reached through the BarItem base type, so the label is read and written
            ' as a plain bar item.
            Return CType(statusLabel, DevExpress.XtraBars.BarItem).Caption
        End Get
        Set(value As String)
            CType(statusLabel, DevExpress.XtraBars.BarItem).Caption = value
        End Set
    End Property
    Public Property StatusBarValue As Integer
        Get
            ' EditValue holds an Object, so it is converted back to Integer on read.
            Return CInt(pbStatusBar.EditValue)
        End Get
        Set(value As Integer)
            pbStatusBar.EditValue = value
            ' A negative value hides the bar, so callers can set -1 to hide it; 0 or more shows it
            ' again.
            If value < 0 Then
                CType(pbStatusBar, DevExpress.XtraBars.BarItem).Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            Else
                CType(pbStatusBar, DevExpress.XtraBars.BarItem).Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            End If
        End Set
    End Property
    Public Property StatusBarMaximum As Integer
        Get
            ' The limits live on the progress bar's repository item, not on the bar item itself.
            Return RepositoryItemProgressBar1.Maximum
        End Get
        Set(value As Integer)
            RepositoryItemProgressBar1.Maximum = value
        End Set
    End Property
    Public Property StatusBarMinimum As Integer
        Get
            Return RepositoryItemProgressBar1.Minimum
        End Get
        Set(value As Integer)
            RepositoryItemProgressBar1.Minimum = value
        End Set
    End Property

#End Region

#Region " Public Properties "

    Public ReadOnly Property uAdmin As ucAdmin
        Get
            Return mAdmin
        End Get
    End Property
    Public ReadOnly Property GetSelectedNodeText As String
        Get
            ' These pass-through getters return an empty string or Nothing until mAdmin exists, so
            ' callers need no null check of their own.
            If mAdmin IsNot Nothing Then Return mAdmin.GetSelectedNodeText Else Return ""
        End Get
    End Property
    Public ReadOnly Property GetSelectedNodeTag As Object
        Get
            If mAdmin IsNot Nothing Then Return mAdmin.GetSelectedNodeTag Else Return Nothing
        End Get
    End Property
    Public WriteOnly Property SetSelectedNodeTag As Object
        Set(value As Object)
            ' A write made before mAdmin exists is silently dropped.
            If mAdmin IsNot Nothing Then mAdmin.SetSelectedNodeTag = value
        End Set
    End Property
    Public Property SelectedNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Get
            If mAdmin IsNot Nothing Then Return mAdmin.SelectedNode Else Return Nothing
        End Get
        Set(value As DevExpress.XtraTreeList.Nodes.TreeListNode)
            mAdmin.SelectedNode = value
        End Set
    End Property
    Public ReadOnly Property RootNode As DevExpress.XtraTreeList.Nodes.TreeListNode
        Get
            If mAdmin IsNot Nothing Then Return mAdmin.RootNode Else Return Nothing
        End Get
    End Property

#End Region

#Region " Private Methods "
    Public Sub GlobalEvent(msg As String)

    End Sub

    ''' <summary>
    ''' Sized and placed to match this form, and shown modally, so the call does not return until
    ''' the splash form closes.
    ''' </summary>
    Public Sub NotifyCaliberCloud()

        Dim splashScreen As frmCloudSplashScreen
        splashScreen = New frmCloudSplashScreen(Me.Size, Me.Location)
        splashScreen.ShowDialog()
    End Sub
    Private Sub enableAlertForm()
        ' ToggleToolbox1 runs only when the checked state actually changes, so repeated calls
        ' cause no extra toggles.
        If Not mniAlerts.Checked Then
            mniAlerts.Checked = True
            mAdmin.ToggleToolbox1("Alerts", mniAlerts.Checked)
        End If
    End Sub

    Private Sub disableAlertForm()
        ' ToggleToolbox1 runs only when the menu item is still checked, so disabling twice does
        ' nothing the second time.
        If mniAlerts.Checked Then
            mniAlerts.Checked = False
            mAdmin.ToggleToolbox1("Alerts", mniAlerts.Checked)
        End If
    End Sub

    Private Sub SetupAlerts()

        ' The button name "setSnooze" is the key that devAlert_ButtonClick matches on, so both
        ' places must change together.
        Dim btn As DevExpress.XtraBars.Alerter.AlertButton = New DevExpress.XtraBars.Alerter.AlertButton(My.Resources.clock)
        btn.Hint = "Snooze"
        btn.Name = "setSnooze"
        devAlert.Buttons.Add(btn)

    End Sub

    Private Sub DisplayAlert(ar As ArrayList)
        Dim ids As New List(Of Integer)
        ' Each entry is expected to be an Alerts.AlertTaxi, which carries the alert and the
        ' display name.
        If ar.Count > 0 Then
            For Each at As Alerts.AlertTaxi In ar
                Dim a As Alerts.Alert = at.Alert
                Dim name As String = at.Name
                ' Alerts already marked as displayed are skipped, and the flag is set before
                ' showing, so an alert pops up once per object.
                If Not a.IsDisplayed Then
                    a.IsDisplayed = True

                    Dim title As String = ""
                    Dim message As String = ""
                    ' For the two bmail event types, AlertText holds "title|message". For example,
                    ' "Invoice|Sent" gives the title "Caliber - Invoice" and the message "Sent".
                    ' "Invoice" alone gives a message that falls back to the whole text.
                    If a.AlertEventType <> AlmeVo.Enums.AlertEventTypes.eBmailCreated And a.AlertEventType <> AlmeVo.Enums.AlertEventTypes.eBmailProcessListener Then
                        title = "Caliber - " & name
                    Else
                        Dim parts() As String = a.AlertText.Split({"|"c}, StringSplitOptions.RemoveEmptyEntries)
                        If parts.Count > 0 Then
                            title = "Caliber - " & parts(0)
                            If parts.Count > 1 Then message = parts(1)
                        End If
                    End If
                    ' An empty name or empty first part leaves only the prefix, so a generic title
                    ' is used instead.
                    If title = "Caliber - " Then title = "Caliber Alert"
                    If message = "" Then message = a.AlertText
                    Dim ai As New DevExpress.XtraBars.Alerter.AlertInfo(title, message)
                    ' The click, button and snooze handlers recover the alert from this Tag.
                    ai.Tag = a
                    devAlert.Show(Me, ai)
                    ids.Add(a.AlertID)
                End If
            Next

            ' The IN list is built only when at least one alert was newly shown, so alerts 4 and 9
            ' give "IN (4,9)" and an empty list never reaches the database.
            If ids.Count > 0 Then
                Dim userID As Integer = SharedObjects.Globals.gUsr.RefID
                Dim sql As String = "UPDATE [AlertLinks] SET [IsDisplayed] = 1 " &
                "WHERE [AlertID] IN (" & String.Join(",", ids) & ") AND [UserID] = " & AlmeVo.xNullFunctions.iNull(userID, 1, True)

                Dim fc As String = ""
                ' On failure, fc carries the error text that is shown to the user.
                If Not DT.ExecuteSQL(sql, fc, Nothing) Then
                    MsgBox(fc, MsgBoxStyle.Exclamation)
                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Attached to each alert form in devAlert_BeforeFormShow. A click that lands on one of the
    ''' form's buttons is left to devAlert_ButtonClick, and any other click opens the alert and
    ''' closes the form.
    ''' </summary>
    Public Sub AlertFormClick(sender As Object, e As EventArgs)
        Dim me_ As System.Windows.Forms.MouseEventArgs = TryCast(e, System.Windows.Forms.MouseEventArgs)
        Dim afc As DevExpress.XtraBars.Alerter.AlertFormCore = TryCast(sender, DevExpress.XtraBars.Alerter.AlertFormCore)
        Dim alt As Alerts.Alert = Nothing

        Dim bCloseForm As Boolean = False

        For Each ab As DevExpress.XtraBars.Alerter.AlertButton In afc.Buttons
            If ab.Bounds.Contains(me_.Location) Then
                bCloseForm = True
            End If
        Next

        If Not bCloseForm Then
            If afc IsNot Nothing Then alt = TryCast(afc.Info.Tag, Alerts.Alert)
            If alt IsNot Nothing Then OpenAlert(alt)
            afc.Close()
        End If

    End Sub

    Private Sub devAlert_BeforeFormShow(sender As Object, e As DevExpress.XtraBars.Alerter.AlertFormEventArgs) Handles devAlert.BeforeFormShow
        ' Handlers are added per alert form as it appears and removed in devAlert_FormClosing, so
        ' closed forms keep no references to this form.
        AddHandler e.AlertForm.SizeChanged, AddressOf devAlert_SizeChanged
        AddHandler e.AlertForm.Click, AddressOf AlertFormClick
    End Sub

    Private Sub devAlert_FormClosing(sender As Object, e As DevExpress.XtraBars.Alerter.AlertFormClosingEventArgs) Handles devAlert.FormClosing

        RemoveHandler e.AlertForm.SizeChanged, AddressOf devAlert_SizeChanged
        ' Clears the minimum size that devAlert_SizeChanged may have set, before the form goes
        ' away.
        e.AlertForm.MinimumSize = New System.Drawing.Size(0, 0)
        RemoveHandler e.AlertForm.Click, AddressOf AlertFormClick
    End Sub


    Private Sub devAlert_SizeChanged(sender As Object, e As EventArgs)
        'Change forms minimum size when snoozing... hack
        Dim afc As DevExpress.XtraBars.Alerter.AlertFormCore = TryCast(sender, DevExpress.XtraBars.Alerter.AlertFormCore)
        If afc IsNot Nothing Then
            ' For example, a form shrunk to 80 pixels high gets a 250 by 100 minimum, which keeps
            ' it from collapsing further.
            If afc.Height <= 100 Then
                afc.MinimumSize = New System.Drawing.Size(250, 100)
            End If
        End If
    End Sub

    Private Sub devAlert_ButtonClick(sender As Object, e As DevExpress.XtraBars.Alerter.AlertButtonClickEventArgs) Handles devAlert.ButtonClick
        Dim alt As Alerts.Alert = TryCast(e.Info.Tag, Alerts.Alert)
        ' Every button closes the alert form, but only the snooze button also sends the alert for
        ' snoozing.
        Select Case e.ButtonName
            Case "setSnooze"
                If alt IsNot Nothing Then SetSnooze(alt)

        End Select

        e.AlertForm.Close()

    End Sub

    Private Sub devAlert_AlertClick(sender As Object, e As DevExpress.XtraBars.Alerter.AlertClickEventArgs) Handles devAlert.AlertClick

        Dim alt As Alerts.Alert = TryCast(e.Info.Tag, Alerts.Alert)
        OpenAlert(alt)
        e.AlertForm.Close()

    End Sub

    ''' <summary>
    ''' The single alert is wrapped in an ArrayList because the event factory takes a list of
    ''' alerts.
    ''' </summary>
    Private Sub OpenAlert(alt As Alerts.Alert)
        EventFactory.Factory.RaiseOpenAlert(New ArrayList From {alt})

    End Sub


    Private Sub SetSnooze(alt As Alerts.Alert)
        EventFactory.Factory.RaiseSetAlertSnooze(New ArrayList From {alt})
    End Sub

    ''' <summary>
    ''' Applies the user's alert settings. Errors are logged rather than raised, so a bad value
    ''' leaves the earlier settings in place.
    ''' </summary>
    Private Sub UpdateAlertSettings(bAutoHide As Boolean, iDelay As Integer, iMaxCount As Integer)
        Try
            If bAutoHide Then
                ' AutoFormDelay is in milliseconds.
                devAlert.AutoFormDelay = iDelay
            Else
                devAlert.AutoFormDelay = 3600000 'Set to 1 hour if not auto hide.  Default is 15 secs
            End If

            devAlert.FormMaxCount = iMaxCount
        Catch ex As System.Exception
            LogError(ex.ToString, "UpdateAlertSettings")
        End Try
    End Sub

    'Email Drag Drop: a drop is taken when it is over the e-mail drop button (pbEmailDrop)
    Private Sub frmMain_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver
        ' DragEventArgs X and Y are screen coordinates, so they are tested against each link's
        ' screen bounds. Outside the button, DragTargetItem is cleared and the drop is refused.
        DragTargetItem = If(pbEmailDrop.Links.Cast(Of DevExpress.XtraBars.BarItemLink)().Any(Function(l) l.ScreenBounds.Contains(e.X, e.Y)), pbEmailDrop, Nothing)
        e.Effect = If(DragTargetItem Is Nothing, DragDropEffects.None, DragDropEffects.Copy)
    End Sub

    Private Sub frmMain_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        Dim mList As New List(Of Common_Objects.OutlookMailObject)
        Dim ulList As New List(Of Common_Objects.OutlookMailObject)

        ' DragTargetItem comes from the last DragOver, so drops released anywhere but the e-mail
        ' button are ignored.
        If DragTargetItem IsNot Nothing Then
            If e.Data.GetDataPresent("Object Descriptor") = True Then
                Dim exp As Microsoft.Office.Interop.Outlook.Explorer
                Dim objApp As Microsoft.Office.Interop.Outlook.Application
                Dim SLength As Integer = 0
                Dim filestream As IO.MemoryStream = New IO.MemoryStream()
                Dim memstream As IO.MemoryStream
                Dim byte1 As Byte()
                Dim buf As String = Nothing
                memstream = e.Data.GetData("Object Descriptor")
                byte1 = memstream.ToArray()
                memstream.Close()

                ' Zero bytes are skipped, so wide-character text in the descriptor reads as plain
                ' characters for the "outlook" search.
                For i As Integer = 0 To byte1.Length - 1
                    If byte1(i) <> 0 Then
                        buf += System.Convert.ToChar(byte1(i))
                    End If
                Next
                ' A descriptor from another source skips this block and reports with empty lists
                ' and a count of 0, which gives the "Nothing was attached" message.
                If buf.ToLower.IndexOf("outlook") <> -1 Then
                    objApp = New Microsoft.Office.Interop.Outlook.Application
                    exp = objApp.ActiveExplorer

                    Dim fileNames() As String = Nothing
                    Dim fileContents() As MemoryStream = Nothing
                    If e.Data.GetDataPresent("FileGroupDescriptorW") OrElse e.Data.GetDataPresent("FileGroupDescriptor") Then
                        Dim outlookDataObject As New CaliberDocuments.OutlookDataObject(e.Data)

                        fileNames = CType(outlookDataObject.GetData("FileGroupDescriptorW"), String())
                        fileContents = CType(outlookDataObject.GetData("FileContents"), MemoryStream())

                        ' File names and contents are paired by index with the Explorer selection,
                        ' so they are used only when the counts match. Outlook's Selection
                        ' collection is 1-based, hence i + 1.
                        If fileNames IsNot Nothing AndAlso fileContents IsNot Nothing AndAlso fileNames.Length = exp.Selection.Count Then
                            SLength = exp.Selection.Count

                            For i As Integer = 0 To exp.Selection.Count - 1
                                exp.Selection(i + 1).GetType()
                                Dim mObj As New Common_Objects.OutlookMailObject(i, CType(exp.Selection(i + 1), Microsoft.Office.Interop.Outlook.MailItem))
                                mObj.Filename = fileNames(i)
                                mObj.FileStream = fileContents(i)

                                ' The result of FindAndAttachEmail decides whether the item is
                                ' reported as linked or unlinked.
                                If FindAndAttachEmail(mObj) Then
                                    mList.Add(mObj)
                                Else
                                    ulList.Add(mObj)
                                End If


                            Next
                        End If
                    Else
                        ' Without file descriptor formats, the drop ends with no message at all.
                        Exit Sub
                    End If

                End If

                ShowEmailDropResults(mList, ulList, SLength)

                Exit Sub

            ElseIf e.Data.GetDataPresent(DataFormats.FileDrop) OrElse e.Data.GetDataPresent("FileNameW") OrElse e.Data.GetDataPresent("FileName") Then
                ' File drops may not be readable yet, so they go through the deferred path.
                BeginDeferredEmailDrop(e.Data)

            End If
        End If

    End Sub

    Private Sub ProcessDroppedEmailFiles(ByVal filenames() As String)
        Dim mList As New List(Of Common_Objects.OutlookMailObject)
        Dim ulList As New List(Of Common_Objects.OutlookMailObject)
        Dim SLength As Integer = 0


        Try
            ' Makes sure the temp folder under the user settings path exists before any dropped
            ' file is handled.
            If Not Directory.Exists(gUserSettingsPath & "temp") Then Directory.CreateDirectory(gUserSettingsPath & "temp")

            If filenames IsNot Nothing Then
                For y As Integer = 0 To filenames.Length - 1
                    Dim mObj As Common_Objects.OutlookMailObject
                    Dim fn As String = filenames(y)

                    If Not String.IsNullOrEmpty(fn) Then
                        ' Waits up to 10 tries of 250 ms, 2.5 seconds in all, for each file to
                        ' appear. A file still missing after that is skipped and is not counted.
                        For attempt As Integer = 1 To 10
                            If File.Exists(fn) Then
                                Exit For
                            End If

                            Threading.Thread.Sleep(250)
                        Next

                        If Not File.Exists(fn) Then Continue For

                        SLength += 1
                        ' The loop index y becomes the object's index even when earlier names were
                        ' skipped.
                        mObj = New Common_Objects.OutlookMailObject(y, fn)
                        If FindAndAttachEmail(mObj) Then
                            mList.Add(mObj)
                        Else
                            ulList.Add(mObj)
                        End If
                    End If
                Next
            End If

        Catch ex As System.Exception
            ' Any error stops the whole batch, and no results dialog is shown.
            MsgBox("An error occurred while attaching the dropped email.  The error was:  " & ex.Message, MsgBoxStyle.Exclamation, "Email Drag-and-Drop Results")
            Exit Sub
        End Try


        ShowEmailDropResults(mList, ulList, SLength)
    End Sub

    Private Sub ShowEmailDropResults(ByVal listLinkedItems As List(Of Common_Objects.OutlookMailObject), ByVal listUnlinkedItems As List(Of Common_Objects.OutlookMailObject), ByVal count As Integer)
        Dim iVerbosity As Integer

        Dim msgTitle As String = "Email Drag-and-Drop Results"
        Dim msgText As String = ""
        Dim msgStyle As MsgBoxStyle = MsgBoxStyle.Information

        'Notes:
        '  ListUnLinkedItems is a list of items that have no matching email addresses
        '  listLinkedItems is a list of items that was successfully linked to one ore more entities

        If listUnlinkedItems.Count = 0 Then '      All files were processed, and are linked
            ' A count of 0 with nothing unlinked means no usable item was processed.
            If count = 0 Then
                msgText = "Nothing was attached (no email recipients found)."
                msgStyle = MsgBoxStyle.Exclamation
            ElseIf count = 1 Then
                Dim iCount As Integer = 0
                Dim eAdd As Common_Objects.OutlookMailObject.EmailAddress = Nothing
                ' Counts the addresses that linked successfully. Exactly one success names its
                ' record, while two or more fall through to the report prompt below.
                For Each addr As Common_Objects.OutlookMailObject.EmailAddress In listLinkedItems(0).Addresses
                    If addr.Success Then
                        iCount += 1
                        eAdd = addr
                    End If
                Next
                If iCount = 1 AndAlso eAdd IsNot Nothing Then
                    msgText = "The email was successfully attached to " &
                        eAdd.RecordTypeString & ": " & eAdd.DisplayName & "."
                    msgStyle = MsgBoxStyle.Information
                End If

                If msgText = "" Then
                    msgText = "All emails were successfully attached.  Would you like to see a report?"
                    msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
                End If
            Else
                msgText = "All emails were successfully attached.  Would you like to see a report?"
                msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
            End If

        Else '   Indicate that some files either can't be processed correctly
            ' For example, 3 unlinked items give "there  were 3 errors."
            msgText = "The email drag-and-drop process completed, but there " & IIf(listUnlinkedItems.Count = 1, " was 1 error.", " were " & listUnlinkedItems.Count & " errors.") & vbNewLine &
                    vbNewLine &
                    "Would you like to see a report?"
            msgStyle = MsgBoxStyle.YesNo + MsgBoxStyle.Question
        End If

        iVerbosity = MsgBox(msgText, msgStyle, msgTitle)

        ' Only the Yes/No boxes can return Yes, so the single-success and nothing-attached
        ' messages never open the report.
        If iVerbosity = MsgBoxResult.Yes Then
            RunEmailDropReport(listLinkedItems, listUnlinkedItems)
        End If
    End Sub
#End Region

#Region "Helper Code"
    Private Sub BeginDeferredEmailDrop(ByVal data As IDataObject)
        ' When file names can already be read, they are processed at once and no timer is set up.
        Dim filenames() As String = TryGetDroppedFileNames(data)
        If filenames IsNot Nothing Then
            ProcessDroppedEmailFiles(filenames)
            Exit Sub
        End If

        ' Stores the data object and any async capability in form fields, so the timer tick can
        ' keep working on the same drop after this method returns.
        _pendingEmailDropData = data
        _pendingEmailDropAsync = GetAsyncCapability(data)
        _pendingEmailDropAttempts = 0
        If _pendingEmailDropAsync IsNot Nothing Then
            Try
                ' If starting the async operation throws, the capability is dropped and the timer
                ' still polls the plain data object.
                _pendingEmailDropAsync.StartOperation(IntPtr.Zero)
            Catch
                _pendingEmailDropAsync = Nothing
            End Try
        End If

        ' Polls every 250 ms through PendingEmailDropTimer_Tick, and the attempt counter is reset
        ' to 0 above for this drop.
        _pendingEmailDropTimer = New Timer()
        _pendingEmailDropTimer.Interval = 250
        AddHandler _pendingEmailDropTimer.Tick, AddressOf PendingEmailDropTimer_Tick
        _pendingEmailDropTimer.Start()
    End Sub

#End Region

End Class
