Imports AP___Invoice_Entry
Imports AP.My.Resources
Imports ControlsLib
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports Serilog

Partial Public Class frmInvoiceViewer
    Inherits DevExpress.XtraEditors.XtraUserControl

    ''' <summary>
    ''' Untyped list: its items come back as Object and need casting when read.
    ''' </summary>
    Private arBankBalances As New Collections.ArrayList()
    ''' <summary>
    ''' Starts True, and neither constructor clears it, so it reads as loading until other code sets
    ''' it False.
    ''' </summary>
    Private bIsLoading As Boolean = True
    Private mbCheckingAll As Boolean = False

    Private mCurrentIndex As Integer = 0

    ''' <summary>
    ''' Initializes a new instance of the <see cref="frmInvoiceViewer" /> class.
    ''' </summary>
    ''' <param name="oInvoiceEntry">The o invoice entry.</param>
    Public Sub New(ByVal oInvoiceEntry As APApplicationLayer.APInvoiceEntry)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Handlers are added only after InitializeComponent, so the grid and toolbar already exist
        ' when any factory event reaches them. Keep this list the same as in the other
        ' constructor.
        AddHandler EventFactory.Factory.ViewVendorClicked, AddressOf ViewVendorEventHandler
        AddHandler EventFactory.Factory.InvoiceSaved, AddressOf InvoiceSavedEventHandler
        AddHandler EventFactory.Factory.NewAPOpenNextInvoiceForm, AddressOf NewAPOpenNextInvoiceForm

        ' Only this constructor sets the invoice entry. After the parameterless one it stays
        ' Nothing, so code that reads it must allow for that.
        _invoiceEntry = oInvoiceEntry
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Each delegate added here holds this instance. The factory's event lists keep the control
        ' reachable until the handlers are removed.
        AddHandler EventFactory.Factory.ViewVendorClicked, AddressOf ViewVendorEventHandler
        AddHandler EventFactory.Factory.InvoiceSaved, AddressOf InvoiceSavedEventHandler
        AddHandler EventFactory.Factory.NewAPOpenNextInvoiceForm, AddressOf NewAPOpenNextInvoiceForm

        'Add any initialization after the InitializeComponent() call.
    End Sub


    Dim mAtHome As Boolean = False
    Dim mExcludeAutoLoad As Boolean = False

End Class
