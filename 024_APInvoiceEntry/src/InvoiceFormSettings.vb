' Serializable settings for the invoice form, extending FormSettings: window location, size and
' maximized state plus user preference flags, each held in a plain backing field. Defaults are an
' empty location, vendor address shown, Enter acting as Tab, and the vendor-switched,
' client-switched and all-GL-accounts flags off. Nothing here checks or limits the values; the
' property setters store whatever they are given.
Imports System.Drawing

<Serializable()> _
Friend Class InvoiceFormSettings
    Inherits FormSettings

    Private mLoc As Point = Point.Empty
    ''' <summary>
    ''' No initializer, so a new instance has an empty (0, 0) size until one is assigned.
    ''' </summary>
    Private mSize As Size
    Private mMaximized As Boolean = False
    Private mShowVendorAddress As Boolean = True
    Private mUseEnterKeyASTabKey As Boolean = True
    Private mVendorSwitched As Boolean = False
    Private mClientSwitched As Boolean = False
    Private mAllGLAccounts As Boolean = False

    Property ClientSwitched() As Boolean
        Get
            Return mClientSwitched
        End Get
        Set(ByVal value As Boolean)
            mClientSwitched = value
        End Set
    End Property

    Property AllGLAccounts() As Boolean
        Get
            Return mAllGLAccounts
        End Get
        Set(ByVal value As Boolean)
            mAllGLAccounts = value
        End Set
    End Property

    ''' <summary>
    ''' Adds nothing beyond the base constructor; the field initializers above supply the defaults.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    Public Property Location() As Point
        Get
            Return Me.mLoc
        End Get
        Set(ByVal Value As Point)
            Me.mLoc = Value
        End Set
    End Property

    Public Property FormSize() As Size
        Get
            Return Me.mSize
        End Get
        Set(ByVal Value As Size)
            Me.mSize = Value
        End Set
    End Property

    Public Property Maximized() As Boolean
        Get
            Return Me.mMaximized
        End Get
        Set(ByVal Value As Boolean)
            Me.mMaximized = Value
        End Set
    End Property

    Public Property VendorSwitched() As Boolean
        Get
            Return Me.mVendorSwitched
        End Get
        Set(ByVal Value As Boolean)
            Me.mVendorSwitched = Value
        End Set
    End Property

    Public Property ShowVendorAddress() As Boolean
        Get
            Return Me.mShowVendorAddress
        End Get
        Set(ByVal Value As Boolean)
            Me.mShowVendorAddress = Value
        End Set
    End Property

    Public Property UseEnterKeyAsTabKey() As Boolean
        Get
            Return mUseEnterKeyASTabKey
        End Get
        Set(ByVal Value As Boolean)
            Me.mUseEnterKeyASTabKey = Value
        End Set
    End Property
End Class
