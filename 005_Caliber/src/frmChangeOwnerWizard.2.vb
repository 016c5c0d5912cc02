' Sets up the change-of-owner wizard form and keeps its two user options (coupon queue output and
' full transaction history) in a JSON file under the user settings path. Both constructors build
' the form, subscribe to violation-saved events, store the old account and unit, and then call
' LoadSettings to apply the stored options to the checkboxes. SaveSettings writes the checkbox
' states back to the same file. GetProblemStatuses reads all problem statuses through a stored
' procedure, and FirstCancelledStatus picks from that list.
Imports System.Data.SqlClient
Imports Caliber.Base
Imports Hydra
Imports Common_Objects
Imports Hydra.Enums

Imports APClasses
Imports ToolTips

Imports Caliber.Caliber.Violations
Imports System.IO
Imports SharedObjects
Imports DevExpress.XtraBars.Alerter
Imports Aliases

Imports Common
Imports Caliber.ARB


Partial Public Class frmChangeOwnerWizard
    Inherits DevExpress.XtraEditors.XtraForm

    Public Delegate Sub PostedEventHandler()

    Private WithEvents fV As frmViolation


    Private curPanel As Panel = pnlContacts
    Private mMouseIsDown As Boolean = False
    Private mOldViolationChanged As Boolean = False
    Private mOldMaintenanceChanged As Boolean = False
    Dim arReversedRows As New ArrayList
    Dim mARTAcctTransactions As New ArrayList
    Dim bLoadAllHistory As Boolean = False

    Public Sub New(ua As UnitAccount, u As Unit)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        bloading = True
        ' Field initializers run before InitializeComponent, so the panel is assigned again here
        ' after the controls have been created.
        curPanel = pnlContacts

        AddHandler EventFactory.Factory.ViolationSaved, AddressOf ViolationSaved

        oldUnitAccount = ua
        mExistingUnit = u
        LoadSettings()
    End Sub

    ''' <summary>
    ''' Does the same as the first constructor and also keeps the alert that opened the wizard in
    ''' srcAlert.
    ''' </summary>
    Public Sub New(ua As UnitAccount, u As Unit, alt As Alerts.Alert)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Icon = SharedObjects.Globals.Favicon
        bloading = True
        curPanel = pnlContacts

        AddHandler EventFactory.Factory.ViolationSaved, AddressOf ViolationSaved
        oldUnitAccount = ua
        mExistingUnit = u
        LoadSettings()

        srcAlert = alt

    End Sub


    Dim bloading As Boolean = False
    ''' <summary>
    ''' Leaves mCOAWSettings set in every case: to the file's contents, or to defaults when the file
    ''' is missing or cannot be read.
    ''' </summary>
    Private Sub LoadSettings()
        Try

            Dim fs As FileStream = Nothing
            mCOAWSettings = Nothing
            If File.Exists(Globals.gUserSettingsPath & "coowizard.ini") Then
                Try
                    fs = New FileStream(Globals.gUserSettingsPath & "coowizard.ini", FileMode.Open)

                    Dim sr As New StreamReader(fs)
                    mCOAWSettings = Newtonsoft.Json.JsonConvert.DeserializeObject(Of ChangeOfOwnerSettings)(sr.ReadToEnd())
                    fs.Flush()
                    fs.Close()
                Catch ex As System.Exception
                    If fs IsNot Nothing Then
                        fs.Flush()
                        fs.Close()
                    End If
                    Exit Try
                End Try
            End If

            ' Defaults are False for both options, so a first run shows unchecked boxes.
            If mCOAWSettings Is Nothing Then
                mCOAWSettings = New ChangeOfOwnerSettings
                mCOAWSettings.OutputCouponQueue = False
                mCOAWSettings.ShowAllTransactionHistory = False
            End If

            chkQueueCoupons.Checked = mCOAWSettings.OutputCouponQueue
            chkLoadAllHistory.Checked = mCOAWSettings.ShowAllTransactionHistory

        Catch ex As System.Exception


        End Try

    End Sub


    ''' <summary>
    ''' FileMode.Create replaces any existing file with the current checkbox states. Any failure is
    ''' swallowed, so the settings simply go unsaved.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            mCOAWSettings.OutputCouponQueue = chkQueueCoupons.Checked
            mCOAWSettings.ShowAllTransactionHistory = chkLoadAllHistory.Checked

            Dim fs As New FileStream(Globals.gUserSettingsPath & "coowizard.ini", FileMode.Create)
            Dim sw As New StreamWriter(fs)

            sw.Write(Newtonsoft.Json.JsonConvert.SerializeObject(mCOAWSettings))
            sw.Flush()
            fs.Close()

        Catch ex As Exception

        End Try
    End Sub

    Private Function GetProblemStatuses() As List(Of ProblemStatus)
        Try
            Dim strError As String = ""
            Dim bReturned As Boolean
            Dim problemStatuses As New List(Of ProblemStatus)
            Dim ds As New DataSet
            ' Results arrive in table "s". A False return shows strError to the user and yields
            ' Nothing instead of an empty list.
            bReturned = DT.SelectFill("EXEC [LoadProblemStatuses]", "s", ds, strError)

            If Not bReturned Then
                MsgBox(strError, MsgBoxStyle.Exclamation, gBrandName)
                Return Nothing
            End If
            For Each dr As DataRow In ds.Tables("s").Rows
                Dim ps As New ProblemStatus(dr)
                problemStatuses.Add(ps)
            Next
            Return problemStatuses
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, gBrandName)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the first status in list order whose BaseType is Cancelled, or Nothing if none
    ''' matches.
    ''' </summary>
    Private Function FirstCancelledStatus() As ProblemStatus

        Try
            Dim problemStatuses As List(Of ProblemStatus) = GetProblemStatuses()
            Dim cancelledstatus As ProblemStatus = Nothing

            ' If GetProblemStatuses returned Nothing, this loop throws, the catch below shows the
            ' exception text, and the function returns Nothing.
            For Each ps As ProblemStatus In problemStatuses
                If ps.BaseType = AlmeVo.Enums.MaintenanceStatuses.Cancelled Then

                    cancelledstatus = ps
                    Exit For
                End If
            Next
            Return cancelledstatus
        Catch ex As Exception
            MsgBox(ex.ToString, MsgBoxStyle.Exclamation, gBrandName)
        End Try
        Return Nothing
    End Function
End Class
