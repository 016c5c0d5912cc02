' Lets the user change the invoice viewer settings, loads those settings from a per-user binary
' file, and prints a proof report from the rows in the grid. curIVC holds the current settings:
' LoadConfigSettings creates or restores it, and the configure dialog replaces it when the user
' clicks OK. Printing can hide unchecked rows in dgMain before it builds the report, then makes
' them visible again. The helpers at the end read or set control values; most of them first switch
' to the UI thread if needed.
Imports System.Reflection
Imports DevExpress.XtraBars

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Opens the settings dialog on the current curIVC and keeps the edited copy only when the
    ''' dialog returns OK; after Cancel the settings do not change.
    ''' </summary>
    Private Sub bbConfigure_Click(sender As Object, e As EventArgs) Handles bbConfigure.ItemClick
        ' The Using block ends the timing scope however the handler exits, including when an
        ' exception is rethrown.
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", sender, e)
      Try
        Dim frm As New frmInvoiceViewerConfig(curIVC)
        If frm.ShowDialog = DialogResult.OK Then
          curIVC = frm.IVC
          ' Refresh runs only when the dialog's selected filter is one of these four names.
          ' Choosing "Voided", for example, reloads the grid, while any other filter keeps the
          ' rows already shown.
          If frm.SelectedFilter = "<Show ALL>" Or frm.SelectedFilter = "Fully Paid" Or frm.SelectedFilter = "Rejected" Or frm.SelectedFilter = "Voided" Then bbRefresh.PerformClick()
        End If
      Catch
        Throw
      End Try
        End Using
    End Sub

    ''' <summary>
    ''' curIVC starts as a new default object, so it holds defaults when the file is missing. If
    ''' deserialization throws, it keeps those defaults and the exception is rethrown.
    ''' </summary>
    Private Sub LoadConfigSettings()
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer")
      Try
        Dim fs As IO.FileStream, bf As System.Runtime.Serialization.Formatters.Binary.BinaryFormatter

        curIVC = New InvoiceViewerConfig
        ' The file name is joined straight onto gUserSettingsPath, so that path must end with a
        ' directory separator for the file to be found inside it.
        If IO.File.Exists(gUserSettingsPath & "invconfig.bin") Then
          fs = New IO.FileStream(gUserSettingsPath & "invconfig.bin", IO.FileMode.Open)
          Try
            bf = New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
            curIVC = bf.Deserialize(fs)
          Finally
            ' Closing the stream in Finally releases the file even when Deserialize fails.
            fs.Close()
          End Try
        End If

      Catch
        Throw
      End Try
        End Using
    End Sub

    ''' <summary>
    ''' Builds the invoice proof report from dgMain. When the check column is shown, the user can
    ''' leave unchecked rows out.
    ''' </summary>
    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.ItemClick
      Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", sender, e)
      Try
        ' An empty grid ends the handler before any rows are hidden or any report is created.
        If dgMain.AllRows.Count = 0 Then
          MsgBox("There is nothing to print. Try clicking the 'Refresh' button and then print again.", MsgBoxStyle.Exclamation, "Print Error")
          Exit Sub
        End If
        Dim bAllowUnselected As Boolean = True
        ' The user is asked only once, at the first unchecked row found. Any answer except No
        ' keeps every row. If every row is checked, there is no prompt and all rows print.
        If colCheck.Visible Then
          For Each drv As ControlsLib.DJDataGridViewRow In dgMain.AllRows
            If Not AlmeVo.xNullFunctions.bNull(dgMain.GetCellValue(drv, colCheck.Index), 0, True) Then
              If MsgBox("Do you wish to include unchecked items in this report?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, AlmeVo.Globals.gBrandName) <> MsgBoxResult.No Then Exit For
              bAllowUnselected = False
              Exit For
            End If
          Next
        End If

        Dim colOff As New ArrayList
        ' Selection and the current cell are cleared before any row is hidden.
        dgMain.ClearSelection()
        dgMain.CurrentCell = Nothing
        ' colOff stays empty when unchecked rows are allowed, so the hide and restore loops do
        ' nothing.
        If Not bAllowUnselected Then
          For Each drv As ControlsLib.DJDataGridViewRow In dgMain.AllRows
            If Not AlmeVo.xNullFunctions.bNull(dgMain.GetCellValue(drv, colCheck.Index), 0, True) Then colOff.Add(drv)
          Next
        End If
        ' The rows in colOff stay hidden while the report runs and the viewer opens.
        For Each drv As ControlsLib.DJDataGridViewRow In colOff
          drv.Visible = False
        Next

        ' The report gets the grid itself and the filter text shown in bbcboFilters, along with
        ' connection details taken from the global settings.
        Dim objReport As Reports.InvoiceProofReport = New Reports.InvoiceProofReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), 0, "Invoice Proof Report", "", dgMain, CStr(bbcboFilters.EditValue))

        Dim errMsg As String = ""
        ' When RunReport fails, the user sees the message returned in errMsg, and the hidden rows
        ' are shown again before the handler exits.
        If Not objReport.RunReport(errMsg) Then
          MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
          For Each drv As ControlsLib.DJDataGridViewRow In colOff
            drv.Visible = True
          Next
          Exit Sub
        End If
        ReportGenUtility.Functions.ShowReportViewer(objReport, False)
        ' On success, the hidden rows are shown again after ShowReportViewer returns.
        For Each drv As ControlsLib.DJDataGridViewRow In colOff
          drv.Visible = True
        Next

      Catch
        Throw
      End Try
        End Using
    End Sub

#Region "Threadsafe Methods"

    ''' <summary>
    ''' Each helper with an InvokeRequired check follows the same pattern. When called from a
    ''' background thread, it calls itself again through the form's Invoke, which waits for the UI
    ''' thread. That second call takes the Else branch and does the actual work.
    ''' </summary>
    Private Sub UpdatePanel_THREADSAFE(ByVal pnl As Panel)
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", pnl)
      Try
        If pnl.InvokeRequired Then
          Dim d As New DEL_UpdatePanel(AddressOf UpdatePanel_THREADSAFE)
          Invoke(d, New Object() {pnl})
        Else
          pnl.Update()
        End If
      Catch
        Throw
      End Try
        End Using
    End Sub

    Private Function GetKWComboSelectedItemTHREADSAFE(ByVal cmb As SharedObjects.kwCombobox) As Object
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", cmb)
      Try
        If cmb.InvokeRequired Then
          Dim d As New DEL_GetkwComboBoxSelectedItem(AddressOf GetKWComboSelectedItemTHREADSAFE)
          ' Invoke returns the result of the call made on the UI thread, as an Object.
          Return Invoke(d, New Object() {cmb})
        Else
          Return cmb.SelectedItem
        End If
      Catch
        Throw
      End Try
        End Using
    End Function

    Private Function GetKWComboBoxItemCountTHREADSAFE(ByVal cmb As SharedObjects.kwCombobox) As Integer
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", cmb)
      Try
        If cmb.InvokeRequired Then
          Dim d As New DEL_GetkwComboBoxItemCount(AddressOf GetKWComboBoxItemCountTHREADSAFE)
          ' The count comes back from Invoke as an Object and is converted to Integer on return.
          Return Invoke(d, New Object() {cmb})
        Else
          Return cmb.Items.Count
        End If
      Catch
        Throw
      End Try
        End Using
    End Function

    Private Sub SetKWComboSelectedItemTHREADSAFE(ByVal cmb As SharedObjects.kwCombobox, ByVal item As Object)
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", cmb, item)
      Try
        If cmb.InvokeRequired Then
          Dim d As New DEL_SetkwComboBoxSelectedItem(AddressOf SetKWComboSelectedItemTHREADSAFE)
          Invoke(d, New Object() {cmb, item})
        Else
          cmb.SelectedItem = item
        End If
      Catch
        Throw
      End Try
        End Using
    End Sub

    Private Function GetComboSelectedItemTHREADSAFE(ByVal cmb As ControlsLib.BMComboBox) As Object
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", cmb)
      Try
        If cmb.InvokeRequired Then
          Dim d As New DEL_GetComboBoxSelectedItem(AddressOf GetComboSelectedItemTHREADSAFE)
          Return Invoke(d, New Object() {cmb})
        Else
          Return cmb.SelectedItem
        End If
      Catch
        Throw
      End Try
        End Using
    End Function

    Private Function GetComboSelectedIndexTHREADSAFE(ByVal cmb As ControlsLib.BMComboBox) As Integer
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", cmb)
      Try
        If cmb.InvokeRequired Then
          Dim d As New DEL_GetComboBoxSelectedIndex(AddressOf GetComboSelectedIndexTHREADSAFE)
          Return Invoke(d, New Object() {cmb})
        Else
          Return cmb.SelectedIndex
        End If
      Catch
        Throw
      End Try
        End Using
    End Function

    ''' <summary>
    ''' Returns whatever GetComboBoxSelectedIndex returns and does no thread switching itself.
    ''' </summary>
    Private Function GetToolStripComboSelectedIndexTHREADSAFE(ByVal ts As DevExpress.XtraBars.Bar, ByVal cmb As DevExpress.XtraBars.BarEditItem) As Integer
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", ts, cmb)
      Try

        Return GetComboBoxSelectedIndex()

      Catch
        Throw
      End Try
        End Using
    End Function

    ''' <summary>
    ''' Sets the caption directly on the calling thread; this method has no InvokeRequired check.
    ''' </summary>
    Private Sub SetToolStripLabelText_THREADSAFE(ByVal ts As DevExpress.XtraBars.Bar, ByVal sb As DevExpress.XtraBars.BarStaticItem, ByVal txt As String)
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", ts, sb, txt)
      Try
        sb.Caption = txt
      Catch
        Throw
      End Try
        End Using
    End Sub

    ''' <summary>
    ''' Sets the progress value directly on the calling thread, the same way as the caption setter
    ''' above.
    ''' </summary>
    Private Sub SetToolStripProgressBarVAlue_THREADSAFE(ByVal ts As DevExpress.XtraBars.Bar, ByVal pb As DevExpress.XtraBars.BarEditItem, ByVal val As Integer)
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", ts, pb, val)
      Try
        pb.EditValue = val
      Catch
        Throw
      End Try
        End Using
    End Sub

    ''' <summary>
    ''' Returns 0 when AllRows is Nothing, so callers always get a number.
    ''' </summary>
    Private Function GetDGRowCount_THREADSAFE(ByVal dg As ControlsLib.DJDataGridView) As Integer
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", dg)
      Try
        If dg.InvokeRequired Then
          Dim d As New DEL_GetDGRowCount(AddressOf GetDGRowCount_THREADSAFE)
          Return Invoke(d, New Object() {dg})
        Else
          If Not dg.AllRows Is Nothing Then
            Return dg.AllRows.Count
          End If
          Return 0
        End If
      Catch
        Throw
      End Try
        End Using
    End Function

    ''' <summary>
    ''' EditValue is converted to String on return.
    ''' </summary>
    Private Function GetToolStripComboSelectedItemTHREADSAFE(ByVal ts As DevExpress.XtraBars.Bar, ByVal cmb As DevExpress.XtraBars.BarEditItem) As String
        Using LoggingService.MethodTimeLogger.[Scope](MethodBase.GetCurrentMethod(), "AP.Invoice Viewer", ts, cmb)
      Try
        Return cmb.EditValue

      Catch
        Throw
      End Try
        End Using
    End Function

#End Region

End Class
