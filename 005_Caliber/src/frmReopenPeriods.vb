' A dialog that lists client closing details, one grid row each, showing the AR, AP and GL
' last-closing dates with a checkbox beside each. When the user saves, each ticked checkbox
' becomes one RollBackClosing stored-procedure call, and all of them run together through
' Globals.DT.ExecuteMultiple. The constructor receives the list and fills the grid straight away.
' Each row keeps its ClientClosingDetail in Tag so the save handler can read the client ID and
' dates back. Each method other than the constructor is wrapped in the same timing pattern, which
' logs and rethrows faults.
Imports System.Reflection
Imports AlmeVo

Public Class frmReopenPeriods
    ''' <summary>
    ''' Each item is cast to ClientClosingDetail by the loops, so an item of any other type throws
    ''' while the grid loads.
    ''' </summary>
    Private arCCD As ArrayList

    Public Sub New(ccds As ArrayList)
        InitializeComponent()

        Icon = SharedObjects.Globals.Favicon

        arCCD = ccds
        ' This runs after InitializeComponent because it needs dgCC and its columns to exist.
        LoadDG()
    End Sub

    Private Sub LoadDG()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods.Reopen Periods", False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim row As DataGridViewRow
            For Each ccd As ClientClosingDetail In arCCD
                row = New DataGridViewRow
                ' The cells are built from dgCC's column templates and filled in order from
                ' LoadParams, so cell 0 is the name, then each date is followed by its checkbox.
                row.CreateCells(dgCC, LoadParams(ccd))
                row.Tag = ccd
                dgCC.Rows.Add(row)

                ' Cells 2, 4 and 6 are the AR, AP and GL checkboxes from LoadParams. A period
                ' whose date is earlier than 2 January 2000 gets a locked checkbox, so no rollback
                ' can be requested for it. This test reads DateOFLast properties, while the
                ' displayed value comes from the Last properties.
                If ccd.DateOFLastARClosingDate < #1/2/2000# Then row.Cells(2).ReadOnly = True
                If ccd.DateOFLastAPClosingDate < #1/2/2000# Then row.Cells(4).ReadOnly = True
                If ccd.DateOFLastGLClosingDate < #1/2/2000# Then row.Cells(6).ReadOnly = True
            Next

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Closing Periods.Reopen Periods"
            )
        End Try
    End Sub

    ''' <summary>
    ''' The value order must match the grid's column order and the cell indexes locked in LoadDG.
    ''' Every checkbox starts unticked.
    ''' </summary>
    Private Function LoadParams(ccd As ClientClosingDetail) As Object()
        LoggingService.MethodTimeLogger.Enter(MethodBase.GetCurrentMethod(), "GL.Closing Periods.Reopen Periods", {ccd}, False)
        Dim sw = Stopwatch.StartNew()
        Try
            Dim paramValues As New ArrayList
            paramValues.Add(ccd.ClientName)
            paramValues.Add(ccd.LastARClosingDate)
            paramValues.Add(False)
            paramValues.Add(ccd.LastAPClosingDate)
            paramValues.Add(False)
            paramValues.Add(ccd.LastGLClosingDate)
            paramValues.Add(False)
            ' The result is returned as Object() because CreateCells takes its values as an object
            ' array.
            Return paramValues.ToArray(GetType(Object))

        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Closing Periods.Reopen Periods"
            )
        End Try
    End Function

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        LoggingService.MethodTimeLogger.Enter(
            MethodBase.GetCurrentMethod(),
            "GL.Closing Periods.Reopen Periods", {sender, e}, False
        )
        Dim sw = Stopwatch.StartNew()
        Try
            Try
                Dim SQLstring As String = ""
                Dim GLClose As Boolean = False
                Dim ARClose As Boolean = False
                Dim APClose As Boolean = False

                Dim SQLlist As New ArrayList
                For Each row As DataGridViewRow In dgCC.Rows
                    Dim ccd = CType(row.Tag, ClientClosingDetail)

                    ' Cells are located by the column object rather than a fixed index. A checkbox
                    ' the user never touched still holds the False set by LoadParams.
                    APClose = CBool(row.Cells(dgCC.Columns.IndexOf(colCHKCloseAP)).Value)
                    ARClose = CBool(row.Cells(dgCC.Columns.IndexOf(colChkAR)).Value)
                    GLClose = CBool(row.Cells(dgCC.Columns.IndexOf(colCHKCloseGL)).Value)

                    ' Create SPs 
                    If APClose Then
                        ' Each ticked period adds one statement with client ID, closing type and
                        ' that period's last closing date, each formatted by the xNullFunctions
                        ' helpers. Within a row the order is AP, AR, GL, so a row with AR and GL
                        ' ticked adds two statements, AR first.
                        SQLstring = "EXEC RollBackClosing " & xNullFunctions.iNull(ccd.ClientID, 1, True) & "," &
                                    xNullFunctions.iNull(Enums.ClosingTypes.AP, 1, True) & "," &
                                    xNullFunctions.dNull(ccd.DateOFLastAPClosingDate, 1, True)

                        SQLlist.Add(SQLstring)
                    End If

                    If ARClose Then
                        SQLstring = "EXEC RollBackClosing " & xNullFunctions.iNull(ccd.ClientID, 1, True) & "," &
                                    xNullFunctions.iNull(Enums.ClosingTypes.AR, 1, True) & "," &
                                    xNullFunctions.dNull(ccd.DateOFLastARClosingDate, 1, True)
                        SQLlist.Add(SQLstring)
                    End If

                    If GLClose Then
                        SQLstring = "EXEC RollBackClosing " & xNullFunctions.iNull(ccd.ClientID, 1, True) & "," &
                                    xNullFunctions.iNull(Enums.ClosingTypes.GL, 1, True) & "," &
                                    xNullFunctions.dNull(ccd.DateOFLastGLClosingDate, 1, True)
                        SQLlist.Add(SQLstring)
                    End If


                Next
                Dim resultstring As String = ""

                ' With nothing ticked, the database is not called and the dialog still closes with
                ' OK.
                If SQLlist.Count > 0 Then
                    ' On failure, resultstring is shown and Exit Sub leaves the dialog open
                    ' without setting DialogResult, while Finally still logs the timing.
                    If Not Globals.DT.ExecuteMultiple(SQLlist, resultstring) Then
                        MsgBox(resultstring, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                        Exit Sub
                    End If
                End If

                DialogResult = DialogResult.OK

            Catch ex As Exception
                ' Errors while building or running the statements are shown to the user and not
                ' rethrown, so the outer Fault logging does not record them.
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
            End Try
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Closing Periods.Reopen Periods"
            )
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        LoggingService.MethodTimeLogger.Enter(
            MethodBase.GetCurrentMethod(),
            "GL.Closing Periods.Reopen Periods", {sender, e}, False
        )
        Dim sw = Stopwatch.StartNew()
        Try
            ' Setting DialogResult closes the dialog when it is shown modally.
            DialogResult = DialogResult.Cancel
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Closing Periods.Reopen Periods"
            )
        End Try
    End Sub

    Private Sub frmReopenPeriods_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        LoggingService.MethodTimeLogger.Enter(
            MethodBase.GetCurrentMethod(),
            "GL.Closing Periods.Reopen Periods", {sender, e}, False
        )
        Dim sw = Stopwatch.StartNew()
        Try
            ' The gradient is repainted across the whole client area on every paint.
            ThemeTools.Functions.PaintGradient(ClientRectangle, e)
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(MethodBase.GetCurrentMethod(), ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(
                MethodBase.GetCurrentMethod(),
                sw.ElapsedMilliseconds,
                "GL.Closing Periods.Reopen Periods"
            )
        End Try
    End Sub
End Class
