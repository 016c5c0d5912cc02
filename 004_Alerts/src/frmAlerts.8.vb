' Turns note and reminder events into Alert objects for the engine, as part of the frmAlerts
' control. VendorNoteAlert picks a stored procedure by the note's reference type and uses it to
' look up a readable label for the record, such as a client name, unit address or invoice number.
' It builds a message from that label, sets either a display date or the current time, and passes
' the alert to the engine's ProcessNoteAlert along with the user and role recipients.
' ReminderAlert builds a Reminder alert and takes its text from the caller or from
' GetReminderMessage. It hands the alert to ProcessAlert only when that text is non-empty. Both
' methods get data access through DT, and each one catches and discards any exception raised in
' its body, so callers get no sign that something failed.
Imports Alerts.Globals
Imports System.Data.OleDb
Imports AlmeVo.Enums
Imports AlmeVo.xNullFunctions
Imports DevExpress.Utils.Win
Imports CaliberData
Imports Microsoft.VisualBasic.FileIO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports AlmeVo
Imports System.Data.SqlClient
Imports CommonObjects.Classes
Imports CommonObjects
Imports CommonClasses
Imports ControlsLib
Imports CaliberData.StaticObjects
Imports Serilog
Imports Serilog.Core
Imports ControlsLib.ModalPleaseWaitHelper
Imports ControlsLib.ModalPleaseWait
Imports LoggingService
Imports SharedObjects
Imports EventFactory
Imports EmailFactory

Partial Public Class frmAlerts
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region "Note Alerts"
    ''' <summary>
    ''' The debugger steps over this method instead of into it. Despite its name, the method handles
    ''' notes on many kinds of record, not just vendors: the Select below covers clients, units,
    ''' violations, work orders, unit accounts, vendors, invoices, client contacts, delinquencies
    ''' and architectural items.
    ''' </summary>
    <DebuggerStepThrough()>
    Private Sub VendorNoteAlert(ByVal iRefType As Integer,
                                ByVal iRefID As Integer,
                                ByVal lUserIDs As List(Of Integer),
                                ByVal lRoleIDs As List(Of Integer),
                                ByVal iClientID As Integer,
                                ByVal iNoteID As Integer,
                                ByVal bSetDisplayOn As Boolean,
                                ByVal dDisplayDate As Date)
        ' The whole body runs inside this Using, so the logger is disposed on every exit path,
        ' including each early Exit Sub. The logger is built from the method name, a category
        ' string and every argument.
        Using _MTIC As New MethodTimeLogger(MethodInfo.GetCurrentMethod().Name, "Toolboxes.Alerts", iRefType, iRefID, lUserIDs, lRoleIDs, iClientID, iNoteID, bSetDisplayOn, dDisplayDate)
            Try
                ' This method adds the following alerts
                ' Vendor Note Alert

                Dim a As New Alert
                ' These three fields are fixed before the lookup. Every later path that sends an
                ' alert relies on the event type being NoteAdded and on the source pointing at the
                ' note itself.
                a.AlertEventType = AlertEventTypes.NoteAdded
                ' The Select below branches on this copy of iRefType, so any value it does not
                ' list reaches Case Else and sends no alert.
                a.NoteRefType = iRefType
                a.SourceID = iNoteID

                ' sError is passed to each data call. Whenever that call returns False, sError is
                ' shown in a message box and the method returns before anything is sent.
                Dim sError As String = ""

                Dim sMessage As String = ""
                ' This flag is passed straight through as the last argument of ProcessNoteAlert,
                ' and no path below sets it to False.
                Dim bNotifyOnNoteAlertSetting As Boolean = True

                ' Every case follows the same pattern. It runs one stored procedure keyed by an
                ' ID. If the call fails, it shows the error and sends nothing. If the label comes
                ' back empty, it uses a generic sentence instead of a named one.
                Select Case a.NoteRefType
                    Case ObjectTypes.cClient
                        Dim sClientName As String = ""
                        Dim oResult As Object = Nothing

                        Dim p1a As New ArrayList
                        ' Only the client case looks up by iClientID. Every other case uses iRefID
                        ' as the key for its procedure.
                        p1a.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iClientID, "@ClientID", ParameterDirection.Input, 0))

                        ' The scalar result comes back in oResult. A successful call can still
                        ' leave it as Nothing, and that case is handled below by leaving the name
                        ' empty.
                        If Not DT.ExecuteSPScalarObject("[GetClientNameFromClientID]", p1a.ToArray(GetType(OleDbParameter)), oResult, sError) Then
                            MsgBox(sError, vbExclamation, gBrandName)
                            Exit Sub
                        Else
                            ' Any exception while converting the result is discarded. The name
                            ' then stays empty, and the generic message is chosen instead of
                            ' failing the alert.
                            Try
                                If Not IsNothing(oResult) Then
                                    sClientName = AlmeVo.sNull(oResult)
                                End If
                            Catch
                            End Try
                        End If

                        ' For example, a lookup returning "Harbor View" gives "A client note has
                        ' been added to: Harbor View.", and a Nothing result gives the generic
                        ' sentence.
                        If sClientName = "" Then
                            sMessage = "A note has been added to a client."
                        Else
                            sMessage = String.Format("A client note has been added to: {0}.", sClientName)
                        End If

                    Case ObjectTypes.cUnit
                        Dim ds As New DataSet

                        Dim p4 As New ArrayList
                        p4.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iRefID, "@UnitID", ParameterDirection.Input, 0))
                        ' The results go into a DataSet table named "Address". The loop below
                        ' reads the table back by that same name.
                        If Not DT.ExecuteSPFill("[GetUnitAddressForAlertNotification]", p4.ToArray(GetType(OleDbParameter)), "Address", ds, sError) Then
                            MsgBox(sError, vbExclamation, gBrandName)
                            Exit Sub
                        Else
                            Dim sAddress As String = ""
                            Dim sUnitNum As String = ""

                            Dim row As DataRow
                            ' Only the first row is used, because Exit For leaves after one pass.
                            ' If there are no rows, both values stay empty and the generic unit
                            ' message is used.
                            For Each row In ds.Tables("Address").Rows
                                sAddress = AlmeVo.sNull(row.Item("Address1"))
                                sUnitNum = AlmeVo.sNull(row.Item("Number"))
                                Exit For
                            Next

                            ' The comma is added only when a unit number exists. For example,
                            ' Address1 "12 Elm St" with Number "4B" gives "…: 12 Elm St, 4B", and
                            ' with an empty Number it gives "…: 12 Elm St".
                            If sUnitNum <> "" Then
                                sUnitNum = ", " & sUnitNum
                            End If

                            ' When the address is empty, the whole message falls back to the
                            ' generic sentence, even if a unit number was found.
                            If sAddress <> "" Then
                                sMessage = String.Format("A unit note as been added to: {0}{1}", sAddress, sUnitNum)
                            Else
                                sMessage = "A note has been added to a unit."
                            End If
                        End If

                    Case ObjectTypes.cViolation
                        Dim sViolationNumber As String = ""
                        Dim oResult As Object = Nothing

                        Dim p1a As New ArrayList
                        p1a.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iRefID, "@ViolationID", ParameterDirection.Input, 0))

                        ' This case follows the scalar pattern used for clients, keyed by iRefID
                        ' as the violation ID.
                        If Not DT.ExecuteSPScalarObject("[GetViolationNumberFromViolationID]", p1a.ToArray(GetType(OleDbParameter)), oResult, sError) Then
                            MsgBox(sError, vbExclamation, gBrandName)
                            Exit Sub
                        Else
                            Try
                                If Not IsNothing(oResult) Then
                                    sViolationNumber = AlmeVo.sNull(oResult)
                                End If
                            Catch
                            End Try
                        End If

                        If sViolationNumber <> "" Then
                            sMessage = String.Format("A violation note has been added to: {0}.", sViolationNumber)
                        Else
                            sMessage = "A note has been added to a violation."
                        End If


                    Case ObjectTypes.cProblem
                        Dim sWorkOrderNumber As String = ""
                        Dim oResult As Object = Nothing

                        Dim p1a As New ArrayList
                        p1a.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iRefID, "@ProblemID", ParameterDirection.Input, 0))

                        ' The problem ID from iRefID is turned into a work order number, and that
                        ' number labels the maintenance note.
                        If Not DT.ExecuteSPScalarObject("[GetWorkOrderNumberFromProblemID]", p1a.ToArray(GetType(OleDbParameter)), oResult, sError) Then
                            MsgBox(sError, vbExclamation, gBrandName)
                            Exit Sub
                        Else
                            Try
                                If Not IsNothing(oResult) Then
                                    sWorkOrderNumber = AlmeVo.sNull(oResult)
                                End If
                            Catch
                            End Try
                        End If

                        If sWorkOrderNumber <> "" Then
                            sMessage = String.Format("A maintenance note has been added to: {0}.", sWorkOrderNumber)
                        Else
                            sMessage = "A note has been added to a work order."
                        End If

                    Case ObjectTypes.cUnitCharges
                        Dim sUnitAccountNumber As String = ""
                        Dim oResult As Object = Nothing

                        Dim p1a As New ArrayList
                        p1a.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iRefID, "@UnitAccountID", ParameterDirection.Input, 0))

                        ' For the unit charges type, iRefID is treated as a unit account ID and
                        ' resolved to an account number.
                        If Not DT.ExecuteSPScalarObject("[GetAccountNumberFromUnitAccountID]", p1a.ToArray(GetType(OleDbParameter)), oResult, sError) Then
                            MsgBox(sError, vbExclamation, gBrandName)
                            Exit Sub
                        Else
                            Try
                                If Not IsNothing(oResult) Then
                                    sUnitAccountNumber = AlmeVo.sNull(oResult)
                                End If
                            Catch
                            End Try
                        End If

                        If sUnitAccountNumber <> "" Then
                            sMessage = String.Format("A unit account note has been added to: {0}.", sUnitAccountNumber)
                        Else
                            sMessage = "A note has been added to a unit account."
                        End If

                    Case ObjectTypes.cVendor
                        Dim sVendor As String = ""
                        Dim oResult As Object = Nothing

                        bNotifyOnNoteAlertSetting = True

                        Dim p1a As New ArrayList
                        p1a.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iRefID, "@VendorID", ParameterDirection.Input, 0))

                        ' For vendors, the label is the company name looked up from the vendor ID.
                        If Not DT.ExecuteSPScalarObject("[GetCompanyNameFromVendorID]", p1a.ToArray(GetType(OleDbParameter)), oResult, sError) Then
                            MsgBox(sError, vbExclamation, gBrandName)
                            Exit Sub
                        Else
                            Try
                                If Not IsNothing(oResult) Then
                                    sVendor = AlmeVo.sNull(oResult)
                                End If
                            Catch
                            End Try
                        End If

                        If sVendor <> "" Then
                            sMessage = String.Format("A vendor note has been added to: {0}.", sVendor)
                        Else
                            sMessage = "A note has been added to a vendor."
                        End If

                    Case ObjectTypes.cInvoice
                        Dim sInvoice As String = ""
                        Dim oResult As Object = Nothing

                        Dim p1a As New ArrayList
                        p1a.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iRefID, "@InvoiceID", ParameterDirection.Input, 0))

                        ' The invoice number, not the ID, is what appears in the message.
                        If Not DT.ExecuteSPScalarObject("[GetInvoiceNumberFromInvoiceID]", p1a.ToArray(GetType(OleDbParameter)), oResult, sError) Then
                            MsgBox(sError, vbExclamation, gBrandName)
                            Exit Sub
                        Else
                            Try
                                If Not IsNothing(oResult) Then
                                    sInvoice = AlmeVo.sNull(oResult)
                                End If
                            Catch
                            End Try
                        End If

                        If sInvoice <> "" Then
                            sMessage = String.Format("An invoice note has been added to: {0}.", sInvoice)
                        Else
                            sMessage = "A note has been added to an invoice."
                        End If

                    Case ObjectTypes.cClientContact
                        Dim sClientContactName As String = ""
                        Dim oResult As Object = Nothing

                        Dim p1a As New ArrayList
                        p1a.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iRefID, "@ClientContactID", ParameterDirection.Input, 0))

                        ' The client contact's name is looked up from iRefID, separately from the
                        ' client lookup that uses iClientID.
                        If Not DT.ExecuteSPScalarObject("[GetClientContactNameFromClientContactID]", p1a.ToArray(GetType(OleDbParameter)), oResult, sError) Then
                            MsgBox(sError, vbExclamation, gBrandName)
                            Exit Sub
                        Else
                            Try
                                If Not IsNothing(oResult) Then
                                    sClientContactName = AlmeVo.sNull(oResult)
                                End If
                            Catch
                            End Try
                        End If

                        If sClientContactName <> "" Then
                            sMessage = String.Format("A client contact note has been added to: {0}.", sClientContactName)
                        Else
                            sMessage = "A note has been added to a client contact."
                        End If

                    Case ObjectTypes.cMasterUnitAccount
                        Dim sDelinquencyItem As String = ""
                        Dim oResult As Object = Nothing

                        Dim p1a As New ArrayList
                        ' For the master unit account type, iRefID is passed as a delinquency ID.
                        ' The account number returned becomes the delinquency label.
                        p1a.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iRefID, "@DelinquencyID", ParameterDirection.Input, 0))

                        If Not DT.ExecuteSPScalarObject("[GetAccountNumberFromDelinquencyID]", p1a.ToArray(GetType(OleDbParameter)), oResult, sError) Then
                            MsgBox(sError, vbExclamation, gBrandName)
                            Exit Sub
                        Else
                            Try
                                If Not IsNothing(oResult) Then
                                    sDelinquencyItem = AlmeVo.sNull(oResult)
                                End If
                            Catch
                            End Try
                        End If

                        If sDelinquencyItem <> "" Then
                            sMessage = String.Format("A delinquency note has been added to: {0}.", sDelinquencyItem)
                        Else
                            sMessage = "A note has been added to a delinquency item."
                        End If
                    Case ObjectTypes.cArchitectural
                        Dim ds As New DataSet

                        Dim p4 As New ArrayList
                        p4.Add(AlmeVo.BuildParam.BuildParam(OleDbType.Integer, iRefID, "@ArchitecturalID", ParameterDirection.Input, 0))
                        ' This works like the unit case but uses a different procedure. It also
                        ' fills a table named "Address" and reads Address1 and Number from its
                        ' first row only.
                        If Not DT.ExecuteSPFill("[GetArchitecturalInfoForAlertNotifications]", p4.ToArray(GetType(OleDbParameter)), "Address", ds, sError) Then
                            MsgBox(sError, vbExclamation, gBrandName)
                            Exit Sub
                        Else
                            Dim sAddress As String = ""
                            Dim sUnitNum As String = ""

                            Dim row As DataRow
                            For Each row In ds.Tables("Address").Rows
                                sAddress = AlmeVo.sNull(row.Item("Address1"))
                                sUnitNum = AlmeVo.sNull(row.Item("Number"))
                                Exit For
                            Next

                            ' The comma rule from the unit case applies here too, so "12 Elm St"
                            ' with Number "4B" gives "12 Elm St, 4B".
                            If sUnitNum <> "" Then
                                sUnitNum = ", " & sUnitNum
                            End If

                            If sAddress <> "" Then
                                sMessage = String.Format("An architectural note as been added to: {0}{1}", sAddress, sUnitNum)
                            Else
                                sMessage = "An architectural note has been added to a unit."
                            End If
                        End If
                    ' Any other reference type shows an informational box and returns without
                    ' creating or sending an alert.
                    Case Else
                        sError = "This type of note was not handled." & vbCrLf _
                            & "Please contact TelleVan and let them know" & vbCrLf _
                            & "what you were adding a note to so they" & vbCrLf _
                            & "can begin supporting it."
                        MsgBox(sError, vbInformation, gBrandName)
                        Exit Sub
                End Select

                ' Exactly one of the two date fields is set here. If a display date is requested,
                ' it goes into DisplayOn; otherwise AlertDate is stamped with the current time.
                If bSetDisplayOn Then
                    a.DisplayOn = dDisplayDate
                Else
                    a.AlertDate = Date.Now
                End If

                ' Two pipe characters separate the sender part from the message. For a user with
                ' first name F and last name L, the text becomes "Note from F L||A client note has
                ' been added to: Harbor View."
                a.AlertText = String.Format("Note from {0} {1}||{2}", gUsr.FirstName, gUsr.LastName, sMessage)

                ' This line is reached only when a case set sMessage without exiting. It gets the
                ' engine for DT and passes the alert, the recipient user and role lists, the
                ' client ID and the notify flag.
                Globals.AlertEngine(DT).ProcessNoteAlert(a, lUserIDs, lRoleIDs, iClientID, bNotifyOnNoteAlertSetting)
            Catch ex As Exception

            End Try
        End Using
    End Sub

#End Region
#Region "Reminder Alert"
    ''' <summary>
    ''' Builds a Reminder alert for a note and sends it through the engine's general ProcessAlert
    ''' path, not the note-specific one.
    ''' </summary>
    Private Sub ReminderAlert(ByVal iRefType As Integer, _
                              ByVal iRefID As Integer, _
                              ByVal sMessage As String, _
                              ByVal rDate As Date, _
                              ByVal iNoteID As Integer)
        ' Like the note method, the body runs inside a disposed logger that receives the method
        ' name and every argument.
        Using _MTIC As New MethodTimeLogger(MethodInfo.GetCurrentMethod().Name, "Toolboxes.Alerts", iRefType, iRefID, sMessage, rDate, iNoteID)
            Try
                Dim a As New Alert
                ' The reminder always uses rDate as its display date, and AlertDate is not set
                ' here. The source ID links the reminder back to its note.
                a.DisplayOn = rDate
                a.AlertEventType = AlertEventTypes.Reminder
                a.SourceID = iNoteID
                Dim s As String = sMessage
                ' An empty caller message triggers a lookup through GetReminderMessage, using the
                ' reference type and ID plus the label "Reminder Alert".
                If s = "" Then
                    s = GetReminderMessage(iRefType, iRefID, "Reminder Alert")
                End If

                ' If both the caller's text and the looked-up text are empty, the method ends
                ' without sending anything.
                If s <> "" Then
                    a.AlertText = s
                    Globals.AlertEngine(DT).ProcessAlert(a, False)
                End If
            Catch ex As Exception

            End Try
        End Using
    End Sub

#End Region
End Class
