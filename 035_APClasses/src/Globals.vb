Imports AlmeVo
Imports System.Data.OleDb
Imports System.Runtime.Remoting
Imports System.Windows.Forms

Module Globals
    ''' <summary>
    ''' Only the first call's ldt is used to build the single shared engine. Later arguments are
    ''' ignored.
    ''' </summary>
    Public ReadOnly Property AlertEngine(ldt As CaliberData.Data) As Alerts.AlertEngine
        Get
            If gAlertEngine Is Nothing Then
                gAlertEngine = New Alerts.AlertEngine(ldt.ConnectionString, ldt.URL, ldt.ConnectionType)
            End If
            Return gAlertEngine

        End Get
    End Property
    Private gAlertEngine As Alerts.AlertEngine

    ' The files read these through Globals.X; this module holds only the alert engine, so they are
    ' handed on to the modules that hold them (Common_Objects.Globals, AlmeVo.Globals).
    Public Property DT As CaliberData.Data
        Get
            Return Common_Objects.Globals.DT
        End Get
        Set(value As CaliberData.Data)
            Common_Objects.Globals.DT = value
        End Set
    End Property

    Public ReadOnly Property gBrandName As String
        Get
            Return AlmeVo.Globals.gBrandName
        End Get
    End Property

    Public ReadOnly Property gMgmtCoAllowCorporateAccounting As Boolean
        Get
            Return Common_Objects.Globals.gMgmtCoAllowCorporateAccounting
        End Get
    End Property

    ' The functional areas that the approval classes log their calls under.
    Public Const StandardDB_Name As String = "AP.Classes"
    Public Const AP_DB_Name As String = "AP.Classes"
End Module
