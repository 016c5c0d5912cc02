' A dialog that tells the user a vendor exists but is not assigned to a named client, and lets
' them continue (OK) or cancel. The constructor builds the message and widens the form to fit it.
' Each handler runs inside the same logging wrapper under the "AP.New Invoice Entry" category: it
' records entry, times the body, and logs any fault before rethrowing it.
Imports SharedObjects
Public Class frmNewVendor

#Region "Variables"

    ''' <summary>
    ''' Message prefix; the constructor appends the client name and a period.
    ''' </summary>
    Dim mtxt As String = "This vendor exists but is not assigned to "

#End Region

#Region "Constructor"

    Public Sub New(ByVal title As String, ByVal clntName As String)
        InitializeComponent()

        Icon = Globals.Favicon
        Label1.Text = mtxt & clntName & "."
        Me.Text = title
        ' Width is the label width plus its left offset on both sides plus 4 pixels. For example,
        ' a 300-wide label at Left 12 gives 328.
        Me.Width = Label1.Width + 2 * Label1.Left + 4
    End Sub

#End Region

#Region "Button Method"

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim mi As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(mi, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ' Setting DialogResult closes a form shown with ShowDialog and returns OK to the
            ' caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(mi, ex)
            ' Rethrows the exception unchanged; the Finally block still logs the elapsed time.
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(mi, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim mi As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(mi, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(mi, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(mi, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub

#End Region

    Private Sub frmNewVendor_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim mi As System.Reflection.MethodBase = System.Reflection.MethodBase.GetCurrentMethod()
        LoggingService.MethodTimeLogger.Enter(mi, "AP.New Invoice Entry", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(mi, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(mi, sw.ElapsedMilliseconds, "AP.New Invoice Entry")
        End Try
    End Sub
End Class
