' Describes one print recipient: who it is (type, ID and name), which client and template apply,
' the context it was printed in, how it is delivered, the results of sending, and its postal
' address. All members are field-backed properties. The only linkage between them is that
' assigning Recipient also writes the same text to Address.Name.
Imports CommonClasses
Imports AlmeVo.Enums

Public Class PrintRecipient
    Private mRecipientType As ObjectTypes
    Private mRecipientID As Integer
    Private mRecipient As String
    Private mClientID As Integer
    Private mTemplateID As Integer
    Private mContextType As PrintContextTypes
    Private mContextID As Integer
    Private mDeliverMethod As DeliveryMethods
    ''' <summary>
    ''' There is no initializer, so SendLetterResults is Nothing until a list is assigned.
    ''' </summary>
    Private mSendLetterResults As List(Of SendLetterResult)
    ''' <summary>
    ''' The Address is created with the object so that Recipient's setter has an Address to write
    ''' into from the start.
    ''' </summary>
    Private mAddress As New Address

    Public Property RecipientType As ObjectTypes
        Get
            Return mRecipientType
        End Get
        Set(ByVal value As ObjectTypes)
            mRecipientType = value
        End Set
    End Property
    Public Property RecipientID As Integer
        Get
            Return mRecipientID
        End Get
        Set(ByVal value As Integer)
            mRecipientID = value
        End Set
    End Property
    Public Property Recipient As String
        Get
            Return mRecipient
        End Get
        Set(ByVal value As String)
            mRecipient = value
            ' This keeps the address name equal to the recipient text, and the order of assignment
            ' matters. Assigning Address afterwards replaces the whole object, so the name set
            ' here is lost unless the new Address already carries it. Setting Recipient after
            ' Address writes the name into the newly assigned object.
            mAddress.Name = value
        End Set
    End Property
    Public Property ClientID As Integer
        Get
            Return mClientID
        End Get
        Set(ByVal value As Integer)
            mClientID = value
        End Set
    End Property
    Public Property TemplateID As Integer
        Get
            Return mTemplateID
        End Get
        Set(ByVal value As Integer)
            mTemplateID = value
        End Set
    End Property
    Public Property ContextType As PrintContextTypes
        Get
            Return mContextType
        End Get
        Set(ByVal value As PrintContextTypes)
            mContextType = value
        End Set
    End Property
    Public Property ContextID As Integer
        Get
            Return mContextID
        End Get
        Set(ByVal value As Integer)
            mContextID = value
        End Set
    End Property
    Public Property DeliveryMethod As DeliveryMethods
        Get
            Return mDeliverMethod
        End Get
        Set(ByVal value As DeliveryMethods)
            mDeliverMethod = value
        End Set
    End Property
    Public Property SendLetterResults As List(Of SendLetterResult)
        Get
            Return mSendLetterResults
        End Get
        Set(ByVal value As List(Of SendLetterResult))
            mSendLetterResults = value
        End Set
    End Property
    Public Property Address As Address
        Get
            Return mAddress
        End Get
        Set(value As Address)
            mAddress = value
        End Set
    End Property
End Class
