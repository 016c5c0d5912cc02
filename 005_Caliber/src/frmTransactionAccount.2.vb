' Lets callers set two Boolean flags on the transaction account form, and declares its left and
' right panel controls with WithEvents so their events can be handled.
Imports Telmevia.AP.BLL
Imports Common_Objects
Imports ControlsLib

Partial Public Class frmTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm
    Implements ITransactionAccountView

    Private WithEvents pnlRight As DevExpress.XtraEditors.PanelControl
    Private WithEvents pnlLeft As DevExpress.XtraEditors.PanelControl

    ''' <summary>
    ''' Write-only, so a caller can set the flag but cannot read it back through this property.
    ''' </summary>
    Public WriteOnly Property LoadReturnedItemWizard() As Boolean
        Set(ByVal value As Boolean)
            bLoadReturnedItemWizard = value
        End Set
    End Property

    Public WriteOnly Property OpenThisTransaction() As Boolean
        Set(value As Boolean)
            bOpenThisTransaction = value
        End Set
    End Property
End Class
