' Builds and sends a "note added" alert for whichever record a note was attached to. The note's
' reference type picks a stored procedure that looks up a readable label for that record, such as
' a client name, unit address or invoice number. That label goes into the alert sentence, and a
' generic sentence is used when the label comes back empty. A failed lookup or an unhandled type
' shows a message box and stops before the alert engine is called, so no alert is sent. Otherwise
' the alert gets its timing and an author prefix and is passed to the alert engine with the
' recipient lists.
Imports System.IO
Imports CommonObjects
Imports ControlsLib
Imports DevExpress.XtraBars
Imports AlmeVo
Imports AlmeVo.Enums
Imports CaliberData
Imports DevExpress.XtraEditors
Imports SharedObjects

Partial Public Class frmAlerts
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Procedures "

    '*******************************************************************
    ' Process Note Alert
    '*******************************************************************
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub NoteAlert(iRefType As Integer, iRefID As Integer, ByVal lUserIDs As List(Of Integer), ByVal lRoleIDs As List(Of Integer), iClientID As Integer, iNoteID As Integer, bSetDisplayOn As Boolean, dDisplayDate As Date)
        ' The logger wraps the whole body, so its Dispose runs even when an Exit Try skips the
        ' send step or the outer Catch swallows an exception.
        Using Logger As New LoggingService.MethodTimeLogger(System.Reflection.MethodBase.GetCurrentMethod(), "Toolboxes.Alerts")
            Dim newAlert As Alert
            ' Filled by the data layer when a stored procedure call fails, or set by the Case Else
            ' branch, and then shown to the user in a message box.
            Dim sErrorMessage As String = ""
            ' Stays empty until a Case branch builds the sentence; each branch that reaches the
            ' send step has assigned it.
            Dim sText As String = ""
            ' Only the Vendor branch sets this to True, and it is passed through unchanged as the
            ' last argument to ProcessNoteAlert.
            Dim bMorePref As Boolean = False

            Try

                ' Type, reference type and source ID are set before the lookup. If the lookup then
                ' aborts, this alert object is simply dropped.
                newAlert = New Alert
                newAlert.AlertEventType = AlmeVo.Enums.AlertEventTypes.Note_Added
                newAlert.NoteRefType = iRefType
                newAlert.SourceID = iNoteID

                ' Each branch follows the same pattern: call one stored procedure with the record
                ' ID, and on failure show the error and leave. On success, turn the result into
                ' text and pick either the specific sentence or the generic one.
                Select Case newAlert.NoteRefType
                    Case AlmeVo.Enums.ObjectTypes.Client
                        Dim oClientID As Object = Nothing
                        Dim sClientName As String = ""

                        Dim alParams As New ArrayList
                        ' Client is the only branch that looks up by iClientID instead of iRefID,
                        ' so the client name comes from the separate client argument.
                        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iClientID, "@ClientID"))
                        If Not Globals.DT.ExecuteSPScalarObject("[GetClientNameFromClientID]",
                                                                    alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                                                    oClientID,
                                                                    sErrorMessage) Then
                            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            ' Exit Try jumps past End Select and the send step, so a failed lookup
                            ' produces no alert at all.
                            Exit Try
                        Else
                            ' A conversion error inside sNull is swallowed here. The name stays
                            ' empty, and the generic client sentence is used instead.
                            Try
                                If Not oClientID Is Nothing Then
                                    sClientName = sNull(oClientID)
                                End If
                            Catch
                            End Try

                            ' For example, a lookup returning "Smith" gives "A client note has
                            ' been added to: Smith.", while an empty or null result gives the
                            ' generic sentence.
                            If sClientName <> "" Then
                                sText = String.Format("A client note has been added to: {0}.", sClientName)
                            Else
                                sText = "A note has been added to a client."
                            End If
                        End If

                    ' Units are described by address rather than a single scalar, so this branch
                    ' fills a DataSet table named "Address" instead of reading one value.
                    Case AlmeVo.Enums.ObjectTypes.Unit
                        Dim dsAddress As New DataSet
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iRefID, "@UnitID"))
                        If Not Globals.DT.ExecuteSPFill("[GetUnitAddressForAlertNotification]",
                                                    alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                                    "Address",
                                                    dsAddress,
                                                    sErrorMessage) Then
                            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Try
                        Else
                            Dim sAddress As String = ""
                            Dim sNumber As String = ""

                            ' Only the first returned row is read, because of Exit For. If no rows
                            ' come back, both strings stay empty and the generic unit sentence is
                            ' chosen.
                            For Each drAddress As DataRow In dsAddress.Tables("Address").Rows
                                sAddress = sNull(drAddress.Item("Address1"))
                                sNumber = sNull(drAddress.Item("Number"))
                                Exit For
                            Next drAddress

                            ' The number gets a leading comma-space so it can be appended directly
                            ' after the address. For example, "12 Main St" with number "4" becomes
                            ' "A unit note as been added to: 12 Main St, 4".
                            If Not sNumber Is "" Then
                                sNumber = ", " & sNumber
                            End If

                            ' With no address the number is dropped as well, because only the
                            ' generic sentence is used.
                            If Not sAddress Is "" Then
                                sText = String.Format("A unit note as been added to: {0}{1}", sAddress, sNumber)
                            Else
                                sText = "A note has been added to a unit."
                            End If
                        End If

                    ' Violation notes are labelled by violation number looked up from iRefID. A
                    ' null result or a swallowed conversion error falls back to the generic
                    ' violation sentence.
                    Case AlmeVo.Enums.ObjectTypes.Violation
                        Dim oViolationNumber As Object = Nothing
                        Dim sViolationNumber As String = ""

                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iRefID, "@ViolationID"))
                        If Not Globals.DT.ExecuteSPScalarObject("[GetViolationNumberFromViolationID]",
                                                                    alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                                                    oViolationNumber,
                                                                    sErrorMessage) Then
                            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Try
                        Else
                            Try
                                If Not oViolationNumber Is Nothing Then
                                    sViolationNumber = sNull(oViolationNumber)
                                End If
                            Catch
                            End Try

                            If sViolationNumber <> "" Then
                                sText = String.Format("A violation note has been added to: {0}.", sViolationNumber)
                            Else
                                sText = "A note has been added to a violation."
                            End If
                        End If

                    ' The work order number is looked up by problem ID, which here is iRefID, and
                    ' the sentence calls it a maintenance note.
                    Case AlmeVo.Enums.ObjectTypes.WorkOrder
                        Dim oWorkOrderNumber As Object = Nothing
                        Dim sWorkOrderNumber As String = ""

                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iRefID, "@ProblemID"))
                        If Not Globals.DT.ExecuteSPScalarObject("[GetWorkOrderNumberFromProblemID]",
                                                                    alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                                                    oWorkOrderNumber,
                                                                    sErrorMessage) Then
                            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Try
                        Else
                            Try
                                If Not oWorkOrderNumber Is Nothing Then
                                    sWorkOrderNumber = sNull(oWorkOrderNumber)
                                End If
                            Catch
                            End Try

                            If sWorkOrderNumber <> "" Then
                                sText = String.Format("A maintenance note has been added to: {0}.", sWorkOrderNumber)
                            Else
                                sText = "A note has been added to a work order."
                            End If
                        End If

                    ' Unit account notes are labelled with the account number for the given unit
                    ' account ID.
                    Case AlmeVo.Enums.ObjectTypes.UnitAccount
                        Dim oAccountNumber As Object = Nothing
                        Dim sAccountNumber As String = ""

                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iRefID, "@UnitAccountID"))
                        If Not Globals.DT.ExecuteSPScalarObject("[GetAccountNumberFromUnitAccountID]",
                                                                    alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                                                    oAccountNumber,
                                                                    sErrorMessage) Then
                            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Try
                        Else
                            Try
                                If Not oAccountNumber Is Nothing Then
                                    sAccountNumber = sNull(oAccountNumber)
                                End If
                            Catch
                            End Try

                            If sAccountNumber <> "" Then
                                sText = String.Format("A unit account note has been added to: {0}.", sAccountNumber)
                            Else
                                sText = "A note has been added to a unit account."
                            End If
                        End If

                    Case AlmeVo.Enums.ObjectTypes.Vendor
                        Dim oVendorName As Object = Nothing
                        Dim sVendorName As String = ""
                        ' The flag is set before the lookup, but it only matters when the lookup
                        ' succeeds, because a failure exits before the send step.
                        bMorePref = True
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iRefID, "@VendorID"))
                        If Not Globals.DT.ExecuteSPScalarObject("[GetCompanyNameFromVendorID]",
                                                                    alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                                                    oVendorName,
                                                                    sErrorMessage) Then
                            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Try
                        Else
                            Try
                                If Not oVendorName Is Nothing Then
                                    sVendorName = sNull(oVendorName)
                                End If
                            Catch
                            End Try

                            If sVendorName <> "" Then
                                sText = String.Format("A vendor note has been added to: {0}.", sVendorName)
                            Else
                                sText = "A note has been added to a vendor."
                            End If
                        End If

                    ' Invoice notes use the invoice number, and the fallback sentence reads "an
                    ' invoice".
                    Case AlmeVo.Enums.ObjectTypes.Invoice
                        Dim oInvoiceNumber As Object = Nothing
                        Dim sInvoiceNumber As String = ""

                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iRefID, "@InvoiceID"))
                        If Not Globals.DT.ExecuteSPScalarObject("[GetInvoiceNumberFromInvoiceID]",
                                                                    alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                                                    oInvoiceNumber,
                                                                    sErrorMessage) Then
                            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Try
                        Else
                            Try
                                If Not oInvoiceNumber Is Nothing Then
                                    sInvoiceNumber = sNull(oInvoiceNumber)
                                End If
                            Catch
                            End Try

                            If sInvoiceNumber <> "" Then
                                sText = String.Format("An invoice note has been added to: {0}.", sInvoiceNumber)
                            Else
                                sText = "A note has been added to an invoice."
                            End If
                        End If

                    ' Contact notes look up the client contact's name from the contact ID in
                    ' iRefID.
                    Case AlmeVo.Enums.ObjectTypes.Contact
                        Dim oContactName As Object = Nothing
                        Dim sContactName As String = ""

                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iRefID, "@ClientContactID"))
                        If Not Globals.DT.ExecuteSPScalarObject("[GetClientContactNameFromClientContactID]",
                                                                    alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                                                    oContactName,
                                                                    sErrorMessage) Then
                            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Try
                        Else
                            Try
                                If Not oContactName Is Nothing Then
                                    sContactName = sNull(oContactName)
                                End If
                            Catch
                            End Try

                            If sContactName <> "" Then
                                sText = String.Format("A client contact note has been added to: {0}.", sContactName)
                            Else
                                sText = "A note has been added to a client contact."
                            End If
                        End If

                    ' Delinquency notes are labelled with an account number found from the
                    ' delinquency ID, not with a delinquency number.
                    Case AlmeVo.Enums.ObjectTypes.Delinquency
                        Dim oAccountNumber As Object = Nothing
                        Dim sAccountNumber As String = ""

                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iRefID, "@DelinquencyID"))
                        If Not Globals.DT.ExecuteSPScalarObject("[GetAccountNumberFromDelinquencyID]",
                                                                    alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                                                    oAccountNumber,
                                                                    sErrorMessage) Then
                            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Try
                        Else
                            Try
                                If Not oAccountNumber Is Nothing Then
                                    sAccountNumber = sNull(oAccountNumber)
                                End If
                            Catch
                            End Try

                            If sAccountNumber <> "" Then
                                sText = String.Format("A delinquency note has been added to: {0}.", sAccountNumber)
                            Else
                                sText = "A note has been added to a delinquency item."
                            End If
                        End If
                    ' Architectural notes reuse the unit-style address logic, but call a different
                    ' procedure keyed on the architectural ID. That procedure's result is still
                    ' stored in a table named "Address".
                    Case AlmeVo.Enums.ObjectTypes.Architectural
                        Dim dsAddress As New DataSet
                        Dim alParams As New ArrayList
                        alParams.Add(BuildParam.BuildParam(OleDb.OleDbType.Integer, iRefID, "@ArchitecturalID"))
                        If Not Globals.DT.ExecuteSPFill("[GetArchitecturalInfoForAlertNotifications]",
                                                    alParams.ToArray(GetType(OleDb.OleDbParameter)),
                                                    "Address",
                                                    dsAddress,
                                                    sErrorMessage) Then
                            MsgBox(sErrorMessage, MsgBoxStyle.Exclamation, AlmeVo.Globals.gBrandName)
                            Exit Try
                        Else
                            Dim sAddress As String = ""
                            Dim sNumber As String = ""

                            ' As with units, only the first row is used, and an empty result set
                            ' leads to the generic architectural sentence.
                            For Each drAddress As DataRow In dsAddress.Tables("Address").Rows
                                sAddress = sNull(drAddress.Item("Address1"))
                                sNumber = sNull(drAddress.Item("Number"))
                                Exit For
                            Next drAddress

                            ' This adds the same comma-space prefix as the unit branch, giving
                            ' text such as "12 Main St, 4".
                            If Not sNumber Is "" Then
                                sNumber = ", " & sNumber
                            End If

                            If Not sAddress Is "" Then
                                sText = String.Format("An architectural note as been added to: {0}{1}", sAddress, sNumber)
                            Else
                                ' The fallback still refers to a unit, because the looked-up
                                ' address is a unit address.
                                sText = "An architectural note has been added to a unit."
                            End If
                        End If

                    ' Any reference type not listed above ends up here. It shows an informational
                    ' message instead of the exclamation style used for lookup failures, and no
                    ' alert is created.
                    Case Else
                        sErrorMessage = "This type of note was not handled." & vbNewLine &
                            "Please contact TelleVan and let them know" & vbNewLine &
                            "what you were adding a note to so they" & vbNewLine &
                            "can begin supporting it."

                        MsgBox(sErrorMessage, MsgBoxStyle.Information, AlmeVo.Globals.gBrandName)
                        ' This leaves before the send step, so an unsupported note type is
                        ' reported to the user but never reaches the alert engine.
                        Exit Try
                End Select

                ' Scheduled alerts get only DisplayOn set from the caller's date. Immediate alerts
                ' get AlertDate set to the current time, and DisplayOn is not set.
                If bSetDisplayOn Then
                    newAlert.DisplayOn = dDisplayDate
                Else
                    newAlert.AlertDate = DateTime.Now
                End If
                ' The "||" separates the author header from the body. For example, a user named
                ' Ann Lee adding a client note gives "Note from Ann Lee||A client note has been
                ' added to: Smith.".
                newAlert.AlertText = String.Format("Note from {0} {1}||{2}", gUsr.FirstName, gUsr.LastName, sText)
                ' The alert engine is created from the shared data layer. It receives the finished
                ' alert, the user and role recipient lists, the client ID and the vendor-only
                ' flag, and any exception it raises is swallowed by the Catch below.
                Globals.AlertEngine(Globals.DT).ProcessNoteAlert(newAlert, lUserIDs, lRoleIDs, iClientID, bMorePref)

            Catch ex As Exception
                ' do not throw an error
            End Try

        End Using
    End Sub

#End Region


End Class
