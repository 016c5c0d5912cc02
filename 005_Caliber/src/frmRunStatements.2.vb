' Sets up the statement-run form when it loads: it gives two radio options tooltips that explain
' the manual-upload and automatic-transmission output choices, fills the bank combo box, and lets
' the minimum and maximum boxes take negative values. The bank list comes from the LoadBanks
' stored procedure. Each row becomes a combo item whose text is the bank name plus an optional
' branch, and whose Tag holds a Bank object built from the same row. Both methods use the same
' timing pattern: they log entry, log any exception and rethrow it, and always log the elapsed
' milliseconds under "AR.Statements".
Imports Common_Objects
Imports SharedObjects
Imports AlmeVo
Imports System.Reflection

Partial Public Class frmRunStatements
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents tvMain As ControlsLib.DJTreeView
    Private WithEvents btnRun As ControlsLib.DJButton
    Private WithEvents btnCancel As ControlsLib.DJButton
    ''' <summary>
    ''' Each item is a ComboObj whose Tag carries the Common_Objects.Bank built by LoadBanks, so the
    ''' selected item gives access to the full bank record.
    ''' </summary>
    Private WithEvents cmbBanks As ControlsLib.BMComboBox
    Private WithEvents chkBatch As ControlsLib.TGCheckBox
    Private WithEvents chkOnlyInclude As ControlsLib.TGCheckBox
    Private WithEvents txtMin As ControlsLib.DecimalTextBox
    Private WithEvents txtMax As ControlsLib.DecimalTextBox
    Private WithEvents chkIgnoreHold As ControlsLib.TGCheckBox
    Private WithEvents chkHardCopies As ControlsLib.TGCheckBox
    Private WithEvents chkForcePDF As ControlsLib.TGCheckBox
    Private WithEvents chkSaveStatement As ControlsLib.TGCheckBox
    Private WithEvents chkZero As ControlsLib.TGCheckBox
    Private WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Private WithEvents BarDockControl2 As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Private WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Private WithEvents BarDockControl3 As DevExpress.XtraBars.BarDockControl
    Private WithEvents BarDockControl4 As DevExpress.XtraBars.BarDockControl
    Private WithEvents BarDockControl1 As DevExpress.XtraBars.BarDockControl
    Private WithEvents StandaloneBarDockControl1 As DevExpress.XtraBars.StandaloneBarDockControl
    Private WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Private WithEvents Bar1 As DevExpress.XtraBars.Bar
    Private WithEvents bbiExpandAll As DevExpress.XtraBars.BarButtonItem
    Private WithEvents bbiCollapseAll As DevExpress.XtraBars.BarButtonItem
    Private WithEvents BarDockControl5 As DevExpress.XtraBars.BarDockControl
    Private WithEvents BarDockControl6 As DevExpress.XtraBars.BarDockControl
    Private WithEvents BarDockControl7 As DevExpress.XtraBars.BarDockControl
    Private WithEvents BarDockControl8 As DevExpress.XtraBars.BarDockControl
    Private WithEvents bbiCheckUncheck As DevExpress.XtraBars.BarButtonItem
    Private WithEvents ttMain As DevExpress.Utils.ToolTipController
    Private WithEvents chkChooseOwners As ControlsLib.TGCheckBox

#Region " Windows Code "
    Private Sub frmRunStatements_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Entry is logged with the sender and event arguments, and the matching Log call in
        ' Finally records the duration.
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "AR.Statements", New Object() {sender, e}, False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try

            'set the appropriate tooltips for the new radio options.
            ttMain.SetToolTip(rdoOutput,
                              "This feature will output a file to be manually uploaded at" & vbCrLf &
                              "the website for the selected 3rd-Party Printer vendor selected" & vbCrLf &
                              "for Coupon\Statement Output Configuration in Accounting Setup" & vbCrLf &
                              "on the Client Info toolbox.")

            ttMain.SetToolTip(rdoAutomatedOutput,
                              "This feature will automatically transmit the generated statement " & vbCrLf &
                              "files to the 3rd-Party Printer vendor selected under:" & vbCrLf &
                              "Management -> 3rd-Party Printers -> Settings For Statements.")

            ' Any exception from LoadBanks is logged there and rethrown, so the Catch below logs
            ' it a second time for this method before it propagates.
            LoadBanks()
            ' Negative values are allowed in both range boxes.
            txtMin.AllowNegative = True
            txtMax.AllowNegative = True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            ' A bare Throw rethrows the same exception and keeps its original stack trace.
            Throw
        Finally
            ' The Finally block runs on success and on failure, so a timing entry is written
            ' either way.
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Statements")
        End Try

    End Sub

    Private Sub LoadBanks()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod, "AR.Statements", False)

        Dim sw As Stopwatch = Stopwatch.StartNew()
        Try
            Dim ds As New DataSet()
            Dim errMsg As String = ""
            Dim sql As String = ""
            sql = "EXEC LoadBanks"
            ' When SelectFill returns False, errMsg holds the reason and no items are added, which
            ' leaves the combo empty.
            If Not DT.SelectFill(sql, "Banks", ds, errMsg) Then
                MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            Else
                'all the queries return the same structure, so build them here.
                For Each dr As DataRow In ds.Tables("Banks").Rows
                    ' The display text is Name followed by Branch in parentheses when Branch is
                    ' not empty: Name "Central" with Branch "North" gives "Central (North)", and
                    ' with an empty Branch it gives just "Central".
                    Dim Obj As New SharedObjects.ComboObj(CInt(xNullFunctions.iNull(dr("BankID"), 0, True)), CStr(xNullFunctions.sNull(dr("Name"), 0, True) & IIf(xNullFunctions.sNull(dr("Branch"), 0, True) = "", "", " (" & xNullFunctions.sNull(dr("Branch"), 0, True) & ")")))
                    ' The Bank object is built from the same DataRow as the combo text, so the
                    ' text and the Tag always describe one bank.
                    Dim Bank As New Common_Objects.Bank(dr)
                    Obj.Tag = Bank
                    cmbBanks.Items.Add(Obj)
                Next
            End If
            ' The guard keeps an empty list, for example after a failed query, from being given a
            ' selection; otherwise the first bank in query order is preselected.
            If cmbBanks.Items.Count > 0 Then cmbBanks.SelectedIndex = 0

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Statements")
        End Try

    End Sub

#End Region
End Class
