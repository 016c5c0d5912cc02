' Builds and shows a homeowner transaction history report for the account currently on the form
' when the print button is clicked. The handler gathers unit and primary contact address text and
' the account number. It then asks for a start date and an optional note. It marks earlier rows of
' SourceDT in a temporary "Hidden" column and keeps the last of their balances as the opening
' balance. It passes the grid and these values to the report, then removes the column and opens a
' viewer.
Imports Caliber.Base.Constants
Imports CaliberData.DataAccess
Imports Serilog

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements Telmevia.AP.BLL.ITransactionAccountView

#Region " Variables "
    REM ############################################################
    REM ########### VARIABLES TO CLASS
    REM vars

    REM ############################################################
#End Region

#Region " Print History "

    REM rewrote to be able to use the currently selected transaction to generate the report
    REM (this will match what will come up using the home screen)
    REM (since two transaction accounts can be linked, this was overbroad, grabbing all transactions for the unit

    Private Sub tsbPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbPrint.ItemClick

        ' Entry, fault and elapsed time are logged under the same category, so each click yields
        ' one timed log record even when the handler exits early.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim timer As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        Try
            ' Without a source table there is nothing to hide or total, so the handler stops
            ' before any dialog appears.
            If SourceDT Is Nothing Then
                MsgBox("There is no data upon which to report.", MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                Exit Sub
            End If

            Dim mAddrCSZ As String
            Dim mAddr1, mAddr2, mUnitNum, mAcctName, mAcctAddr1, mAcctAddr2, mAcctAddrUnit As String
            Dim mAcctAddrCSZ, mTAcctNum As String

            mAddrCSZ = ""
            mAddr1 = "" : mAddr2 = "" : mUnitNum = "" : mAcctName = "" : mAcctAddr1 = ""
            mAcctAddr2 = "" : mAcctAddrUnit = "" : mAcctAddrCSZ = "" : mTAcctNum = ""

            If mCurUnitAccount.Unit IsNot Nothing Then
                With mCurUnitAccount.Unit
                    If .Address1 <> "" Then mAddr1 = .Address1
                    If .Address2 <> "" Then mAddr2 = .Address2
                    ' A unit number of "0" is treated like an empty one and left out of the
                    ' report.
                    If .UnitNumber <> "" And .UnitNumber <> "0" Then mUnitNum = .UnitNumber
                    ' The comma appears only when both city and state are present: City
                    ' "Springfield", State "IL", Zip "62701" gives "Springfield, IL  62701", while
                    ' an empty state gives "Springfield  62701".
                    mAddrCSZ = .City & IIf(.City <> "" And .State <> "", ", ", "") & .State & "  " & .Zip
                End With
            End If

            If mPriContact IsNot Nothing Then
                With mPriContact
                    If .DisplayName <> "" Then mAcctName = .DisplayName
                    ' Unlike the unit fields, the contact's address parts are copied even when
                    ' empty.
                    mAcctAddr1 = .Address1
                    mAcctAddr2 = .Address2
                    mAcctAddrUnit = .UnitNumber
                    mAcctAddrCSZ = .City & IIf(.City <> "" And .State <> "", ", ", "") & .State & "  " & .ZipCode
                End With
            End If

            ' When the account grid is shown, the number comes from the first column of its
            ' first selected row, if there is one.
            If dgTAccts.Visible Then
                If dgTAccts.SelectedRows.Count > 0 Then mTAcctNum = AlmeVo.xNullFunctions.sNull(dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 0), 0, True)
            Else
                ' When the grid is hidden, the account number stored on the form is used instead.
                mTAcctNum = mTAcctNumber
            End If
            Dim mSelectDateForm As New SharedObjects.frmSelectDate("Select beginning report date.")
            ' The date picker defaults to the posting date of the first transaction in the
            ' collection, so an unchanged date hides nothing before it.
            If SourceDT IsNot Nothing AndAlso ARTCollection.Count > 0 Then
                Dim date1 As Date = CDate(AlmeVo.xNullFunctions.dNull(CType(ARTCollection(0), Common_Objects.ARTransaction).PostingDate, 0, True))
                mSelectDateForm.SelectedDate = date1
            End If
            ' Cancelling here leaves the source table untouched, so no cleanup is needed beyond
            ' disposing the picker.
            If mSelectDateForm.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                mSelectDateForm.Dispose()
                Exit Sub
            End If

            Dim myNote As String 'add Note
            myNote = ""
            ' Declining, or cancelling the note dialog, both leave the note empty.
            If MsgBox("Do you want to add a note to the bottom of this report?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Add a Note") = MsgBoxResult.Yes Then
                Dim ufrmText As frmTextInputWithSpellCheck = New frmTextInputWithSpellCheck("Please enter a note:", "Add a Note", "")
                If ufrmText.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    myNote = ufrmText.txtNote.Text.Trim
                Else
                    myNote = ""
                End If
                ufrmText.Dispose()
            End If

            ' Layout is suspended while the source table gains and loses the temporary column, and
            ' it is resumed on each path out of the inner block.
            dgMain.SuspendLayout()
            Try
                ' hide transactions with PostingDate < reportDateBegin

                Dim StartingBalance As Decimal = 0
                ' The column is added only if absent, so a repeated click does not fail on a
                ' duplicate column name.
                If Not SourceDT.Columns.Contains("Hidden") Then
                    SourceDT.Columns.Add("Hidden", GetType(Boolean))
                    SourceDT.Columns("Hidden").DefaultValue = False
                End If
                For Each temp As Common_Objects.ARTransaction In ARTCollection
                    ' The comparison is strict, so transactions posted on the chosen start date
                    ' stay visible and do not count toward the opening balance.
                    If temp.PostingDate < mSelectDateForm.SelectedDate Then
                        ' The opening balance is the running balance of the last earlier
                        ' transaction met in collection order. ARTCollection indexes match the
                        ' source table's rows. For example, rows with balances 100
                        ' then 150 both dated before the start give 150.
                        StartingBalance = CDec(SourceDT.Rows(ARTCollection.IndexOf(temp))("Balance"))
                        SourceDT.Rows(ARTCollection.IndexOf(temp))("Hidden") = True
                    End If
                Next
                Dim errMsg As String = ""
                ' The report receives the main grid rather than the table, together with the
                ' opening balance and start date gathered above.
                Dim report As Reports.TransactionHistoryReport = New Reports.TransactionHistoryReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, StartingBalance, mSelectDateForm.SelectedDate, "Homeowner Transaction History", mUnitNum, mAcctName, mAddr1, mAddr2, mAcctAddr1, mAcctAddr2, mAcctAddrUnit, mAcctAddrCSZ, mAddrCSZ, mTAcctNum, mClientName, myNote)

                mSelectDateForm.Dispose()

                ' On failure the error text is shown, and the temporary column is dropped so the
                ' table regains its former columns before leaving.
                If Not report.RunHTMLReport(errMsg) Then
                    MsgBox(errMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    If SourceDT.Columns.Contains("Hidden") Then SourceDT.Columns.Remove("Hidden")
                    dgMain.ResumeLayout()
                    Exit Sub
                End If
                If SourceDT.Columns.Contains("Hidden") Then
                    SourceDT.Columns.Remove("Hidden")
                End If
                Dim html As String = report.ReportHTML
                ' With no shared viewer set, the shared display routine is used; otherwise a new
                ' multi-page viewer is shown modally and disposed after it closes.
                If ReportGenUtility.Functions.SRV Is Nothing Then
                    ReportGenUtility.Functions.ShowReportViewer(report, False)
                Else
                    Dim frmproSRV As ReportGenUtility.frmSuperReportViewer
                    frmproSRV = New ReportGenUtility.frmSuperReportViewer(Globals.gAppName)
                    frmproSRV.AddPage(report, False)
                    frmproSRV.ShowDialog()
                    frmproSRV.Dispose()
                End If
            Catch ex As Exception
                ' Errors raised while building or showing the report are shown to the user and not
                ' rethrown, so layout is still resumed below.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try

            dgMain.ResumeLayout()
        Catch faultEx As Exception
            ' Errors outside the inner block are logged as faults and rethrown; the Finally block
            ' still records the elapsed time.
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), faultEx)
            Throw
        Finally
            timer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), timer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub

#End Region

End Class
