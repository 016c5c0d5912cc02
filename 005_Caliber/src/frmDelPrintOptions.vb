' Collects output options for reprinting delinquency batch letters in a modal dialog. Button3
' opens a folder browser and copies the chosen path into the field and the text box. btnOK checks
' the typed or browsed path, stores it, and sets an OK result. The caller can then read
' FolderPath, SaveAsPDF and SortDocumentsByType. Each handler logs entry, logs any fault and
' rethrows it, and logs its elapsed time in Finally.
Imports System.Reflection
Imports AlmeVo.Globals

Public Class frmDelPrintOptions
    ''' <summary>
    ''' Holds the output folder. Button3 sets it from the browser, and btnOK overwrites it with the
    ''' trimmed text box value.
    ''' </summary>
    Private mOutputFolder As String = ""

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Const METHOD_NAME As String = "Button3_Click"
        ' The reflection lookup finds this handler by METHOD_NAME and its (Object, EventArgs)
        ' signature, so both must match the method.
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelPrintOptions).GetMethod(METHOD_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim fold As New FolderBrowserDialog
            ' If the user cancels, the field and text box keep their previous values.
            If fold.ShowDialog = Windows.Forms.DialogResult.OK Then
                mOutputFolder = fold.SelectedPath
                txtFolderPath.Text = mOutputFolder
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelPrintOptions).GetMethod(METHOD_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            ' The elapsed time is logged even when an exception was rethrown, because this runs in
            ' Finally.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelPrintOptions).GetMethod(METHOD_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub

    Public ReadOnly Property SortDocumentsByType() As Boolean
        Get
            Return chkGroup.Checked
        End Get
    End Property

    Public ReadOnly Property SaveAsPDF() As Boolean
        Get
            Return rdoPDF.Checked
        End Get
    End Property

    ''' <summary>
    ''' Holds a path only after btnOK accepts it or Button3 sets it. Otherwise it is the initial
    ''' empty string.
    ''' </summary>
    Public ReadOnly Property FolderPath() As String
        Get
            Return mOutputFolder
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Const METHOD_NAME As String = "btnOK_Click"
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelPrintOptions).GetMethod(METHOD_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Because the user can type in the text box, the check uses its trimmed text rather
            ' than mOutputFolder. Exit Sub still runs the Finally logging.
            If txtFolderPath.Text.Trim = "" Then
                MsgBox("Please select a folder to save documents to.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            ' A path that is non-empty but does not exist, such as a deleted folder, stops here
            ' and the dialog stays open.
            If Not System.IO.Directory.Exists(txtFolderPath.Text.Trim) Then
                MsgBox("The selected folder path is invalid, please select a different location.", MsgBoxStyle.Information, gBrandName)
                Exit Sub
            End If
            mOutputFolder = txtFolderPath.Text.Trim
            ' On a dialog shown with ShowDialog, setting DialogResult closes the form and returns
            ' OK to the caller.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelPrintOptions).GetMethod(METHOD_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelPrintOptions).GetMethod(METHOD_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub

    Private Sub frmDelPrintOptions_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        Const METHOD_NAME As String = "frmDelPrintOptions_Paint"
        LoggingService.MethodTimeLogger.Enter(GetType(frmDelPrintOptions).GetMethod(METHOD_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            ' Fills the whole client area with the gradient on each repaint.
            ThemeTools.Functions.PaintGradient(ClientRectangle, e, ThemeTools.Functions.GradientTypes.Normal)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmDelPrintOptions).GetMethod(METHOD_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmDelPrintOptions).GetMethod(METHOD_NAME, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
        End Try
    End Sub

End Class
