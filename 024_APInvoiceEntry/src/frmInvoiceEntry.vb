' Declares the state of an XtraForm subclass: the selected client and vendor IDs, the current
' invoice with its accounting basis and object state, two background workers, several datasets and
' array lists, and one public event.
Option Explicit On

Imports CaliberData.DAL
Imports Caliber.APApplicationLayer
Imports Caliber.APApplicationLayer.ServiceContracts
Imports Caliber.APApplicationLayer.DTO
Imports Caliber.APApplicationLayer.Services
Imports Caliber.APApplicationLayer.Convertors
Imports AP
Imports CaliberDocuments
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInvoiceEntry
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#Region " Constants "

#End Region

    Private _getComboSelectedIndexTHREADSAFE As Integer
    Private _newVendorName As String

#Region " Variables "

    Private curClientID As Integer
    Private curVendorID As Integer

    Private curInvoice As APClasses.Invoice
    Private curBasis As AlmeVo.Enums.AccountingBasis

    Private State As AlmeVo.Enums.ObjectStates


    Private dp As DateTimePicker
    Private bShowLineItemPostingCodeColumn As Boolean

    ''' <summary>
    ''' Until assigned, this field holds Date.MinValue and mManualCheckNumber holds 0.
    ''' </summary>
    Private mManualPaymentDate As Date
    Private mManualCheckNumber As Integer
    Private mDSVendorCredits As DataSet

#End Region

#Region " Properites "

    Private fStat As Common_Objects.frmStatus

    ''' <summary>
    ''' Handlers must match NextInvoiceEventHandler, and only code inside this class can raise the
    ''' event.
    ''' </summary>
    Public Event NextInvoice As NextInvoiceEventHandler

    Private mARInvoices As ArrayList

    Private mFS As InvoiceFormSettings

#End Region

#Region " Employee Payees "
#End Region

#Region " Board Approval "
    ''' <summary>
    ''' Both workers stay Nothing until created, and their DoWork code runs off the UI thread.
    ''' </summary>
    Private bwChangeClient As System.ComponentModel.BackgroundWorker
    Private bwNextClient As System.ComponentModel.BackgroundWorker
    Private mLISource As DataSet
#Region " Connection "
#End Region
 
#Region " Toolbar properties "
    Private uusr As SharedObjects.Usr
#End Region

#End Region ' Board Approval

#Region " Owners "
    Private mDSOwners As DataSet
    ''' <summary>
    ''' The default Nothing, where HasValue is False, keeps an unset ID distinct from an ID of 0.
    ''' </summary>
    Private mManuallyAddedPaymentTypeID As Nullable(Of Integer)


#End Region

#Region " Rental Owners "
    Private mArRentalOwners As ArrayList
#End Region
    Private mARPostingCodes As ArrayList

End Class
