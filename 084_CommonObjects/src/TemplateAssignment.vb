' Holds one link between a template and an item, identified by an item type and an item ID, along
' with its assignment state and a changed flag. The full constructor sets every value and marks
' the record changed.
Option Explicit On
Option Strict On

Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Web.Script.Serialization
Imports DevExpress.XtraBars.Docking2010.Views.Tabbed
Imports System.Data.SqlClient
Imports DevExpress.DataProcessing.InMemoryDataProcessor
Imports ControlsLib

''' <summary>
''' Every private field, including the changed flag, goes with the object when a serializer that
''' honours this attribute writes it.
''' </summary>
<Serializable()> _
Public Class TemplateAssignment
    ''' <summary>
    ''' Unassigned is 0, the default enum value, so a record built without arguments starts
    ''' Unassigned.
    ''' </summary>
    Public Enum AssignStates
        Unassigned = 0
        Assigned = 1
        DoNotAssign = 2
    End Enum

    Private mTemplateID As Integer
    Property TemplateID() As Integer
        Get
            TemplateID = mTemplateID
        End Get
        Set(ByVal Value As Integer)
            mTemplateID = Value
        End Set
    End Property

    Private mItemType As AlmeVo.Enums.ObjectTypes
    Property ItemType() As AlmeVo.Enums.ObjectTypes
        Get
            ItemType = mItemType
        End Get
        Set(ByVal Value As AlmeVo.Enums.ObjectTypes)
            mItemType = Value
        End Set
    End Property

    Private mItemID As Integer
    Property ItemID() As Integer
        Get
            ItemID = mItemID
        End Get
        Set(ByVal Value As Integer)
            mItemID = Value
        End Set
    End Property

    Private mAssignState As AssignStates
    Property AssignState() As AssignStates
        Get
            AssignState = mAssignState
        End Get
        Set(ByVal Value As AssignStates)
            mAssignState = Value
        End Set
    End Property

    ''' <summary>
    ''' No property setter updates this flag; callers must set it themselves.
    ''' </summary>
    Private mChanged As Boolean
    Property Changed() As Boolean
        Get
            Changed = mChanged
        End Get
        Set(ByVal Value As Boolean)
            mChanged = Value
        End Set
    End Property

    ''' <summary>
    ''' Leaves both IDs at 0, the state Unassigned and Changed False.
    ''' </summary>
    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal tID As Integer, ByVal typ As AlmeVo.Enums.ObjectTypes, ByVal iID As Integer, ByVal aState As AssignStates)
        MyBase.New()
        mTemplateID = tID
        mItemType = typ
        mItemID = iID
        mAssignState = aState
        mChanged = True
    End Sub
End Class
