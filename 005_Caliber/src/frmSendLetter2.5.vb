' Lets the user send a letter to the recipients listed in the dgMain grid and set how each letter
' goes out, based on a chosen template, insert files and save or print options. Choosing a
' template drives the grid's delivery column. A template in the mailing matrix fills each row from
' its SendLetterRecipient's delivery method, and any other template sets every row to MAIL. On
' Load, settings are read and a BackgroundWorker starts loading recipients behind a modal status
' dialog, and the first Activated event then tidies the grid. Each method wraps its body in the
' same timing and fault logging.
Imports System.ComponentModel
Imports System.Reflection
Imports APVBCheckPrinting
Imports CaliberData
Imports Common_Objects
Imports AlmeVo
Imports Serilog

Partial Public Class frmSendLetter2
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Fills the delivery column of every grid row from the recipient's own delivery method for the
    ''' selected template. Each row's Tag must hold a SendLetterRecipient, because the CType fails
    ''' on any other object. When no template is selected, or the item is not a Template, the grid
    ''' is left as it was.
    ''' </summary>
    Private Sub GetMailingMatrixPreferences()
        ' The name must match this method exactly, because GetMethod looks the method up by this
        ' string.
        Const methodName As String = "GetMailingMatrixPreferences"
        Const logGroup As String = "Data Hierarchy.Send Letter"
        ' BindingFlags.NonPublic Or Instance and the empty Type array pick out this private
        ' parameterless overload for the logger. Enter, Fault and Log all resolve the same
        ' MethodInfo, so their entries line up.
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' The wait cursor is set before the grid loop, which may take a while on long lists.
            ' The Finally block always puts back the default cursor, even when a recipient lookup
            ' throws.
            Me.Cursor = Cursors.WaitCursor
            Cursor.Show()

            If Me.cboTemplates.SelectedItem IsNot Nothing AndAlso
               TypeOf Me.cboTemplates.SelectedItem Is Common_Objects.Template Then

                Dim ds As New DataSet()

                ' The ID is read once here and reused for every row, so each recipient is asked
                ' about the same template.
                Dim lngTemplateId As Integer = CType(Me.cboTemplates.SelectedItem, Common_Objects.Template).TemplateID


                Dim oRecipient As SendLetterRecipient
                Dim oDM As AlmeVo.Enums.DeliveryMethods

                For Each row As DataGridViewRow In dgMain.Rows
                    oRecipient = CType(row.Tag, SendLetterRecipient)
                    Dim cell As DataGridViewCell = row.Cells(colDeliverBy.Index)
                    ' The enum value is shown by its name in upper case, so the grid shows the
                    ' same upper-case text as the literal SetAllToMail writes.
                    oDM = oRecipient.GetDeliveryMethod(lngTemplateId)
                    cell.Value = oDM.ToString.ToUpper
                Next
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            Me.Cursor = Cursors.Default
            Cursor.Show()
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the delivery column of every row with the literal MAIL, whether or not the row is
    ''' checked. Called when a template outside the mailing matrix is chosen and whenever rPrint
    ''' becomes checked.
    ''' </summary>
    Private Sub SetAllToMail()
        Const methodName As String = "SetAllToMail"
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            For Each row As DataGridViewRow In dgMain.Rows
                row.Cells(colDeliverBy.Index).Value = "MAIL"
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the form before sending and returns False at the first failed check, after telling
    ''' the user and moving focus to the control at fault. The checks run in this order: a template
    ''' must be selected, the grid must have rows, and at least one row must be checked in column 0.
    ''' When the letters go out separately, editing is on and many rows are checked, the user must
    ''' also confirm.
    ''' </summary>
    Private Function IsValidated() As Boolean
        Const methodName As String = "IsValidated"
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' Holds the number of checked rows once the else branch below has run. The later
            ' confirmation test relies on it.
            Dim intCount As Integer = 0
            Dim strMsg As String

            If Me.cboTemplates.SelectedItem Is Nothing Then
                MsgBox("You must first select a template.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                cboTemplates.Focus()
                Return False
            Else
                If Me.dgMain.Rows.Count = 0 Then
                    MsgBox("You have no recipients for this letter.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                    dgMain.Focus()
                    Return False

                Else
                    ' Counts only rows whose first cell, the check column, equals True. Rows that
                    ' are present but unchecked count as no recipients.
                    For Each row As DataGridViewRow In dgMain.Rows
                        If row.Cells(0).Value = True Then intCount += 1
                    Next
                    If intCount = 0 Then
                        MsgBox("You have no recipients for this letter.  Please try again.", MsgBoxStyle.Exclamation, "Validation Error")
                        dgMain.Focus()
                        Return False
                    End If
                End If
            End If

            ' Asks for confirmation only when letters are kept separate and editing is on, and
            ' only above five checked rows. With 6 checked rows, save-to-one-document unchecked
            ' and edit-before-sending checked, the prompt shows and No cancels. With 5 rows,
            ' validation passes without asking.
            If chkSaveToOneDocument.Checked = False And chkEditBeforeSending.Checked = True And intCount > 5 Then
                strMsg = "You have indicated you want to edit each letter before they are sent and you have many letter recipients.  This will require you to handle each letter individually." & vbCrLf & vbCrLf & "Do you want to continue?"
                If MsgBox(strMsg, MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Confirm Action") = MsgBoxResult.No Then Return False
            End If

            Return True

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Function

    ''' <summary>
    ''' Runs the one-time grid tidy-up on the first activation only. Clearing bIsFirst first means
    ''' later activations, such as returning from another window, leave the user's selection and
    ''' column widths alone.
    ''' </summary>
    Private Sub frmSendLetter2_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        Const methodName As String = NameOf(frmSendLetter2_Activated)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If bIsFirst Then
                bIsFirst = False
                dgMain.ClearSelection()
                ' Sizing columns here, not in Load, lets the widths follow whatever recipients are
                ' in the grid when the form first activates.
                dgMain.AutoResizeColumns()
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the form in a fixed order: saved settings, the check-column header, batch print
    ''' settings, the save format, the other templates, and then recipient loading. Recipients load
    ''' last, so everything before them is in place when loading starts.
    ''' </summary>
    Private Sub frmSendLetter2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Const methodName As String = NameOf(frmSendLetter2_Load)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Dim bResult As Boolean
            Dim strMsg As String

            LoadSettings()

            ' The check-column header uses the Wingdings 2 font, and its text glyph and tooltip
            ' start in the Uncheck All state. dgMain_ColumnHeaderMouseClick toggles that glyph and
            ' tooltip as a pair.
            Me.dgMain.Columns(0).HeaderCell.Style.Font = New Font("Wingdings 2", 10, FontStyle.Regular)
            Me.dgMain.Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            Me.dgMain.Columns(0).HeaderText = "£"
            Me.dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"

            strMsg = ""
            ' A failure here shows the message the call returned but does not stop loading. The
            ' form goes on with whatever batch print settings it has.
            bResult = LoadBatchPrintSettings(strMsg)
            If bResult = False Then MsgBox(strMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)

            ' Selects the first save format, so cboSaveFormat must already hold at least one item
            ' when Load runs.
            Me.cboSaveFormat.SelectedIndex = 0

            LoadMiscellaneousTemplates()

            bwLoadRecipients = New BackgroundWorker
            bwLoadRecipients.WorkerReportsProgress = True
            ' The worker starts before the status dialog opens, so loading runs while the dialog
            ' is up. ShowDialog then blocks this handler until fStatus is closed.
            bwLoadRecipients.RunWorkerAsync()

            fStatus = New Common_Objects.frmStatus("Loading Recipients...", True, False, False)
            fStatus.ShowDialog()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the theme gradient over the whole client area on every repaint. Because this runs so
    ''' often, its timing entry is logged on each paint.
    ''' </summary>
    Private Sub frmSendLetter2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Const methodName As String = NameOf(frmSendLetter2_Paint)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ThemeTools.Functions.PaintGradient(Me.ClientRectangle, e)

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(PaintEventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps save-to-one-document and edit-before-sending mutually exclusive. Save format, save
    ''' only, all and print batch are enabled only when everything goes into one document, and
    ''' editing each letter is enabled only when it does not.
    ''' </summary>
    Private Sub chkSaveToOneDocument_CheckedChanged(sender As Object, e As System.EventArgs) Handles chkSaveToOneDocument.CheckedChanged
        Const methodName As String = NameOf(chkSaveToOneDocument_CheckedChanged)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Me.cboSaveFormat.Enabled = Me.chkSaveToOneDocument.Checked
            Me.chkSaveOnly.Enabled = Me.chkSaveToOneDocument.Checked
            Me.chkAll.Enabled = Me.chkSaveToOneDocument.Checked
            Me.chkEditBeforeSending.Enabled = Not Me.chkSaveToOneDocument.Checked
            Me.chkPrintBatch.Enabled = Me.chkSaveToOneDocument.Checked

            ' Unchecking edit here, not just disabling it, keeps a disabled but still checked box
            ' from carrying into IsValidated and the send options.
            If Me.chkSaveToOneDocument.Checked Then Me.chkEditBeforeSending.Checked = False

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the delivery mode that fits the new template. A mailing-matrix template enables and
    ''' selects rMailingMatrix and loads per-recipient methods. Any other template selects rPrint,
    ''' disables the matrix option and sets all rows to MAIL.
    ''' </summary>
    Private Sub cboTemplates_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboTemplates.SelectedIndexChanged
        Const methodName As String = NameOf(cboTemplates_SelectedIndexChanged)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If cboTemplates.SelectedItem IsNot Nothing AndAlso TypeOf cboTemplates.SelectedItem Is Template Then

                If CType(Me.cboTemplates.SelectedItem, Template).InMailingMatrix Then
                    Me.rMailingMatrix.Enabled = True
                    Me.rMailingMatrix.Checked = True

                    ' The direct call covers the case where rMailingMatrix was already checked,
                    ' since no CheckedChanged event fires then. When the check state does change,
                    ' its handler loads the preferences as well.
                    GetMailingMatrixPreferences()
                Else
                    Me.rPrint.Checked = True
                    Me.rMailingMatrix.Enabled = False
                    ' Called directly because rPrint may already have been checked, in which case
                    ' rPrint_CheckedChanged would not fire.
                    SetAllToMail()
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Adds each file picked in the open dialog to the inserts list. A path already in the list is
    ''' skipped, so the same file never appears twice. Cancelling the dialog changes nothing.
    ''' </summary>
    Private Sub AddToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToolStripMenuItem.Click
        Const methodName As String = NameOf(AddToolStripMenuItem_Click)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If ofd.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                For i As Integer = 0 To ofd.FileNames.Count - 1
                    If Not lstInserts.Items.Contains(ofd.FileNames(i)) Then lstInserts.Items.Add(ofd.FileNames(i))
                Next
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every selected insert from the list.
    ''' </summary>
    Private Sub RemoveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RemoveToolStripMenuItem.Click
        Const methodName As String = NameOf(RemoveToolStripMenuItem_Click)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            ' The selected items are first copied to a separate list. Removing items while walking
            ' SelectedItems would change that collection during the loop.
            Dim arToDelete As New ArrayList
            Dim selectedItem As String
            For Each selectedItem In lstInserts.SelectedItems
                arToDelete.Add(selectedItem)
            Next

            For i As Integer = 0 To arToDelete.Count - 1
                lstInserts.Items.Remove(arToDelete(i))
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Enables the move buttons based on where the selection sits. With 3 items, selecting index 0
    ''' disables Up and enables Down, and selecting index 2 enables Up and disables Down.
    ''' </summary>
    Private Sub lstInserts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstInserts.SelectedIndexChanged
        Const methodName As String = NameOf(lstInserts_SelectedIndexChanged)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            Me.btnUp.Enabled = Me.lstInserts.SelectedIndex > 0
            Me.btnDown.Enabled = Me.lstInserts.SelectedIndex < Me.lstInserts.Items.Count - 1

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the check-column header sets every row to the current bSelect value and then flips
    ''' it. For example, if bSelect is False, all rows become unchecked and bSelect becomes True, so
    ''' the next click checks them all. Clicks on other headers are ignored here.
    ''' </summary>
    Private Sub dgMain_ColumnHeaderMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgMain.ColumnHeaderMouseClick
        Const methodName As String = NameOf(dgMain_ColumnHeaderMouseClick)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellMouseEventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If e.ColumnIndex = 0 Then
                dgMain.ClearSelection()
                ' Commits any cell being edited first, so a pending edit cannot overwrite the
                ' value written to column 0 below.
                dgMain.EndEdit()

                For Each r As DataGridViewRow In dgMain.Rows
                    r.Cells(0).Value = bSelect
                Next

                bSelect = Not bSelect

                ' The header glyph and tooltip describe what the next click will do, matching the
                ' new bSelect value.
                If bSelect = True Then
                    dgMain.Columns(0).HeaderText = "R"
                    dgMain.Columns(0).HeaderCell.ToolTipText = "Check All"
                Else
                    dgMain.Columns(0).HeaderText = "£"
                    dgMain.Columns(0).HeaderCell.ToolTipText = "Uncheck All"
                End If
            End If

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellMouseEventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(DataGridViewCellMouseEventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both checking and unchecking, so the test limits the reset to MAIL
    ''' to the moment rPrint becomes selected.
    ''' </summary>
    Private Sub rPrint_CheckedChanged(sender As Object, e As EventArgs) Handles rPrint.CheckedChanged
        Const methodName As String = NameOf(rPrint_CheckedChanged)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If Me.rPrint.Checked Then SetAllToMail()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads each recipient's delivery method from the selected template only when rMailingMatrix
    ''' becomes checked. The uncheck event does nothing.
    ''' </summary>
    Private Sub rMailingMatrix_CheckedChanged(sender As Object, e As EventArgs) Handles rMailingMatrix.CheckedChanged
        Const methodName As String = NameOf(rMailingMatrix_CheckedChanged)
        Const logGroup As String = "Data Hierarchy.Send Letter"
        LoggingService.MethodTimeLogger.Enter(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), logGroup, False)
        Dim sw As Stopwatch = Stopwatch.StartNew()

        Try
            If rMailingMatrix.Checked Then GetMailingMatrixPreferences()

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(GetType(frmSendLetter2).GetMethod(methodName, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(Object), GetType(EventArgs)}, Nothing), sw.ElapsedMilliseconds, logGroup)
        End Try
    End Sub

End Class
