' Event handlers for a form that maps spreadsheet columns (dgExcelSource) to destination columns
' (dgDestination). Links are made by dragging rows between the two grids, and each row's Tag holds
' a Column object. A link is stored in the source Column's DestinationCols list and counted in
' mLinkCount. Testing and transform setup rebuild the reverse lists (each destination's
' SourceCols) from those links, and TestImport hands them with copies of mDS and mExDS to an
' Import object. The Import object it keeps is what ShowTestedData later displays. Load can first
' force the user to pick or create an import process.
Imports DevExpress.XtraBars
Imports CommonObjects
Imports VB = Microsoft.VisualBasic
Imports CommonClasses
Imports SharedObjects
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors
Imports QUAVENO
Imports AlmeVo.Globals

Partial Public Class frmDataMapperStandard
  Inherits DevExpress.XtraEditors.XtraForm


  ''' <summary>
  ''' Runs only when mbForceSelect is set, and preselects the current definition when its ID is
  ''' positive. Cancelling, or confirming with no selection, sets DialogResult to Cancel, which
  ''' closes the form if it was shown modally. A process that fails LoadProcess shows the error and
  ''' returns without calling LoadImportProcess, so the grids are not filled from it.
  ''' </summary>
  Private Sub frmDataMapperStandard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    If mbForceSelect Then

      Dim frmSlct As frmSelectProcess
      If mCurrentImportDefinitionID > 0 Then
        frmSlct = New frmSelectProcess(mArImportDefinitions, mCurrentImportDefinitionID)
      Else
        frmSlct = New frmSelectProcess(mArImportDefinitions)
      End If


      Dim err As String = ""
      If frmSlct.ShowDialog = Windows.Forms.DialogResult.OK Then
        If Not frmSlct.SelectedProcess Is Nothing Then
          EnableForm(True)
          ' An ImportDefinitionID of -1 from the selector means a new definition, so the New bar
          ' button's handler is run and nothing is loaded.
          If frmSlct.SelectedProcess.ImportDefinitionID = -1 Then
            Me.bbiNew.PerformClick()
            Exit Sub
          Else
            mImportProcess = frmSlct.SelectedProcess
            If Not mImportProcess.Loaded Then 'Load it up!
              ' LoadProcess reports failure through err, which is shown as is.
              If Not mImportProcess.LoadProcess(err) Then
                MsgBox(err, MsgBoxStyle.Exclamation, gBrandName)
                Exit Sub
              End If
            End If

            LoadImportProcess()
          End If
        Else
          Me.DialogResult = Windows.Forms.DialogResult.Cancel
          Exit Sub
        End If

      Else
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Exit Sub
      End If
    End If
  End Sub


  Private Sub frmDataMapperStandard_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)
  End Sub


  ''' <summary>
  ''' Both grids are redrawn before pnlLines is repainted, so that panel paints against the grids'
  ''' new layout.
  ''' </summary>
  Private Sub frmDataMapper_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    ResizeRedrawHandler(dgExcelSource)
    ResizeRedrawHandler(dgDestination)
    pnlLines.Refresh()

  End Sub

  ''' <summary>
  ''' Drop onto the spreadsheet grid. DragOver refuses rows from this grid, so the dropped row's Tag
  ''' is a destination Column. It is toggled in the DestinationCols of the spreadsheet row under the
  ''' pointer: the first drop of "Amount" onto a row links it and adds 1 to mLinkCount, and a second
  ''' identical drop unlinks it and subtracts 1. Any exception is shown as a message box.
  ''' </summary>
  Private Sub dgExcelSource_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgExcelSource.DragDrop

    Try

      If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then
        Dim p As Point

        ' DragEventArgs carries screen coordinates, and HitTest needs grid client coordinates.
        p = dgExcelSource.PointToClient(New Point(e.X, e.Y))
        Dim hit As DataGridView.HitTestInfo
        hit = dgExcelSource.HitTest(p.X, p.Y)

        If hit.RowIndex >= 0 Then
          Dim dgRSource As DataGridViewRow

          dgRSource = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
          Dim source As Column = CType(dgRSource.Tag, Column)

          Dim dest As Column = CType(Me.dgExcelSource.Rows(hit.RowIndex).Tag, Column)
          If Not dest.DestinationCols.Contains(source) Then
            dest.DestinationCols.Add(source)
            mLinkCount += 1
          Else
            dest.DestinationCols.Remove(source)
            mLinkCount -= 1
          End If
          ' The row's colour is refreshed from its changed link list.
          dest.SetColor()
          pnlLines.Refresh()
          mImportProcess.Changed = True
        End If
      End If
      mImportProcess.Changed = True
      Me.Refresh()
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' Accepts only rows dragged from the other grid, and only while this grid has a displayed row.
  ''' Hovering over the first displayed row selects it. Hovering over the header area while scrolled
  ''' down selects the row just above the first displayed one and repeats the hit test. The effect
  ''' is only set when a row lies under the pointer.
  ''' </summary>
  Private Sub dgExcelSource_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgExcelSource.DragOver
    If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then
      Dim dgR As DataGridViewRow
      dgR = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
      If dgExcelSource.Rows.Contains(dgR) Then
        e.Effect = DragDropEffects.None
        Exit Sub
      End If
      Dim p As Point
      p = dgExcelSource.PointToClient(New Point(e.X, e.Y))
      Dim hit As DataGridView.HitTestInfo
      hit = dgExcelSource.HitTest(p.X, p.Y)


      Dim dgRow As DataGridViewRow
      ' FirstDisplayedScrollingRowIndex is -1 when no row is shown, and Rows.Item would fail on
      ' it.
      If dgExcelSource.FirstDisplayedScrollingRowIndex < 0 Then
        e.Effect = DragDropEffects.None
        Exit Sub
      End If
      dgRow = dgExcelSource.Rows.Item(dgExcelSource.FirstDisplayedScrollingRowIndex)

      If hit.RowIndex = dgExcelSource.FirstDisplayedScrollingRowIndex Then 'Scroll Down
        dgRow.Cells(0).Selected = True
      ElseIf hit.RowIndex < 0 AndAlso _
          p.Y <= dgExcelSource.ColumnHeadersHeight AndAlso _
          dgExcelSource.FirstDisplayedScrollingRowIndex > 0 Then '--Scroll Up
        dgRow = dgExcelSource.Rows.Item(dgExcelSource.FirstDisplayedScrollingRowIndex - 1)
        dgRow.Cells(0).Selected = True
        hit = dgExcelSource.HitTest(p.X, p.Y)
      End If

      ' SelectedRows is checked because selecting one cell selects the whole row only in full-row
      ' selection mode. Without it, no row would be available for the drop.
      If hit.RowIndex >= 0 Then
        dgExcelSource.Rows(hit.RowIndex).Cells(0).Selected = True
        If dgExcelSource.SelectedRows.Count > 0 Then
          e.Effect = DragDropEffects.Move
        Else
          e.Effect = DragDropEffects.None

        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' A left press on a row selects its first cell and starts dragging that row. The row object
  ''' becomes the drag data that the other grid's DragDrop reads. DoDragDrop does not return until
  ''' the drag ends.
  ''' </summary>
  Private Sub dgExcelSource_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dgExcelSource.MouseDown
    If e.Button = Windows.Forms.MouseButtons.Left Then

      Dim hit As DataGridView.HitTestInfo
      hit = Me.dgExcelSource.HitTest(e.X, e.Y)
      If hit.RowIndex >= 0 Then
        Me.dgExcelSource.Rows(hit.RowIndex).Cells(0).Selected = True
        If dgExcelSource.SelectedRows.Count > 0 Then
          dgExcelSource.DoDragDrop(Me.dgExcelSource.SelectedRows(0), DragDropEffects.All)
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Drop onto the destination grid. The dropped row comes from the spreadsheet grid, and its
  ''' Column gains a link to the Tag of the first selected destination row. DragOver selected that
  ''' row while hovering. Here a repeated drop adds nothing and never removes a link, unlike the
  ''' drop onto the spreadsheet grid.
  ''' </summary>
  Private Sub dgDestination_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgDestination.DragDrop
    Try
      If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then
        Dim p As Point
        p = dgDestination.PointToClient(New Point(e.X, e.Y))
        Dim hit As DataGridView.HitTestInfo
        hit = dgDestination.HitTest(p.X, p.Y)

        If hit.RowIndex >= 0 Then
          Dim dgRSource As DataGridViewRow
          dgRSource = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
          Dim source As Column = CType(dgRSource.Tag, Column)

          If Not source.DestinationCols.Contains(dgDestination.SelectedRows.Item(0).Tag) Then
            source.DestinationCols.Add(dgDestination.SelectedRows.Item(0).Tag)
            mLinkCount += 1
          End If
          source.SetColor()
        End If
      End If
      mImportProcess.Changed = True
      Me.Refresh()
    Catch ex As Exception
      MsgBox(ex.Message)
    End Try

  End Sub

  ''' <summary>
  ''' Same acceptance and hover-selection rules as the spreadsheet grid's DragOver, applied to the
  ''' destination grid. It ends with Move reported whenever a row is hovered and a row is selected.
  ''' </summary>
  Private Sub dgDestination_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgDestination.DragOver
    If e.Data.GetDataPresent(GetType(DataGridViewRow)) Then
      Dim dgR As DataGridViewRow
      dgR = CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
      If Me.dgDestination.Rows.Contains(dgR) Then
        e.Effect = DragDropEffects.None
        Exit Sub
      End If
      Dim p As Point
      p = dgDestination.PointToClient(New Point(e.X, e.Y))
      Dim hit As DataGridView.HitTestInfo
      hit = dgDestination.HitTest(p.X, p.Y)


      Dim dgRow As DataGridViewRow
      If dgDestination.FirstDisplayedScrollingRowIndex < 0 Then
        e.Effect = DragDropEffects.None
        Exit Sub
      End If
      dgRow = dgDestination.Rows.Item(dgDestination.FirstDisplayedScrollingRowIndex)

      If hit.RowIndex = dgDestination.FirstDisplayedScrollingRowIndex Then 'Scroll Down
        dgRow.Cells(0).Selected = True
      ElseIf hit.RowIndex < 0 AndAlso _
          p.Y <= dgDestination.ColumnHeadersHeight AndAlso _
          dgDestination.FirstDisplayedScrollingRowIndex > 0 Then '--Scroll Up
        dgRow = dgDestination.Rows.Item(dgDestination.FirstDisplayedScrollingRowIndex - 1)
        dgRow.Cells(0).Selected = True
        hit = dgDestination.HitTest(p.X, p.Y)
      End If

      If hit.RowIndex >= 0 Then
        dgDestination.Rows(hit.RowIndex).Cells(0).Selected = True
        If dgDestination.SelectedRows.Count > 0 Then
          e.Effect = DragDropEffects.Link
          e.Effect = DragDropEffects.Move
        Else
          e.Effect = DragDropEffects.None
        End If
      End If
    End If
  End Sub

  ''' <summary>
  ''' Links live on the Column objects in row Tags, not on row positions, so sorting keeps them.
  ''' Only a redraw of the sorted grid is needed.
  ''' </summary>
  Private Sub dgExcelSource_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      dgExcelSource.Sorted, dgDestination.Sorted
    ResizeRedrawHandler(CType(sender, DataGridView))
  End Sub

  ''' <summary>
  ''' An import type is required. The status bar and progress bar are shown, and DoEvents lets them
  ''' paint before the long test. TestImport shows its own message for validation failures and
  ''' leaves err empty, so only non-empty errors are shown here. On success the user may view the
  ''' results of the mImport that the test kept.
  ''' </summary>
  Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
    Dim err As String = ""
    If cmbImporttype.SelectedItem Is Nothing Then
      MsgBox("You must first select an import type to run.", MsgBoxStyle.Information, gBrandName)
      Exit Sub
    End If
    SbMainTextChanged("")
    sbMain1.Visible = True
    pbMain.Visible = True
    Cursor.Current = Cursors.WaitCursor
    Application.DoEvents()
    If Not TestImport(err) Then
      sbMain1.Visible = False
      pbMain.Visible = False
      SbMainTextChanged("")
      StepPBMain()
      Cursor.Current = Cursors.Default
      Application.DoEvents()
      If err <> "" Then
        MsgBox(err, MsgBoxStyle.Exclamation, gBrandName)
      End If
    Else
      SbMainTextChanged("")
      StepPBMain()
      sbMain1.Visible = False
      pbMain.Visible = False
      Cursor.Current = Cursors.Default
      Application.DoEvents()
      If MsgBox("Test Succeeded, would you like to see the results?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Success") = MsgBoxResult.Yes Then
        Me.ShowTestedData()
      End If
    End If

  End Sub

  ''' <summary>
  ''' Returns False with mImport cleared on any failure, so a later ShowTestedData only sees an
  ''' Import from a successful test. Validation messages are shown directly. Errors from
  ''' Import.TestImport or from exceptions come back in erMsg.
  ''' </summary>
  Private Function TestImport(ByRef erMsg As String) As Boolean
    Dim useClientID As Integer = 0
    Dim useFYSMo As Integer = 0

    Try
      mImport = New Import(gCore)
      AddHandler mImport.StepPB, AddressOf StepPBMain
      AddHandler mImport.SBTextChanged, AddressOf SbMainTextChanged

      ' The client selector is only checked when visible. The client ID comes from the ComboObj's
      ' ID, the fiscal-year start month from its Tag, and a budget name is then mandatory.
      If cmbClients.Visible Then
        If cmbClients.SelectedItem Is Nothing Then
          MsgBox("You must first select a client in order to process this data import.", MsgBoxStyle.Information, gBrandName)
          mImport = Nothing
          Return False
        Else
          useClientID = CType(cmbClients.SelectedItem, ComboObj).ID
          useFYSMo = CType(CType(cmbClients.SelectedItem, ComboObj).Tag, Integer)
        End If

        If txtBudgName.Text.Trim = "" Then
          MsgBox("You must first enter a budget name before processing this data import.", MsgBoxStyle.Information, gBrandName)
          txtBudgName.Focus()
          mImport = Nothing
          Return False
        End If
      End If

      SbMainTextChanged("Configuring Import Data...")
      StepPBMain()

      'configureation: target column = source columns
      'does this at the same time as a validation, so we can see if anything required is left out

      'first thing is to check the validation to see if what is configured will work
      'validation includes making sure all required fields have a source
      For Each rResults As DataGridViewRow In dgDestination.Rows
        SbMainTextChanged("Validating Input...")
        StepPBMain()
        Dim thisCol As Column = CType(rResults.Tag, Column)
        ' A required destination passes if any spreadsheet Column lists it in DestinationCols. The
        ' first required column without one stops the test with its name.
        If thisCol.IsRequired Then

          Dim bInSource As Boolean = False
          For Each rEx As DataGridViewRow In Me.dgExcelSource.Rows
            Dim ThatCol As Column = CType(rEx.Tag, Column)
            If ThatCol.DestinationCols.Contains(thisCol) Then
              bInSource = True
              Exit For
            End If
          Next

          If Not bInSource Then
            SbMainTextChanged("")
            StepPBMain()
            MsgBox("A source must be specified for all required columns." & VB.ChrW(13) & VB.ChrW(10) & "The destination column '" & thisCol.DisplayColumnName & "' has no source specified.", MsgBoxStyle.Information, gBrandName)
            mImport = Nothing
            Return False
          End If
        End If
      Next

      ' Rebuilds each destination's SourceCols as the reverse of the links, in spreadsheet-grid
      ' order. If spreadsheet rows A and C both link to "Account", Account.SourceCols becomes [A,
      ' C]. Duplicates are skipped.
      Dim i As Integer = 0
      For Each rSource As DataGridViewRow In Me.dgDestination.Rows
        Dim ColDestination As Column = CType(rSource.Tag, Column)
        ColDestination.SourceCols.Clear()
        ' i restarts for each destination, so the status text counts spreadsheet rows within the
        ' current destination only.
        i = 0
        For Each rx As DataGridViewRow In Me.dgExcelSource.Rows
          SbMainTextChanged("Evaluating row " & (i + 1).ToString & " of " & dgExcelSource.Rows.Count.ToString & "...")
          StepPBMain()
          i += 1
          Dim ColSource As Column = CType(rx.Tag, Column)
          If ColSource.DestinationCols.Contains(ColDestination) Then
            If Not ColDestination.SourceCols.Contains(ColSource) Then
              ColDestination.SourceCols.Add(ColSource)
            End If
          End If
        Next
      Next

      'Test the import!
      Dim DTTestAgainst As DataTable = mDS.Tables(0).Clone
      ' The header and first-data-row options were applied to the sheet when it was evaluated.
      Dim DTExDataTable As DataTable = mExDS.Tables(0).Copy

      ' For posting-code imports the form-level mClientID replaces the combo's value. The fiscal
      ' month still comes from the combo, or stays 0 when it is hidden.
      If Me.mBaseImportType = Globals.ImportTypes.PostingCodes Then useClientID = mClientID

      mImportProcess.ClientID = useClientID 'These are needed to test import and possibly import data...  If changed dataset needs to be regenerated.
      mImportProcess.FYStartMonth = useFYSMo

      'this should be the most recent definition, whether it came from work done during this session and being tested, just created and tested
      'or coming from earlier where the process was selected
      mImportProcess.BudgName = txtBudgName.Text.Trim

      ' DTTestAgainst is an empty table with mDS's schema. DTExDataTable is a full copy of the
      ' sheet, so the test cannot change mExDS.
      If Not mImport.TestImport(mImportProcess.DestinationCols, DTTestAgainst, DTExDataTable, erMsg, mImportProcess, False, 0) Then
        erMsg = "Test Failed: " & erMsg
        mImport = Nothing
        Return False
      End If
      Return True
    Catch ex As Exception
      erMsg = ex.Message
      mImport = Nothing
      Return False
    End Try
  End Function

  ''' <summary>
  ''' Reapplies a 0 to 50 range on each call and advances by 1. After the value reaches 50 it goes
  ''' back to 0, so the bar cycles as an activity indicator rather than showing a percentage. At 49
  ''' the next call gives 50, and the one after gives 0.
  ''' </summary>
  Private Sub StepPBMain()
    RepositoryItemProgressBar1.Minimum = 0
    RepositoryItemProgressBar1.Maximum = 50
    RepositoryItemProgressBar1.Step = 1
    If pbMain.EditValue < RepositoryItemProgressBar1.Maximum Then
      pbMain.EditValue = pbMain.EditValue + 1

    Else
      pbMain.EditValue = RepositoryItemProgressBar1.Minimum

    End If

  End Sub

  ''' <summary>
  ''' Also subscribed to the Import object's SBTextChanged event, so status messages raised during a
  ''' test appear in sbMain1.
  ''' </summary>
  Private Sub SbMainTextChanged(ByVal str As String)
    sbMain1.Text = str
  End Sub
  Private Function GetSBMainText() As String
    Return BarStaticItem1.Caption

  End Function

  ''' <summary>
  ''' Passes the spreadsheet Columns in current grid order, together with the last test's DTResults,
  ''' the sheet table and the specific-row range settings. It must follow a successful TestImport,
  ''' because it reads mImport.DTResults.
  ''' </summary>
  Private Sub ShowTestedData()
    Dim arEx As New ArrayList
    For Each rx As DataGridViewRow In dgExcelSource.Rows
      arEx.Add(rx.Tag)
    Next

    Dim frm As New frmShowTestData(mImportProcess.DestinationCols, arEx, mImport.DTResults, mExDS.Tables(0), chkImportSpecific.Checked, CInt(ndStartingRow.Value), CInt(ndEndingRow.Value), False, 0, mImport)
    frm.ShowDialog()
  End Sub

  ''' <summary>
  ''' A left press in grid column 4 of a destination row opens the transform editor. SourceCols is
  ''' first rebuilt from the links exactly as in TestImport, and at least one source is required.
  ''' The local named source holds the destination row's Column. OK marks the process as changed.
  ''' </summary>
  Private Sub dgDestination_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles _
      dgDestination.CellMouseDown

    If e.ColumnIndex = 4 And e.Button = Windows.Forms.MouseButtons.Left Then 'Configure
      If e.RowIndex >= 0 Then 'Programmatically set column indication...
        Dim source As Column = CType(dgDestination.Rows(e.RowIndex).Tag, Column)
        source.SourceCols.Clear()

        For Each RX As DataGridViewRow In dgExcelSource.Rows
          Dim dest As Column = CType(RX.Tag, Column)
          'destination col contains source...
          If dest.DestinationCols.Contains(source) Then
            If Not source.SourceCols.Contains(dest) Then
              source.SourceCols.Add(dest)
            End If
          End If
        Next

        If source.SourceCols.Count = 0 Then
          MsgBox("A source column must be specified before a data transform can be configured.", MsgBoxStyle.Information, gBrandName)
          Exit Sub
        End If
        Dim frm As New frmTransform(source, mExDS.Tables(0))
        If frm.ShowDialog() = DialogResult.OK Then
          source = frm.Col
          mImportProcess.Changed = True
        End If


      End If
    End If

  End Sub

  ''' <summary>
  ''' With a header, data starts on the row after it. Header 3 gives a first data row of 4. Without
  ''' a header the first data row takes the header box's value, so unchecking with 3 there gives 3.
  ''' </summary>
  Private Sub chkIncludesHeader_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      chkIncludesHeader.CheckedChanged
    If Me.chkIncludesHeader.Checked Then
      Me.ndHeaderRow.Enabled = True
      Me.ndFirstDataRow.Value = Me.ndHeaderRow.Value + 1
    Else
      Me.ndHeaderRow.Enabled = False
      Me.ndFirstDataRow.Value = Me.ndHeaderRow.Value
    End If
  End Sub

  ''' <summary>
  ''' This box and chkImportAll are kept as an exclusive pair, with exactly one of them checked.
  ''' Changing one raises the other's handler. The Checked tests stop the bounce after one step:
  ''' checking this box unchecks All, and All's handler then sees this box checked and does nothing.
  ''' The row range boxes are enabled only for a specific range.
  ''' </summary>
  Private Sub chkImportSpecific_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      chkImportSpecific.CheckedChanged
    If Me.chkImportSpecific.Checked Then
      If Me.chkImportAll.Checked Then
        Me.chkImportAll.Checked = False
      End If
      Me.ndStartingRow.Enabled = True
      Me.ndEndingRow.Enabled = True
    Else
      If Not Me.chkImportAll.Checked Then
        Me.chkImportAll.Checked = True
      End If
      Me.ndStartingRow.Enabled = False
      Me.ndEndingRow.Enabled = False
    End If

  End Sub

  ''' <summary>
  ''' Mirror of chkImportSpecific's handler. Each state change forces the opposite state on the
  ''' other box, but only when it differs.
  ''' </summary>
  Private Sub chkImportAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
      chkImportAll.CheckedChanged
    If chkImportAll.Checked Then
      If chkImportSpecific.Checked Then
        chkImportSpecific.Checked = False
      End If
    Else
      If Not chkImportSpecific.Checked Then
        chkImportSpecific.Checked = True
      End If
    End If
  End Sub

  ''' <summary>
  ''' Budget imports need a confirmation and a budget name. Declining or a missing name hides the
  ''' status controls and returns. Other types, or no type selected, go straight to RunImport and
  ''' then RunPostImportStuff, after which the status controls are hidden.
  ''' </summary>
  Private Sub btnRunImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunImport.Click
    sbMain1.Visible = True
    pbMain.Visible = True

    If Not cmbImporttype.SelectedItem Is Nothing Then
      Dim importType As ImportTypeObject = CType(cmbImporttype.SelectedItem, ImportTypeObject)
      If importType.ImportTypeEnum = Globals.ImportTypes.Budget Then
        If MsgBox("It is important to note that the budget import will only allow a single line for each unique account number and cost center combination.  Multiple rows for a single account will not be imported.  Do you wish to continue?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Confirm") = MsgBoxResult.No Then
          sbMain1.Visible = False
          pbMain.Visible = False
          Exit Sub
        End If

        If txtBudgName.Text.Trim = "" Then
          MsgBox("You must first enter a budget name before processing this data import.", MsgBoxStyle.Information, gBrandName)
          txtBudgName.Focus()
          sbMain1.Visible = False
          pbMain.Visible = False
          Exit Sub
        End If
      End If
    End If

    RunImport()

    RunPostImportStuff()

    sbMain1.Visible = False
    pbMain.Visible = False
  End Sub

  Private Sub RunPostImportStuff()
    If Not Me.cmbImporttype.SelectedItem Is Nothing Then
      Dim importType As ImportTypeObject = CType(cmbImporttype.SelectedItem, ImportTypeObject)
      Dim specType As Globals.ImportTypes = importType.ImportTypeEnum
    End If
  End Sub


End Class
