Public Class frmSelectDate

    Private mIsARReversal As Boolean = False
    Private mOrigPosting As Date = New Date(2000, 1, 1)
    Private mClientID As Integer = 0

    Public Property SelectedDate() As Date
        Get
            ' Drops any time part, so 15:30 on 3 Mar returns 3 Mar at midnight.
            Return New Date(mcMain.EditValue.Year, mcMain.EditValue.Month, mcMain.EditValue.Day)
        End Get
        Set(ByVal dDate As Date)
            mcMain.EditValue = dDate
        End Set
    End Property

    Public ReadOnly Property ShowReversal() As Boolean
        Get
            Return chkShowReversal.Checked
        End Get
    End Property

#Region " All AR Reversal are now not backdated reversed 010718 "

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Icon = Globals.Favicon
        chkShowReversal.Visible = False
        ' Sets the default value
        mcMain.SetSelection(Date.Today)

    End Sub

    Public Sub New(ByVal SelectedDate As Date)
        ' This call is required by the Windows form designer.
        MyBase.New()
        InitializeComponent()
        Icon = Globals.Favicon
        chkShowReversal.Visible = False
        ' Add any initialization after the InitializeComponent() call.
        If SelectedDate < New Date(2001, 1, 1) Then
            ' Dates before 2001 fall back to today.
            mcMain.SetSelection(Date.Today)
        Else
            mcMain.SetSelection(SelectedDate)
        End If
    End Sub

    ''' <summary>
    ''' No selection is set here. Load picks it from the original posting date once this form is
    ''' shown.
    ''' </summary>
    Public Sub New(ByVal bIsReversal As Boolean, ByVal dOrigPosting As Date, ByVal iClientID As Integer)
        ' This call is required by the Windows form designer.
        MyBase.New()
        InitializeComponent()
        Icon = Globals.Favicon
        ' Add any initialization after the InitializeComponent() call.
        If bIsReversal = True Then
            chkShowReversal.Visible = True
            mIsARReversal = True
            mOrigPosting = dOrigPosting
            mClientID = iClientID
        End If

    End Sub

#End Region

    Public Sub New(ByVal Prompt As String) ' Use this if the user defines what the Prompt reads
        ' This call is required by the Windows form designer.
        MyBase.New()
        InitializeComponent()
        Icon = Globals.Favicon
        chkShowReversal.Visible = False
        lblMain.Text = Prompt
        ' Sets the default value
        mcMain.SetSelection(Date.Today)

    End Sub

    Private Sub frmSelectDate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If mIsARReversal Then
            ' Without a usable original date or a positive client ID, the reversal starts at
            ' today.
            If mOrigPosting > New Date(1900, 1, 1) And mClientID > 0 Then
                ' Make sure the original posting is not in a closed period - it makes no sense to back date posting in a closed period
                If mOrigPosting < Globals.CCSettings.GetLastClosingDate(mClientID, AlmeVo.Enums.ClosingTypes.AR) Then
                    ' Moves the start to the day after the last AR closing, e.g. a closing on 31
                    ' Jan gives 1 Feb.
                    mOrigPosting = Globals.CCSettings.GetLastClosingDate(mClientID, AlmeVo.Enums.ClosingTypes.AR).AddDays(1)
                End If
                mcMain.SetSelection(mOrigPosting)
            Else
                mcMain.SetSelection(Date.Today)
            End If
        End If
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Only a reversal dated after today asks for confirmation. Answering No leaves
        ' DialogResult unset, so the dialog stays open for another pick.
        If mIsARReversal = False _
            OrElse New Date(mcMain.EditValue.Year, mcMain.EditValue.Month, mcMain.EditValue.Day) <= Date.Today _
            OrElse MessageBox.Show("The selected date will post this Reversal into the future. Do you wish to proceed?", _
                "Future Reversal", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmSelectDate_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ThemeTools.Functions.PaintGradient(ClientRectangle, e)
    End Sub

End Class
