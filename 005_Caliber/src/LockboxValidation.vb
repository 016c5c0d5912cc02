' Builds a lockbox validation file for a bank and a set of clients, and can first run automatic
' payment application for each of those clients. The application loop reads each client's last
' regular closing date, its applied-payment sort order and its run-through-today setting from the
' shared settings, then passes them with the current connection details to the batched runner. The
' first client that fails stops the run before the file is built. The file is written through
' LockboxValidationFile, which reports through the same ByRef paths and error message. Timing for
' the whole call is logged under one label.
Option Explicit On
Option Strict On

Imports System.IO
Imports BelteLin
Imports CaliberData.Enums
Imports CaliberData.Processing
Imports CaliberData.Structures
Imports Caliber.Globals
Imports DevExpress.XtraBars.Localization
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports EmailLibrary
Imports AlmeVo
Imports AlmeVo.Enums
Imports Common_Objects
Imports SharedObjects
Imports System.Net.Mail
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports E = SharedObjects.Enums
Public Class LockboxValidation

    ''' <summary>
    ''' Returns False with erMsg set when anything inside the inner Try throws, applying payments
    ''' fails for a client, or BuildFile fails.
    ''' The outer handler only logs and rethrows.
    ''' </summary>
    Public Function OutputValidation(ByRef erMsg As String, ByVal bnk As Bank, ByRef fp As String, ByRef fpStop As String, ByVal bHideTAcctExtension As Boolean, ByVal bIncludeCurrent As Boolean,
                                     ByVal bIncludePrior As Boolean, ByVal bIncludeAccount2 As Boolean, ByVal otOutputType As LockboxOutputTypes, ByVal bRunApplications As Boolean,
                                     ByVal arClients As ArrayList, ByVal bIncludeBothOwners As Boolean, ByVal bIncludeNineDigit As Boolean, ByVal bIncludeTenDigit As Boolean, ByVal cCustomFile As Object) As Boolean
        ' Opens the timing entry that the Finally block closes with the elapsed milliseconds, so
        ' early returns are logged as well.
        LoggingService.MethodTimeLogger.Enter(System.Reflection.MethodInfo.GetCurrentMethod, "AR.Create Validation File")

        Dim sw = Stopwatch.StartNew()
        Try
            Try


                If bRunApplications Then
                    ' Each item in arClients must be a ComboObj; any other item type throws, and
                    ' the inner handler turns that into a False result with the exception text.
                    For Each ccObj As ComboObj In arClients
                        ' A new automation object is created for each client, so no state is
                        ' carried from one client's run to the next.
                        Dim cAppliedPayments As New ARAutomation(SharedObjects.Globals.gUsr)
                        Dim iClientId As Integer = ccObj.ID
                        Dim dclosingDate = SharedObjects.Globals.CCSettings.GetLastClosingDate(ccObj.ID, ClosingTypes.Regular)
                        Dim iNumPayments As Integer = 0
                        Dim appSortType As AppliedPaymentSorting = SharedObjects.Globals.CCSettings.AppliedPaymentSortType(ccObj.ID)
                        ' Always passed as False here; the runner's ByRef payment count is
                        ' collected but not used afterwards.
                        Dim ruleFile = False
                        ' Connection string, URL and connection type are read once per client from
                        ' the shared data settings and handed to the runner.
                        Dim sConnTemp = Globals.DT.ConnectionString
                        Dim sUrl = Globals.DT.URL
                        Dim connType = Globals.DT.ConnectionType
                        Dim bAppliedPaymentsRThroughToday As Boolean = SharedObjects.Globals.CCSettings.GetAppliedPaymentRunThroughToday(ccObj.ID)
                        Dim erm = ""
                        If Not cAppliedPayments.RunAutoApplicationOfPaymentsBatched(iClientId, dclosingDate, iNumPayments, appSortType, ruleFile, sConnTemp, sUrl, connType, bAppliedPaymentsRThroughToday, erm) Then
                            erMsg = erm
                            Return False
                        End If

                        ' Lets the UI process pending messages between clients, so the form stays
                        ' responsive during long batches.
                        Application.DoEvents()
                    Next
                End If


                Dim VAL As LockboxValidationFile
                ' The file is built for the same client list that was used for payment
                ' application, so newly applied payments are already in place when the file is
                ' produced.
                VAL = New LockboxValidationFile(bnk.BankID, arClients, bnk.LockboxType)
                ' The include-prior flag is passed as its string form, "True" or "False"; on
                ' failure BuildFile is expected to have filled erMsg.
                If VAL.BuildFile(fp, fpStop, bHideTAcctExtension, bIncludeCurrent, CStr(bIncludePrior), bIncludeAccount2, otOutputType, Globals.DT.ConnectionString, Globals.DT.URL, Globals.DT.ConnectionType, bIncludeBothOwners, bIncludeNineDigit, bIncludeTenDigit, cCustomFile, erMsg) = False Then
                    Return False
                End If
            Catch ex As Exception
                erMsg = ex.Message
                Return False
            End Try

            ' Reached only when every selected client applied successfully (or application was
            ' skipped) and the file was built.
            Return True
        Catch ex As Exception
            LoggingService.MethodTimeLogger.Fault(System.Reflection.MethodInfo.GetCurrentMethod, ex)
            Throw
        Finally
            sw.Stop()
            LoggingService.MethodTimeLogger.Log(System.Reflection.MethodInfo.GetCurrentMethod, sw.ElapsedMilliseconds, "AR.Create Validation File")
        End Try
    End Function


End Class
