' Builds an HTML report of posted delinquencies from a list of unit items and stores it in the
' inherited mHTML field. Units are grouped by client. Each client gets its own table with a header
' showing the client name and the as-of date, and consecutive clients are separated by a
' page-break paragraph. For each unit the report writes the account and homeowner, then the
' actions of its posted delinquencies, then the selected fees, then the posted interest. RunReport
' only adds timing and logging around RunHTMLReport.
Imports CommonClasses
Imports CaliberData
Imports AlmeVo.xNullFunctions
Imports Delinquency
Imports LoggingService



Public Class DelinquencyPostReport
    Inherits ReportBase
    ''' <summary>
    ''' Every element must be a DelinquencyUnitItems, because the For Each casts each one. Items for
    ''' one client must be next to each other, since a new client block starts on every change of
    ''' ClientID.
    ''' </summary>
    Private mDelinquencies As ArrayList
    ''' <summary>
    ''' The same as-of date is printed in every client's header.
    ''' </summary>
    Private mAsOfDate As Date

    Public Sub New(ByVal _cp As ConnectionParameters, ByVal arDels As ArrayList, ByVal delASOFDate As Date)
        MyBase.New(_cp, AlmeVo.Enums.ReportTypes.DelinquencyPostReport)

        mDelinquencies = arDels
        mAsOfDate = delASOFDate
        ReportTitle = "Delinquency Post Report"
    End Sub

    Public Overrides ReadOnly Property ReportName() As String
        Get
            Return "DelinquencyPostReport"
        End Get
    End Property

    ''' <summary>
    ''' As in the other reports, an exception while building the HTML becomes erMsg and a False
    ''' return. Only exceptions outside that inner block are logged and rethrown.
    ''' </summary>
    Public Overrides Function RunHTMLReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Try
                _reportLogoCustomClient = True ' all customized letters have the same header. No need to create different version for each client.
                Dim str As New System.Text.StringBuilder("<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">")
                str.Append("<html xmlns=""http://www.w3.org/1999/xhtml"">")
                str.Append("<head><title>" & ReportTitle & "</title>")
                str.Append("<script language=""javascript"" type=""text/javascript""> ")
                str.Append("function fPrint()")
                str.Append("{")
                str.Append(" document.all.lPrint.style.visibility = ""hidden"";")
                str.Append(" document.all.lClose.style.visibility = ""hidden"";")
                str.Append(" window.print();")
                str.Append(" document.all.lPrint.style.visibility = ""visible"";")
                str.Append(" document.all.lClose.style.visibility = ""visible"";")
                str.Append("}")
                str.Append("</script></head><body>")
                str.Append("<style type=""text/css"">")
                str.Append(Chr(13) & Chr(10))
                str.Append("table.headerStyle {")
                str.Append(Chr(13) & Chr(10))
                str.Append("background-color: white;")
                str.Append(Chr(13) & Chr(10))
                str.Append("}")
                str.Append(Chr(13) & Chr(10))
                str.Append("table.headerStyle th {")
                str.Append(Chr(13) & Chr(10))
                str.Append("font wieght:""bold""")
                str.Append("}")
                str.Append(Chr(13) & Chr(10))
                str.Append("table.headerStyle td {")
                str.Append(Chr(13) & Chr(10))
                str.Append("font-family: ""Arial"";font-size:8pt; font-color:""red"";")
                str.Append("}")
                str.Append(Chr(13) & Chr(10))
                str.Append("table.bodyStyle {")
                str.Append(Chr(13) & Chr(10))
                str.Append("background-color: white;")
                str.Append(Chr(13) & Chr(10))
                str.Append("}")
                str.Append(Chr(13) & Chr(10))
                str.Append("table.bodyStyle ")
                str.Append(Chr(13) & Chr(10))
                str.Append("th {")
                str.Append(Chr(13) & Chr(10))
                str.Append("font-family: ""Arial"";font-size:8pt; font-weight:""bold"";valign:""bottom"";align:""center"";")
                str.Append("cellpadding:0;")
                str.Append("border-style:groove;")
                str.Append(Chr(13) & Chr(10))
                str.Append("border-bottom-width:1px;")
                str.Append(Chr(13) & Chr(10))
                str.Append("border-top-width:0px;")
                str.Append(Chr(13) & Chr(10))
                str.Append("border-right-width:0px;")
                str.Append(Chr(13) & Chr(10))
                str.Append("border-left-width:0px;")
                str.Append(Chr(13) & Chr(10))
                str.Append("}")
                str.Append(Chr(13) & Chr(10))
                str.Append("table.bodyStyle td {")
                str.Append(Chr(13) & Chr(10))
                str.Append("mso-number-format:\@;")
                str.Append(Chr(13) & Chr(10))
                str.Append("font-family: ""Arial"";font-size:10pt; font-color:""red"";")
                str.Append("}")
                str.Append(Chr(13) & Chr(10))
                str.Append("@media print {")
                str.Append("thead {display: table-header-group;}")
                str.Append("}")
                str.Append(Chr(13) & Chr(10))
                ' Each client block after the first is preceded by a paragraph with the break
                ' class, so every client starts on a new printed page.
                str.Append("p.break { page-break-after: always; }")
                str.Append(Chr(13) & Chr(10))
                str.Append("p {font-size:10pt;} p.big {font-size:11pt; font-style:bold}")
                str.Append("</style>")
                str.Append(Chr(13) & Chr(10))
                str.Append("<table class=""bodystyle"" width = ""100%"" border = ""0""><tr>")
                ' The bracketed tokens are written into the HTML as literal text. Nothing in this
                ' class replaces them.
                str.Append("[space-cell-logo-header]")
                str.Append("<td><font size=""2"" face=""arial"" style=""[logo-space-holder-style]"">")
                str.Append("<center><b>" & ReportTitle & "</b></center></font></td></tr></table>")
                str.Append("<table class=""bodystyle"" width = ""100%"" border = ""0"">")
                str.Append(Chr(13) & Chr(10))
                str.Append("<tr><td>")
                str.Append(Chr(13) & Chr(10))
                str.Append("<table class=""headerStyle"" width = ""100%"" border = ""0"">")
                str.Append(Chr(13) & Chr(10))
                str.Append("</font></table>")
                str.Append(Chr(13) & Chr(10))
                str.Append("</td></tr>")
                str.Append(Chr(13) & Chr(10))
                ' clientID starts at 0 and acts as "no client block open yet". With client IDs 5,
                ' 5, 7, the first item opens block 5, the second item adds to it, and the third
                ' closes block 5, writes a page break and opens block 7. The final close tags come
                ' after the loop.
                Dim clientID As Integer = 0
                For Each u As DelinquencyUnitItems In mDelinquencies
                    If u.ClientID <> clientID Then
                        ' Only a positive previous ID closes a table, so a leading item with
                        ' ClientID 0 or below never writes close tags or a page break.
                        If clientID > 0 Then
                            str.Append("</table></td></tr>")
                            str.Append(Chr(13) & Chr(10))
                            str.Append("<tr><td><p class=""break"">&nbsp;</p></td></tr>")
                        End If
                        str.Append("<tr><td><table class=""bodyStyle"" width=""100%"" cellspacing=""0"">")
                        str.Append(Chr(13) & Chr(10))
                        str.Append("<thead>")


                        str.Append("<tr>")
                        str.Append("<td class=""headerstyle""><b><u>" & u.ClientName & "</u></b>")

                        str.Append("</td>")
                        str.Append("</tr>")


                        str.Append("<tr>")
                        str.Append("<td class=""headerstyle""><b><u>Delinquency Date: " & mAsOfDate.ToShortDateString() & "</u></b>")

                        str.Append("</td>")
                        str.Append("</tr>")
                        str.Append("</thead>")
                        clientID = u.ClientID
                    End If


                    str.Append("<tr>")
                    str.Append("<td class=""bodystyle""><b>Account Number: </b>" & u.UnitAccountNumber & " " & " <b>Homeowner: </b>" & u.HomeownerName)
                    str.Append("</td>")
                    str.Append("</tr>")
                    ' The unlock row and the copied actions are reset for each unit, so they never
                    ' carry over from one unit to the next.
                    Dim insertUnlockAction As Boolean = False
                    Dim unlockActionString As String = ""
                    Dim actionsToCopy As New ArrayList
                    For Each d As Delinquency.Delinquency In u.PostedDelinquencies
                        ' An exception while reading one delinquency's actions is ignored and the
                        ' loop moves on to the next delinquency. Any rows already appended for
                        ' that delinquency stay in the output.
                        Try
                            For Each act As Common_Objects.DelinquencyAction In d.Actions
                                Select Case act.ActionType
                                    ' NoAction and SpecialInstruction rows are written
                                    ' immediately, in delinquency and action order. Other action
                                    ' types not listed in this Select produce no row.
                                    Case AlmeVo.Enums.DelinquencyActions.NoAction, AlmeVo.Enums.DelinquencyActions.SpecialInstruction
                                        str.Append("<tr>")
                                        str.Append("<td>")
                                        str.Append("<b>Action: </b>" & act.Action)

                                        str.Append("</td>")
                                        str.Append("</tr>")
                                    Case AlmeVo.Enums.DelinquencyActions.Unlock
                                        ' Each Unlock overwrites the saved string, so only the
                                        ' last Unlock across all of the unit's delinquencies is
                                        ' printed, and only once.
                                        insertUnlockAction = True
                                        unlockActionString = ("<tr>")
                                        unlockActionString = unlockActionString & ("<td>")
                                        unlockActionString = unlockActionString & ("<b>Action: </b>" & act.Action)
                                        unlockActionString = unlockActionString & ("</td>")
                                        unlockActionString = unlockActionString & ("</tr>")
                                    Case AlmeVo.Enums.DelinquencyActions.TimeframeDefinitionChange ' copy to every delinquency
                                        Dim copyString As String = ""
                                        copyString = "<tr>"
                                        copyString = copyString & "<td>"
                                        copyString = copyString & "<b>Action: </b>" & act.Action
                                        copyString = copyString & "</td>"
                                        copyString = copyString & "</tr>"
                                        ' TimeframeDefinitionChange rows are compared by their
                                        ' full markup, so identical action text is printed once
                                        ' per unit. For example, actions NoAction "A", Unlock "U1"
                                        ' and Timeframe "T" on one delinquency, followed by
                                        ' Timeframe "T" and Unlock "U2" on the next, print in the
                                        ' order A, U2, T.
                                        If Not actionsToCopy.Contains(copyString) Then
                                            actionsToCopy.Add(copyString)
                                        End If

                                End Select
                            Next
                        Catch ex As Exception

                        End Try

                    Next
                    ' The deferred rows come after all immediate action rows: first the unlock
                    ' row, then the timeframe rows in the order they were first seen.
                    If insertUnlockAction Then
                        str.Append(unlockActionString)
                    End If
                    ' copy actions to all delinquencies of the unit
                    For Each a As String In actionsToCopy
                        str.Append(a)
                    Next

                    For Each f As PostableDelinquencyFee In u.PostableDelinquencyFees
                        ' Only fees flagged Selected are listed, each shown as a two-decimal
                        ' currency amount followed by the fee type name.
                        If f.Selected Then
                            str.Append("<tr>")
                            str.Append("<td>")
                            str.Append("Posted " & FormatCurrency(f.FeeAmount, 2) & " " & f.FeeTypeName)

                            str.Append("</td>")
                            str.Append("</tr>")
                        End If
                    Next
                    ' AndAlso stops the check when InterestDelinquencyItem is Nothing, so
                    ' ProcessCBValue is never read on a missing item. The interest row appears
                    ' only when that flag is True.
                    If u.InterestDelinquencyItem IsNot Nothing AndAlso u.InterestDelinquencyItem.ProcessCBValue Then
                        str.Append("<tr>")
                        str.Append("<td>")
                        str.Append("Posted " & FormatCurrency(u.InterestDelinquencyItem.InterestAmount, 2) & " Interest")

                        str.Append("</td>")
                        str.Append("</tr>")
                    End If
                    ' A blank row separates one unit from the next within a client's table.
                    str.Append("<tr><td>&nbsp;</td></tr>")

                Next
                ' These tags close the last client's inner table and the outer table's cell and
                ' row, which the loop never closes itself.
                str.Append("</table></td></tr>")
                str.Append(Chr(13) & Chr(10))
                str.Append("</table>")
                str.Append(Chr(13) & Chr(10))
                str.Append("</body></html>")
                mHTML = str.ToString
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            Return True

        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function

    ''' <summary>
    ''' RunReport returns RunHTMLReport's result and erMsg unchanged, and it logs its own timing
    ''' around the call.
    ''' </summary>
    Public Overrides Function RunReport(ByRef erMsg As String) As Boolean
        MethodTimeLogger.Enter(System.Reflection.MethodBase.GetCurrentMethod, "Shared.Report Execution", True)
        Dim methodTimer As Stopwatch = Stopwatch.StartNew()
        Try
            Return RunHTMLReport(erMsg)
        Catch ex As Exception
            MethodTimeLogger.Fault(System.Reflection.MethodBase.GetCurrentMethod, ex)
            Throw
        Finally
            methodTimer.Stop()
            MethodTimeLogger.Log(System.Reflection.MethodBase.GetCurrentMethod, methodTimer.ElapsedMilliseconds, "Shared.Report Execution")
        End Try
    End Function
End Class
