' Prints the ledger shown on this form as an HTML transaction history report. The print click
' handler gathers the unit address, the primary contact's name and address, and the account
' number. It then asks for a start date and an optional note. Rows of the grid's source table that
' were posted before that date are marked hidden, and the last of their balances becomes the
' opening balance. The report reads the grid, runs to HTML, and opens in one of two viewers. A
' temporary Hidden column is added before the report runs and removed on both the failure and
' success paths.
Imports Common_Objects
Imports CommonClasses
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports ControlsLib
Imports Microsoft.VisualBasic.ApplicationServices
Imports DevExpress.XtraTab
Imports EO.Base.WebUI
Imports CaliberData
Imports SharedObjects
Imports DevExpress.XtraEditors
Imports Reports
Imports ReportGenUtility
Imports System.ComponentModel
Imports CommonObjects
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors.Repository
Imports APClasses
Imports CaliberPrinting
Imports DevExpress.XtraPrinting
Imports Alerts
Imports AlmeVo

Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Table Events"

    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.ItemClick
        ' The entry log uses the same category string as the elapsed-time log in the Finally
        ' block, so the two entries pair up.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod(), "Shared.Transaction Account Ledger", New Object() {sender, e}, False)
        Dim vTimer As Stopwatch = Stopwatch.StartNew()
        Try
            'the report is to print the contents of the ar datagrid

            Dim vAddr1 As String = ""
            Dim vAddr2 As String = ""
            Dim vCity As String = ""
            Dim vCont As String = ""
            Dim vName As String = ""
            Dim vUnit As String = ""
            Dim vVendCity As String = ""
            Dim vVendAddr1 As String = ""
            Dim vVendAddr2 As String = ""
            Dim vVendUnitNumber As String = ""

            ' When no unit is loaded, the unit fields stay empty strings.
            If mCurUnitAccount.Unit IsNot Nothing Then
                With mCurUnitAccount.Unit
                    If .Address1 <> "" Then
                        vAddr1 = .Address1
                    End If
                    If .Address2 <> "" Then
                        vAddr2 = .Address2
                    End If
                    ' A unit number of "0" is treated the same as no unit number.
                    If .UnitNumber <> "" And .UnitNumber <> "0" Then
                        vUnit = .UnitNumber
                    End If
                    ' The comma appears only when both city and state are present. City "A", State
                    ' "B" and Zip "1" give "A, B  1", while a missing city gives "B  1".
                    vCity = .City & IIf(.City <> "" And .State <> "", ", ", "") & .State & "  " & .Zip
                End With
            End If

            If mPriContact IsNot Nothing Then
                With mPriContact
                    If .DisplayName <> "" Then
                        vName = .DisplayName
                    End If
                    ' The contact's address fields are copied as they are, without the empty
                    ' checks used for the unit.
                    vVendAddr1 = .Address1
                    vVendAddr2 = .Address2
                    vVendUnitNumber = .UnitNumber
                    vVendCity = .City & IIf(.City <> "" And .State <> "", ", ", "") & .State & "  " & .ZipCode
                End With
            End If
            If dgTAccts.Visible Then
                ' When the account grid is shown, the number comes from the first column of the
                ' first selected row, if there is one.
                If dgTAccts.SelectedRows.Count > 0 Then vCont = xNullFunctions.sNull(dgTAccts.GetCellValue(dgTAccts.SelectedRows(0), 0), 0, True)
            Else
                vCont = mTAcctNumber
            End If
            'preview selected
            Dim vDateFrm As New frmSelectDate("Select beginning report date.")
            ' The start date defaults to the first transaction's posting date only when a source
            ' table exists and the collection has rows. Otherwise the dialog keeps its own
            ' default.
            If SourceDT IsNot Nothing AndAlso ARTCollection.Count > 0 Then
                Dim vStartDate As Date = xNullFunctions.dNull(CType(ARTCollection(0), ARTransaction).PostingDate, 0, True)
                vDateFrm.SelectedDate = vStartDate
            End If
            ' Any dialog result other than Cancel goes ahead with the report.
            If vDateFrm.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                'start preview selected
                'get note
                Dim vNote As String = ""
                If MsgBox("Do you want to add a note to the bottom of this report?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Add a Note") = MsgBoxResult.Yes Then

                    Dim vTextFrm As frmTextInputWithSpellCheck = New frmTextInputWithSpellCheck("Please enter a note:", "Add a Note", "")
                    ' Cancelling the note dialog still produces the report, just with an empty
                    ' note.
                    If vTextFrm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        vNote = vTextFrm.txtNote.Text.Trim
                    Else
                        vNote = ""
                    End If
                    vTextFrm.Dispose()
                End If

                ' Layout stays suspended while the Hidden flags are written, and it is resumed on
                ' both the failure exit and the normal exit.
                dgMain.SuspendLayout()
                ' The opening balance stays zero when no transaction falls before the start date.
                Dim vStartBalance As Decimal = 0.0
                ' The column is added only if it is absent, and new rows default to visible.
                If SourceDT.Columns.Contains("Hidden") = False Then
                    SourceDT.Columns.Add("Hidden", GetType(Boolean))
                    SourceDT.Columns("Hidden").DefaultValue = False
                End If
                For Each aRT As ARTransaction In ARTCollection
                    ' The comparison is strict, so a transaction posted on the start date itself
                    ' stays visible. For example, with days 1, 2 and 3 at balances 100, 150 and 90
                    ' and a start of day 3, days 1 and 2 are hidden and the opening balance is
                    ' 150.
                    If aRT.PostingDate < vDateFrm.SelectedDate Then
                        ' Each earlier row overwrites the value, so the opening balance is the
                        ' running balance of the last hidden transaction. This relies on the
                        ' collection being in posting order and on collection indexes matching
                        ' the source table's rows.
                        Dim dr As DataRow = SourceDT.Rows(ARTCollection.IndexOf(aRT))
                        vStartBalance = dr("Balance")
                        dr("Hidden") = True
                    End If
                Next

                Dim vMsg As String = ""
                ' The grid itself is passed in, so the report sees the Hidden flags just set.
                Dim aRpt As New TransactionHistoryReport(New CaliberData.ConnectionParameters(Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, SharedObjects.Globals.gUsr), dgMain, vStartBalance, vDateFrm.SelectedDate, "Homeowner Transaction History", vUnit, vName, vAddr1, vAddr2, vVendAddr1, vVendAddr2, vVendUnitNumber, vVendCity, vCity, vCont, Globals.gCore.CurrentClient.LegalName, vNote)
                ' On failure the message is shown and the cleanup is repeated by hand before
                ' leaving. The Finally block still logs the timing.
                If Not aRpt.RunHTMLReport(vMsg) Then
                    MsgBox(vMsg, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                    If SourceDT.Columns.Contains("Hidden") Then
                        SourceDT.Columns.Remove("Hidden")
                    End If
                    dgMain.ResumeLayout()
                    vDateFrm.Dispose()
                    Exit Sub
                End If

                ' The Hidden column is removed once the HTML has been produced, before the report
                ' is shown.
                If SourceDT.Columns.Contains("Hidden") Then
                    SourceDT.Columns.Remove("Hidden")
                End If
                Dim vStr As String = aRpt.ReportHTML
                ' With no shared viewer set, the standard viewer is used. Otherwise a new viewer
                ' form is shown modally and then disposed.
                If ReportGenUtility.Functions.SRV Is Nothing Then
                    ShowReportViewer(aRpt, False)
                Else
                    Dim vSRV As New frmSuperReportViewer(Globals.gAppName)
                    vSRV.AddPage(aRpt, False)
                    vSRV.ShowDialog()
                    vSRV.Dispose()
                End If
                dgMain.ResumeLayout()
            End If
            vDateFrm.Dispose()
        Catch ex As System.Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod(), ex)
            ' The fault is logged and then rethrown unchanged to the caller.
            Throw
        Finally
            vTimer.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod(), vTimer.ElapsedMilliseconds, "Shared.Transaction Account Ledger")
        End Try
    End Sub


#End Region
End Class
