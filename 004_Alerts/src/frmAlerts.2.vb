' Gives the alerts control a lazily created popup settings object, an on/off switch that passes
' straight through to updateAlerts, and events the host can handle to open invoices, accounts,
' entry requests, notes and vendor notes.
Imports System.ComponentModel
Imports System.Runtime.Serialization.Formatters.Binary
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Utils
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Printing
Imports System.Net.Mail
Imports CaliberData
Imports CommonClasses
Imports CommonObjects
Imports ControlsLib
Imports Reports
Imports SharedObjects
Imports ErrorReporting
Imports LoggingService
Imports ThemeTools
Imports ReportGenUtility


Partial Public Class frmAlerts
    Inherits DevExpress.XtraEditors.XtraUserControl

#Region " Variables "
#End Region

#Region " Properties "
    Public ReadOnly Property PopupSettings() As PopupSettings
        Get
            ' The object is created on the first read, so this property never returns Nothing and
            ' every later read returns the same instance.
            If mPopupSettings Is Nothing = True Then
                mPopupSettings = New PopupSettings()
            End If
            Return mPopupSettings
        End Get
    End Property

    Public Property EnableAlerts() As Boolean
        Get
            ' The property keeps no state of its own; it reads and writes updateAlerts.Enabled
            ' directly.
            Return updateAlerts.Enabled
        End Get
        Set(ByVal value As Boolean)
            updateAlerts.Enabled = value
        End Set
    End Property


#End Region

#Region "Events"

    ''' <summary>
    ''' Shadows hides any inherited member with the same name, so only code that refers to the
    ''' control as frmAlerts can handle these events.
    ''' </summary>
    Public Shadows Event OpenInvoice As OpenInvoiceEventHandler
    Public Shadows Event OpenAccount As OpenAccountEventHandler
    Public Shadows Event OpenEntryRequest As OpenEntryRequestEventHandler
    Public Shadows Event OpenNote As OpenNoteEventHandler
    Public Shadows Event OpenVendorNote As OpenVendorNoteEventHandler


#End Region


End Class
