' Adds a nested settings class to frmDXMain whose Screen and ShowInactive properties persist the
' whole settings object through SaveFormSettings on every assignment. It also declares delegate
' types whose signatures cover tree list operations and a ucVendorInfo load.
Imports APClasses
Imports CaliberData.Alerts
Imports CommonClasses.Application
Imports CommonClasses.RouteReview
Imports CommonClasses.Security
Imports CommonClasses.SystemTables
Imports CommonClasses.Utils.Converters
Imports CommonClasses.View
Imports CommonObjects
Imports ControlsLib
Imports CaliberData
Imports CommonClasses

Partial Public Class frmDXMain
    Inherits DevExpress.XtraEditors.XtraForm

    Partial Private Class Settings
        Inherits CommonClasses.FormSettings
        ''' <summary>
        ''' Each set stores the value and then saves the settings at once, even when the new value
        ''' equals the old one.
        ''' </summary>
        Public Property Screen() As String
            Get
                Screen = mScreen
            End Get
            Set(ByVal Value As String)
                mScreen = Value
                SaveFormSettings(Me)
            End Set
        End Property
        ''' <summary>
        ''' Same pattern as Screen, so assigning both properties in a row saves twice.
        ''' </summary>
        Public Property ShowInactive() As Boolean
            Get
                ShowInactive = mShowInactive
            End Get
            Set(ByVal Value As Boolean)
                mShowInactive = Value
                SaveFormSettings(Me)
            End Set
        End Property

    End Class

    ''' <summary>
    ''' These are only delegate types; each takes the TreeList ByRef, as do the node and data
    ''' arguments.
    ''' </summary>
    Private Delegate Sub DEL_TreeListBeginUpdate(ByRef tv As DevExpress.XtraTreeList.TreeList)
    Private Delegate Sub DEL_TreeListClear(ByRef tv As DevExpress.XtraTreeList.TreeList)
    Private Delegate Sub DEL_TreeListSelectedNode(ByRef tv As DevExpress.XtraTreeList.TreeList, ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
    Private Delegate Sub DEL_TreeListFocusedNode(ByRef tv As DevExpress.XtraTreeList.TreeList, ByRef n As DevExpress.XtraTreeList.Nodes.TreeListNode)
    Private Delegate Sub DEL_TreeListRefresh(ByRef tv As DevExpress.XtraTreeList.TreeList)
    ''' <summary>
    ''' This is the only delegate here with a return value: it gives back a TreeListNode.
    ''' </summary>
    Private Delegate Function DEL_TreeListAppendNode(ByRef tv As DevExpress.XtraTreeList.TreeList, ByRef nodeData As Object, ByRef pn As DevExpress.XtraTreeList.Nodes.TreeListNode) As DevExpress.XtraTreeList.Nodes.TreeListNode
    Private Delegate Sub DEL_TreeListEndUpdate(ByRef tv As DevExpress.XtraTreeList.TreeList)
    Private Delegate Sub DEL_TreeListDataSource(ByRef tv As DevExpress.XtraTreeList.TreeList, ByRef dSource As Object)
    Private Delegate Sub DEL_ucVendorInfoLoad(ByRef uv As ucVendorInfo)

End Class
