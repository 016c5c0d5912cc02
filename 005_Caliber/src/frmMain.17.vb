' Handles main-window menu actions for outgoing ACH file generation, reprinting delinquency batch
' letters, attaching dropped emails to records, and restoring dashboard layouts. The outgoing ACH
' click handler collects a bank, dates and user-selected payment rows on the UI thread and stores
' them in form-level fields. It then starts a background worker: DoWork builds the NACHA file from
' those fields, and the completion handler reports the result and opens the file. A shared running
' flag, set in DoWork and cleared on every outcome, blocks a second generation while one is in
' progress. Email drop helpers look up records by address, write each attachment under the user
' temp folder and save it as a document, and a separate method renders an HTML report of linked
' and unlinked addresses; layout restore deletes saved layout files and rewrites them from
' embedded resources.
Imports Common_Objects.OutlookMailObject
Imports Common_Objects
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports AlmeVo
Imports LoggingService
Imports SharedObjects

Partial Public Class frmMain
  Inherits DevExpress.XtraEditors.XtraForm


#Region " Local Variables "


#End Region ' Local Variables

#Region "Outgoing ACH"

  ''' <summary>
  ''' Every input is gathered before the worker starts, and cancelling any of the bank, options,
  ''' selection or save dialogs exits without starting it. The inner Catch turns any failure into a
  ''' message box, so the outer block mainly times the call and logs it.
  ''' </summary>
  Private Sub mniOutgoingACH_Click(sender As Object, e As EventArgs) Handles mniOutgoingACH.ItemClick
    MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "ACH.Generate ACH File.Outgoing", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      Try
        Dim vSQL As String = ""
        Dim vE As String
        Dim vBank As Bank
        Dim vStartDate As Date
        Dim vEffectiveDate As Date

        ' Checked before any dialog opens, so a click during a background run stops at once
        ' instead of after the user has filled in every form.
        If OutgoingACHRunning Then
          MsgBox("An ACH file generation process is currently running, only one process can be running at any given time.  Please wait until the process completes.", MsgBoxStyle.Information, gBrandName)
          Exit Sub
        End If

        vBank = Nothing
        Dim frmBank As New frmBankSelector
        If frmBank.ShowDialog = DialogResult.Cancel Then Exit Sub
        vBank = frmBank.CurBank

        Dim frm As New SharedObjects.frmPaymentACHOptions
        If frm.ShowDialog = DialogResult.Cancel Then
          Exit Sub
        End If
        ' The options form's end date becomes the cutoff passed to both stored procedures below,
        ' while the effective date is only handed on to the file builder.
        vStartDate = frm.ACHEndDate
        vEffectiveDate = frm.ACHEffectiveDate

        Dim bala As New BelteLin.ACHFileGeneration(vBank.UnbalancedACH)

        vE = ""
        Dim vFilePath = ""
        Dim mds As New DataSet
        ' Both queries fill the same DataSet under the table names "Clients" and "Items", which
        ' the selection form receives together; if either fails, vE is shown and nothing is
        ' generated.
        vSQL = "EXEC GetOutgoingACHClientsPerBank " & xNullFunctions.iNull(vBank.BankID) & "," & xNullFunctions.dNull(vStartDate, 1)
        If Not DT.SelectFill(vSQL, "Clients", mds, vE) Then
          MsgBox(vE, MsgBoxStyle.Exclamation, gBrandName)
          Exit Sub
        End If
        vSQL = "EXEC GetOutgoingACHClientItemsPerBank " & xNullFunctions.iNull(vBank.BankID) & "," & xNullFunctions.dNull(vStartDate, 1)
        If Not DT.SelectFill(vSQL, "Items", mds, vE) Then
          MsgBox(vE, MsgBoxStyle.Exclamation, gBrandName)
          Exit Sub
        End If

        Dim frmSelect As New frmClientAndpaymentSelect(mds)
        ' Resets the cursor and pumps pending messages so the selection dialog opens with a normal
        ' pointer after the queries.
        Me.Cursor = Cursors.Default
        Application.DoEvents()
        If frmSelect.ShowDialog = DialogResult.Cancel Then
          Exit Sub
        End If

        ' SelectedRows holds rows of the Items table; copying each ItemArray into a clone of that
        ' table's schema gives the worker its own DataSet, separate from the one the dialog used.
        ' For example, three selected rows give rowSet.Tables(0) three rows with the same columns
        ' as Items, all marked Unchanged by AcceptChanges.
        Dim rowsToExport As ArrayList = frmSelect.SelectedRows
        Dim rowSet As New DataSet
        rowSet.Tables.Add(mds.Tables("Items").Clone)

        For Each dr As DataRow In rowsToExport
          rowSet.Tables(0).Rows.Add(dr.ItemArray)
        Next
        rowSet.AcceptChanges()

        Dim desc As String = frmSelect.Description

        ' The worker reads only these fields, connection settings included, so all of them must be
        ' assigned before RunWorkerAsync is called; the file path is filled in once the save
        ' dialog returns.
        mOutgoingACHFP = vFilePath
        mOutgoingACHDS = rowSet
        mOutgoingACHBank = vBank
        mOutgoingACHDesc = desc
        mOutgoingACHEffectiveDate = vEffectiveDate
        mOutgoingACHConnString = DT.ConnectionString
        mOutgoingACHURL = DT.URL
        mOutgoingACHConnType = DT.ConnectionType
        mOutgoingACHInputFilePath = ""

        Dim dlg As New SaveFileDialog
        dlg.Filter = "Text File (*.txt)|*.txt"
        dlg.DefaultExt = ".txt"
        ' Year, month and day are concatenated without zero padding, so single-digit months or
        ' days produce a shorter default name.
        dlg.FileName = "NACHA_D" & Date.Today.Year & Date.Today.Month & Date.Today.Day

        If dlg.ShowDialog = DialogResult.OK Then
          vFilePath = dlg.FileName
          mOutgoingACHFP = vFilePath
        Else
          Exit Sub
        End If

        ' RunWorkerAsync returns immediately, so this message appears while the file is still
        ' being built.
        bwOutgoingACH.RunWorkerAsync()
        MsgBox("The ACH process is running in the background, you will be notified upon completion.", MsgBoxStyle.Information, gBrandName)

      Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
      End Try
    Catch ex As Exception
      MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.Generate ACH File.Outgoing")
    End Try
  End Sub

  ''' <summary>
  ''' Runs on the worker thread: it sets the running flag, constructs the builder from the captured
  ''' bank and connection settings, and records a reported failure in mOutgoingACHError. Exceptions
  ''' are logged and rethrown, and the BackgroundWorker then delivers them to the completion handler
  ''' as e.Error.
  ''' </summary>
  <System.STAThread>
  Private Sub bwOutgoingACH_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bwOutgoingACH.DoWork
    MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "ACH.Generate ACH File.Outgoing", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew()
    Dim vBala As BelteLin.ACHFileGeneration

    Try
      OutgoingACHRunning = True

      vBala = New BelteLin.ACHFileGeneration(mOutgoingACHBank.UnbalancedACH, mOutgoingACHConnString, mOutgoingACHURL, mOutgoingACHConnType)

      ' Reset on every run so a failure left over from an earlier run is not reported again.
      mOutgoingACHError = False 'Default--makes logic work below.
      mOutgoingACHErrorMessage = ""

      If Not vBala.BuildOutgoingNachaFile(mOutgoingACHErrorMessage, mOutgoingACHFP, mOutgoingACHDS, mOutgoingACHBank, mOutgoingACHDesc, mOutgoingACHEffectiveDate, mOutgoingACHConnString, mOutgoingACHURL, mOutgoingACHConnType, mOutgoingACHInputFilePath) Then
        ' A reported failure clears the flag here, because the completion handler exits on
        ' mOutgoingACHError before it reaches its own reset.
        OutgoingACHRunning = False
        mOutgoingACHError = True
      End If
    Catch ex As Exception
      MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.Generate ACH File.Outgoing")
    End Try

  End Sub

  ''' <summary>
  ''' Three outcomes are handled: an exception clears the flag and shows its message; a reported
  ''' failure shows the builder's message, its flag already cleared in DoWork; success clears the
  ''' flag, shows the saved path and opens the file with Process.Start.
  ''' </summary>
  Private Sub bwOutgoingACH_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwOutgoingACH.RunWorkerCompleted
    If e.Error IsNot Nothing Then
      OutgoingACHRunning = False
      MsgBox(e.Error.Message, MsgBoxStyle.Exclamation, gBrandName)
      Exit Sub
    End If

    If mOutgoingACHError Then
      MsgBox(mOutgoingACHErrorMessage, MsgBoxStyle.Information, gBrandName)
      Exit Sub
    End If

    OutgoingACHRunning = False

    MsgBox("The NACHA file has been successfully generated and saved at: " & vbCrLf & mOutgoingACHFP, MsgBoxStyle.Information, gBrandName)

    'Launch the file in a new application window after completed processing
    System.Diagnostics.Process.Start(mOutgoingACHFP)
  End Sub

  ''' <summary>
  ''' Opens the pending batches form modally for the current user; any error becomes a message box
  ''' and the outer block only logs and times the call.
  ''' </summary>
  Private Sub mniViewUnpostedOutgoingACH_Click(sender As Object, e As EventArgs) Handles mniViewUnpostedOutgoingACH.ItemClick
    MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "ACH.View Unposted Outgoing ACH Payments", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      Try
        Dim frm As New frmACHPendingBatches(gUsr, True)
        frm.ShowDialog()
      Catch ex As Exception
        MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
      End Try
    Catch ex As Exception
      MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "ACH.View Unposted Outgoing ACH Payments")
    End Try
  End Sub

#End Region 'Outgoing ACH

#Region "Delinquency Batch Reprint"
  ''' <summary>
  ''' Selection runs in two steps, first a batch and then its print items; nothing is reprinted if
  ''' either dialog is not OK, the batch number is 0, or no items are chosen. A reprint failure
  ''' shows its message as information, while exceptions are logged and rethrown without a message
  ''' box.
  ''' </summary>
  Private Sub mniDelinquencyReprint_Click(sender As Object, e As EventArgs) Handles mniDelinquencyReprint.ItemClick
    MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod(), "Delinquency.Reprint Delinquency Batch Letters", New Object() {sender, e}, False)
    Dim sw As Stopwatch = Stopwatch.StartNew()

    Try
      Dim selectBatchNoForm As New Delinquency.frmBatchReprint()

      If selectBatchNoForm.ShowDialog() = DialogResult.OK Then
        Dim selectedBatchNo = selectBatchNoForm.SelectedBatch
        If selectedBatchNo <> 0 Then
          Dim selectBatchItems As New Delinquency.frmBatchReprintItems(selectedBatchNo)

          If selectBatchItems.ShowDialog() = DialogResult.OK Then
            Dim selectedPrintItems = selectBatchItems.SelectedPrintItems
            If selectedPrintItems.Count > 0 Then
              Dim delinqProcessing As New DelinquencyProcessing(gUsr)
              Dim vErrorMessage = ""
              If Not delinqProcessing.RePrintDelinquencyPrintJobs(selectedPrintItems, vErrorMessage) Then
                MsgBox(vErrorMessage, MsgBoxStyle.Information, gBrandName)
              End If
            End If
          End If
        End If
      End If

    Catch ex As Exception
      MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
      Throw
    Finally
      sw.Stop()
      MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod(), sw.ElapsedMilliseconds, "Delinquency.Reprint Delinquency Batch Letters")
    End Try
  End Sub
#End Region

#Region "Event Handlers"

  ''' <summary>
  ''' Opens a support meeting page through Process.Start, which hands the address to the default
  ''' browser.
  ''' </summary>
  Private Sub JoinASupportMeetingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles JoinASupportMeetingToolStripMenuItem.ItemClick
    Process.Start("http://support.vendor.example/meeting.htm")
  End Sub

  Private Sub pbEmailDrop_ItemClick(sender As Object, e As ItemClickEventArgs) Handles pbEmailDrop.ItemClick
  End Sub

  ''' <summary>
  ''' For each address, looks up matching records and, for each match with a positive RefID, writes
  ''' the attachment into the user temp folder and saves it as a Document linked to that record,
  ''' marking the address with its record type and display name. It returns True once any lookup
  ''' returns rows, even if no row has a positive RefID. When an address throws, it is marked failed
  ''' and the result is recomputed from the others, so with two addresses where the first matched
  ''' and the second failed, the result is still True.
  ''' </summary>
  Private Function FindAndAttachEmail(ByRef omo As OutlookMailObject) As Boolean
    Dim vSuccess = False 'Assume failure
    Dim e As String = ""
    Dim vSQL As String = ""

    For Each address As OutlookMailObject.EmailAddress In omo.Addresses
      Dim vData As New DataSet
      Try
        vSQL = "EXEC FindRefIDAndRefTypeFromEmail " & xNullFunctions.sNull(address.Email, 1)
        If DT.SelectFill(vSQL, "REF", vData, e) Then 'Fills a dataset with data from a SELECT query.
          If vData.Tables("REF").Rows.Count > 0 Then
            vSuccess = True 'Found at least one match
            For Each dr As DataRow In vData.Tables("REF").Rows
              Dim vType = CType(xNullFunctions.iNull(dr("RefType"), 0), Enums.ObjectTypes)
              Dim vRefID = CType(xNullFunctions.iNull(dr("RefID"), 0), Integer)
              Dim vDispName = xNullFunctions.sNull(dr("DisplayName"), 0)
              ' The path depends only on omo.Filename, so each matching record recreates the same
              ' temp file before its document is saved.
              Dim vDocPath As String = gUserSettingsPath & "temp\" & omo.Filename

              ' IsPathInFolder rejects a file name that resolves outside the temp folder, for
              ' example one containing ".." segments; such matches are skipped without any
              ' message.
              If vRefID > 0 AndAlso IsPathInFolder(vDocPath, gUserSettingsPath & "temp\") Then
                Dim d As New CommonClasses.Document
                d.CreatedBy = gUsr.RefID
                d.AddedBy = gUsr.FirstName & " " & gUsr.LastName
                d.DocTitle = omo.Filename
                d.DocPath = vDocPath
                d.Extension = System.IO.Path.GetExtension(omo.Filename).TrimStart("."c)
                d.State = Enums.ObjectStates.Unchanged_Object
                d.ItemID = vRefID
                d.ItemType = vType
                address.RecordType = vType
                address.DisplayName = vDispName
                address.Success = True
                ' The same stream contents go both to the file on disk and into d.Bin, so the
                ' saved document carries its bytes as well as its path.
                Dim fs As System.IO.FileStream = System.IO.File.Create(d.DocPath)
                omo.FileStream.WriteTo(fs)
                fs.Close()
                d.Bin = omo.FileStream.ToArray()
                d.Save(New CaliberData.ConnectionParameters(DT.ConnectionString, DT.URL, DT.ConnectionType, gUsr), e)
              End If
            Next
          End If
        End If
      Catch ex As Exception
        MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod(), ex)
        address.Success = False
        vSuccess = False
        For Each a As OutlookMailObject.EmailAddress In omo.Addresses
          If a.Success Then vSuccess = True
        Next
      End Try
    Next

    Return vSuccess
  End Function

  Private Shared Function IsPathInFolder(ByVal path As String, ByVal folder As String) As Boolean
    Dim vFolder As String = System.IO.Path.GetFullPath(folder)
    If Not vFolder.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then vFolder &= System.IO.Path.DirectorySeparatorChar
    Dim vFull As String = System.IO.Path.GetFullPath(path)
    Return vFull.Length > vFolder.Length AndAlso vFull.StartsWith(vFolder, StringComparison.OrdinalIgnoreCase)
  End Function

  ''' <summary>
  ''' Builds the report by string concatenation and shows it in a non-modal viewer. The linked
  ''' section lists only the addresses marked Success on each linked mail, and the unlinked section
  ''' lists every address of each unlinked mail. An empty list prints [NONE] in place of its table.
  ''' </summary>
  Private Sub RunEmailDropReport(ByVal listLinked As List(Of OutlookMailObject), ByVal listUnlinked As List(Of OutlookMailObject))
    Dim html As String = ""
    Dim vHasLinked As Boolean = False
    Dim vHasUnlinked As Boolean = False
    Dim row As Integer = 0

    vHasLinked = listLinked.Count > 0
    vHasUnlinked = listUnlinked.Count > 0

    html &= "<html>" & vbCrLf
    html &= "<body style=""font-family:Arial; "">" & vbCrLf
    html &= "  <table border=""0"" width=""100%"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf
    html &= "    <tr>" & vbCrLf
    html &= "      <td colspan=""5"" align=""center"" style=""font-size:14pt;"">" & vbCrLf
    html &= "        Email Drag-and-Drop Report</td>" & vbCrLf
    html &= "    </tr>" & vbCrLf
    html &= "    <tr>" & vbCrLf
    html &= "      <td colspan=""5"" align=""center"">" & vbCrLf
    html &= "        " & Today() & "</td>" & vbCrLf
    html &= "    </tr>" & vbCrLf

    'spacer
    html &= "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf
    html &= "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf

    html &= "    <tr>" & vbCrLf
    html &= "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbCrLf
    html &= "        Emails were successfully attached to the following records:&nbsp;&nbsp;</td>" & vbCrLf
    html &= "    </tr>" & vbCrLf
    html &= "    <tr>" & vbCrLf
    html &= "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf
    ' vHasLinked depends only on the list count, so a non-empty list in which no address succeeded
    ' still prints the header row without data rows.
    If vHasLinked Then
      html &= "        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf
      html &= "          <tr>" & vbCrLf
      html &= "              <td nowrap><u>Email Address</u></td>" & vbCrLf
      html &= "              <td><u>Subject</u></td>" & vbCrLf
      html &= "              <td><u>Record Type</u></td>" & vbCrLf
      html &= "              <td><u>Display Name</u></td>" & vbCrLf
      html &= "          </tr>" & vbCrLf
      row = 0
      For Each omo As OutlookMailObject In listLinked
        For Each address As OutlookMailObject.EmailAddress In omo.Addresses
          If address.Success Then
            row += 1
            ' The counter restarts at 0 for each section, so each table begins with an AliceBlue
            ' row and then alternates with White.
            html &= "          <tr style=""background-color:" & IIf(row Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf
            html &= "              <td>" & address.Email.ToLower & "</td>" & vbCrLf
            html &= "              <td nowrap>" & omo.Subject & "</td>" & vbCrLf
            html &= "              <td nowrap>" & address.RecordTypeString & "</td>" & vbCrLf
            html &= "              <td nowrap>" & address.DisplayName & "</td>" & vbCrLf
            html &= "          </tr>" & vbCrLf
          End If
        Next
      Next
      html &= "        </table>" & vbCrLf
    Else
      html &= "[NONE]"
    End If
    html &= "        </td>" & vbCrLf
    html &= "    </tr>" & vbCrLf

    html &= "    <tr><td colspan=""5"">&nbsp;</td></tr>" & vbCrLf
    html &= "    <tr>" & vbCrLf
    html &= "      <td nowrap valign=""top"" style=""border-width: 1px; border-color: #000000; font-style:bold;"">" & vbCrLf
    html &= "        The following email addresses could not be found in Caliber, so attachment failed:&nbsp;&nbsp;</td>" & vbCrLf
    html &= "    </tr>" & vbCrLf

    html &= "    <tr>" & vbCrLf
    html &= "      <td nowrap valign=""top"" colspan=""4"" style=""border-width: 1px; border-color: #000000; border-top-style: solid;"">" & vbCrLf
    If vHasUnlinked Then
      html &= "        <table cellpadding=""3"" border=""0"" style=""font-size:9pt;"" cellspacing=""0"">" & vbCrLf
      html &= "          <tr>" & vbCrLf
      html &= "              <td><u>Email Address</u></td>" & vbCrLf
      html &= "              <td><u>Subject</u></td>" & vbCrLf
      html &= "          </tr>" & vbCrLf
      row = 0
      For Each omo As OutlookMailObject In listUnlinked
        For Each address As OutlookMailObject.EmailAddress In omo.Addresses
          row += 1
          html &= "          <tr style=""background-color:" & IIf(row Mod 2 = 1, "AliceBlue", "White") & """>" & vbCrLf
          html &= "              <td>" & address.Email.ToLower & "</td>" & vbCrLf
          html &= "              <td nowrap>" & omo.Subject & "</td>" & vbCrLf
          html &= "          </tr>" & vbCrLf
        Next
      Next
      html &= "        </table>" & vbCrLf
    Else
      html &= "[NONE]"
    End If
    html &= "        </td>" & vbCrLf
    html &= "    </tr>" & vbCrLf

    html &= "  </table>" & vbCrLf
    html &= "</body>" & vbCrLf
    html &= "</html>" & vbCrLf

    Dim frm As New Reports.frmReportViewer(html, AlmeVo.Enums.ReportTypes.EmailDropReport)
    frm.Show()
    ' DoEvents lets the new viewer paint right away, since Show does not block.
    Application.DoEvents()
  End Sub

#End Region

  ''' <summary>
  ''' Toggles the Applicants toolbox on the admin client control to match the item's checked state,
  ''' and does nothing when that control does not exist.
  ''' </summary>
  Private Sub ApplicationsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ApplicationsToolStripMenuItem.DownChanged
    If mAdmin.uClient IsNot Nothing Then mAdmin.uClient.ToggleToolbox("Applicants", ApplicationsToolStripMenuItem.Checked)
  End Sub

#Region "Dashboard Layout Restore"

  Private Sub StandardLayoutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StandardLayoutToolStripMenuItem.ItemClick
    RestoreDefaultLayout()
  End Sub

  Private Sub AccountingLayoutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AccountingLayoutToolStripMenuItem.ItemClick
    RestoreDefaultLayout("ACCT")
  End Sub

  ''' <summary>
  ''' Yes restores every dashboard, No only the current one, and Cancel does nothing. In
  ''' current-only mode exactly one flag is set by the dashboard's type, and several types share a
  ''' flag: company and management client share one, and group and rental group share another. A
  ''' dashboard of any other type sets no flag, so only MainScrConfig.xml is deleted. The admin
  ''' files are restored only in all-dashboards mode.
  ''' </summary>
  Private Sub RestoreDefaultLayout(Optional ByVal prefix As String = "")
    Try
      Dim restoreAll = MsgBox("Do you wish to restore layout for all dashboards or only the current dashboard?  Select 'Yes' for all and 'No' for current.", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, "Confirm")
      If restoreAll = MsgBoxResult.Cancel Then Exit Sub

      Dim vAll As Boolean = False
      If restoreAll = MsgBoxResult.Yes Then vAll = True

      If (gcore.CurrentDashboard Is Nothing) And Not vAll Then
        MsgBox("There is no current dashboard.", MsgBoxStyle.Information, gBrandName)
        Exit Sub
      End If

      Dim vAccounting As Boolean = vAll
      Dim vAdmin As Boolean = vAll
      Dim vClient As Boolean = vAll
      Dim vDiv As Boolean = vAll
      Dim vGroup As Boolean = vAll
      Dim vHome As Boolean = vAll
      Dim vCompany As Boolean = vAll

      If Not vAll Then
        If TypeOf (gcore.CurrentDashboard) Is ucHome Then
          vHome = True
        ElseIf TypeOf (gcore.CurrentDashboard) Is ucDivision Then
          vDiv = True
        ElseIf TypeOf (gcore.CurrentDashboard) Is ucClient Then
          vClient = True
        ElseIf TypeOf (gcore.CurrentDashboard) Is ucCompany Then
          vCompany = True
        ElseIf TypeOf (gcore.CurrentDashboard) Is ucMgmtClient Then
          vCompany = True
        ElseIf TypeOf (gcore.CurrentDashboard) Is ucGroup Then
          vGroup = True
        ElseIf TypeOf (gcore.CurrentDashboard) Is ucRentalGrp Then
          vGroup = True
        ElseIf TypeOf (gcore.CurrentDashboard) Is ucAcct Then
          vAccounting = True
        End If
      End If

      ' The main screen configuration is deleted on every path that gets this far, whether one
      ' dashboard or all of them is being restored.
      If System.IO.File.Exists(gUserSettingsPath & "MainScrConfig.xml") Then System.IO.File.Delete(gUserSettingsPath & "MainScrConfig.xml")

      If vAccounting Then CopyFileFromSource("DEacct.xml", prefix)
      If vAdmin Then CopyFileFromSource("DEadmin.xml", prefix)
      If vClient Then CopyFileFromSource("DEclient.xml", prefix)
      If vDiv Then CopyFileFromSource("DEdiv.xml", prefix)
      ' The group flag restores both group layout files, since either group dashboard type sets
      ' it.
      If vGroup Then CopyFileFromSource("DEgroup.xml", prefix)
      If vGroup Then CopyFileFromSource("DErntgroup.xml", prefix)
      If vHome Then CopyFileFromSource("DEhome.xml", prefix)
      ' The company layouts are written under different destination names and always use an empty
      ' prefix, so the accounting variant never applies to them.
      If vCompany Then CopyFileFromSource("DEcompmgmt.xml", "DEcorpmgmt.xml", "")
      If vCompany Then CopyFileFromSource("DEMgmtClient.xml", "DECorpMgmtClient.xml", "")

      If gUserLoggedIn Then LoginToolStripMenuItem_Click(Me, EventArgs.Empty)

    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, gBrandName)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes any existing destination first, then copies the resource named gAppName, a dot, prefix
  ''' and source, one byte at a time for s.Length bytes. With prefix ACCT and source DEacct.xml, the
  ''' resource name is gAppName followed by ".ACCTDEacct.xml". If the resource is not found, the
  ''' destination stays deleted and no file is written. Errors appear as an information message, so
  ''' the caller goes on with the next file.
  ''' </summary>
  Private Sub CopyFileFromSource(source As String, dest As String, prefix As String)
    Try
      If System.IO.File.Exists(gUserSettingsPath & dest) Then System.IO.File.Delete(gUserSettingsPath & dest)

      Dim s As IO.Stream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(gAppName & "." & prefix & source)
      If s Is Nothing = False Then
        Dim f As New IO.FileStream(gUserSettingsPath & dest, IO.FileMode.Create)
        For i As Integer = 0 To s.Length - 1
          f.WriteByte(CByte(s.ReadByte))
        Next
        f.Flush()
        f.Close()
        f.Dispose()
        f = Nothing
        s.Flush()
        s.Close()
        s.Dispose()
        s = Nothing
      End If
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Information, gBrandName)
    End Try
  End Sub

#End Region
End Class
