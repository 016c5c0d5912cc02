' Declares part of a DevExpress form: two panels, a notes form, a status form, four background
' workers and two integration objects, all WithEvents so Handles clauses can attach to their
' events. Two write-only Boolean properties let a caller set flags on the form.
Imports Common_Objects
Imports DevExpress.Data
Imports DevExpress.Utils.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports SharedObjects
Imports QUAVENO
Imports System.ComponentModel
Imports ZalnoTia
Imports DevExpress.XtraEditors
Imports DevExpress.Utils
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraSpellChecker.Parser.Dialog.Handlers
Imports DevExpress.XtraBars.Customization
Imports System.Data.SqlClient
Imports Abstracts
Partial Public Class frmRentalUnitTransactionAccount
    Inherits DevExpress.XtraEditors.XtraForm

    Private WithEvents pnlRight As DevExpress.XtraEditors.PanelControl
    Private WithEvents pnlLeft As DevExpress.XtraEditors.PanelControl

    Private WithEvents fNotes As frmNotesHolder
    ''' <summary>
    ''' Each worker is its own instance, so one can run while another starts; a single
    ''' BackgroundWorker throws if RunWorkerAsync is called while it is busy.
    ''' </summary>
    Private WithEvents bwViewCheckQUAVENO As BackgroundWorker
    Private WithEvents bwViewCheckELMENIA As BackgroundWorker
    Private WithEvents bwViewCouponELMENIA As BackgroundWorker
    Private WithEvents bwViewCheckIntegratedBank As BackgroundWorker
    Private WithEvents fStatus As frmStatus
    Private WithEvents talbero As Integration
    Private WithEvents elmenia As ZalnoTia.AllianceAPI
    ''' <summary>
    ''' Setting this only copies the value into a Boolean field, and it has no getter, so callers
    ''' cannot read the value back.
    ''' </summary>
    Public WriteOnly Property LoadReturnedItemWizard As Boolean
        Set(value As Boolean)
            bLoadReturnedItemWizard = value
        End Set
    End Property
    ''' <summary>
    ''' Like the property above, this only stores the value in a field.
    ''' </summary>
    Public WriteOnly Property OpenThisTransaction As Boolean
        Set(value As Boolean)
            bOpenThisTransaction = value
        End Set
    End Property
End Class
