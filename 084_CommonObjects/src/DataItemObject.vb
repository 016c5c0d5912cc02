Imports AlmeVo

'  Data Item for Core System that will be placed in the Context menu
<Serializable()> Public Class DataItemObject

    Private mDIType As DataItemTypes
    ''' <summary>
    ''' The row is not serialized, so MyDataRow is Nothing on a deserialized copy.
    ''' </summary>
    <NonSerialized()> Private mDR As DataRow
    Private mText As String
    Private mID As Integer
    Private mTag As Object

    Public Enum DataItemTypes
        Division
        Client
        Group
        Unit
        Home
    ' Names the 005 (Caliber) files use.
    Customer = Client
    Investor = Group
    Location = Division
        ' Names the program (005) uses: the same as a member above, or one no member above stands for.
        SubGroup = 8
        TypeGroup = 9
        ' Names the 005 (Caliber) files use.
        CompanyHome = Home
    End Enum

    ''' <summary>
    ''' Lists and menus display the item by its Text.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return mText
    End Function

    Public Property DataItemType() As DataItemTypes
        Get
            Return mDIType
        End Get
        Set(ByVal Value As DataItemTypes)
            mDIType = Value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal Value As Integer)
            mID = Value
        End Set
    End Property

    ''' <summary>
    ''' Tag to associate with object and the Cell/Row
    ''' </summary>
    Public Property Tag() As Object
        Get
            Return Me.mTag
        End Get
        Set(ByVal Value As Object)
            mTag = Value
        End Set
    End Property
    ''' <summary>
    ''' DataRow used to load object
    ''' </summary>
    Public ReadOnly Property MyDataRow() As DataRow
        Get
            Return mDR
        End Get
    End Property

    Public Sub New()

    End Sub

    Public Sub New(ByVal ddr As DataRow, ByVal diType As DataItemTypes)
        mDR = ddr
        mDIType = diType
        ' Only Division and Client read an ID, from DivisionID and ClientID. Other item types keep
        ' ID 0.
        Select Case mDIType
            Case DataItemTypes.Division
                mID = CInt(xNullFunctions.iNull(ddr("DivisionID"), 0, True))
            Case DataItemTypes.Client
                mID = CInt(xNullFunctions.iNull(ddr("ClientID"), 0, True))
        End Select

    End Sub

End Class
