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
End Module
