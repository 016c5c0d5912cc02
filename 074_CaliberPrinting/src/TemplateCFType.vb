''' <summary>
''' A custom field type as a template's field codes use it (LoadCFTypes rows): Common_Objects.CFType
''' under the names the print engine reads.
''' </summary>
Public Class TemplateCFType
    Inherits Common_Objects.CFType

    Public Sub New(dr As DataRow)
        MyBase.New(dr)
    End Sub

    Public ReadOnly Property ID As Integer
        Get
            Return CFTypeID
        End Get
    End Property

    Public ReadOnly Property TargetRefType As AlmeVo.Enums.ObjectTypes
        Get
            Return CType(TargetType, AlmeVo.Enums.ObjectTypes)
        End Get
    End Property
End Class
