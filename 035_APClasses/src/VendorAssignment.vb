''' <summary>
''' Represents the assignment (or not) of a specific Object Type and ID to a vendor
''' </summary>
<Serializable>
Public Class VendorAssignment

#Region " Private Data "
    Private mVendorID As Integer
    Private mItemType As AlmeVo.Enums.ObjectTypes
    Private mItemID As Integer
    Private mAssignState As AssignStates
    Private mChanged As Boolean
#End Region ' Private Data

#Region " Public Properties "
    Public Property VendorID As Integer
        Get
            Return mVendorID
        End Get
        Set(ByVal Value As Integer)
            mVendorID = Value
        End Set
    End Property
    Public Property ItemType As AlmeVo.Enums.ObjectTypes
        Get
            Return mItemType
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectTypes)
            mItemType = Value
        End Set
    End Property
    Public Property ItemID As Integer
        Get
            Return mItemID
        End Get
        Set(ByVal Value As Integer)
            mItemID = Value
        End Set
    End Property
    Public Property AssignState As AssignStates
        Get
            Return mAssignState
        End Get
        Set(ByVal Value As AssignStates)
            mAssignState = Value
        End Set
    End Property
    Public Property Changed As Boolean
        Get
            Return mChanged
        End Get
        Set(ByVal Value As Boolean)
            mChanged = Value
        End Set
    End Property
#End Region 'Public Properties

#Region " Constructors "
    ''' <summary>
    ''' Creates a new empty instance of the VendorAssignment class
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Creates a new instance of the Vendor Assignment class for the given vendor, item and assignment state.
    ''' </summary>
    ''' <param name="vID">Vendor ID</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal vID As Integer, ByVal typ As AlmeVo.Enums.ObjectTypes, ByVal iID As Integer, ByVal aState As AssignStates)
        mVendorID = vID
        mItemType = typ
        mItemID = iID
        mAssignState = aState
        mChanged = True
    End Sub 'New

#End Region 'Constructors

#Region "Public Enums"
    Public Enum AssignStates
        Unassigned = 0
        DoNotAssign = 1
        Assigned = 2
    End Enum
#End Region

End Class 'Vendor Assignment
