' Shows a modal dialog that collects a file path and import options. The constructor seeds the
' path box from the caller's path and checks the preview option. Read-only properties expose the
' trimmed text and the checkbox states, to be read after the dialog closes. Browse opens a file
' picker filtered by the extension of the path passed in. Continue and Cancel set the DialogResult
' that ends the modal session, and every handler is wrapped in the logging service's enter, fault
' and elapsed-time calls, rethrowing any exception.
Imports System.Reflection

Public Class frmSimplePath
    ''' <summary>
    ''' Holds the constructor's path. It only drives the browse filter and the picker's starting
    ''' file name, and it is never updated when the user picks another file.
    ''' </summary>
    Private mPath As String = ""
    Public Sub New(ByVal fPath As String)
        'This call is required by the windows form editor.
        InitializeComponent()
        Icon = SharedObjects.Globals.Favicon
        mPath = fPath
        txtExcelPath.Text = mPath
        chkShowPreview.Checked = True
        DialogResult = Windows.Forms.DialogResult.None 'Force User to select a button to rturn
        'Add any initialization after the InitializeComponent() call.
    End Sub

    ReadOnly Property FilePath() As String
        Get
            ' Reads the textbox rather than mPath, so a path typed or browsed by the user wins
            ' over the one passed in.
            FilePath = txtExcelPath.Text.Trim
        End Get
    End Property

    ReadOnly Property Description As String
        Get
            Return txtDescription.Text.Trim
        End Get
    End Property

    ReadOnly Property ShowPreview As Boolean
        Get
            ShowPreview = chkShowPreview.Checked
        End Get
    End Property
    ReadOnly Property AllowPriorAccountNumbers As Boolean
        Get
            AllowPriorAccountNumbers = chkAllowPriorAccountNums.Checked
        End Get
    End Property

    ReadOnly Property SpecificPostDate As Boolean
        Get
            Return chkChoosePostDate.Checked
        End Get
    End Property

    ReadOnly Property SelectedPostDate As Date
        Get
            Dim tmpDate As Date = dtpChosenPostDate.Value
            ' Drops the time of day, so a picker value of 14:35 becomes 00:00 on the same day. It
            ' is returned whether or not SpecificPostDate is checked.
            Return New Date(tmpDate.Year, tmpDate.Month, tmpDate.Day, 0, 0, 0)
        End Get
    End Property

    ReadOnly Property AutoRunApplications() As Boolean
        Get
            AutoRunApplications = chkRunAutoApplications.Checked
        End Get
    End Property

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        ' Logs entry with the event arguments and starts a stopwatch. The Finally block logs the
        ' elapsed milliseconds even when the body throws.
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File", {sender, e}, False)
        Dim fdlg As System.Windows.Forms.OpenFileDialog
        Dim stp As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            fdlg = New System.Windows.Forms.OpenFileDialog
            ' The greedy ".+" makes the group match the last dot followed by 3 or 4 word
            ' characters, so "C:\in\lockbox.XLSX" yields ".xlsx" after ToLower and gets the Excel
            ' filter. With no match the group value is empty and Case Else leaves Filter unset.
            Select Case System.Text.RegularExpressions.Regex.Match(mPath, ".+(?<Extension>\.\w{3,4})\b").Groups("Extension").Value.Trim.ToLower
                Case ".txt"
                    fdlg.Filter = "Text Files (*.txt)|*.txt"
                Case ".xls", ".xlsx"
                    ' Both Excel extensions share one two-entry filter with .xlsx listed first.
                    fdlg.Filter = "Excel Files (*.xlsx)|*.xlsx|Excel 97-2000 Files (*.xls)|*.xls"
                Case ".csv"
                    fdlg.Filter = "Comma Delimited Files (*.csv)|*.csv"
                Case Else
            End Select
            ' Pre-fills the picker with the original path, not with any edit made in the textbox.
            fdlg.FileName = mPath
            fdlg.Multiselect = False
            If fdlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtExcelPath.Text = fdlg.FileName
                ' Either way the form's result stays None, so browsing never closes this dialog.
                ' On cancel the textbox keeps its previous text.
                DialogResult = Windows.Forms.DialogResult.None 'Force User to select a button to return
            Else
                DialogResult = Windows.Forms.DialogResult.None 'Force User to select a button to return
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File", {sender, e}, False)
        Dim stp As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Setting a non-None result ends ShowDialog with OK. The path is not checked here, so
            ' callers get whatever FilePath holds.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File", {sender, e}, False)
        Dim stp As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try
    End Sub

    Private Sub chkChoosePostDate_CheckedChanged(sender As Object, e As EventArgs) Handles chkChoosePostDate.CheckedChanged
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File", {sender, e}, False)
        Dim stp As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' The date picker can only be edited while a specific post date is chosen.
            If chkChoosePostDate.Checked Then
                dtpChosenPostDate.Enabled = True
            Else
                dtpChosenPostDate.Enabled = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try
    End Sub

    Private Sub frmSimplePath_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "AR.Import Lockbox File", {sender, e}, False)
        Dim stp As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Fills the whole client area with the theme gradient on each paint.
            ThemeTools.Functions.PaintGradient(ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            stp.Stop()
            LoggingService.MethodTimeLogger.Log(MethodBase.GetCurrentMethod(), stp.ElapsedMilliseconds, "AR.Import Lockbox File")
        End Try
    End Sub

End Class
