' Edits a late-fee exception for a unit account: its end date, reason, and delinquency and
' interest flags. One constructor starts from an account ID only, while the other loads an
' existing AccountException into the controls. Clicking Save validates the input, copies the
' controls into the object, saves it unless told not to, and closes with OK. Callers read the
' result from LatefeeExceptionObject.
Imports Common_Objects
Imports AlmeVo.Globals
Imports SharedObjects.Globals

Public Class frmLateFeeException
    Private mLFE As AccountException
    Private mUnitAccountID As Integer = 0
    ''' <summary>
    ''' When False, Save only updates the in-memory object, and the caller must persist
    ''' LatefeeExceptionObject itself.
    ''' </summary>
    Private _PushToDatabase As Boolean = True

    Public Sub New(ByVal UnitAccountID As Integer, ByVal bPushToDatabase As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = Favicon
        ' Add any initialization after the InitializeComponent() call.
        mUnitAccountID = UnitAccountID
        _PushToDatabase = bPushToDatabase
    End Sub
    Public Sub New(ByVal lfe As AccountException, ByVal bPushToDatabase As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Icon = Favicon
        ' Add any initialization after the InitializeComponent() call.
        mLFE = lfe
        mUnitAccountID = lfe.UnitAccountID
        Me.dtpEndDate.Value = lfe.EndDate
        ' lfe and its Reason must not be Nothing, since both are dereferenced here.
        Me.txtReason.Text = lfe.Reason.Trim
        Me.chkDelinquency.Checked = lfe.Delinquency
        Me.chkInterest.Checked = lfe.Interest
        _PushToDatabase = bPushToDatabase
    End Sub

    Public ReadOnly Property LatefeeExceptionObject As AccountException
        Get
            Return mLFE
        End Get
    End Property
    ''' <summary>
    ''' Returns False with erMsg set on failure; any exception is caught and its message passed
    ''' back.
    ''' </summary>
    Private Function Save(ByRef erMsg As String) As Boolean
        Try
            ' Only after the account-ID constructor is mLFE still Nothing; the object created here
            ' is reused if Save is retried.
            If mLFE Is Nothing Then
                mLFE = New AccountException
                mLFE.UnitAccountID = mUnitAccountID
            End If

            ' These fields change even when the database save then fails.
            mLFE.EndDate = dtpEndDate.Value
            mLFE.Reason = txtReason.Text.Trim
            mLFE.Delinquency = chkDelinquency.Checked
            mLFE.Interest = chkInterest.Checked

            If _PushToDatabase AndAlso Not mLFE.Save(erMsg) Then Return False


        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True
    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtReason.Text.Trim = "" Then
            MsgBox("You must enter a reason to suspend late fees.", MsgBoxStyle.Information, gBrandName)
            txtReason.Focus()
            Exit Sub
        End If
        ' At least one of the two flags must be set.
        If Not chkDelinquency.Checked And Not chkInterest.Checked Then
            MsgBox("You must select delinquency, interest or both for this exception.", MsgBoxStyle.Information, gBrandName)
            Exit Sub
        End If

        Dim erMsg As String = ""
        Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor show before Save blocks the UI thread.
        Application.DoEvents()
        If Not Save(erMsg) Then
            Cursor = Cursors.Default
            Application.DoEvents()
            MsgBox(erMsg, MsgBoxStyle.Exclamation, gBrandName)
            Exit Sub
        End If
        Cursor = Cursors.Default
        Application.DoEvents()

        ' Setting DialogResult closes the modal dialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmLateFeeException_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
