' Lets the user write a message, pick recipients in ucRecipients, optionally schedule it, and send
' it as an alert. Clicking Send copies the checked recipients into mSendList, validates the text
' and recipient count, then saves one alert and creates a subscription for each recipient. The
' date picked in the schedule dialog is held in mScheduleDate and decides which subscription call
' is made. The constructor reads a server setting for the spell checker, and the Load handler then
' turns on as-you-type checking unless that setting disabled it.
Imports DevExpress.XtraSpellChecker

Public Class frmSendMessage
    Private mDS As DataSet = Nothing
    Private mSendList As List(Of SharedObjects.ComboObj) = Nothing
    ''' <summary>
    ''' Date.MinValue means no schedule was picked, so the message is shown at once.
    ''' </summary>
    Private mScheduleDate As Date = Date.MinValue
    Private mFromIDs As ArrayList
    Private bHideRoles As Boolean = False
    Private mPrevious As String = ""
    Private bDisabled As Boolean = False

    Public Sub New()
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
    End Sub

    ''' <summary>
    ''' Copies the ids without duplicates, e.g. {3, 5, 3} becomes {3, 5}. The parameterless
    ''' constructor skips the spell-checker setup, so mFromIDs stays Nothing and mPrevious stays
    ''' empty.
    ''' </summary>
    Public Sub New(ByRef ar As ArrayList, ByVal sPrevious As String)
        InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon
        InitializeSpellChecker()
        mFromIDs = New ArrayList
        For Each id As Integer In ar
            If Not mFromIDs.Contains(id) Then mFromIDs.Add(id)
        Next
        mPrevious = sPrevious
    End Sub

    ''' <summary>
    ''' Runs from the constructor, before Load reads bDisabled.
    ''' </summary>
    Private Sub InitializeSpellChecker()
        Try
            Dim sDisabled = ""
            Globals.DT.SelectScalarString("EXEC GetSettingValue 'DisableSpellCheckerDevExpress'", sDisabled, "")
            ' Any non-empty setting value disables as-you-type checking. If the query throws, the
            ' error is swallowed and bDisabled stays False.
            If sDisabled <> "" Then
                bDisabled = True
                spMain.CheckAsYouTypeOptions.CheckControlsInParentContainer = False
                spMain.SpellCheckMode = SpellCheckMode.OnDemand
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds mSendList on every Send click, so unchecking a recipient between clicks takes
    ''' effect.
    ''' </summary>
    Private Function GetSelectedEmployees(ByRef erMsg As String) As Boolean
        Try
            mSendList = New List(Of SharedObjects.ComboObj)
            For Each CUser In ucRecipients.Users
                mSendList.Add(CUser)
            Next
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Reads mSendList, so GetSelectedEmployees must run first or Count is read from Nothing.
    ''' </summary>
    Private Function Validation() As Boolean
        If Me.txtMessage.Text = "" Then
            MsgBox("You must type a message.")
            Return False
        End If
        If mSendList.Count = 0 Then
            MsgBox("You must select at least one recipient.")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Falls back to the local clock if the server value cannot be converted or the call throws.
    ''' </summary>
    Private Function GetServerTime() As Date
        Try
            Dim sReturn = ""
            Dim dt As Date
            Dim oChk As Object = Nothing
            Dim sSQL = "EXEC [GetServerDateTime]"
            If Globals.DT.SelectScalarObject(sSQL, oChk, "d", sReturn) = True Then
                Try
                    dt = CDate(oChk)
                    Return dt
                Catch ex As Exception
                    Return Date.Now
                End Try
            End If
        Catch ex As Exception
            Return Date.Now
        End Try
    End Function

    Private Function SendMessage(ByRef erMsg As String) As Boolean
        Try
            ' The alert is saved first so that AlertID exists before any subscription refers to
            ' it.
            Dim alrt As New Alerts.Alert
            alrt.AlertDate = DateTime.Now
            ' Sender name and message body are joined with "||", e.g. "Message from Ann
            ' Lee||Hello".
            alrt.AlertText = "Message from " & SharedObjects.Globals.gUsr.FirstName & " " & SharedObjects.Globals.gUsr.LastName & "||" & Me.txtMessage.Text
            alrt.AlertEventType = AlmeVo.Enums.AlertEventTypes.MessageArrived
            alrt.DisplayOn = mScheduleDate
            If Not alrt.SaveAlert(Globals.DT, erMsg) Then
                Return False
            End If
            ' Validation refuses a send with no recipients checked, so the list is not empty here.
            If mSendList.Count > 0 Then
                For Each pid In mSendList
                    ' With no schedule the procedure gets NULL for the display date; otherwise the
                    ' date goes in as a typed parameter.
                    If alrt.DisplayOn = [Date].MinValue Then
                        Dim sSQL As String = "EXEC [CreateAlertSubscription] " & AlmeVo.xNullFunctions.iNull(pid.ID, 1) & ", " & AlmeVo.xNullFunctions.iNull(alrt.AlertID, 1) & ", NULL"
                        If Globals.DT.ExecuteSQL(sSQL, erMsg) = False Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                            Return False
                        End If
                    Else
                        Dim ar = New ArrayList
                        ar.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(pid.ID, 0), "@UserID", ParameterDirection.Input, 0))
                        ar.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Integer, AlmeVo.xNullFunctions.iNull(alrt.AlertID, 0), "@AlertID", ParameterDirection.Input, 0))
                        ar.Add(AlmeVo.BuildParam.BuildParam(OleDb.OleDbType.Date, alrt.DisplayOn, "@DisplayOn", ParameterDirection.Input, 0))
                        Dim sp() As OleDb.OleDbParameter = ar.ToArray(GetType(OleDb.OleDbParameter))
                        If Not Globals.DT.ExecuteSP("[CreateAlertSubscription]", sp, erMsg) Then
                            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Return False
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Function DisplayPrevious(ByRef erMsg As String) As Boolean
        Try
            If mPrevious <> "" Then
                ' Puts two blank lines and a separator before the old text, so the cursor at
                ' position 0 leaves room for the reply above the quoted message.
                mPrevious = mPrevious.Insert(0, vbCrLf & vbCrLf & "--------Previous Message--------" & vbCrLf & vbCrLf)
                Me.txtMessage.Text = mPrevious
                Me.txtMessage.SelectionStart = 0
                Me.txtMessage.Focus()
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Sub frmSendMessage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim erMsg As String = ""
        ' bDisabled was already set by InitializeSpellChecker in the constructor.
        If Not bDisabled Then
            Me.spMain.SpellCheckMode = SpellCheckMode.AsYouType
            Me.spMain.ParentContainer = Me
            Me.spMain.CheckAsYouTypeOptions.CheckControlsInParentContainer = True
            Me.spMain.Check(Me.txtMessage)
        End If
        If Not DisplayPrevious(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If
    End Sub

    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Dim erMsg As String = ""
        ' Must come before Validation, which counts mSendList.
        If Not GetSelectedEmployees(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
            Exit Sub
        End If
        If Validation() Then
            If Not SendMessage(erMsg) Then
                MsgBox(erMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
                Exit Sub
            Else
                ' Setting DialogResult closes the modal form, which tells the caller the send
                ' succeeded.
                Me.DialogResult = DialogResult.OK
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmSendMessage_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub

    Private Sub btnSchedule_Click(sender As Object, e As EventArgs) Handles btnSchedule.Click
        Using frm As New Common_Objects.frmCalendarClock
            If frm.ShowDialog() = DialogResult.OK Then
                ' A cancelled dialog leaves the previous value, or MinValue if no schedule was
                ' ever picked.
                mScheduleDate = frm.Reminder
            End If
        End Using
    End Sub

    Private Sub chkCheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkCheckAll.CheckedChanged
        Dim sEr As String = ""
        ' Checks every recipient in ucRecipients. Any error is shown and the box is left as the
        ' user set it.
        If Not ucRecipients.CheckUncheckAll(True, sEr) Then
            MessageBox.Show(sEr, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        chkCheckAll.Checked = True
    End Sub

    Private Sub chkUncheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkUncheckAll.CheckedChanged
        Dim sEr As String = ""
        ' Clears every recipient's check, the mirror of the handler above.
        If Not ucRecipients.CheckUncheckAll(False, sEr) Then
            MessageBox.Show(sEr, AlmeVo.Globals.gBrandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        chkUncheckAll.Checked = False
    End Sub

End Class
