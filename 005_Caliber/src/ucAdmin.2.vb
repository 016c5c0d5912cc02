' Gives the admin dashboard typed access to its child user controls and viewer windows. The child
' controls and viewer forms sit in WithEvents fields, so handlers bound with Handles follow
' whichever instance is currently assigned. The properties in the Properties region read and write
' their fields directly, with no checks, so assigning Nothing just clears the reference. The
' declared events let other dashboards be told when groups, clients or divisions are saved,
' renamed or retyped, and MainPanel hands out the main container as an untyped Object.
Imports System.Threading
Imports Caliber.ToolTips
Imports Caliber.Alerts
Imports Caliber.Tasks

Partial Public Class ucAdmin
    Inherits ucBaseDashboard

    ''' <summary>
    ''' Because this field is WithEvents, assigning a new control through uRentalGroup detaches
    ''' Handles-bound handlers from the old instance and attaches them to the new one; assigning
    ''' Nothing leaves them detached.
    ''' </summary>
    Private WithEvents mRentalGroup As Caliber.ucRentalGrp
    Private WithEvents mCompany As Caliber.ucCompany
    ''' <summary>
    ''' Read and written through uCompanyGroup; the trailing digit belongs to this field's name
    ''' only, not to the property.
    ''' </summary>
    Private WithEvents mCompanyGroup1 As Caliber.ucMGMTGroup
    Private WithEvents mCompanyClient As Caliber.ucMgmtClient

    ''' <summary>
    ''' These viewer forms are public WithEvents fields, so outside code may assign them directly;
    ''' each assignment moves any Handles-bound handlers to the new form, and a field left as
    ''' Nothing delivers no events.
    ''' </summary>
    Public WithEvents fTV As frmDXMainTreeView
    Public WithEvents fAlerts As Global.Alerts.frmAlerts
    Public WithEvents fSearch As Caliber.frmSearch
    Public WithEvents fAdvSearch As Caliber.frmSearchAdvanced
    Public WithEvents fIV As Caliber.frmInvoiceViewer
    Public WithEvents fV As Caliber.frmDXViolationViewer
    Public WithEvents fMV As Caliber.frmDXMaintenanceViewer
    Public WithEvents fDV As Caliber.frmDelinquencyViewer
    Public WithEvents fAV As Caliber.frmDXArchitecturalViewer
    Public WithEvents fDP As Caliber.frmDepositsViewer
    Public WithEvents fTasks As Global.Tasks.frmTaskViewer

#Region "Define custom properties for other ucbasedashboard"
    ''' <summary>
    ''' RaiseEvent on any of these with no subscriber attached does nothing, so raising them is
    ''' harmless before another dashboard has wired up a handler.
    ''' </summary>
    Public Event GroupSaved As GroupSavedEventHandler
    Public Event ClientSaved As ClientSavedEventHandler
    Public Event DivisionSaved As DivisionSavedEventHandler
    Public Event DivisionNameChanged As DivisionNameChangedEventHandler
    Public Event ClientNameChanged As ClientNameChangedEventHandler
    Public Event ClientTypeChanged As ClientTypeChangedEventHandler

    ''' <summary>
    ''' Returns pnlMain2 typed as Object, so callers must cast it back before using panel members;
    ''' the setter replaces the field reference itself rather than changing what the current panel
    ''' contains.
    ''' </summary>
    Public Property MainPanel() As Object
        Get
            Return pnlMain2
        End Get
        Set(ByVal value As Object)
            pnlMain2 = value
        End Set
    End Property

#Region "Color Properties Death"
    Public Property HomeBGImage() As System.Drawing.Image
        Get

        End Get
        Set(ByVal value As System.Drawing.Image)

        End Set
    End Property

    Public Property DivisionBGImage() As System.Drawing.Image
        Get

        End Get
        Set(ByVal value As System.Drawing.Image)

        End Set
    End Property

    Public Property ClientBGImage() As System.Drawing.Image
        Get

        End Get
        Set(ByVal value As System.Drawing.Image)

        End Set
    End Property

    Public Property GroupBGImage() As System.Drawing.Image
        Get

        End Get
        Set(ByVal value As System.Drawing.Image)

        End Set
    End Property

    Public Property RentalGroupBGImage() As System.Drawing.Image
        Get

        End Get
        Set(ByVal value As System.Drawing.Image)

        End Set
    End Property

    Public Property AccountBGImage() As System.Drawing.Image
        Get

        End Get
        Set(ByVal value As System.Drawing.Image)

        End Set
    End Property

    Public Property HomeBGImageLayout() As System.Windows.Forms.ImageLayout
        Get

        End Get
        Set(ByVal value As System.Windows.Forms.ImageLayout)

        End Set
    End Property

    Public Property DivisionBGImageLayout() As System.Windows.Forms.ImageLayout
        Get

        End Get
        Set(ByVal value As System.Windows.Forms.ImageLayout)

        End Set
    End Property

    Public Property ClientBGImageLayout() As System.Windows.Forms.ImageLayout
        Get

        End Get
        Set(ByVal value As System.Windows.Forms.ImageLayout)

        End Set
    End Property

    Public Property GroupBGImageLayout() As System.Windows.Forms.ImageLayout
        Get

        End Get
        Set(ByVal value As System.Windows.Forms.ImageLayout)

        End Set
    End Property

    Public Property RentalGroupBGImageLayout() As System.Windows.Forms.ImageLayout
        Get

        End Get
        Set(ByVal value As System.Windows.Forms.ImageLayout)

        End Set
    End Property

    Public Property AccountBGImageLayout() As System.Windows.Forms.ImageLayout
        Get

        End Get
        Set(ByVal value As System.Windows.Forms.ImageLayout)

        End Set
    End Property

    'foreColor deaths
    Public Property HomeForeColor() As System.Drawing.Color
        Get

        End Get
        Set(ByVal value As System.Drawing.Color)

        End Set
    End Property

    Public Property DivisionForeColor() As System.Drawing.Color
        Get

        End Get
        Set(ByVal value As System.Drawing.Color)

        End Set
    End Property

    Public Property ClientForeColor() As System.Drawing.Color
        Get

        End Get
        Set(ByVal value As System.Drawing.Color)

        End Set
    End Property

    Public Property GroupForeColor() As System.Drawing.Color
        Get

        End Get
        Set(ByVal value As System.Drawing.Color)

        End Set
    End Property
    Public Property RentalGroupForeColor() As System.Drawing.Color
        Get

        End Get
        Set(ByVal value As System.Drawing.Color)

        End Set
    End Property

    Public Property AccountForeColor() As System.Drawing.Color
        Get

        End Get
        Set(ByVal value As System.Drawing.Color)

        End Set
    End Property
#End Region
#End Region

#Region "Properties"
    ''' <summary>
    ''' Each property below is a plain pass-through to its backing field: no null check, no event
    ''' and no refresh, so setting one only swaps the reference that later code will read.
    ''' </summary>
    Public Property uClient() As Caliber.ucClient
        Get
            Return mClient
        End Get
        Set(ByVal value As Caliber.ucClient)
            mClient = value
        End Set
    End Property

    Public Property uGroup() As Caliber.ucGroup
        Get
            Return mGroup
        End Get
        Set(ByVal value As Caliber.ucGroup)
            mGroup = value
        End Set
    End Property

    Public Property uHome() As Caliber.ucHome
        Get
            Return mHome
        End Get
        Set(ByVal value As Caliber.ucHome)
            mHome = value
        End Set
    End Property

    Public Property uAcct() As Caliber.ucAcct
        Get
            Return mAcct
        End Get
        Set(ByVal value As Caliber.ucAcct)
            mAcct = value
        End Set
    End Property

    Public Property uDiv() As Caliber.ucDivision
        Get
            Return mDiv
        End Get
        Set(ByVal value As Caliber.ucDivision)
            mDiv = value
        End Set
    End Property

    ''' <summary>
    ''' mRentalGroup is declared WithEvents, so setting this property also rewires any handlers
    ''' bound with Handles to the newly assigned control.
    ''' </summary>
    Public Property uRentalGroup() As Caliber.ucRentalGrp
        Get
            Return mRentalGroup
        End Get
        Set(ByVal value As Caliber.ucRentalGrp)
            mRentalGroup = value
        End Set
    End Property

    ''' <summary>
    ''' Like uRentalGroup, this property and the two after it write WithEvents fields, so handler
    ''' wiring follows the instance assigned here.
    ''' </summary>
    Public Property uCompany() As Caliber.ucCompany
        Get
            Return mCompany
        End Get
        Set(ByVal value As Caliber.ucCompany)
            mCompany = value
        End Set
    End Property

    Public Property uCompanyGroup() As Caliber.ucMGMTGroup
        Get
            Return mCompanyGroup1
        End Get
        Set(ByVal value As Caliber.ucMGMTGroup)
            mCompanyGroup1 = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Nothing here detaches the Handles-bound handlers of the previous client control;
    ''' the setter does not dispose that control or remove it from any container.
    ''' </summary>
    Public Property uCompanyClient() As Caliber.ucMgmtClient
        Get
            Return mCompanyClient
        End Get
        Set(ByVal value As Caliber.ucMgmtClient)
            mCompanyClient = value
        End Set
    End Property
#End Region

End Class
