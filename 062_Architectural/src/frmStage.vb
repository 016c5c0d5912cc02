' Designer-side part of the frmStage form: it declares the form's working state (current stage and
' process, tree nodes, a context-menu source control, a Word application reference) and disposes
' the designer's component container.
#Region "IMports"
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTab
Imports ControlsLib
Imports CommonClasses.Extensions
Imports CommonClasses
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmStage
    Inherits DevExpress.XtraEditors.XtraForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private curStage As Stage
    Private curProcess As ARCProcessX
    Private SubmissionTypeNodes As List(Of BMTreeViewNode)
    Private cmenuSource As Control
    Private officeApplication As Microsoft.Office.Interop.Word.Application
    Private mHomeNodeChecklistItems As BMTreeViewNode
    Private mHomeNodeOtherStages As BMTreeViewNode
    Private mHomeNodeArrival As BMTreeViewNode
    Private mHomeNodeDeparture As BMTreeViewNode

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if releasing the components
        ' throws.
        Try
            ' Components are released only on explicit disposal, not during finalization, and only
            ' when the designer created a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
