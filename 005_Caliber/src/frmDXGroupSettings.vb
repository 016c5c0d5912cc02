' Shows a summary of the current group's settings (unit names, custom SMTP host, GPS flag) and
' opens a dialog to edit them. LoadForm fills the labels, using defaults when there is no current
' group, then calls LoadPermissions, which sets bReadOnly from the user's "Manage Group Info"
' role. The edit button passes that flag to the dialog and reloads the summary when the dialog
' returns OK. Every method logs entry and elapsed time, and logs then rethrows any exception.
Imports System.Reflection
Imports SharedObjects

Public Class frmDXGroupSettings
    ''' <summary>
    ''' Set only by LoadPermissions and starts False, so if LoadForm has not run yet the edit dialog
    ''' opens writable.
    ''' </summary>
    Private bReadOnly As Boolean = False

    Public Sub LoadForm()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Group Dashboard.Group Settings", False)
        Dim totalStopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            If gCore.CurrentGroup IsNot Nothing Then
                lblDwellings.Text = gCore.CurrentGroup.UnitNamePlural
                lblDwelling.Text = gCore.CurrentGroup.UnitNameSingular
                ' The stored host is shown only when custom SMTP is on; otherwise the label reads
                ' "None" whatever host is saved.
                If gCore.CurrentGroup.EmailCustomSMTP = True Then
                    lblSMTPServer.Text = gCore.CurrentGroup.EmailSMTPHost
                Else
                    lblSMTPServer.Text = "None"
                End If
                lblGPS.Text = IIf(gCore.CurrentGroup.EnableGPS = True, "Yes", "No")
            Else
                lblDwellings.Text = "Units"
                lblDwelling.Text = "Unit"
                lblSMTPServer.Text = "None"
                lblGPS.Text = "No"
            End If

            ' A failure in LoadPermissions is logged there and again by this method's handler,
            ' since both rethrow.
            LoadPermissions()
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            totalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), totalStopwatch.ElapsedMilliseconds, "Group Dashboard.Group Settings")
        End Try
    End Sub

    Private Sub LoadPermissions()
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Group Dashboard.Group Settings", False)
        Dim totalStopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            ' Only a True answer from the role check allows editing.
            If gUsr.CheckRoleProperty("Manage Group Info") = False Then
                bReadOnly = True
            Else
                bReadOnly = False
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            totalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), totalStopwatch.ElapsedMilliseconds, "Group Dashboard.Group Settings")
        End Try
    End Sub

    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        LoggingService.MethodTimeLogger.Enter(MethodInfo.GetCurrentMethod(), "Group Dashboard.Group Settings", New Object() {sender, e}, False)
        Dim totalStopwatch As Stopwatch = Stopwatch.StartNew()

        Try
            Dim f As New frmChangeGroupSettings
            Dim uc As New ucGroup.GroupSettings

            uc.Load(gCore.CurrentGroup)
            f.LoadForm(uc, bReadOnly)
            ' Reloading on OK refreshes both the labels and the read-only flag.
            If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                LoadForm()
            End If
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodInfo.GetCurrentMethod(), ex)
            Throw
        Finally
            totalStopwatch.Stop()
            LoggingService.MethodTimeLogger.Log(MethodInfo.GetCurrentMethod(), totalStopwatch.ElapsedMilliseconds, "Group Dashboard.Group Settings")
        End Try
    End Sub
End Class
