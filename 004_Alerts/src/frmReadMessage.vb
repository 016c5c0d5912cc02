' Shows one alert to the user. The constructor stores the alert and whether it is a user message.
' Load fills the From and message boxes, then looks up an author ID through the shared data
' object. A nonzero ID lets Reply raise a reply event to that author. A failure in either step
' shows a message box and stops loading.
Imports CaliberData
Imports SharedObjects
Imports DevExpress.XtraEditors
Imports AlmeVo
Imports EventFactory

Public Class frmReadMessage
    Private mAlert As Alert = Nothing
    Private mIsMessage As Boolean = False
    ''' <summary>
    ''' Set by DisplayReply; zero means there is no author, so Reply does nothing.
    ''' </summary>
    Private mAuthorID As Integer = 0
    Private bLoading As Boolean = False

    Private mReplyID As Integer = Nothing

    Public Sub New(ByVal alt As alert, bIsMessage As Boolean)
        'The user is provided with the ability to view messages.

        Me.InitializeComponent()
        Me.Icon = SharedObjects.Globals.Favicon

        mAlert = alt
        mIsMessage = bIsMessage
    End Sub

    Private Function DisplayMessage(ByRef erMsg As String) As Boolean

        Try
            bLoading = True

            If mAlert IsNot Nothing Then
                If mIsMessage Then
                    Dim strFrom As String = ""
                    Dim strBody As String = ""
                    ' Sender and body share one string split on the pipe, with empty pieces
                    ' dropped. So "Message from Admin|See you" gives From "Admin" and body "See
                    ' you", but "|See you" puts the body in From.
                    Dim strArray() As String = mAlert.AlertText.Split(New Char() {"|"c}, StringSplitOptions.RemoveEmptyEntries)

                    If strArray.Length > 0 AndAlso strArray(0) IsNot Nothing Then strFrom = strArray(0).Replace("Message from ", "")
                    If strArray.Length > 1 AndAlso strArray(1) IsNot Nothing Then strBody = strArray(1)

                    txtFrom.Text = strFrom
                    txtMessage.Text = strBody
                Else
                    txtMessage.Text = mAlert.AlertText
                    ' Other alerts show their full text and name a sender by source type, with a
                    ' generic label as fallback.
                    Select Case mAlert.SourceType
                        Case AlmeVo.Enums.AlertSourceTypes.Veltalix
                            txtFrom.Text = "Advance Automation- Veltalix"
                        Case AlmeVo.Enums.AlertSourceTypes.Avid
                            txtFrom.Text = "Advance Automation- AVID"
                        Case Else
                            txtFrom.Text = "Global Message"
                    End Select
                End If

                Me.ActiveControl = btnCancel
                bLoading = False
            End If
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try

        Return True
    End Function

    Private Function DisplayReply(ByVal ddt As CaliberData.Data, ByRef erMsg As String) As Boolean
        If mAlert IsNot Nothing AndAlso mAlert.AlertEventType <> AlmeVo.Enums.AlertEventTypes.None Then
            Try
                ' Indexing the alert with the shared data object yields the author ID; a nonzero
                ' value shows Reply.
                mAuthorID = mAlert(ddt)
                If mAuthorID <> 0 Then btnReply.Visible = True
            Catch ex As Exception
                erMsg = ex.ToString
                Return False
            End Try
        End If

        Return True

    End Function

    Private Sub frmReadMessage_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim erMsg As String = ""

        ' If the message cannot be displayed, the reply lookup never runs.
        If Not DisplayMessage(erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

        If Not DisplayReply(Globals.DT, erMsg) Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Exit Sub
        End If

    End Sub

    Private Sub btnReply_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnReply.Click
        ' The author ID is sent as a one-item recipient list, along with the shown text.
        If mAuthorID <> 0 Then EventFactory.Factory.RaiseReplyToMessage(New ArrayList From {mAuthorID}, txtMessage.Text)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    Private Sub frmReadMessage_Paint(ByVal sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        ' Each repaint fills the whole client area with the theme gradient.
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub
End Class
