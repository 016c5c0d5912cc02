''' <summary>
''' Modal dialog for viewing and returning a board-approval override. The caller constructs it,
''' optionally seeding the checkbox and approver count from an ApprovalOverride, shows it, and reads
''' OverrideBoardApproval and NumberOfApprovers once Save or Close has set DialogResult. Each event
''' handler wraps its work in the same enter, fault and elapsed-time logging.
''' </summary>
Public Class frmBoardOverride

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim WatchMeNow As Stopwatch = Stopwatch.StartNew
        Try
            ' Assigning DialogResult on a modally shown form closes it and returns OK to the
            ' caller, which should read the two properties only after that.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' Rethrows after logging so the caller still gets the original exception with its
            ' stack trace.
            Throw
        Finally
            ' Sits in Finally so the elapsed time is logged whether the handler succeeded or
            ' threw.
            WatchMeNow.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), WatchMeNow.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim WatchMeNow As Stopwatch = Stopwatch.StartNew
        Try
            ' Cancel tells the caller to disregard the control values.
            DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            WatchMeNow.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), WatchMeNow.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Sub New(ByVal ao As APClasses.ApprovalOverride)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
        chkEnableBoard.Checked = ao.IsEnabled
        ' NumericUpDown throws ArgumentOutOfRangeException if the approver count lies outside the
        ' control's Minimum and Maximum.
        nudBoardApproved.Value = ao.NumberOfApprovers
    End Sub
    ''' <summary>
    ''' Without an ApprovalOverride the controls keep their designer defaults.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Icon = SharedObjects.Globals.Favicon
    End Sub

    Public ReadOnly Property OverrideBoardApproval() As Boolean
        Get
            Return chkEnableBoard.Checked
        End Get
    End Property

    Public ReadOnly Property NumberOfApprovers() As Integer
        Get
            ' Value is a Decimal and is narrowed to Integer here.
            Return nudBoardApproved.Value
        End Get
    End Property

    Private Sub frmCaliberInputBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim WatchMeNow As Stopwatch = Stopwatch.StartNew
        Try
            ' Repaints the whole client area with the themed gradient on every Paint event.
            ThemeTools.Functions.PaintGradient(ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            WatchMeNow.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), WatchMeNow.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

End Class
