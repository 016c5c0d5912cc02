' Lets a user pick title, body and background colors for one task type, previews them on the
' form's panels and labels, and saves them as a per-user override through a stored procedure.
' Loading sets the working colors to the task type's override colors where they are set, and
' otherwise to its base colors. It also keeps the base colors for reset. Each panel click edits
' one working color by reference and repaints the preview. Save sends the colors and an insert
' flag to the database, then closes the dialog with OK.
Imports System.Data.OleDb
Imports ThemeTools.Functions
Imports AlmeVo
Imports CaliberData

Public Class frmColorPicker

#Region " Class level declarations"
    Private mUserID As Integer = 0
    Private mTaskType As TaskType = Nothing
    Private mBrandName As String = ""
    Private mTitleColor As Color = Color.White
    Private mBodyColor As Color = Color.White
    ''' <summary>
    ''' Same value as the default background tested in SaveOverride; changing one without the other
    ''' alters when an override is inserted.
    ''' </summary>
    Private mBackgroundColor As Color = Color.FromArgb(57, 81, 133)
    ''' <summary>
    ''' Base colors of the task type, captured in LoadForm so the reset button can restore them.
    ''' </summary>
    Private mGlobalTitle As Color = Color.White
    Private mGlobalBody As Color = Color.White
    Private mGlobalBackground As Color = Color.FromArgb(57, 81, 133)
    ''' <summary>
    ''' True after a reset until the next confirmed color dialog; it stops SaveOverride from
    ''' inserting an override.
    ''' </summary>
    Private bReset As Boolean = False
#End Region

#Region " Constructors"

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon

    End Sub

    Public Sub New(ByVal iUserID As Integer, oTaskType As TaskType, sBrandName As String)
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon

        mUserID = iUserID
        mTaskType = oTaskType
        mBrandName = sBrandName
    End Sub

#End Region

#Region " General Functions"

    ''' <summary>
    ''' Without a task type nothing is assigned and the preview is not refreshed, so the panels keep
    ''' their designer colors, yet the result is still True.
    ''' </summary>
    Private Function LoadForm(ByRef erMsg As String) As Boolean
        Try
            If mTaskType IsNot Nothing Then
                'If title is not 0 then assign it
                If mTaskType.OverrideNameColor = Nothing Then
                    mTitleColor = mTaskType.NameColor
                Else
                    mTitleColor = mTaskType.OverrideNameColor
                End If

                'If body is not 0 then assign it
                If mTaskType.OverrideTextColor = Nothing Then
                    mBodyColor = mTaskType.TextColor
                Else
                    mBodyColor = mTaskType.OverrideTextColor
                End If

                'If background is not 0 then assign it
                If mTaskType.OverrideBackgroundColor = Nothing Then
                    mBackgroundColor = mTaskType.BackgroundColor
                Else
                    mBackgroundColor = mTaskType.OverrideBackgroundColor
                End If

                'Store global values incase of reset
                mGlobalTitle = mTaskType.NameColor
                mGlobalBody = mTaskType.TextColor
                mGlobalBackground = mTaskType.BackgroundColor
                'Update preview
                If Not ShowPreview(erMsg) Then
                    Return False
                End If

            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    Private Function ShowPreview(ByRef erMsg As String) As Boolean

        Try
            pnlBackground.BackColor = mBackgroundColor
            pnlBody.BackColor = mBodyColor
            pnlTitle.BackColor = mTitleColor
            pnlPreview.BackColor = mBackgroundColor
            lblBodyText.ForeColor = mBodyColor
            lblNameText.ForeColor = mTitleColor
        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' The color is passed ByRef, so the caller's field itself changes. On Cancel it and bReset
    ''' stay as they were, but the preview is still repainted.
    ''' </summary>
    Private Function ChooseColor(ByRef c As Color, ByRef erMsg As String) As Boolean

        Try
            Dim cd As New ColorDialog With {
                .Color = c
            }
            If cd.ShowDialog = DialogResult.OK Then
                c = cd.Color
                ' Choosing OK clears the reset flag even if the same color is picked again.
                bReset = False
            End If

            'update preview
            If Not ShowPreview(erMsg) Then
                Return False
            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Without a task type, or when the type or user ID is not positive, nothing is written and
    ''' True is returned, so Save still closes the dialog with OK.
    ''' </summary>
    Private Function SaveOverride(ByRef erMsg As String) As Boolean

        Try
            'Make sure we have a task type, then a user, and finally a type id
            If mTaskType IsNot Nothing AndAlso (mTaskType.TypeID > 0 And mUserID > 0) Then

                ' Nothing for an Integer is 0, so when every color matches the default, zeros are
                ' sent with the insert flag False.
                Dim iTitleColor As Integer = Nothing
                Dim iBodyColor As Integer = Nothing
                Dim iBackgroundColor As Integer = Nothing
                Dim bInsertIfEmpty As Boolean = False
                'if initial colors are not default value, try to insert data regardless
                If mTitleColor <> Color.White Or mBodyColor <> Color.White Or
                    mBackgroundColor <> Color.FromArgb(57, 81, 133) Then
                    bInsertIfEmpty = True
                    'if colors were not changed by user from load though they are default, do not insert data
                    If bReset = True Then
                        bInsertIfEmpty = False
                    End If
                    'store converted overrides - .net conversion because the way the db treats the int with .tosbyte and .toargb is wrong
                    iTitleColor = mTitleColor.ToArgb
                    iBodyColor = mBodyColor.ToArgb
                    iBackgroundColor = mBackgroundColor.ToArgb
                End If

                'save or update our info
                Dim cParams As OleDbParameter() = (New ArrayList From {
                        BuildParam.BuildParam(OleDbType.Integer, mUserID, "@UserID", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDbType.Integer, mTaskType.TypeID, "@TypeID", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDbType.Boolean, bInsertIfEmpty, "@InsertOverride", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDbType.Integer, iTitleColor, "@TitleColor", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDbType.Integer, iBodyColor, "@BodyColor", ParameterDirection.Input, 0),
                        BuildParam.BuildParam(OleDbType.Integer, iBackgroundColor, "@BackgroundColor", ParameterDirection.Input, 0)
                    }).ToArray(GetType(OleDbParameter))
                ' A False result is passed up with whatever message the call leaves in erMsg.
                If Not New CaliberData.Data().ExecuteSP("[SaveTaskColorOverride]", cParams, erMsg) Then
                    Return False
                End If

            End If

        Catch ex As Exception
            erMsg = ex.Message
            Return False
        End Try
        'successful
        Return True

    End Function

#End Region

#Region " Control Events"

    Private Sub frmColorPicker_Load(sender As Object, e As EventArgs) _
        Handles Me.Load
        Dim erMsg As String = ""
        ' A load failure is only reported; the form stays open with whatever colors were set
        ' before the error.
        If LoadForm(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
        End If

    End Sub

    Private Sub btnResetDefaults_Click(sender As Object, e As EventArgs) _
        Handles btnResetDefaults.Click
        ' The flag is set first, so a save right after a reset sends the base colors with the
        ' insert flag False.
        bReset = True
        mTitleColor = mGlobalTitle
        mBodyColor = mGlobalBody
        mBackgroundColor = mGlobalBackground
        Dim erMsg As String = ""
        If ShowPreview(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
        End If
    End Sub

    Private Sub pnlTitle_Click(sender As Object, e As EventArgs) _
        Handles pnlTitle.Click
        Dim erMsg As String = ""
        ' The handlers for the three panels differ only in which field they hand to ChooseColor.
        If ChooseColor(mTitleColor, erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
        End If
    End Sub

    Private Sub pnlBody_Click(sender As Object, e As EventArgs) _
        Handles pnlBody.Click
        Dim erMsg As String = ""
        If ChooseColor(mBodyColor, erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
        End If
    End Sub

    Private Sub pnlBackground_Click(sender As Object, e As EventArgs) _
        Handles pnlBackground.Click
        Dim erMsg As String = ""
        If ChooseColor(mBackgroundColor, erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) _
        Handles btnSave.Click
        Dim erMsg As String = ""
        ' On failure the dialog stays open so the user can retry or cancel.
        If SaveOverride(erMsg) = False Then
            MsgBox(erMsg, MsgBoxStyle.Exclamation, mBrandName)
        Else
            ' Setting DialogResult closes a modal form and returns OK to the caller.
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) _
        Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmColorPicker_Paint(sender As Object, e As PaintEventArgs) _
        Handles Me.Paint
        ' Repaints the gradient over the whole client area on every Paint event.
        PaintGradient(Me.ClientRectangle, e)
    End Sub

#End Region

End Class
