' Shows a modal options dialog for an AP distribution report. The constructor fills a checked list
' with bank-linked GL accounts from a stored procedure and pre-checks those whose IDs the caller
' passed in. It also sets default dates and can hide either the date pickers or the three include
' check boxes. When OK is clicked, the dates and the checked accounts' IDs and display names are
' copied into fields, and the read-only properties expose those fields. Those properties are
' filled only on an OK result, so callers should read them only after that.
Imports AlmeVo.xNullFunctions
Imports SharedObjects
Imports ThemeTools.Functions

Public Class frmAPDistReportOptions

    ''' <summary>
    ''' Selects whether both pickers form a from/to range or dtpFrom alone is a period end date,
    ''' both for the layout here and when OK copies the values.
    ''' </summary>
    Private m2Dates As Boolean = False
    Private mFromDate As Date
    Private mToDate As Date
    Private mARAccountIDS As ArrayList
    Private mARAccountNames As ArrayList

    Public Sub New(ByVal iClientID As Integer, ByVal bHideDates As Boolean, ByVal arAccountIDS As ArrayList, ByVal bShowCheckBoxes As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Me.Icon = SharedObjects.Globals.Favicon

        ' One click toggles an item's check mark instead of first selecting the item.
        Me.clbBanks.CheckOnClick = True

        m2Dates = True
        If Not m2Dates Then
            'set the name for what is needed and hide the other box
            Me.dtpTo.Visible = False
            Me.lblBottom.Visible = False
            Me.lblTop.Text = "Period End Date"
            'set the default date as the first day of this month, less a minute
            Me.dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)
        Else
            'set the default dates to the first of last month and the last minute of that month
            Me.dtpFrom.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMonths(-1)
            Me.dtpTo.Value = New Date(Date.Today.Year, Date.Today.Month, 1, 0, 0, 0).AddMinutes(-1)
        End If

        'load the banks
        Dim sSQL As String = ""
        ' The client ID, passed through iNull, is appended to the EXEC text, and the rows land in
        ' the table named "GLAccts".
        sSQL = CStr("EXEC [LoadAPBankLinkedGLAccounts] " & iNull(iClientID, 1, True))
        Dim ds As New DataSet
        Dim sErr As String = ""
        If Globals.DT.SelectFill(sSQL, "GLAccts", ds, sErr) Then
            For Each dr As DataRow In ds.Tables("GLAccts").Rows
                Dim xObj As New ComboObj(CInt(iNull(dr("AccountID"), 0, True)), sNull(dr("AccountNumber"), 0, True) & "-" & sNull(dr("AccountName"), 0, True))
                xObj.Tag = dr
                If arAccountIDS IsNot Nothing Then
                    ' An account starts checked only when its ID is in arAccountIDS, and a Nothing
                    ' list leaves every account unchecked.
                    If arAccountIDS.Contains(xObj.ID) Then
                        Me.clbBanks.Items.Add(xObj, True)
                    Else
                        Me.clbBanks.Items.Add(xObj, False)
                    End If
                Else
                    Me.clbBanks.Items.Add(xObj, False)
                End If
            Next
        Else
            ' When loading fails, the list stays empty and the dialog still opens, so OK cannot
            ' succeed because it requires a checked item.
            MsgBox("Unable to load the accounts." & vbCrLf & sErr, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
        End If

        'check to hide the dates
        If bHideDates Then
            Me.dtpFrom.Visible = False
            Me.dtpTo.Visible = False
            Me.lblBottom.Visible = False
            Me.lblTop.Visible = False
            'move the options up
            Me.Label1.Location = Me.lblTop.Location
            ' Height grows by the gap before Top moves, so the bottom edge stays in place. With
            ' Top 80 and lblTop bottom 30, height gains 50 and Top becomes 30.
            Me.clbBanks.Height += (Me.clbBanks.Top - Me.lblTop.Bottom)
            Me.clbBanks.Top = Me.lblTop.Bottom
        End If

        If bShowCheckBoxes Then
            Me.chkIncludeAttachments.Visible = True
            Me.chkIncludeSummary.Visible = True
            Me.chkIncludeCheckImages.Visible = True
        Else
            ' When the check boxes are not shown, the form is shortened by 30 pixels.
            Me.Height -= 30
        End If

    End Sub

#Region "Properties"

    Public Property IncludeSummary() As Boolean
        Get
            Return Me.chkIncludeSummary.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.chkIncludeSummary.Checked = value
        End Set
    End Property
    Public Property IncludeAttachment() As Boolean
        Get
            Return Me.chkIncludeAttachments.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.chkIncludeAttachments.Checked = value
        End Set
    End Property
    Public Property IncludeCheckImages() As Boolean
        Get
            Return Me.chkIncludeCheckImages.Checked
        End Get
        Set(ByVal value As Boolean)
            Me.chkIncludeCheckImages.Checked = value
        End Set
    End Property

#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If m2Dates Then
            mFromDate = dtpFrom.Value
            mToDate = dtpTo.Value
        Else
            ' In single-date mode the lone picker value is the period end and is stored as ToDate,
            ' and FromDate is not assigned.
            mToDate = dtpFrom.Value
        End If

        ' Both lists are replaced on every OK click before validation, so a rejected attempt
        ' leaves them empty instead of keeping an earlier selection.
        mARAccountIDS = New ArrayList
        mARAccountNames = New ArrayList
        'check at least one is selected
        If Me.clbBanks.CheckedItems().Count = 0 Then
            MsgBox("You must select at least one account.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
            ' Leaving without setting DialogResult keeps the modal dialog open so the user can
            ' correct the selection.
            Exit Sub
        End If

        For Each xObj As ComboObj In clbBanks.CheckedItems()
            mARAccountIDS.Add(xObj.ID)
            ' Each name sits at the same index as its ID in AccountIDS.
            mARAccountNames.Add(xObj.ToString())
        Next

        ' Setting DialogResult closes a dialog shown with ShowDialog and returns OK to the caller.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Public ReadOnly Property FromDate() As Date
        Get
            Return mFromDate
        End Get
    End Property

    Public ReadOnly Property ToDate() As Date
        Get
            Return mToDate
        End Get
    End Property

    Public ReadOnly Property AccountIDS() As ArrayList
        Get
            Return mARAccountIDS
        End Get
    End Property

    Public ReadOnly Property AccountNames() As ArrayList
        Get
            Return mARAccountNames
        End Get
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmAPDistReportOptions_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Repaints the gradient across the whole client area on each Paint event.
        ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
    End Sub
End Class
